' Shows an accumulating log in a rich text box, colored by level, and lets the user print or save
' it. Every public Add, AddLine and format overload ends in the private Add(msg, level, newLine).
' That method styles the selection, appends the text and scrolls, then puts the normal font and
' color back. A Fatal message also raises the flag read through HasFatal. Printing copies the text
' into stringToPrint, and the PrintPage handler uses it up one page at a time.
Imports System.Drawing.Printing
Partial Public Class frmExtendedMessage

#Region "Enumerations"
    ''' <summary>
    ''' Erreur and Warning carry the same values as Fatal and Attention, so they reach the same
    ''' Select Case branches in Add.
    ''' </summary>
    Public Enum MessageLevel
        Fatal = 0
        Attention = 1
        Information = 2
        Title = 3
        Trace = 4
        ' The names that 006 gives the levels
        Erreur = Fatal
        Warning = Attention
    End Enum
#End Region
#Region "Champs"
    ''' <summary>
    ''' These are captured once in the constructor. attentionFont is the normal font itself, so
    ''' Attention text differs from plain text only by its brown color.
    ''' </summary>
    Private normalFont As Font
    Private normalColor As Color
    Private fatalFont As Font
    Private attentionFont As Font
    Private titleFont As Font

    ''' <summary>
    ''' Only Add sets this, on a Fatal message, so HasFatal reports whether any Fatal text has been
    ''' added since the form was created.
    ''' </summary>
    Private m_HasFatal As Boolean

    ''' <summary>
    ''' Holds the text still to be printed. The Print click fills it, and each printed page removes
    ''' what it drew.
    ''' </summary>
    Private stringToPrint As String
#End Region

#Region "Constructeur"
    Public Sub New()
        InitializeComponent()
        ' This must follow InitializeComponent, which creates rtbMessage. The box's starting
        ' selection font and color become the values Add restores after each styled append.
        normalFont = rtbMessage.SelectionFont
        normalColor = rtbMessage.SelectionColor
        ' New Font(prototype, style) keeps the family and size of the normal font and only adds
        ' bold.
        fatalFont = New Font(normalFont, FontStyle.Bold)
        attentionFont = normalFont
        titleFont = New Font(normalFont, FontStyle.Bold)
        ' Cancel is hidden unless the caller sets AllowCancel to True.
        btCancel.Visible = False
        Me.Icon = cTools.GetIcon(My.Resources.about_16)
    End Sub
#End Region

#Region "(Des)Affichage"
    Public Property AllowCancel() As Boolean
        Get
            Return btCancel.Visible
        End Get
        Set(ByVal Value As Boolean)
            btCancel.Visible = Value
        End Set
    End Property

    Public ReadOnly Property HasFatal() As Boolean
        Get
            Return m_HasFatal
        End Get
    End Property

    Public Property Title() As String
        Get
            Return Me.Text
        End Get
        Set(ByVal Value As String)
            Me.Text = Value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return Me.lblDesc.Text
        End Get
        Set(ByVal Value As String)
            Me.lblDesc.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' Sets the caption and description label, then shows the form modally and returns whichever
    ''' DialogResult closed it.
    ''' </summary>
    Overloads Function ShowDialog(ByVal title As String, ByVal desc As String) As DialogResult
        Me.Title = title
        Me.Description = desc
        Return MyBase.ShowDialog()
    End Function
#End Region

