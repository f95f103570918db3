''' <summary>
''' Modal dialog that shows the customer's mail address and lets the cashier choose how the ticket
''' is output (mail, printer or both) with F2, F3, F4 or a button, storing the choice in Selection
''' and closing with OK.
''' </summary>
Public Class frmVenteSortieTicket
    Public Property Selection As SortieTicketMode

    ''' <summary>
    ''' Overload that formats the mail into the label's resource text before showing the form
    ''' modally; callers read Selection once it returns OK.
    ''' </summary>
    Public Overloads Function ShowDialog(mail As String) As DialogResult
        lblMail.Text = String.Format(My.Resources.LeMailDeCeClientEstRenseigné0, mail)
        Return MyBase.ShowDialog()
    End Function

    ''' <summary>
    ''' Modifiers are ignored, so Shift+F2 also selects mail; setting DialogResult closes the modal
    ''' form.
    ''' </summary>
    Private Function HandleKeyboard(ByVal code As System.Windows.Forms.Keys, ByVal modifiers As System.Windows.Forms.Keys) As Boolean
        Select Case code
            Case Keys.F2
                Selection = SortieTicketMode.Mail
                DialogResult = System.Windows.Forms.DialogResult.OK
            Case Keys.F3
                Selection = SortieTicketMode.Printer
                DialogResult = System.Windows.Forms.DialogResult.OK
            Case Keys.F4
                Selection = SortieTicketMode.MailAndPrinter
                DialogResult = System.Windows.Forms.DialogResult.OK
        End Select
        ' True only for the three mapped keys, so any other key is left unhandled.
        Return code = Keys.F2 OrElse code = Keys.F3 OrElse code = Keys.F4
    End Function

    Private Sub frmVenteSortieTicket_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        e.Handled = Me.HandleKeyboard(e.KeyCode, e.Modifiers)
    End Sub

    Private Sub btTicketAndMail_Click(sender As Object, e As EventArgs) Handles btTicketAndMail.Click
        Selection = SortieTicketMode.MailAndPrinter
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btTicket_Click(sender As Object, e As EventArgs) Handles btTicket.Click
        Selection = SortieTicketMode.Printer
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btMail_Click(sender As Object, e As EventArgs) Handles btMail.Click
        Selection = SortieTicketMode.Mail
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
End Class
