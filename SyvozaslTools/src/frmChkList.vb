' Dialog that binds a source to a checked list and reports what the user checked, with an
' all-items box that overrides single choices. ShowDialog binds the list, disables OK and opens
' modally. ItemCheck fires before the checked count changes, so unchecking with a count of 1 means
' nothing stays checked and OK is disabled. The all-items box enables OK and locks the list.
' Result and IndexResult check every row first when it is set, while Count returns -1. F4 toggles
' that box if it is visible, and Enter with OK enabled calls the overridable ValidateSelection and
' closes with OK.
Partial Public Class frmChkList
    Inherits frmToolsBase

    Public Sub New()
        MyBase.New()

        'Cet appel est requis par le concepteur.
        InitializeComponent()

    End Sub

#Region " Méthodes "

    'Méthodes spécifiques
    '----------------------
    Public ReadOnly Property Result() As System.Windows.Forms.CheckedListBox.CheckedItemCollection
        Get
            If chkAll.Checked Then
                For i As Integer = 1 To lstItems.Items.Count
                    lstItems.SetItemChecked(i - 1, True)
                Next
            End If
            Return lstItems.CheckedItems
        End Get
    End Property

    Public ReadOnly Property IndexResult() As System.Windows.Forms.CheckedListBox.CheckedIndexCollection
        Get
            If chkAll.Checked Then
                For i As Integer = 1 To lstItems.Items.Count
                    lstItems.SetItemChecked(i - 1, True)
                Next
            End If
            Return lstItems.CheckedIndices
        End Get
    End Property

    Public Overridable ReadOnly Property Count() As Integer
        Get
            If chkAll.Checked Then
                Return -1
            Else
                Return lstItems.CheckedItems.Count
            End If
        End Get
    End Property

    Public Overloads Function ShowDialog(ByVal titre As String, ByVal source As Object, ByVal disp As String, ByVal value As String) As System.Windows.Forms.DialogResult
        Me.Text = titre
        lstItems.DisplayMember = disp
        lstItems.ValueMember = value
        lstItems.DataSource = source
        btOK.Enabled = False
        Return MyBase.ShowDialog()
    End Function

    Protected Overridable Sub ListSelectionChanged(ByVal checkAdded As Boolean)
        If checkAdded Then
            btOK.Enabled = True
        Else
            If lstItems.CheckedItems.Count = 1 Then
                btOK.Enabled = False
            Else
                btOK.Enabled = True
            End If
        End If
    End Sub

    Protected Overridable Sub SelectAllItems()
        If chkAll.Checked Then
            btOK.Enabled = True
            lstItems.Enabled = False
        Else
            lstItems.Enabled = True
            If lstItems.CheckedItems.Count = 0 Then
                btOK.Enabled = False
            Else
                btOK.Enabled = True
            End If
        End If
    End Sub

    Protected Overridable Sub ValidateSelection()

    End Sub
#End Region

#Region " Events "
    Private Sub btOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btOK.Click
        ValidateSelection()
    End Sub

    Private Sub lstItems_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lstItems.ItemCheck
        ListSelectionChanged(e.NewValue = CheckState.Checked)
    End Sub

    Private Sub chkAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAll.CheckedChanged
        SelectAllItems()
    End Sub

    Private Sub frmChkList_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F4 Then
            If chkAll.Visible Then
                chkAll.Checked = Not chkAll.Checked
            End If
        End If
    End Sub

    Private Sub frmChkList_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = vbCr AndAlso btOK.Enabled Then
            e.Handled = True
            Me.ValidateSelection()
            Me.DialogResult = DialogResult.OK
        End If
    End Sub
#End Region

End Class
