Imports System.Drawing.Printing
Imports Syvoza.slTools

''' <summary>
''' Base print engine over a print document: page defaults from the printer, render objects added
''' one after the other, then a preview, a print with a number of copies, a pdf or an e-mail.
''' </summary>
Public Class cPrinter
    Implements IDisposable

    Protected WithEvents printDoc As C1.C1Preview.C1PrintDocument
    ' Printer used for the print; Nothing when no printer is installed.
    Protected ps As PrinterSettings
    Private breakBeforeNext As Boolean
    ' Printer chosen in a ucPrinterList for the next print only.
    Friend Shared nextPrinterName As String
    Private disposed As Boolean

    Public Sub New()
        printDoc = New C1.C1Preview.C1PrintDocument
        If Utils.HasPrinterInstalled Then ps = New PrinterSettings
        If ps IsNot Nothing AndAlso nextPrinterName IsNot Nothing Then ps.PrinterName = nextPrinterName
        nextPrinterName = Nothing
    End Sub

    Protected Overridable Sub PrinterLoadPrintDefaults()
        If Not ps Is Nothing Then printDoc.PageLayout.PageSettings.AssignFrom(ps.DefaultPageSettings)
    End Sub

    Public Shared Function MMtoInch(ByVal mm As Integer) As Integer
        ' Hundredths of an inch, the unit of the print margins: 10 mm give 39.
        Return PrinterUnitConvert.Convert(mm * 10, PrinterUnit.TenthsOfAMillimeter, PrinterUnit.Display)
    End Function

    Public Function AddElement(ByVal ro As C1.C1Preview.RenderObject) As Integer
        ' NewPage puts the next element at the top of a new page.
        If breakBeforeNext Then ro.BreakBefore = C1.C1Preview.BreakEnum.Page
        breakBeforeNext = False
        printDoc.Body.Children.Add(ro)
        Return printDoc.Body.Children.Count - 1
    End Function

    ''' <summary>
    ''' Empties the document, so that what is added next is printed on its own (ucEtiq prints each
    ''' sheet separately).
    ''' </summary>
    Public Sub ClearContent()
        printDoc.Body.Children.Clear()
    End Sub

    Public Sub NewPage()
        breakBeforeNext = True
    End Sub

    Public Function NewLine() As Integer
        Return NewLine(1)
    End Function

    Public Function NewLine(ByVal nbLines As Integer) As Integer
        Return AddElement(New C1.C1Preview.RenderText(String.Join(vbCrLf, Enumerable.Repeat(" ", nbLines))))
    End Function

    Public Sub LaunchPrintDoc(ByVal title As String, ByVal preview As Boolean)
        LaunchPrintDoc(title, preview, 1)
    End Sub

    Public Sub LaunchPrintDoc(ByVal title As String, ByVal preview As Boolean, ByVal copies As Integer)
        printDoc.DocumentInfo.Title = title
        If preview Then
            Using frm As New frmPrev
                frm.Text = title
                frm.Document = printDoc
                If Not ps Is Nothing Then frm.PrinterName = ps.PrinterName
                frm.ShowDialog()
            End Using
        ElseIf Not ps Is Nothing Then
            ps.Copies = CShort(copies)
            printDoc.Print(ps)
        Else
            SyvozaMessage.Show("Aucune imprimante n'est installée.", title, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Writes the document as a pdf. Without a file name, the user chooses one; Nothing when he
    ''' cancels. Returns the file name.
    ''' </summary>
    Public Function BuildPdf(ByVal fileName As String) As String
        If String.IsNullOrEmpty(fileName) Then fileName = cTools.GetSaveFileName("Adobe PDF (*.pdf)|*.pdf", "Enregistrer en PDF")
        If fileName Is Nothing Then Return Nothing
        printDoc.Generate()
        printDoc.Export(fileName)
        Return fileName
    End Function

    Private Shared Function PdfFileName(ByVal title As String) As String
        ' The attachment is named after the document, without the characters a file name refuses.
        Return IO.Path.Combine(IO.Path.GetTempPath(), String.Join("_", title.Split(IO.Path.GetInvalidFileNameChars())) & ".pdf")
    End Function

    ''' <summary>
    ''' Opens the mail dialog with the document attached as a pdf.
    ''' </summary>
    Public Sub EmailDoc(ByVal title As String, ByVal destination As String)
        Using frm As New frmMail(title, slBase.defs.MyPoste.MailSender, slBase.defs.MyPoste.SMTPServer, BuildPdf(PdfFileName(title)))
            frm.Destination = destination
            frm.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Sends the document as a pdf without a dialog, through the workstation's mail settings.
    ''' </summary>
    Public Sub DirectEmailDoc(ByVal subject As String, ByVal message As String, ByVal destination As String)
        Dim fileName As String = BuildPdf(PdfFileName(subject))
        Using mail As New Net.Mail.MailMessage(slBase.defs.MyPoste.MailSender, destination, subject, message)
            mail.IsBodyHtml = True
            mail.Attachments.Add(New Net.Mail.Attachment(fileName))
            Using smtp As New Net.Mail.SmtpClient(slBase.defs.MyPoste.SMTPServer)
                smtp.Send(mail)
            End Using
        End Using
        IO.File.Delete(fileName)
    End Sub

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposed AndAlso disposing Then printDoc.Dispose()
        Me.disposed = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

End Class
