' User control for entering a printer port name in a text box. Designer options can refuse LPT
' ports and hide the serial configuration button. On load, the machine's serial port names appear
' as a tooltip on the box. CheckPort validates and normalises the entry. The button opens
' frmCOMOptions, only for COM entries, and keeps the chosen settings string in PortConfig.
' PortName and PortNumber read and write the same text box.
Imports System.Windows.Forms
Imports System.ComponentModel
Imports Syvoza.slTools

Public Class ucPrinterPort
    '***********************************************************************************************************************
    '** code de gestion des meta données
    '***********************************************************************************************************************
    <Description("Label de description du nom du port"), Category("Syvoza")> _
    <Browsable(True)> Public Property PortDescription() As String
        Get
            ' The label itself holds the text; there is no backing field.
            Return lblPortDescription.Text
        End Get
        Set(ByVal Value As String)
            lblPortDescription.Text = Value
        End Set
    End Property

    <Description("Indique si on restreint l'entrée à un port de COM (on empèche les ports LPT)"), Category("Syvoza")> _
    <Browsable(True)> Public Property RestrictToCOM() As Boolean = False

    Private _restrictPortConfig As Boolean = False
    <Description("Indique si on empèche la configuration du port de COM"), Category("Syvoza")> _
    <Browsable(True)> Public Property RestrictPortConfiguration() As Boolean
        Get
            Return _restrictPortConfig
        End Get
        Set(ByVal Value As Boolean)
            ' Applied at once here and again on Load, so the order in which the designer sets
            ' properties does not matter.
            btCOMConfig.Visible = Not Value
            _restrictPortConfig = Value
        End Set
    End Property

    <Browsable(False)> Public Property PortName() As String
        Get
            Return tbPort.Text
        End Get
        Set(ByVal Value As String)
            tbPort.Text = Value
        End Set
    End Property

    <Browsable(False)> Public Property PortNumber() As Integer
        Get
            ' The number is read from the fourth character on: "COM12" gives 12, and "LPT2" gives
            ' 2 because the prefix is not checked. Shorter or non-numeric entries such as "SCR"
            ' give 1.
            If PortName IsNot Nothing AndAlso PortName.Length > 3 Then
                If cTools.IsInteger(PortName.Substring(3)) Then
                    Return CInt(PortName.Substring(3))
                End If
            End If
            Return 1
        End Get
        Set(ByVal Value As Integer)
            ' The setter always writes a COM name, replacing any LPT or SCR entry: 3 becomes
            ' "COM3".
            PortName = "COM" & CStr(Value)
        End Set
    End Property

    Private _portConfig As String
    <Browsable(False)> Public Property PortConfig() As String
        Get
            Return _portConfig
        End Get
        Set(ByVal Value As String)
            _portConfig = Value
        End Set
    End Property

    '************************************************************************************************************
    '** tools
    '***********************************************************************************************************************
    Private Sub ucPrinterPort_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim s As String
        Dim portList As String
        ' The header ends with a CRLF, so the string is never shorter than two characters. The
        ' Remove below can always strip the final line break, even when no serial ports exist.
        portList = My.Resources.TxtPortsDeCOMDisponibles + vbCrLf
        For Each s In My.Computer.Ports.SerialPortNames
            portList += s + vbCrLf
        Next

        btCOMConfig.Visible = Not RestrictPortConfiguration
        ToolTip1.SetToolTip(tbPort, portList.Remove(portList.Length - 2, 2))
    End Sub

    Public Function CheckPort() As Boolean
        Dim newPort As String

        ' The entry is upper-cased and trimmed, and on success written back: "com3 " becomes
        ' "COM3".
        newPort = tbPort.Text.ToUpper().Trim()
        ' Accepted: COM or LPT followed by an integer, or any text starting with SCR, such as
        ' "SCREEN". "LPTx" is rejected.
        If ((newPort.StartsWith("COM") OrElse newPort.StartsWith("LPT")) AndAlso cTools.IsInteger(newPort.Substring(3))) OrElse newPort.StartsWith("SCR") Then
            ' The LPT restriction is checked after the format, so a malformed entry gets the
            ' general message first.
            If RestrictToCOM AndAlso newPort.StartsWith("LPT") Then
                SyvozaMessage.Show(My.Resources.ErrorLePortDeCommunicationDoitContenirLeNomDuPortSerieSur, My.Resources.TxtErreurDeSaisie, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            tbPort.Text = newPort
            Return True
        Else
            SyvozaMessage.Show(My.Resources.ErrorLePortDeCommunicationDoitContenirLeNomDuPortSerieOu, My.Resources.TxtErreurDeSaisie, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
    End Function

    Private Sub ConfigCOMPort()
        ' Only entries starting with COM open the dialog; for others the click does nothing.
        ' Cancelling keeps the previous PortConfig.
        If tbPort.Text.ToUpper().Trim().StartsWith("COM") Then
            Using dlg As New frmCOMOptions(PortConfig)
                If dlg.ShowDialog() = DialogResult.OK Then
                    PortConfig = dlg.SelectedConfig
                End If
            End Using
        End If
    End Sub

    Private Sub btCOMConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCOMConfig.Click
        ConfigCOMPort()
    End Sub
End Class
