' Shows a modal error dialog for an exception and can mail a report of it. ShowDialog first saves
' a screenshot to a file in the startup folder, collapses the optional groups and builds the
' detail text: application, date, version, workstation, then the full exception text. The "more"
' button and the mail checkbox each toggle a group, resize the form and restack the detail group
' below the mail group. Either closing button sends the mail when the checkbox is ticked. A failed
' send keeps the dialog open, and otherwise the screenshot is deleted.
Imports System.Net.Mail
Imports System.Net
Imports System.IO

Public Class ExceptionMail
    ''' <summary>
    ''' Set by ShowDialog, then attached by SendMail and deleted by the button handlers, so
    ''' ShowDialog(ex) must run before any of them.
    ''' </summary>
    Dim scrFileName As String
    ''' <summary>
    ''' Filled only when SendMail catches an error, and read when the status label is
    ''' double-clicked.
    ''' </summary>
    Dim lastException As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Overloads Function ShowDialog(ByVal ex As Exception) As DialogResult
        Me.textFrom.Text = defs.gPosteMailSender

        ' The file name is fixed, so each dialog overwrites the previous capture.
        scrFileName = System.Windows.Forms.Application.StartupPath + "\ExcScreen.png"
        cScreenCapture.CaptureScreenToFile(scrFileName, System.Drawing.Imaging.ImageFormat.Png)

        Me.gbErrorDetail.Visible = False
        Me.gbMailParam.Visible = False
        Me.lblStatus.Visible = False
        ' Shrinks the form to the error panel plus 5 pixels, so the toggle routines below only
        ' ever add or remove group heights from this base.
        Me.ClientSize = New Size(Me.ClientSize.Width, Me.pnlError.Height + 5)

        '///////////////////////////////////////////////////////////////////////////
        'Construct the error detail
        '///////////////////////////////////////////////////////////////////////////
        Me.textException.Text = "Application: " + Application.ProductName + vbCrLf
        ' Day/month/two-digit year, then 24-hour time.
        Me.textException.Text &= String.Format("Date: {0:dd/MM/yy HH:mm}", Now) + vbCrLf
        Me.textException.Text &= "Version: " + Application.ProductVersion + vbCrLf
        Me.textException.Text &= "Poste: " + defs.gPosteName + vbCrLf
        Me.textException.Text &= vbCrLf

        Me.textException.Text &= cTools.GetFullExceptionText(ex)

        ' Blocks until a button closes the form, and returns the result that button leaves in
        ' DialogResult.
        Return MyBase.ShowDialog()


    End Function

    Private Sub ChangeErrorDetailVisibility()
        If Me.gbErrorDetail.Visible Then
            Me.gbErrorDetail.Visible = False
            ' Height moves by exactly the group height, so two toggles restore the original size.
            Me.Height -= Me.gbErrorDetail.Height
            Me.btMore.Text = "Afficher les détails de l'erreur. >>"
        Else
            Me.gbErrorDetail.Visible = True
            Me.Height += Me.gbErrorDetail.Height
            Me.btMore.Text = "<< Cacher les détails de l'erreur."
            Me.textMsg.Select()
        End If

        ' The detail group sits 2 pixels below a visible mail group, or takes its place when that
        ' group is hidden.
        If Me.gbMailParam.Visible Then
            Me.gbErrorDetail.Top = Me.gbMailParam.Top + Me.gbMailParam.Height + 2
        Else
            Me.gbErrorDetail.Top = Me.gbMailParam.Top
        End If
    End Sub

    Private Sub ChangeEmailVisibility()
        If Me.gbMailParam.Visible Then
            Me.gbMailParam.Visible = False
            Me.lblStatus.Visible = False
            ' The group and the status label are shown together, so both heights are removed
            ' together.
            Me.Height -= Me.gbMailParam.Height + Me.lblStatus.Height
        Else
            Me.gbMailParam.Visible = True
            Me.lblStatus.Visible = True
            Me.Height += Me.gbMailParam.Height + Me.lblStatus.Height
        End If

        If Me.gbMailParam.Visible Then
            Me.gbErrorDetail.Top = Me.gbMailParam.Top + Me.gbMailParam.Height + 2
        Else
            Me.gbErrorDetail.Top = Me.gbMailParam.Top
        End If
    End Sub


    Private Function SendMail() As Boolean
        ' A blank sender stops before anything is sent, and False keeps the dialog open.
        If Me.textFrom.Text.Trim.Length = 0 Then
            MessageBox.Show("Vous devez entrer une adresse email valide ou un nom de société dans la case de l'expéditeur", "Envoi de message", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return False
        End If

        Me.lblStatus.Text = "Message en cours d'envoi"
        ' Forces a repaint now, because the synchronous send below blocks the UI thread.
        Me.lblStatus.Refresh()
        Me.Cursor = Cursors.WaitCursor
        Dim oMessage As New MailMessage
        Try
            Try
                '---------------------
                ' Envoi du message
                '---------------------
                With oMessage
                    ' A text that is not an address, such as a company name, is not used as From,
                    ' but it still reaches the report through the subject.
                    If cTools.IsEmail(Me.textFrom.Text.Trim) Then
                        .From = New MailAddress(Me.textFrom.Text.Trim)
                    Else
                        .From = New MailAddress("bugreport@mailer.example")
                    End If

                    .To.Add("bugreport@mailer.example")


                    .Subject = Me.textSubject.Text.Trim + " - " + Me.textFrom.Text.Trim
                    .Priority = MailPriority.Normal
                    .IsBodyHtml = False
                    ' The user's message, a blank line, then the full error detail.
                    .Body = Me.textMsg.Text + vbCrLf + vbCrLf + Me.textException.Text

                    If Me.chkAttachScreenShot.Checked Then
                        .Attachments.Add(New Attachment(Me.scrFileName))
                    End If

                End With

                Using oSMTP As New SmtpClient()
                    oSMTP.Credentials = New NetworkCredential("bugreport@mailer.example", "YOUR_SMTP_PASSWORD")
                    oSMTP.Port = 587
                    oSMTP.Host = "smtp.gmail.com"
                    oSMTP.EnableSsl = True

                    oSMTP.Send(oMessage)
                End Using

                oMessage.Dispose()

                Me.lblStatus.Text = "Message envoyé"
                Return True

            Catch ex As SmtpException
                Me.lblStatus.Text = "ERREUR D'ENVOI: " + ex.Message

                Me.lastException = cTools.GetFullExceptionText(ex)

                Return False
            Catch ex As ArgumentException
                Me.lblStatus.Text = "ERREUR DE PARAMETRE: " + ex.Message

                Me.lastException = cTools.GetFullExceptionText(ex)

                Return False

            End Try
        Finally
            ' Restores the cursor whatever the outcome.
            Me.Cursor = Cursors.Default
            oMessage.Dispose()
        End Try
    End Function

    Private Sub btTerminate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btTerminate.Click
        If Me.chkMail.Checked Then
            If Not SendMail() Then
                ' Cancels the close this button would cause, so the user can correct the sender
                ' and try again.
                Me.DialogResult = DialogResult.None
                Return
            End If
        End If
        ' Reached only when mail was not requested or was sent.
        File.Delete(scrFileName)

    End Sub

    ''' <summary>
    ''' Same send-then-delete flow as btTerminate_Click.
    ''' </summary>
    Private Sub btRetry_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btRetry.Click
        If Me.chkMail.Checked Then
            If Not SendMail() Then
                Me.DialogResult = DialogResult.None
                Return
            End If
        End If
        File.Delete(scrFileName)

    End Sub

    Private Sub btMore_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btMore.Click
        ChangeErrorDetailVisibility()
    End Sub

    Private Sub lblStatus_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblStatus.DoubleClick
        ' The status text is the summary, and the stored exception text is the detail.
        SyvozaMessage.Show(Me.lblStatus.Text, Me.lastException, "Detail de l'erreur", SyvozaMessageBoxButtons.OK, MessageBoxIcon.Stop)
    End Sub

    Private Sub chkMail_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMail.CheckedChanged
        ' Flips the mail group's visibility on each change rather than reading Checked.
        ChangeEmailVisibility()
    End Sub
End Class
