' Shows a modal dialog where the user checks several criteria and chooses whether they are
' combined with OR or AND. Either ShowDialog overload fills theCritList with cListItem entries,
' binds it to lstCrit and pre-checks the IDs the caller passes in, then blocks until the form
' closes. Afterwards the caller reads the choices through FillCritList, ReadableCritList, IsOr,
' CountChecked and ItemCheck. The OR/AND group box is enabled only while two or more items are
' checked. The OK button or F8 closes with OK, and the Clear button or F4 unchecks everything.
Imports Syvoza.slTools
Imports C1.Data
Public Class frmMultiCrit
    Private theCritList As New System.Collections.ArrayList

    Public Shadows Function ShowDialog(ByVal dv As C1DataView, ByVal critArray As ArrayList) As System.Windows.Forms.DialogResult
        Dim i As Integer
        For i = 1 To dv.Count - 1
            ' Each item takes its text from the "nom" column and its ID from the "id" column.
            theCritList.Add(New cListItem(CStr(dv(i)("nom")), CInt(dv(i)("id"))))
        Next
        InitControls(critArray)
        Return MyBase.ShowDialog()
    End Function

    Public Shadows Function ShowDialog(ByVal critList As ArrayList, ByVal critArray As ArrayList) As System.Windows.Forms.DialogResult
        ' The caller's ArrayList object becomes the data source, so no copy is made.
        theCritList = critList
        InitControls(critArray)
        Return MyBase.ShowDialog()
    End Function

    Private Sub InitControls(ByVal critArray As ArrayList)
        With lstCrit
            .DisplayMember = "Value"
            .ValueMember = "id"
            .DataSource = theCritList

            'Coche le(s) chk déjà choisi(s)
            If critArray.Count <> 0 Then
                Dim i As Integer
                For i = 0 To .Items.Count - 1
                    ' critArray holds boxed integer IDs, and Contains compares them by value.
                    If critArray.Contains(CType(.Items(i), cListItem).ID) Then
                        .SetItemChecked(i, True)
                    End If
                Next
            End If
        End With

        If lstCrit.CheckedItems.Count < 2 Then gbFilterType.Enabled = False
    End Sub

    Public Sub FillCritList(ByRef lst As ArrayList)
        ' IDs are added in list order, replacing whatever lst held before.
        Dim lEnumerator As IEnumerator = lstCrit.CheckedItems.GetEnumerator
        lst.Clear()

        While lEnumerator.MoveNext
            lst.Add(CType(lEnumerator.Current, cListItem).ID)
        End While
    End Sub


    Public ReadOnly Property ReadableCritList() As String
        Get
            If lstCrit.CheckedItems.Count = 0 Then Return ""

            Dim lEnumerator As IEnumerator
            Dim lText As String
            If rbOr.Checked Then
                lText = My.Resources.TxtOu
            Else
                lText = My.Resources.TxtEt
            End If

            Dim sb As New System.Text.StringBuilder

            lEnumerator = lstCrit.CheckedItems.GetEnumerator
            While lEnumerator.MoveNext
                sb.Append(CType(lEnumerator.Current, cListItem).Value)
                sb.Append(lText)
            End While

            'Supprime le dernier séparateur
            With sb
                ' Trims the trailing separator on the assumption that both the OR and AND resource
                ' strings are exactly four characters long.
                .Length = .Length - 4
            End With

            Return sb.ToString
        End Get
    End Property

    Public Property IsOr() As Boolean
        Get
            Return rbOr.Checked
        End Get
        Set(ByVal Value As Boolean)
            rbOr.Checked = Value
        End Set
    End Property

    Public ReadOnly Property CountChecked() As Integer
        Get
            Return lstCrit.CheckedItems.Count
        End Get
    End Property

    ''' <summary>
    ''' Returns the ID of the first checked item, or 0 when nothing is checked.
    ''' </summary>
    Public ReadOnly Property ItemCheck() As Integer
        Get
            If lstCrit.CheckedItems.Count = 0 Then Return 0
            Return CType(lstCrit.CheckedItems.Item(0), cListItem).ID
        End Get
    End Property

    Private Sub ValidateForm()
        ' Setting DialogResult on a modal form closes it.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub ClearChecked()
        Dim i As Integer
        For i = 0 To lstCrit.Items.Count - 1
            lstCrit.SetItemChecked(i, False)
        Next
    End Sub

    Private Sub lstCrit_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lstCrit.ItemCheck
        Dim n As Integer

        ' ItemCheck fires before the state changes, so the pending change is added by hand. For
        ' example, with one item checked, checking a second gives n = 2 and enables the group.
        n = lstCrit.CheckedItems.Count
        If e.NewValue = CheckState.Checked Then
            n = n + 1
        Else
            n = n - 1
        End If

        Select Case n
            Case 0, 1
                gbFilterType.Enabled = False
            Case Else
                gbFilterType.Enabled = True
        End Select
    End Sub

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        ValidateForm()
    End Sub

    Private Sub btClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClear.Click
        ClearChecked()
    End Sub

    Private Sub frmMultiCrit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F8
                ValidateForm()
            Case Keys.F4
                ClearChecked()
        End Select
    End Sub
End Class
