''' <summary>
''' Lets the user pick a ticket type (normal, facture or cadeau) with a button or the F5, F6 or F7
''' key, and reports the choice through GetOpt. Every choice goes through PrintIt, which stores the
''' type and closes the dialog with OK. Escape closes it with Cancel and leaves the stored type
''' unchanged.
''' </summary>
Public Class frmPrintTicketOpt
    Inherits slBase.frmBaseDlg

    ''' <summary>
    ''' This starts as normal, so GetOpt returns normal if the dialog is cancelled before anything
    ''' is chosen.
    ''' </summary>
    Dim result As slCommun.defs.TicketType = slCommun.defs.TicketType.normal

    Public Sub New()

        ' cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

    End Sub

    Friend ReadOnly Property GetOpt() As slCommun.defs.TicketType
        Get
            GetOpt = result
        End Get
    End Property

    ''' <summary>
    ''' Setting DialogResult to OK ends the modal ShowDialog. The caller should read GetOpt only
    ''' after checking for OK.
    ''' </summary>
    Private Sub PrintIt(ByVal type As slCommun.defs.TicketType)
        result = type
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btNormal_Click (ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btNormal.Click
        PrintIt(slCommun.defs.TicketType.normal)
    End Sub

    Private Sub btFacture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btFacture.Click
        PrintIt(slCommun.defs.TicketType.facture)
    End Sub

    Private Sub btCadeau_Click (ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btCadeau.Click
        PrintIt(slCommun.defs.TicketType.cadeau)
    End Sub

    ''' <summary>
    ''' Each function key does the same thing as one button: F5 is btNormal, F6 is btFacture and F7
    ''' is btCadeau.
    ''' </summary>
    Private Sub frmPrintTicketOpt_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles Me.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.F5
                PrintIt(slCommun.defs.TicketType.normal)
            Case Windows.Forms.Keys.F6
                PrintIt(slCommun.defs.TicketType.facture)
            Case Windows.Forms.Keys.F7
                PrintIt(slCommun.defs.TicketType.cadeau)
            Case Windows.Forms.Keys.Escape
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End Select
    End Sub

End Class
