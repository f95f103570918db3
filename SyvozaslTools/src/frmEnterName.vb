' Shows a modal text-entry dialog. Callers may set MaxSize and HideEntry first. Each ShowDialog
' overload then fills the title, the message label and the starting text, applies the length limit
' and selects the text. The OK handler rejects blank input, and Result returns the trimmed text
' afterwards.
Imports System.Windows.Forms

Public Class frmEnterName

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Default cap on input length. It only reaches the text box when ShowDialog runs, so MaxSize
    ''' must be set before that call.
    ''' </summary>
    Private maxTextLenght As Integer = 32767
    WriteOnly Property MaxSize() As Integer
        Set(ByVal size As Integer)
            maxTextLenght = size
        End Set
    End Property
    Overloads Function ShowDialog(ByVal title As String, ByVal ErrorText As String, ByVal InputStr As String) As DialogResult
        Me.Text = title
        Label1.Text = ErrorText
        Me.tbName.Text = InputStr
        Me.tbName.MaxLength = maxTextLenght
        tbName.SelectAll()
        Me.ActiveControl = tbName
        Return MyBase.ShowDialog()
    End Function
    Overloads Function ShowDialog(ByVal title As String, ByVal ErrorText As String) As DialogResult
        Return Me.ShowDialog(title, ErrorText, "")
    End Function
    Overloads Function ShowDialog(ByVal title As String) As DialogResult
        Return Me.ShowDialog(title, "", "")
    End Function
    Public Sub SetDescription(ByVal desc As String)
        lblDesc.Text = desc
    End Sub
    WriteOnly Property HideEntry() As Boolean
        Set(ByVal hide As Boolean)

            ' Masking is one-way: setting False never clears a mask set earlier.
            If hide Then
                tbName.PasswordChar = "*"c
            End If
        End Set
    End Property
    ReadOnly Property Result() As String
        Get
            Return tbName.Text.Trim
        End Get
    End Property

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        If tbName.Text.Trim.Length = 0 Then
            Label1.Text = "La saisie est obligatoire"
            ' Resetting DialogResult to None keeps the modal form open, so the user stays until
            ' non-blank text is entered.
            Me.DialogResult = DialogResult.None
        End If
    End Sub
End Class
