''' <summary>
''' Dialog that lists the visible models, shows the selected one in a detail control and lets the
''' user filter, create, edit, delete and print them. The model list is read into _modelDict and
''' bound to the list box, and the filter box rebinds a prefix-filtered copy of it. Selection
''' changes go through ChangeModSelection, which caches the displayed id. Create, edit and delete
''' use the shared edit dialog or the database, then reload or patch _modelDict and reapply the
''' filter so the list and detail stay in step. Printing reads rows from a stored procedure and
''' builds one table, or one table per supplier or category.
''' </summary>
Public Class frmModeles

    ''' <summary>
    ''' Single edit dialog kept for the form's lifetime and reused both for creation (id 0) and for
    ''' editing.
    ''' </summary>
    Private ReadOnly _frmEdit As New FrmEditModel

    ''' <summary>
    ''' Cache of visible models as name/id items, ordered by name. Filtering and in-place renames
    ''' work on this list, and each reload from the database replaces it.
    ''' </summary>
    Dim _modelDict As List(Of slTools.ListItem)
    ''' <summary>
    ''' Id of the model shown in the detail control. -1 means none yet, so the first selection
    ''' always triggers a display.
    ''' </summary>
    Dim _currentSelection As Integer = -1

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajout de tout code d'initialisation après l'appel InitializeComponent().
        C1Sizer1.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.Grid
        Me.HelpIndex = Syvoza.slBase.HelpPage.Modeles
    End Sub

    ''' <summary>
    ''' Hides the base ShowDialog so the list bindings, detail mode and data are set up before the
    ''' form appears. The Load handler therefore runs with the list already filled.
    ''' </summary>
    Public Shadows Function ShowDialog() As DialogResult
        SetIcon(My.Resources.model_16)
        Me.lstModel.DisplayMember = "nom"
        Me.lstModel.ValueMember = "id"
        Me.UcModelDetail1.Init(UcModelDetail.ModelEditMode.Display)
        FillModelList()

        If Me.lstModel.Items.Count = 0 Then Me.UcModelDetail1.Visible = False
        Return MyBase.ShowDialog()
    End Function

    Private Sub FillModelList()
        ' Each call re-queries the database, so new or deleted models appear. The bound list loses
        ' any filter until FilterModelList runs.
        Using cx As New dcModelDataContext(slConnect.defs.gDBConfigMgr.cxString)

            _modelDict = (From m In cx.Models Where m.visible = True Order By m.nom _
                          Select New slTools.ListItem(m.nom, m.id)).ToList
            Me.lstModel.DataSource = _modelDict
        End Using
    End Sub

    Private Sub frmMod_Load(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) Handles MyBase.Load
        ' Edit and delete need a selected model, so they start disabled on an empty list. Users
        ' without Grille access lose the modifying buttons entirely.
        If Me.lstModel.Items.Count = 0 Then EnableButtons(False)
        If Not slBase.defs.gAccessRights.HasAccess(slBase.UserAccess.Grille) Then
            Me.btAddModel.Visible = False
            Me.btChange.Visible = False
            Me.btDelete.Visible = False
        End If

    End Sub

    Private Sub EnableButtons(Optional ByVal enable As Boolean = True)

        Me.btChange.Enabled = enable
        Me.btDelete.Enabled = enable
    End Sub

    Private Sub ChangeModSelection()

        ' SelectedValue is Nothing while the list is empty or unbound. The detail reloads only
        ' when the id differs from the cached one, so rebinding the same selection does not reload
        ' it.
        If Me.lstModel.SelectedValue IsNot Nothing Then
            If CInt(Me.lstModel.SelectedValue) <> _currentSelection Then
                _currentSelection = CInt(Me.lstModel.SelectedValue)
                Me.UcModelDetail1.DisplayModel(_currentSelection)
            End If
        End If
    End Sub

    Private Sub FilterModelList()
        ' Item count before rebinding, compared below to decide whether the selection must be
        ' reset.
        Dim itemCnt = Me.lstModel.Items.Count
        Me.lstModel.SuspendLayout()
        Me.lstModel.DataSource = Nothing
        If Me.tbModelFilter.Text.Length = 0 Then
            Me.lstModel.DataSource = _modelDict
        Else
            ' Case-insensitive prefix match on the model name, e.g. the filter "ta" keeps "Table"
            ' but not "Montable".
            Me.lstModel.DataSource = (From f As slTools.ListItem In _modelDict Where f.Value.ToLower.StartsWith(Me.tbModelFilter.Text.ToLower)).ToList
        End If
        Me.lstModel.ResumeLayout()
        If Me.lstModel.Items.Count > 0 Then
            Me.UcModelDetail1.Visible = True
            ' If the list was empty before, the selection is shown and the buttons are re-enabled.
            ' If the count is unchanged, the selection is left alone. Otherwise the first match is
            ' selected, e.g. going from 10 items to 3 selects index 0 and shows that model.
            Select Case itemCnt
                Case 0
                    ChangeModSelection()
                    EnableButtons()
                Case lstModel.Items.Count
                Case Else
                    Me.lstModel.SelectedIndex = 0
                    ChangeModSelection()
            End Select
        Else
            ' No match leaves nothing to edit, delete or show.
            EnableButtons(False)
            Me.UcModelDetail1.Visible = False
        End If

    End Sub

    Private Function CreateModel() As Boolean

        ' In demo mode at most 30 models may exist, and the count uses only the cached visible
        ' list.
        If slCommun.Utils.IsDemoMode AndAlso _modelDict.Count >= 30 Then
            slTools.SyvozaMessage.Show(My.Resources.TxtVotreApplicationEstEnModeDemo, My.Resources.TxtVousNePouvezPasCreerPlusDe30Modeles, "DEMO")
            CreateModel = False
        Else
            ' Id 0 opens the edit dialog for a new model. On OK the list is reloaded, the current
            ' filter is reapplied and the new model is selected by id if it passes the filter.
            If _frmEdit.ShowDialog(0) = Windows.Forms.DialogResult.OK Then
                Dim modId = _frmEdit.ModelId
                FillModelList()
                FilterModelList()
                Me.lstModel.SelectedValue = modId
                Dim mod1 = (From f As slTools.ListItem In CType(Me.lstModel.DataSource, Collections.Generic.List(Of slTools.ListItem)) Where f.ID = modId).FirstOrDefault
                EnableButtons()
            End If
        End If
    End Function

    Private Sub DeleteModel()
        Dim modId As Integer = CInt(Me.lstModel.SelectedValue)
        ' The CountArtMod procedure returns a count in its cntArt output. Any nonzero count blocks
        ' deletion, and the message points the user to hiding the model instead.
        If slCommun.SqlUtils.ExecReturnProc("CountArtMod", "idMod", modId, "cntArt", 0) <> 0 Then
            slTools.SyvozaMessage.Show(My.Resources.TxtDesArticlesUtilisentCeModeleLeModeleNePeutEtreEffacer, My.Resources.TxtSiLesStocksSontA0LeModelePeutEtreMasqueDansLaFenetre, My.Resources.TitleEffacementDeModele, slTools.SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Using dc As New dcModelDataContext(slConnect.defs.gDBConfigMgr.cxString)
                ' The matching row is deleted and the change committed. The list is then reloaded
                ' and the filter reapplied, which hides the detail and disables the buttons if no
                ' model is left.
                dc.Models.DeleteOnSubmit((From f In dc.Models Where f.id = modId).FirstOrDefault)
                dc.SubmitChanges()
            End Using
            FillModelList()
            FilterModelList()
        End If
    End Sub

    Private Sub EditModel()
        Dim modId As Integer = CInt(Me.lstModel.SelectedValue)
        ' On OK the detail control reloads the model. If the name changed, the cached item is
        ' renamed in place and the filter reapplied, so the list shows the new name but keeps its
        ' old order until the next reload.
        If _frmEdit.ShowDialog(modId) = Windows.Forms.DialogResult.OK Then
            Me.UcModelDetail1.RefreshCurrentModel()
            If (From x As slTools.ListItem In _modelDict Where x.ID = modId).First.Value <> Me.UcModelDetail1.ModelName Then
                With (From x As slTools.ListItem In _modelDict Where x.ID = modId).First
                    .Value = Me.UcModelDetail1.ModelName
                End With
                FilterModelList()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Empty hook for derived forms, called by the data-extension button with the selected model
    ''' id.
    ''' </summary>
    Protected Overridable Sub ProcessExtDataExtension(ByVal idMod As Integer)
    End Sub

    Private Sub PrintModel(ByVal forcePreview As Boolean)
        Dim classByGrp As Integer
        Dim curKey As String = ""
        Dim rtPages As C1.C1Preview.RenderTable = Nothing

        Using fmess As New slTools.frmMessageBox

            fmess.YesText = My.Resources.ButtonFournisseur
            fmess.NoText = My.Resources.TxtCategorie
            fmess.CancelText = My.Resources.TxtAucun

            ' The grouping choice doubles as the reader column used as group key: Yes means
            ' supplier (column 1), No means category (column 2) and Cancel means no grouping (0).
            ' The same value is sent to the procedure as its order parameter.
            Select Case fmess.ShowDialog(My.Resources.TxtSelectionnezLeModeDeGroupementDeLImpression, _
                                         My.Resources.TitleImpressionModeles, slTools.SyvozaMessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                Case Windows.Forms.DialogResult.Yes
                    classByGrp = 1
                Case Windows.Forms.DialogResult.No
                    classByGrp = 2
                Case Windows.Forms.DialogResult.Cancel
                    classByGrp = 0
            End Select
        End Using

        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Using gp As New slCommun.CGridPrinter

            gp.AddTitle(My.Resources.TitleListeDesModeles)
            slCommun.CGridPrinter.DefaultFontName = "Courier New"
            slCommun.CGridPrinter.DefaultFontSize = 8
            gp.DefaultLineSpacing = "1mm"

            ' Without grouping, one five-column table is created up front and receives every row.
            If classByGrp = 0 Then
                rtPages = gp.PrepareTableCols("", 5)
                gp.AddTableColText(rtPages, slCommun.CGridPrinter.PrintStyleEnum.Titles, _
                                   My.Resources.ButtonModele, My.Resources.ButtonFournisseur, My.Resources.TxtCategorie, My.Resources.TxtSousCategorie, My.Resources.TxtCriteres)
            End If

            Using cpe As New slConnect.cProcExec("GetModelForPrint")
                cpe.AddParam("order", classByGrp)
                Dim dr = cpe.ExecReader

                While dr.Read

                    ' When the group key changes, the finished table is added and a new
                    ' four-column table titled with the key is started. Groups stay together only
                    ' if the procedure returns rows ordered by that column.
                    If classByGrp <> 0 AndAlso dr.GetString(classByGrp) <> curKey Then
                        If rtPages IsNot Nothing Then
                            gp.AddElement(rtPages)
                        End If

                        rtPages = gp.PrepareTableCols(dr.GetString(classByGrp), 4)
                        If classByGrp = 1 Then
                            gp.AddTableColText(rtPages, slCommun.CGridPrinter.PrintStyleEnum.Titles, _
                                                   My.Resources.ButtonModele, My.Resources.TxtCategorie, My.Resources.TxtSousCategorie, My.Resources.TxtCriteres)
                        Else
                            gp.AddTableColText(rtPages, slCommun.CGridPrinter.PrintStyleEnum.Titles, _
                                     My.Resources.ButtonModele, My.Resources.ButtonFournisseur, My.Resources.TxtSousCategorie, My.Resources.TxtCriteres)
                        End If
                        curKey = dr.GetString(classByGrp)
                    End If

                    ' Row columns are 0 model, 1 supplier, 2 category, 3 subcategory and 4
                    ' criteria, matching the ungrouped headers. Each grouped case skips its key
                    ' column.
                    Select Case classByGrp
                        Case 0
                            gp.AddTableColText(rtPages, dr.GetString(0), dr.GetString(1), dr.GetString(2), dr.GetString(3), dr.GetString(4))
                        Case 1
                            gp.AddTableColText(rtPages, dr.GetString(0), dr.GetString(2), dr.GetString(3), dr.GetString(4))
                        Case 2
                            gp.AddTableColText(rtPages, dr.GetString(0), dr.GetString(1), dr.GetString(3), dr.GetString(4))
                    End Select
                    dr.GetString(0)
                End While
                dr.Close()
            End Using

            ' Adds the last table, which the loop itself never adds.
            gp.AddElement(rtPages)
            Windows.Forms.Cursor.Current = Cursors.Default
            ' Holding Shift on the print button forces a preview; otherwise the workstation's
            ' preview setting decides.
            If forcePreview Then
                gp.LaunchPrintDoc(My.Resources.TitleSyvozaDetail, True, 1)
            Else
                gp.LaunchPrintDoc(My.Resources.TitleSyvozaDetail, slBase.defs.MyPoste.DispPrintPrev, 1)
            End If
        End Using
    End Sub

    Private Sub tbModelFilter_TextChanged(ByVal sender As Object, _
                                            ByVal e As System.EventArgs) Handles tbModelFilter.TextChanged
        FilterModelList()
    End Sub

    Private Sub btDelete_Click(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs) Handles btDelete.Click
        DeleteModel()
    End Sub

    Private Sub btAddModel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAddModel.Click
        CreateModel()
    End Sub

    Private Sub btChange_Click(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs) Handles btChange.Click
        EditModel()
    End Sub

    Private Sub lstModel_SelectedIndexChanged(ByVal sender As System.Object, _
                                                ByVal e As System.EventArgs) Handles lstModel.SelectedIndexChanged
        ChangeModSelection()
    End Sub

    Private Sub lstModel_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstModel.DoubleClick
        EditModel()
    End Sub


    Private Sub btextDataExtension_Click(ByVal sender As Object, _
                                         ByVal e As System.EventArgs) Handles btextDataExtension.Click
        ' CInt of Nothing gives 0 when no model is selected.
        ProcessExtDataExtension(CInt(Me.lstModel.SelectedValue))
    End Sub

    Private Sub frmMod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F3
                ' F3 creates a model only when the add button is visible and enabled, so access
                ' rights also apply to the shortcut.
                If Me.btAddModel.Visible AndAlso Me.btAddModel.Enabled Then CreateModel()
        End Select
    End Sub

    Private Sub btPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btPrint.Click
        PrintModel((ModifierKeys And Keys.Shift) = Keys.Shift)
    End Sub
End Class
