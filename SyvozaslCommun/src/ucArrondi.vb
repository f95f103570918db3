''' <summary>
''' A settings control for choosing how an amount is rounded: a rounding type, a direction and a
''' whole-number unit. InitControl must run before use, because it builds the two lists that fill
''' the type and direction combo boxes. The type, sens and unite properties read and write those
''' selections, and ComputeValue passes all three to Utils.ComputeArrondiValue. Each change is
''' raised again to the host through TypeChanged, SensChanged or UniteChanged. The selected type
''' also turns on the direction box for every item except the first, and turns on the unit box only
''' for the fifth item.
''' </summary>
Public Class ucArrondi

    Public Event TypeChanged As EventHandler(Of EventArgs)
    Public Event SensChanged As EventHandler(Of EventArgs)
    Public Event UniteChanged As EventHandler(Of EventArgs)

    <System.ComponentModel.Description("Titre du contrôle"), _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.Category("Syvoza")> _
    Public Overridable Property Title() As String
        Get
            Return gbArrondi.Text
        End Get
        Set(ByVal Value As String)
            gbArrondi.Text = Value
        End Set
    End Property


    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Each list item pairs a resource text with an integer ID that equals its position. The index
    ''' tests in cbType_SelectedIndexChanged rely on this, so reordering or inserting items would
    ''' change which type enables which box.
    ''' </summary>
    Public Sub InitControl()
        Dim gListArrondiTypeItem As ArrayList
        Dim gListArrondiSensItem As ArrayList
        gListArrondiTypeItem = New ArrayList
        gListArrondiSensItem = New ArrayList
        With gListArrondiTypeItem
            .Add(New slTools.cListItem(My.Resources.TxtArrondiAucunArrondi, 0))
            .Add(New slTools.cListItem(My.Resources.TxtArrondiAu10emDEuro, 1))
            .Add(New slTools.cListItem(My.Resources.TxtArrondiAu12Euro, 2))
            .Add(New slTools.cListItem(My.Resources.TxtArrondiALEuro, 3))
            .Add(New slTools.cListItem(My.Resources.TxtArrondiUniteDEuroFixe, 4))
            .Add(New slTools.cListItem(My.Resources.TxtArrondiA0Ou5Euros, 5))
        End With

        With cbType
            .DisplayMember = "Value"
            .ValueMember = "ID"
            .DataSource = gListArrondiTypeItem
        End With

        With gListArrondiSensItem
            .Add(New slTools.cListItem(My.Resources.TxtArrondiLePlusProche, 0))
            .Add(New slTools.cListItem(My.Resources.TxtArrondiInferieur, 1))
            .Add(New slTools.cListItem(My.Resources.TxtArrondiSuperieur, 2))
        End With

        With cbSens
            .DisplayMember = "Value"
            .ValueMember = "ID"
            .DataSource = gListArrondiSensItem
        End With

    End Sub

    ''' <summary>
    ''' The result follows the current selections, so it is computed again on each call.
    ''' </summary>
    Public Function ComputeValue(ByVal val As Double) As Double
        Return Utils.ComputeArrondiValue(val, Me.type, Me.sens, Me.unite)
    End Function

    Public Property type() As slBase.TypeArrondi
        Get
            Return cbType.SelectedValue
        End Get
        Set(ByVal Value As slBase.TypeArrondi)
            ' The value is converted to Integer so that it matches the integer IDs used as
            ' ValueMember, rather than a boxed enum.
            cbType.SelectedValue = CInt(Value)
        End Set
    End Property

    Public Property sens() As slBase.SensArrondi
        Get
            Return cbSens.SelectedValue
        End Get
        Set(ByVal Value As slBase.SensArrondi)
            cbSens.SelectedValue = CInt(Value)
        End Set
    End Property

    Public Property unite() As Integer
        Get
            ' When the unit box is empty it holds DBNull, which is read as 0 instead of letting
            ' CInt fail.
            If tbUnite.Value Is DBNull.Value Then
                Return 0
            Else
                Return CInt(tbUnite.Value)
            End If
        End Get
        Set(ByVal Value As Integer)
            tbUnite.Value = Value
        End Set
    End Property

    Private Sub cbType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbType.SelectedIndexChanged
        ' Listeners are notified before the dependent boxes are enabled or disabled, so during the
        ' event those boxes still show their previous enabled state.
        RaiseEvent TypeChanged(sender, e)
        ' Index 0 is the first item added, with ID 0. For that type a direction has no effect, so
        ' the direction box is disabled.
        If cbType.SelectedIndex = 0 Then
            cbSens.Enabled = False
        Else
            cbSens.Enabled = True
        End If
        ' Only the item with ID 4 uses the unit value, so the unit box is disabled for every other
        ' type.
        If cbType.SelectedIndex = 4 Then
            tbUnite.Enabled = True
        Else
            tbUnite.Enabled = False
        End If
    End Sub

    Private Sub cbSens_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbSens.SelectedIndexChanged
        RaiseEvent SensChanged(sender, e)
    End Sub

    Private Sub tbUnite_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbUnite.ValueChanged
        RaiseEvent UniteChanged(sender, e)
    End Sub
End Class
