''' <summary>
''' Text-entry dialog whose ShowDialog overloads set the title, a message label and the starting
''' text; the shorter overloads pass empty strings. OK or F8 runs ValidateForm: empty text puts a
''' required-entry message in Label1 and keeps the dialog open, otherwise it closes with OK and
''' Result gives the text.
''' </summary>
Public Class frmEnterMultiline

    Public Sub New()
        InitializeComponent()
        ' Lets the form see F8 in its KeyDown handler even while a child control has focus.
        KeyPreview = True
    End Sub

    Public Overloads Function ShowDialog(ByVal title As String, _
                                         ByVal ErrorText As String, _
                                         ByVal InputStr As String) As System.Windows.Forms.DialogResult
        Text = title
        Label1.Text = ErrorText
        tbName.Text = InputStr
        Return MyBase.ShowDialog()
    End Function

    Public Overloads Function ShowDialog(ByVal title As String) As System.Windows.Forms.DialogResult
        Return ShowDialog(title, "", "")
    End Function

    Public Overloads Function ShowDialog(ByVal title As String, _
                                         ByVal ErrorText As String) As System.Windows.Forms.DialogResult
        Return ShowDialog(title, ErrorText, "")
    End Function


    Public Sub SetDescription(ByVal desc As String)
        lblDesc.Text = desc
    End Sub

    Public WriteOnly Property HideEntry() As Boolean
        Set(ByVal Value As Boolean)
            ' Setting False does nothing, so masking, once on, stays on.
            If Value Then tbName.PasswordChar = "*"c
        End Set
    End Property

    Public ReadOnly Property Result() As String
        Get
            Return tbName.Text
        End Get
    End Property

    Private Sub ValidateForm()
        If tbName.Text.Length = 0 Then
            ' The same label that shows the caller's ErrorText is reused for the required-entry
            ' message.
            Label1.Text = "La saisie est obligatoire"
            DialogResult = Windows.Forms.DialogResult.None
        Else
            DialogResult = Windows.Forms.DialogResult.OK
            Exit Sub
        End If
    End Sub

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        ValidateForm()
    End Sub

    ''' <summary>
    ''' F8 runs the same check as OK; Enter is not used because it could belong to the multiline
    ''' text.
    ''' </summary>
    Private Sub frmEnterMultiline_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F8 Then
            ValidateForm()
            e.Handled = True
        End If
    End Sub
End Class