#Region "Ajout d'informations"
    ''' <summary>
    ''' Appends a bare line break without scrolling, unlike AddLine(), which also calls
    ''' ScrollToCaret.
    ''' </summary>
    Public Sub NewLine()
        rtbMessage.AppendText(vbNewLine)
    End Sub

    ''' <summary>
    ''' The format overloads run String.Format and then call Add. For example, AddLineFormat("{0}
    ''' errors", 3) appends "3 errors" and a line break at Information level.
    ''' </summary>
    Public Sub AddLineFormat(ByVal formatStr As String, ByVal ParamArray Args() As Object)
        Add(String.Format(formatStr, Args), MessageLevel.Information, True)
    End Sub

    Public Sub AddLineFormat(ByVal level As MessageLevel, ByVal formatStr As String, ByVal ParamArray Args() As Object)
        Add(String.Format(formatStr, Args), level, True)
    End Sub

    Public Sub AddFormat(ByVal formatStr As String, ByVal ParamArray Args() As Object)
        Add(String.Format(formatStr, Args), MessageLevel.Information, False)
    End Sub

    Public Sub AddFormat(ByVal level As MessageLevel, ByVal formatStr As String, ByVal ParamArray Args() As Object)
        Add(String.Format(formatStr, Args), level, False)
    End Sub

    Public Sub AddLine()
        Add("", MessageLevel.Information, True)
    End Sub

    Public Sub AddLine(ByVal msg As String, Optional ByVal level As MessageLevel = MessageLevel.Information)
        Add(msg, level, True)
    End Sub

    Public Sub Add(ByVal msg As String, Optional ByVal level As MessageLevel = MessageLevel.Information)
        Add(msg, level, False)
    End Sub

    ''' <summary>
    ''' Styling is done by setting SelectionFont and SelectionColor before AppendText. Resetting
    ''' them afterwards keeps later Information or Trace text in the normal look.
    ''' </summary>
    Private Sub Add(ByVal msg As String, ByVal level As MessageLevel, ByVal newLine As Boolean)
        Select Case level
            Case MessageLevel.Fatal
                rtbMessage.SelectionFont = fatalFont
                rtbMessage.SelectionColor = Color.Red
                rtbMessage.AppendText(msg)
                rtbMessage.ScrollToCaret()
                rtbMessage.SelectionFont = normalFont
                rtbMessage.SelectionColor = normalColor
                m_HasFatal = True
            Case MessageLevel.Attention
                rtbMessage.SelectionFont = attentionFont
                rtbMessage.SelectionColor = Color.Brown
                rtbMessage.AppendText(msg)
                rtbMessage.ScrollToCaret()
                rtbMessage.SelectionFont = normalFont
                rtbMessage.SelectionColor = normalColor
            Case MessageLevel.Title
                rtbMessage.SelectionFont = titleFont
                rtbMessage.SelectionColor = Color.Blue
                rtbMessage.AppendText(msg)
                rtbMessage.ScrollToCaret()
                rtbMessage.SelectionFont = normalFont
                rtbMessage.SelectionColor = normalColor

            ' Information and Trace text is appended without changing the formatting. A value
            ' matching no Case appends nothing, though the line break below still applies.
            Case MessageLevel.Information, MessageLevel.Trace
                rtbMessage.AppendText(msg)
                rtbMessage.ScrollToCaret()
        End Select
        ' The line break comes after the formatting has been reset, so it carries the normal font
        ' and color.
        If (newLine) Then
            rtbMessage.AppendText(vbNewLine)
            rtbMessage.ScrollToCaret()
        End If
    End Sub
#End Region

#Region "Gestion du texte"
    Public Function HasMessage() As Boolean
        Return Not rtbMessage.TextLength = 0
    End Function

    Public Function GetMessage() As String
        Return rtbMessage.Text
    End Function

    ''' <summary>
    ''' Only the text is emptied. HasFatal and the font fields keep their values.
    ''' </summary>
    Public Sub ClearMessage()
        rtbMessage.Text = ""
    End Sub
#End Region

#Region "Impression et sauvegarde"
    ''' <summary>
    ''' WithEvents lets the Handles clause below attach thePrinter_PrintPage.
    ''' </summary>
    Private WithEvents thePrinter As New PrintDocument
    Private Sub btPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPrint.Click
        ' A copy of the plain text is taken, so the print handler can shorten it without touching
        ' the box. Print then raises PrintPage again for as long as HasMorePages is True.
        stringToPrint = rtbMessage.Text
        thePrinter.DocumentName = Title
        thePrinter.Print()
    End Sub

    Private Sub thePrinter_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles thePrinter.PrintPage
        Dim fit As Integer = 0
        Dim line As Integer = 0
        ' MeasureString puts in fit the number of characters that fit the margin rectangle. It
        ' uses the same font and format as DrawString so the two agree. For example, 5000
        ' characters with 1800 fitting leaves 3200, and HasMorePages becomes True.
        e.Graphics.MeasureString(stringToPrint, Me.Font, e.MarginBounds.Size, StringFormat.GenericTypographic, fit, line)
        e.Graphics.DrawString(stringToPrint, Me.Font, Brushes.Black, e.MarginBounds, StringFormat.GenericTypographic)
        ' Printing uses the form's Font in black, so the rich text colors and bold are not
        ' reproduced on paper.
        stringToPrint = stringToPrint.Substring(fit)
        e.HasMorePages = stringToPrint.Length > 0
    End Sub

    Private Sub btSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSave.Click
        Dim fileName As String = cTools.GetSaveFileName("Fichier texte (*.txt)|*.txt|Tous les fichiers|*.*", "Nom du fichier de sauvegarde")
        ' The file is written only when GetSaveFileName returns a name. With append False, an
        ' existing file is overwritten.
        If Not IsNothing(fileName) Then
            My.Computer.FileSystem.WriteAllText(fileName, rtbMessage.Text, False)
        End If
    End Sub
#End Region

End Class
