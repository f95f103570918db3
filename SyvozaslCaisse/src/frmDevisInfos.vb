' Collects how a quote should be output: printed, emailed, both, and whether a ticket is printed.
' ShowDialog fills in the loyalty customer's email when one is found. OK stays blocked until at
' least one output is chosen.
Imports Syvoza.slBase
Imports Syvoza.slBase.defs
Imports Syvoza.slConnect.defs
Imports Syvoza.slTools
Public Class frmDevisInfos
    Public ReadOnly Property Email() As String
        Get
            Return Me.tbMail.Text
        End Get
    End Property
    Public ReadOnly Property Ticket() As Boolean
        Get
            Return Me.chkTicket.Checked
        End Get
    End Property
    Public ReadOnly Property DevisMode() As ProcessA4Mode
        Get
            Dim mode As ProcessA4Mode
            ' Mail counts only when the address is not empty. With mail ticked, no address and the
            ' printer ticked, the result is Print.
            If Me.chkPrinter.Checked AndAlso Me.chkMail.Checked AndAlso Me.Email.Length <> 0 Then
                mode = ProcessA4Mode.PrintAndMail
            ElseIf Me.chkMail.Checked AndAlso Me.Email.Length <> 0 Then
                mode = ProcessA4Mode.Email
            ElseIf Me.chkPrinter.Checked Then
                mode = ProcessA4Mode.Print
            Else
                mode = ProcessA4Mode.Undefined
            End If
            Return mode
        End Get
    End Property
    Public Shadows Function ShowDialog(ByVal idFidel As Integer) As DialogResult
        ' An id of 0 skips the lookup. A customer with no email leaves the address box unchanged.
        If idFidel <> 0 Then
            Dim mailFidel As String
            Using dc As New dcFidelDataContext(gDBConfigMgr.cxString)
                ' Récupére Le mail associé à l'ID
                mailFidel = (From f In dc.CarteFidels Where f.id = idFidel Select f.email).FirstOrDefault
            End Using
            If Not mailFidel Is Nothing Then
                Me.tbMail.Text = mailFidel
            End If
        End If
        Me.chkTicket.Checked = True
        Return MyBase.ShowDialog()
    End Function
    Private Sub chkMail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMail.CheckedChanged
        ' The address can be edited only while mail is ticked.
        Me.tbMail.ReadOnly = Not Me.chkMail.Checked
    End Sub
    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        ' An undefined mode is accepted when the ticket is ticked. Otherwise DialogResult None
        ' keeps the dialog open after the message.
        If ((Me.DevisMode = ProcessA4Mode.Undefined) And (Not Me.chkTicket.Checked)) Then
            SyvozaMessage.Show(My.Resources.VousDevezChoisirUnModeDEditionValide, My.Resources.TitleErreurDeSaisie)
            Me.DialogResult = Windows.Forms.DialogResult.None
        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub
End Class
