' Lets the user check several FournMagSimple rows loaded through DSFilterString, an optional
' excluded id and extendedFilter. It can also apply, save or delete named preselections held in
' DSMagSel, whose member ids sit in dvMag_Sel. On validation every checked id is written with the
' user id to the filter table for filterType, and a title is built from the names. A blank
' placeholder row with id 0 sits at index 0 of cbPreselect. It is removed before each
' DSMagSel.Update and added back afterwards, so it is never saved. skipSelectionEvent stops
' PreselectItem from reacting while preselection rows are being changed.
Imports Syvoza.slTools
Imports Syvoza.slConnect.defs
Imports Syvoza.slConnect
Imports Syvoza.slBase
Imports C1.Data

Public Class frmBaseMultiElemList
    Inherits frmChkList

    Private cnt As Integer
    Private title As String
    Private skipSelectionEvent As Boolean
    Private dummyRow As C1DataRow
    Private excludedId As Integer
    Protected titleTous As String
    Protected filterType As slBase.FilterTableType
    Protected DSFilterString As String
    Protected DS As C1.Data.C1DataSet
    Protected dvFilter As C1.Data.C1DataView
    Protected dvElems As C1.Data.C1DataView
    Protected extendedFilter As FilterCondition = Nothing
    Private _selectedName As String
    Private _selectedId As Integer

    Public Shadows Property SelectedName() As String
        Get
            Return _selectedName
        End Get
        Private Set(ByVal Value As String)
            _selectedName = Value
        End Set
    End Property

    Public Shadows Property SelectedId() As Integer
        Get
            Return _selectedId
        End Get
        Private Set(ByVal Value As Integer)
            _selectedId = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns -1 to mean "all" when chkAll is checked. Otherwise it returns the count taken in
    ''' ValidateSelection, so it is meaningful only after validation.
    ''' </summary>
    Overrides ReadOnly Property Count() As System.Int32
        Get
            If chkAll.Checked Then
                Return -1
            Else
                Return cnt
            End If
        End Get
    End Property

    ReadOnly Property GetTitle() As String
        Get
            Return title
        End Get
    End Property

    Public Shadows Function ShowDialog(ByVal title As String) As System.Windows.Forms.DialogResult
        Return ShowDialog(title, 0)
    End Function

    Public Shadows Function ShowDialog(ByVal title As String, ByVal excludeId As Integer) As System.Windows.Forms.DialogResult
        Me.Text = title
        ' The id is stored before the base ShowDialog because the Load handler, which runs during
        ' that call, reads it to filter the rows.
        excludedId = excludeId

        Return MyBase.ShowDialog()
    End Function

    Private Sub frmMultiCliList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Filters As New FilterConditions
        Dim tables(0) As String
        tables(0) = "FournMagSimple"

        Filters.Add(New FilterCondition(DS, "FournMagSimple", DSFilterString))
        If excludedId <> 0 Then
            Filters.Add(New FilterCondition(DS, "FournMagSimple", "id<>" & excludedId))
        End If
        If Not extendedFilter Is Nothing Then Filters.Add(extendedFilter)

        DS.Fill(Filters, tables)

        DSMagSel.Fill()

        lstItems.DataSource = dvElems
        lstItems.DisplayMember = "raison_sociale"
        lstItems.ValueMember = "id"

        ' The placeholder is added before binding so that it becomes index 0, which PreselectItem
        ' treats as "no preselection".
        AddDummyPreselectionRow()
        cbPreselect.DisplayMember = "nom"
        cbPreselect.ValueMember = "id"
        cbPreselect.DataSource = dvMagSel

        btOK.Enabled = False
        btSave.Enabled = False
    End Sub

    Protected Overrides Sub ValidateSelection()
        Utils.EmptyFilter(filterType)

        Dim row As C1DataRow
        Dim items As CheckedListBox.CheckedItemCollection = Result

        cnt = lstItems.CheckedItems.Count
        ' When an id is excluded, chkAll is forced off, so Count returns the real number of
        ' checked items rather than -1, and the title becomes the joined names rather than
        ' titleTous.
        If excludedId <> 0 Then
            chkAll.Checked = False
        End If

        ' Only a single checked item yields a real id and name. With zero or several checked
        ' items, SelectedId is -1 and SelectedName is Nothing.
        If cnt = 1 Then
            SelectedId = CType(items(0), SimpleTableRow).DataRow("id")
            SelectedName = CType(items(0), SimpleTableRow).DataRow("raison_sociale")
        Else
            SelectedId = -1
            SelectedName = Nothing
        End If

        Dim sp As New cStringSeparator(" / ")

        ' Each checked item adds one filter row for this user, and its name is collected for the
        ' title.
        For Each res As SimpleTableRow In items
            row = dvFilter.AddNew()
            row("id") = CInt(res.DataRow("id"))
            row("uId") = gDBConfigMgr.userId
            row.EndEdit()

            sp.AddElement(res.DataRow("raison_sociale"))
        Next

        If chkAll.Checked Then title = titleTous Else title = sp.Build()

        DS.Update()
    End Sub

    Private Sub PreselectItem()
        If skipSelectionEvent Then Exit Sub
        Dim idx As Integer
        Dim itemId As Integer

        ' Index 0 is the blank placeholder, so every item is unchecked and Delete is disabled
        ' because there is nothing to delete.
        If cbPreselect.SelectedIndex = 0 Then
            For idx = 0 To lstItems.Items.Count - 1
                lstItems.SetItemChecked(idx, False)
            Next
            btDelete.Enabled = False
        Else
            ' The membership view is narrowed to the chosen set, and an item is checked when Find
            ' returns a non-negative index for its id. The filter is cleared afterwards so that
            ' later additions and deletions see all sets.
            dvMag_Sel.RowFilter = "idSel = " & CInt(cbPreselect.SelectedValue)
            For idx = 0 To lstItems.Items.Count - 1
                itemId = CType(lstItems.Items(idx), SimpleTableRow).DataRow("id")
                If dvMag_Sel.Find(itemId) >= 0 Then
                    lstItems.SetItemChecked(idx, True)
                Else
                    lstItems.SetItemChecked(idx, False)
                End If
            Next
            dvMag_Sel.RowFilter = ""
            btDelete.Enabled = True
        End If
    End Sub

    Private Sub SavePreselection()
        Dim newname As String
        Dim phId As Integer
        Dim row As C1DataRow

        newname = Utils.GetInputCheck("Nouvelle présélection", 25, dvMagSel)

        ' A Nothing result from the input prompt ends the save without creating anything.
        If newname Is Nothing Then Exit Sub

        ' Adding rows and updating the binding would otherwise fire PreselectItem and reset the
        ' checks in the middle of the save.
        skipSelectionEvent = True

        row = dvMagSel.AddNew()
        row("nom") = newname
        row.EndEdit()

        ' The new set's id is read after EndEdit and is used as idSel for each member row added
        ' below.
        phId = row("id")

        For Each itm As C1.Data.SimpleTableRow In lstItems.CheckedItems
            row = dvMag_Sel.AddNew()
            row("idMag") = CInt(itm.DataRow("id"))
            row("idSel") = phId
            row.EndEdit()
        Next

        UpdatePreselectDatabase()

        skipSelectionEvent = False
        ' Events are re-enabled before this line, so selecting the new name runs PreselectItem and
        ' applies the saved set.
        cbPreselect.Text = newname
    End Sub

    Private Sub DeletePreselection()
        If SyvozaMessage.Show("Voulez-vous vraiment effacer la présélection " & cbPreselect.Text & "?", "Effacement", SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            skipSelectionEvent = True

            Dim row As C1DataRow
            ' The set is located by its displayed name through Find.
            row = dvMagSel(dvMagSel.Find(cbPreselect.Text))
            row.Delete()
            UpdatePreselectDatabase()
            skipSelectionEvent = False
            ' Returning to the placeholder unchecks all items and disables Delete.
            cbPreselect.SelectedIndex = 0
        End If
    End Sub

    Private Sub UpdatePreselectDatabase()
        dummyRow.Delete()
        DSMagSel.Update()
        AddDummyPreselectionRow()
    End Sub

    Protected Sub AddDummyPreselectionRow()
        dummyRow = dvMagSel.AddNew()
        dummyRow("id") = 0
        dummyRow("nom") = " "
        dummyRow.EndEdit()
    End Sub

    ''' <summary>
    ''' After a check, Save is always enabled. After an uncheck, it is disabled only when
    ''' CheckedItems.Count reads 1 here.
    ''' </summary>
    Protected Overrides Sub ListSelectionChanged(ByVal checkAdded As Boolean)
        If checkAdded Then
            btSave.Enabled = True
        Else
            If lstItems.CheckedItems.Count = 1 Then
                btSave.Enabled = False
            Else
                btSave.Enabled = True
            End If
        End If
        MyBase.ListSelectionChanged(checkAdded)
    End Sub

    Protected Overrides Sub SelectAllItems()
        ' Save is disabled when chkAll is checked or when no item is checked.
        If chkAll.Checked Then
            btSave.Enabled = False
        Else
            If lstItems.CheckedItems.Count = 0 Then
                btSave.Enabled = False
            Else
                btSave.Enabled = True
            End If
        End If
        MyBase.SelectAllItems()
    End Sub

    Private Sub btSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSave.Click
        SavePreselection()
    End Sub

    Private Sub cbPreselect_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbPreselect.SelectedIndexChanged
        PreselectItem()
    End Sub

    Private Sub btDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDelete.Click
        DeletePreselection()
    End Sub
End Class
