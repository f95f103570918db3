' Shows a modal list from which the user picks one item, then returns that choice to the caller.
' The caller may set DefaultSelection and Description first, then calls ShowDialog with a data
' source and the member names for display and value. Afterwards it reads Result for the shown text
' or ResultValue for the bound value. The user picks with the OK button, a double-click, or digit
' keys 1–9. Subclasses react to a pick by overriding ProcessOK.
Option Explicit On
Option Strict On
Imports System.Windows.Forms

Public Class frmList
    Inherits frmToolsBase

#Region "Properties"

    Private mDefaultSelection As Object

    Public Property DefaultSelection() As Object
        Private Get
            DefaultSelection = mDefaultSelection
        End Get
        Set(ByVal value As Object)
            mDefaultSelection = value
        End Set
    End Property

    Public Property Description() As String
        Private Get
            Description = lblText.Text
        End Get
        Set(ByVal value As String)
            lblText.Text = value
        End Set
    End Property

    Public ReadOnly Property Result() As String
        Get
            Result = lstItems.Text
        End Get
    End Property

    Public ReadOnly Property ResultValue() As Object
        Get
            ResultValue = lstItems.SelectedValue
        End Get
    End Property

#End Region
#Region "Methods"

    Public Sub BigSize()
        lstItems.Font = New Font(lstItems.Font.FontFamily, 12, FontStyle.Regular)
    End Sub

    Public Overloads Function ShowDialog(ByVal titre As String, ByVal source As Object) As DialogResult
        ' Binds with the display member "Value" and the value member "ID".
        ShowDialog = Me.ShowDialog(titre, source, "Value", "ID")
    End Function

    Public Overloads Function ShowDialog(ByVal titre As String, ByVal source As Object, ByVal disp As String, ByVal value As String) As DialogResult
        Me.Text = titre
        lstItems.DisplayMember = disp
        lstItems.ValueMember = value
        lstItems.DataSource = source
        ' Runs after DataSource is set, because SelectedValue can only match an item once the list
        ' is bound.
        If Not DefaultSelection Is Nothing Then
            lstItems.SelectedValue = DefaultSelection
        End If
        ' With no description, the list takes the label's place and height. The Top check stops
        ' this from running a second time when the form is shown again.
        If lblText.Text.Length = 0 AndAlso lstItems.Top <> lblText.Top Then
            lblText.Visible = False
            lstItems.Top = lblText.Top
            lstItems.Height += lblText.Height
        End If
        Return MyBase.ShowDialog()
    End Function

    Protected Overridable Sub ProcessOK()
    End Sub

#End Region
#Region "Events"

    Private Sub lstitems_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lstItems.DoubleClick
        ProcessOK()
        ' Setting DialogResult closes the modal dialog.
        DialogResult = DialogResult.OK
    End Sub

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        ProcessOK()
    End Sub

    Private Sub lstItems_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles lstItems.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            Exit Sub
        End If
        Dim i As Integer
        If e.KeyCode >= Keys.D1 And e.KeyCode <= Keys.D9 Then
            ' Key 3 gives i = 2, which is the third item.
            i = e.KeyCode - Keys.D1
        ElseIf e.KeyCode >= Keys.NumPad1 And e.KeyCode <= Keys.NumPad9 Then
            i = e.KeyCode - Keys.NumPad1
        Else
            Exit Sub
        End If
        ' A digit beyond the item count is ignored and left unhandled.
        If lstItems.Items.Count > i Then
            lstItems.SelectedIndex = i
            e.Handled = True
            ProcessOK()
            DialogResult = DialogResult.OK
        End If
    End Sub

#End Region
End Class
