' Composes and sends an HTML e-mail through an SMTP server, optionally with one attached file, and
' lets the user pick recipients from an address book. The constructors prefill the fields, and
' Load puts the focus on the recipient box if it is empty, otherwise on the subject. The send
' button builds a MailMessage from the text boxes and sends it, closing the form only on success.
' The selection button builds the address-book dataset and view on first use, shows frmMailSel,
' and appends the chosen address to the recipients with ";" as separator. On closing, the dataset
' and view are released and the attachment file is deleted from disk, whether or not the mail was
' sent.
Imports System.Windows.Forms
Imports Syvoza.slTools
Imports Syvoza.slBase
Imports C1.Win.C1Command
Imports C1.Win.C1Input
Imports C1.Win.C1List
Imports C1.Win.C1FlexGrid
Imports C1.Data
Imports C1.C1Zip
Imports Syvoza.slConnect
Imports System.Drawing.Printing


Imports System.Net.Mail

Public Class frmMail
    Inherits frmBaseDlg
    ''' <summary>
    ''' Path of the file attached on send. Only the four-argument constructor sets it, and
    ''' FormClosing deletes that file.
    ''' </summary>
    Private attachementFile As String
	''' <summary>
	''' Stays Nothing until the first recipient selection, so it doubles as the flag for
	''' InitEmailList and for the cleanup in FormClosing.
	''' </summary>
	Private dvMail As C1.Data.C1DataView = Nothing
	Private DSMail As C1.Data.C1DataSet

    ''' <summary>
    ''' Setting this before the form is shown makes Load move the focus to the subject instead of
    ''' the recipients.
    ''' </summary>
    Public WriteOnly Property Destination() As String
        Set(ByVal value As String)
            textTo.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Fills only the body. Sender, server and subject are left empty, and no attachment path is
    ''' stored.
    ''' </summary>
    Public Sub New(ByVal msg As String)
        MyBase.New()
        InitializeComponent()
        textMsg.Text = msg
        tbStatus.Text = "Le document pdf est attaché à l'email et prêt à être envoyé."
    End Sub

    ''' <summary>
    ''' The file name given here is attached by SendMail and deleted from disk by FormClosing.
    ''' </summary>
    Public Sub New(ByVal subject As String, ByVal sender As String, ByVal smtp As String, ByVal filename As String)
        MyBase.New()
        'Ceci appelle la méthode requise par le Concepteur Windows Form.
        InitializeComponent()
        textFrom.Text = sender
        textSMTPServer.Text = smtp
        textSubject.Text = subject
        attachementFile = filename
        tbStatus.Text = "Le document pdf est attaché à l'email et prêt à être envoyé."
        'Ajoutez une initialisation quelconque après l'appel InitializeComponent().
    End Sub

	Private Sub frmMail_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetIcon(My.Resources.mail_write_16)
		If Me.textTo.Text.Length = 0 Then
			Me.ActiveControl = Me.textTo
			Me.textTo.SelectAll()
		Else
			Me.ActiveControl = Me.textSubject
			Me.textSubject.SelectAll()
		End If
	End Sub

	'envoi d'un email
	Private Sub SendMail()
		'Si l'adresse du destinataire n'est pas renseigné il ne faut pas continuer l'envoi du mail
		If Me.textTo.Text.Length = 0 Then
			SyvozaMessage.Show("Vous devez entrer les destinataires de l'e-mail", "Erreur de saisie")
			Exit Sub
		End If
		' Disabling the button and calling DoEvents lets the status text repaint before the
		' blocking Send and blocks a second click. The Finally block enables the button again.
		Me.butnSendMail.Enabled = False
		Me.tbStatus.Text = "Envoi en cours ..."
        Application.DoEvents()
		Dim mail As MailMessage = Nothing
		Try

			'Instanciation de l'objet mail
			mail = New MailMessage

			'Preparation du mail
			With mail
				.From = New MailAddress(Me.textFrom.Text.Trim)
                If textTo.Text.Contains(";") Then
                    Dim destCol As String() = Me.textTo.Text.Trim.Split(";"c)
                    For Each dest In destCol
                        .To.Add(dest.Trim)
                    Next
                Else
                    .To.Add(Me.textTo.Text.Trim)
                End If

				.Subject = Me.textSubject.Text.Trim
				.Priority = MailPriority.Normal
				' The body is sent as HTML, so any markup typed into textMsg is rendered by the
				' recipient's client.
				.IsBodyHtml = True
				.Body = Me.textMsg.Text
				If attachementFile IsNot Nothing AndAlso attachementFile.Length <> 0 Then
					.Attachments.Add(New Attachment(attachementFile))
				End If
			End With

			'Envoi du mail
			Using SmtpMail As New SmtpClient(Me.textSMTPServer.Text.Trim)
				SmtpMail.Send(mail)
			End Using

			'Disposer du mail
			mail.Dispose()
            ' Closing only on success means the attachment is kept for a retry after an error,
            ' until the user closes the form.
            Me.Close()
		Catch exFormat As FormatException
			SyvozaMessage.Show("Adresse email invalide", "erreur de saisie")
            Me.tbStatus.Text = ""
		Catch ex As Exception
			' Any other failure, such as the server or the attachment, shows the full exception
			' text in the status box and leaves the form open.
			Me.tbStatus.Text = "Erreur d'envoi du message: " + ControlChars.CrLf + cTools.GetFullExceptionText(ex)
		Finally
			If mail IsNot Nothing Then mail.Dispose()
			Me.butnSendMail.Enabled = True
		End Try
	End Sub

	''' <summary>
	''' The view reads the "Mail" table sorted on description, and Fill loads all rows once per form
	''' instance.
	''' </summary>
	Private Sub InitEmailList()
		DSMail = New C1.Data.C1DataSet
		DSMail.CaseSensitive = False
		DSMail.DataLibrary = "slDataLibrary"
		DSMail.DataSetDef = "DSMail"
        DSMail.EnforceConstraints = False
		DSMail.FillOnRequest = False
		DSMail.Locale = New System.Globalization.CultureInfo("fr-FR")
		DSMail.Name = "DSMail"
		DSMail.SchemaClassName = "Syvoza.slDataLibrary.DataClass"

		'Vue avec tri par adresse
		dvMail = New C1.Data.C1DataView()
		dvMail.DataSet = DSMail
		dvMail.Sort = "description"
		dvMail.TableName = "Mail"

		DSMail.Fill()
	End Sub

	Private Sub SelectDest()
        If dvMail Is Nothing Then
			InitEmailList()
		End If

        Using frm As New frmMailSel

			frm.DSMail = Me.DSMail
			frm.dvMail = Me.dvMail
			Dim sDest As String
			' The list shows the fullDesc column keyed by id. Result is expected to look like
			' "Name (address)".
			Dim dr As DialogResult = frm.ShowDialog("Sélection des destinataires", dvMail, "fullDesc", "id")
			If dr = Windows.Forms.DialogResult.OK Then
				sDest = cTools.SubstringAfter(frm.Result, " (").TrimEnd(")"c)
				AddDest(sDest)
			End If

		End Using

	End Sub

	''' <summary>
	''' The ";" is added only when the box already holds text, so no empty leading entry reaches the
	''' split in SendMail.
	''' </summary>
	Private Sub AddDest(ByVal addr As String)
		If Me.textTo.Text.Length <> 0 Then
			Me.textTo.Text &= ";"
		End If
		Me.textTo.Text &= addr
	End Sub

    Private Sub butnSendMail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butnSendMail.Click
		SendMail()
	End Sub

	''' <summary>
	''' Errors during cleanup and file deletion are swallowed so that closing the form is never
	''' blocked.
	''' </summary>
	Private Sub frmMail_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		Try
			If dvMail IsNot Nothing Then

				DSMail.Clear()
				dvMail.Dispose()
				DSMail.Dispose()
				dvMail = Nothing
			End If
		Catch ex As Exception

		End Try
		'on efface le fichier pdf attaché à l'email
		If attachementFile IsNot Nothing AndAlso attachementFile.Length <> 0 Then
			Try
				My.Computer.FileSystem.DeleteFile(attachementFile)

			Catch ex As Exception

			End Try
		End If
	End Sub

    Private Sub btSelectDest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSelectDest.Click
        SelectDest()
    End Sub
End Class
