Imports System.IO.Ports

''' <summary>
''' Edits the settings of a serial port (cCOMPortConfig). SelectedConfig gives them back as a
''' string once the dialog is closed with OK.
''' </summary>
Public Class frmCOMOptions
    Inherits slBase.frmBaseDlg

    ''' <summary>
    ''' The five settings are drop-down lists, so only the listed values can be picked, and a stored
    ''' value that is not among the items leaves its combo with no selection.
    ''' </summary>
    Private cbBaudRate As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Private cbDataBits As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Private cbStopBits As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Private cbParity As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Private cbHandshake As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}

    Public Sub New(ByVal portConfig As String)
        MyBase.New()
        ' The given string is parsed once here, and its values only decide which item of each
        ' combo starts selected.
        Dim cfg As New cCOMPortConfig(portConfig)
        cbBaudRate.Items.AddRange(New Object() {1200, 2400, 4800, 9600, 19200, 38400, 57600, 115200})
        cbDataBits.Items.AddRange(New Object() {5, 6, 7, 8})
        cbStopBits.Items.AddRange(New Object() {StopBits.One, StopBits.OnePointFive, StopBits.Two})
        cbParity.Items.AddRange(New Object() {Parity.None, Parity.Odd, Parity.Even, Parity.Mark, Parity.Space})
        cbHandshake.Items.AddRange(New Object() {Handshake.None, Handshake.XOnXOff, Handshake.RequestToSend, Handshake.RequestToSendXOnXOff})
        ' SelectedItem only takes when the stored value equals one of the boxed items added above.
        ' A rate such as 14400 matches none and leaves the combo empty.
        cbBaudRate.SelectedItem = cfg.BaudRate
        cbDataBits.SelectedItem = cfg.DataBits
        cbStopBits.SelectedItem = cfg.StopBits
        cbParity.SelectedItem = cfg.Parity
        cbHandshake.SelectedItem = cfg.Handshake

        ' Labels and combos are added in pairs, so titles and combos must stay in the same order
        ' by index for each label to land beside its own combo.
        Dim tbl As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2, .Padding = New Padding(8)}
        Dim titles() As String = {"Vitesse (bauds) :", "Bits de données :", "Bits d'arrêt :", "Parité :", "Contrôle de flux :"}
        Dim combos() As ComboBox = {cbBaudRate, cbDataBits, cbStopBits, cbParity, cbHandshake}
        For i As Integer = 0 To combos.Length - 1
            tbl.Controls.Add(New Label With {.Text = titles(i), .AutoSize = True, .Anchor = AnchorStyles.Left})
            tbl.Controls.Add(combos(i))
        Next
        ' The buttons need no click handler: their DialogResult closes the modal dialog with OK or
        ' Cancel.
        Dim btOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
        Dim btCancel As New Button With {.Text = "Annuler", .DialogResult = DialogResult.Cancel}
        tbl.Controls.Add(btOK)
        tbl.Controls.Add(btCancel)
        Me.Controls.Add(tbl)
        Me.AcceptButton = btOK
        Me.CancelButton = btCancel
        Me.Text = "Configuration du port série"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.ClientSize = New Size(300, 195)
    End Sub

    Public ReadOnly Property SelectedConfig() As String
        Get
            ' Each read builds a new config from the current selections. An unselected combo gives
            ' 0 through CInt, or the zero value of its enum through CType.
            Dim cfg As New cCOMPortConfig(Nothing)
            cfg.BaudRate = CInt(cbBaudRate.SelectedItem)
            cfg.DataBits = CInt(cbDataBits.SelectedItem)
            cfg.StopBits = CType(cbStopBits.SelectedItem, StopBits)
            cfg.Parity = CType(cbParity.SelectedItem, Parity)
            cfg.Handshake = CType(cbHandshake.SelectedItem, Handshake)
            Return cfg.ToString()
        End Get
    End Property
End Class
