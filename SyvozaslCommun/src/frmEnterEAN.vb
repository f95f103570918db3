' Dialog for entering an EAN barcode for one color and size. OK accepts the code only when it
' passes the EAN check and is found neither in the database nor in ExtendedDuplicateList;
' otherwise it shows a message and stays open. Delete empties the code and closes with OK, so the
' caller reads an empty Result.
Imports C1.Win.C1Input
Public Class frmEnterEAN

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Codes the caller has already entered; when this is Nothing, the check is skipped.
    ''' </summary>
    Public Property ExtendedDuplicateList() As ArrayList

    Public Overloads Function ShowDialog(ByVal color As String, ByVal size As String, ByVal currentCode As String) As System.Windows.Forms.DialogResult
        Me.SetIcon(My.Resources.Resources.Barcode_16)
        btDelete.Visible = False
        lblCoul.Text = color
        lblTaille.Text = size
        ' The two-argument overload passes an empty string here.
        tbEAN.Value = currentCode
        lblInvalide.Visible = False
        lblExistant.Visible = False
        Me.HelpIndex = slBase.HelpPage.PageGestionArticles
        Return MyBase.ShowDialog()
    End Function
    Public Overloads Function ShowDialog(ByVal color As String, ByVal size As String) As System.Windows.Forms.DialogResult
        Return ShowDialog(color, size, "")
    End Function
    Public ReadOnly Property Result() As String
        Get
            Return tbEAN.Value
        End Get
    End Property

    ''' <summary>
    ''' Checks run in order (format, then database, then the caller's list), and only the first
    ''' failure is shown.
    ''' </summary>
    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        If tbEAN.Value Is DBNull.Value OrElse Not slTools.cTools.CheckEAN(tbEAN.Value) Then
            Beep()
            lblInvalide.Visible = True
            lblExistant.Visible = False
            ' Resetting DialogResult to None keeps the form open.
            Me.DialogResult = Windows.Forms.DialogResult.None
        ElseIf (Utils.CheckDuplicateEAN(tbEAN.Value) <> 0) Then
            Beep()
            lblExistant.Text = "Code existant dans la base !"
            lblInvalide.Visible = False
            lblExistant.Visible = True
            Me.DialogResult = Windows.Forms.DialogResult.None
        ElseIf (Not ExtendedDuplicateList Is Nothing) AndAlso ExtendedDuplicateList.Contains(CStr(tbEAN.Value)) Then
            Beep()
            lblExistant.Text = "Code déjà entré dans ce bon !"
            lblExistant.Visible = True
            lblInvalide.Visible = False
            Me.DialogResult = Windows.Forms.DialogResult.None
        End If
    End Sub

    Private Sub btDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDelete.Click
        tbEAN.Value = ""
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
