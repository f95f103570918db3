' Provides a dialog for browsing, filtering, creating, renaming, editing, deleting and printing
' product models. The models are held in DSModel and listed in lbModel through the dvModel view.
' ShowDialog fills the data set before the form loads, and Load then shows the selected model's
' details; afterwards selection changes go through ChangeMod or CleanMod. Each edit writes a row
' and pushes it with DSModel.Update, rolling back with RejectChanges where a failure is caught,
' and sets hasChanges so the closing handler can offer a refresh on remote workstations. The
' shared editing flag makes the selection, filter and sales-unit handlers return early while a row
' is being changed, so bindings that fire mid-edit do not re-enter them.
Imports System.Data.SqlClient

Imports C1.Win.C1FlexGrid
Imports C1.Data

Imports Syvoza.slBase
Imports Syvoza.slBase.defs
Imports Syvoza.slConnect
Imports Syvoza.slTools
Imports Syvoza.slTools.cTools
Imports Syvoza.slEtiq
Imports Syvoza.slCommun
Imports Syvoza.slCommun.clsEDI
Imports Syvoza.slBons.Articles

Partial Public Class frmMod
    Inherits frmBaseDlg

    ''' <summary>
    ''' Bitmap currently shown in pbImage, kept so it can be disposed before it is replaced or
    ''' cleared.
    ''' </summary>
    Private myImage As Bitmap
    ''' <summary>
    ''' While True, ChangeMod, CleanMod, FilterModelList and the sales-unit handlers return at once;
    ''' each edit path sets it around its row changes and resets it afterwards.
    ''' </summary>
    Private editing As Boolean

    ''' <summary>
    ''' Info dialog created on first use by CreateModel or ChangeModelInfo, reused afterwards and
    ''' disposed in the closing handler.
    ''' </summary>
    Private frmModEdit As frmModInfo
    ''' <summary>
    ''' Values passed to ShowDialog; the parameterless overload stores -1 for each id and an empty
    ''' name.
    ''' </summary>
    Private _idFourn As Integer
    Private _idCat As Integer
    Private _idSCat As Integer
    Private _nomMod As String

    ''' <summary>
    ''' Set after a successful write or criteria change; read only when closing, to offer a refresh
    ''' on remote workstations.
    ''' </summary>
    Private hasChanges As Boolean
    Private tr As CBaseTrace = CBaseTrace.GetTracePtr()
    ''' <summary>
    ''' Sales units bound to cbUniteVente; the selected ID is written as text to the model's "unite"
    ''' field, and ID 0 is the blank entry used when lblUniteVente is empty.
    ''' </summary>
    Private listUnitesVente() As cListItem = New cListItem() _
                {New cListItem("", 0), New cListItem("Kg", 1), New cListItem("L", 2), New cListItem("M", 3), _
                New cListItem("M²", 4), New cListItem("Pièce", 5)}

#Region "Déclaration des propriétés publiques / consts"
    Public ReadOnly Property Selection() As Integer
        Get
            ' The list's ValueMember is "id", so this is the selected model's id, or Nothing when
            ' no model is selected.
            Return lbModel.SelectedValue
        End Get
    End Property
#End Region

#Region "Constructeur / destructeurs"
    Public Sub New()
        InitializeComponent()
        C1Sizer1.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.Grid
        HelpIndex = Syvoza.slBase.HelpPage.ModUpdateModel

        ' The list shows the model view itself (Mono's list box ignores the path of "_Model.nom"),
        ' and the bindings of DSModel follow its current model in the form's BindingContext.
        DSModel.BindingContextCtrl = Me
        With lbModel
            .DataSource = dvModel
            .DisplayMember = "nom"
            .ValueMember = "id"
        End With

        ' DisplayMember and ValueMember are set before DataSource so the combo binds with the
        ' member names already in place.
        With cbUniteVente
            .DisplayMember = "Value"
            .ValueMember = "ID"
            .DataSource = listUnitesVente
        End With

        ' The test buttons open FrmEditModel; hiding them keeps them out of normal use.
        btTestCreate.Visible = False
        btTestEdit.Visible = False
    End Sub
#End Region

#Region "Affichage de la boite"
    Public Overloads Function ShowDialog() As DialogResult
        Return ShowDialog(-1, -1, -1, "")
    End Function

    ''' <summary>
    ''' Fills DSModel before the base dialog is shown, so the Load handler already sees the rows in
    ''' dvModel. BeforeFill limits the rows to visible models.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal idFourn As Integer, ByVal idCat As Integer, ByVal idSCat As Integer, ByVal nomMod As String) As DialogResult
        Cursor.Current = Cursors.WaitCursor
        DSModel.Fill()
        Cursor.Current = Cursors.Default
        ' Creates the list box's handle before the form is shown, so its items and selection are
        ' bound by the time Load calls ChangeMod.
        lbModel.CreateControl()

        SetIcon(My.Resources.model_16)

        _idFourn = idFourn
        _idCat = idCat
        _idSCat = idSCat
        _nomMod = nomMod

        Return MyBase.ShowDialog()
    End Function
#End Region

#Region "Gestion des modèles"

    ''' <summary>
    ''' With no models, the per-model buttons are disabled; otherwise the selected model's details
    ''' and the second-grid visibility are shown. Without Advanced rights the editing buttons are
    ''' hidden, which also disables F2 and F3, because frmMod_KeyDown checks their visibility.
    ''' </summary>
    Private Sub frmMod_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If dvModel.Count = 0 Then
            EnableButtons(False)
        Else
            ChangeMod()
            LongChanged()
        End If

        If MyPoste.IsDistant Then
            tbPhotoFile.Enabled = False
            btFindImage.Enabled = False
        End If

        If Not gAccessRights.HasAccess(UserAccess.Advanced) Then
            btAddModel.Visible = False
            btRename.Visible = False
            btChange.Visible = False
            btCrit.Visible = False
            btObs.Visible = False
            btRemoveImage.Visible = False
            btFindImage.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' btFindImage stays disabled on remote workstations even when enable is True.
    ''' </summary>
    Private Sub EnableButtons(Optional ByVal enable As Boolean = True)
        btCrit.Enabled = enable
        btObs.Enabled = enable
        btChange.Enabled = enable

        btFindImage.Enabled = enable And Not (MyPoste.IsDistant)

    End Sub

    ''' <summary>
    ''' Loads the criteria string for the selected id and snapshots the text of the four numeric
    ''' boxes into their Tag. The Validating handlers compare Text with Tag, so only real edits
    ''' reach the database.
    ''' </summary>
    Private Sub ChangeMod()
        Dim S As String

        If editing Then Exit Sub

        gbInfo.Show()
        S = GetModCrit(lbModel.SelectedValue)
        tbCrit.Value = S
        tTip.SetToolTip(tbCrit, S)

        tbPoids.Tag = tbPoids.Text
        tbVolume.Tag = tbVolume.Text
        tbPA.Tag = tbPA.Text
        tbPV.Tag = tbPV.Text
    End Sub

    ''' <summary>
    ''' Used when no model is selected: clears the criteria and hides the info group.
    ''' </summary>
    Private Sub CleanMod()
        If editing Then Exit Sub

        tbCrit.Value = System.DBNull.Value
        tTip.SetToolTip(tbCrit, "")
        gbInfo.Hide()
    End Sub

    ''' <summary>
    ''' i holds the item count before the filter changes. If the list was empty and now has items,
    ''' the buttons are re-enabled; otherwise the first item is selected. If the filter leaves
    ''' nothing, the buttons are disabled.
    ''' </summary>
    Private Sub FilterModelList()
        Dim i As Integer

        If editing Then Exit Sub

        i = lbModel.Items.Count
        If tbModelFilter.Text.Length = 0 Then
            dvModel.RowFilter = ""
        Else
            ' Builds a RowFilter on the "nom" column from the typed text.
            dvModel.RowFilter = PrepareDataviewLikeSearch("nom", SearchMode.LeadingWildcard, tbModelFilter.Text)
        End If

        If lbModel.Items.Count > 0 Then
            If i = 0 Then
                ChangeMod()
                EnableButtons()
            Else
                lbModel.SelectedIndex = 0
                ChangeMod()
            End If
        Else
            EnableButtons(False)
        End If

    End Sub

    ''' <summary>
    ''' Asks for a name, then reopens the info dialog until the model is saved or the dialog is
    ''' cancelled. When the unique index IX_Model rejects a name, the unsaved row is deleted and the
    ''' dialog is shown again with the same name. Returns True only when the row reaches the
    ''' database.
    ''' </summary>
    Private Function CreateModel() As Boolean
        Dim S As String
        Dim idMod As Integer
        Dim drMod As C1DataRow
        Dim retry As Boolean

        tr.TraceFunctionEntry(True)

        'is there a limit set ?
        If slCommun.Utils.IsDemoMode() AndAlso dvModel.Count >= 30 Then
            SyvozaMessage.Show(My.Resources.TxtVotreApplicationEstEnModeDemo, My.Resources.TxtVousNePouvezPasCreerPlusDe30Modeles, "DEMO")
            Return False
        End If

        S = GetInput(My.Resources.TxtNomDuModele, 25)
        If S Is Nothing Then
            tr.TraceFunctionExit(False)
            Return False
        End If

        If frmModEdit Is Nothing Then
            frmModEdit = New frmModInfo
            frmModEdit.Initialize()
        End If

        ' A new model starts without a second grid unless the user picks one in the dialog.
        frmModEdit.HasLong = False

        retry = True
        While retry
            retry = False
            If frmModEdit.ShowDialog(S, True, True) = Windows.Forms.DialogResult.OK Then
                ' Keeps the SelectedValue change and the row edits below from triggering ChangeMod
                ' on a half-built row.
                editing = True

                lbModel.SuspendLayout()
                drMod = dvModel.AddNew()
                idMod = drMod("id")
                lbModel.SelectedValue = idMod       'force apparition of record
                drMod.BeginEdit()
                drMod("nom") = S

                drMod("idFourn") = frmModEdit.IDFourn
                drMod("idScat") = frmModEdit.IDSCat
                drMod("idGri1") = frmModEdit.IDGriT
                ' When there is no second grid, idGri2 is left unset.
                If frmModEdit.HasLong Then drMod("idGri2") = frmModEdit.IDGriL
                drMod("poids") = frmModEdit.Poids
                drMod("volume") = frmModEdit.Volume
                drMod("PA") = frmModEdit.PA
                drMod("PV") = frmModEdit.PV
                ' A new model must be visible, or the BeforeFill filter would leave it out of
                ' later fills.
                drMod("visible") = 1
                drMod("observations") = ""
                drMod.EndEdit()

                Try
                    tr.TraceMsg("Mise à jour de la base", TraceLevel.Verbose)
                    DSModel.Update()
                    idMod = drMod("id")

                    ' Adding default criteria if any set
                    If MyPoste.DefaultCrit Then
                        tr.TraceMsg("Mise en place du critere par defaut", TraceLevel.Verbose)
                        ' Attaches the workstation's default criterion to the new model through
                        ' the AddModCrit procedure.
                        SqlUtils.ExecSimpleProc("AddModCrit", "idMod", idMod, "idCrit", MyPoste.DefaultCrit)
                    End If

                    S = frmModEdit.EAN

                    ' When the dialog returns an EAN, a single article is created for the model
                    ' with its category and prices.
                    If S IsNot Nothing Then
                        tr.TraceMsg("Mise en place de l'article unique du modèle", TraceLevel.Verbose)

                        defs.gCategMonoArtMgr.AddArticle(idMod, frmModEdit.IDCat, S, frmModEdit.PA, frmModEdit.PV)
                    End If

                    lbModel.SelectedValue = idMod
                    ' If the current filter hides the new model, the selection stays Nothing.
                    ' Clearing the filter text and RowFilter brings the row back; FilterModelList
                    ' returns early here because editing is still True.
                    If lbModel.SelectedValue Is Nothing Then
                        tbModelFilter.Text = ""
                        dvModel.RowFilter = ""
                        lbModel.SelectedValue = idMod
                    End If

                    editing = False
                    If Me.Visible Then
                        tr.TraceMsg("Selection nouveau modele", TraceLevel.Verbose)
                        ChangeMod()
                    End If

                    lbModel.ResumeLayout()
                    EnableButtons()
                    hasChanges = True
                    tr.TraceFunctionExit(True)
                    Return True

                Catch ex As Exception
                    ' Duplicate name: the message is shown, the pending row is deleted, and the
                    ' layout and editing flag are restored before retry reopens the dialog.
                    If cTools.ExceptionContains(ex, "IX_Model") Then
                        SyvozaMessage.Show(My.Resources.ErrorCeNomDeModeleExisteDejaPourCeFournisseurDansCetteCategorie, My.Resources.TxtModeles, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
                        drMod.Delete()
                        editing = False
                        lbModel.ResumeLayout()
                        retry = True
                    Else
                        ' Other failures are wrapped in an exception that includes the id, name,
                        ' supplier and sub-category.
                        Throw New cTools.SyvozaException(String.Format(My.Resources.ErrorErreurIndetermineeImpossibleDeValiderCeModele0123, idMod, drMod("nom"), drMod("idfourn"), drMod("idscat")), ex)
                    End If
                End Try
            Else
                tr.TraceFunctionExit(False)
                Return False
            End If
        End While
    End Function

    ''' <summary>
    ''' Prompts with the current name and loops until a rename is saved or the prompt is cancelled.
    ''' A duplicate name shows a message and prompts again; any other error is wrapped and rethrown.
    ''' </summary>
    Private Sub RenameModel()

        Dim S As String

        While True
            S = GetInput(My.Resources.TxtNouveauNomDeModele, 25, lbModel.Text)
            If S Is Nothing Then Exit Sub
            Try
                UpdateField("nom", S)
                Exit While
            Catch ex As Exception
                If cTools.ExceptionContains(ex, "IX_Model") Then
                    SyvozaMessage.Show(My.Resources.ErrorCeNomDeModeleExisteDejaPourCeFournisseurDansCetteCategorie, My.Resources.TxtModeles, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    Throw New cTools.SyvozaException(My.Resources.ErrorImpossibleDeValiderCeModele, ex)
                End If
            End Try
        End While
    End Sub

    ''' <summary>
    ''' Only the displayed criteria string and its tooltip are updated here; this method writes
    ''' nothing to DSModel.
    ''' </summary>
    Private Sub ChangeCrit()
        editing = True
        Using dlg As New frmModCrit
            If dlg.ShowDialog(lbModel.SelectedValue, lbModel.Text) = Windows.Forms.DialogResult.OK Then
                tbCrit.Value = dlg.CriteresStr
                tTip.SetToolTip(tbCrit, tbCrit.Value)
                hasChanges = True
            End If
        End Using
        editing = False
    End Sub

    Private Sub ChangeObs()
        Dim S As String

        editing = True
        ' The prompt is prefilled with the current observations, and Nothing means the user
        ' cancelled.
        S = GetMultilineInput(My.Resources.TxtObservationDuModele & lbModel.Text, tbObs.Value)
        If S IsNot Nothing Then
            UpdateField("observations", S)
        End If
        editing = False
    End Sub

    ''' <summary>
    ''' The second-grid label and box are shown only when the bound tbGrLong value is not null, that
    ''' is, when the model has a second grid.
    ''' </summary>
    Private Sub LongChanged()
        If tbGrLong.Value Is System.DBNull.Value Then
            lblGrLongT.Visible = False
            tbGrLong.Visible = False
        Else
            lblGrLongT.Visible = True
            tbGrLong.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Extension point for derived forms; it receives the selected model's id, or -1 when no model
    ''' is selected.
    ''' </summary>
    Protected Overridable Sub ProcessExtDataExtension(ByVal idMod As Integer)
    End Sub
#End Region

#Region "Mise à jour du modèle"
    Private Function GetCurrentModelId() As Integer
        If lbModel.SelectedValue Is Nothing Then Return -1
        Return CInt(lbModel.SelectedValue)
    End Function

    ''' <summary>
    ''' Searches the filtered view for the selected id and returns Nothing if that row is not in the
    ''' view.
    ''' </summary>
    Private Function GetCurrentModelRow() As C1DataRow
        Dim idMod As Integer = GetCurrentModelId()
        For i As Integer = 0 To dvModel.Count - 1
            If CInt(dvModel(i)("id")) = idMod Then Return dvModel(i)
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Writes one field of the selected model to the database. A failed update is undone and its
    ''' error passed on to the caller.
    ''' </summary>
    Private Sub UpdateField(ByVal field As String, ByVal value As Object)
        Dim dr As C1DataRow = GetCurrentModelRow()
        ' With no current row, nothing is written and hasChanges keeps its value.
        If dr Is Nothing Then Exit Sub
        dr.BeginEdit()
        dr(field) = value
        dr.EndEdit()
        Try
            DSModel.Update()
        Catch
            ' Reverts the data set's pending changes so the bound controls show the stored values
            ' again, then passes the error to the caller.
            DSModel.RejectChanges()
            Throw
        End Try
        hasChanges = True
    End Sub

    ''' <summary>
    ''' Changes the supplier, the sub-category and the grids of the selected model through the
    ''' info dialog; the change applies to all the articles of the model.
    ''' </summary>
    Private Sub ChangeModelInfo()
        Dim dr As C1DataRow = GetCurrentModelRow()
        If dr Is Nothing Then Exit Sub
        If SyvozaMessage.Show(My.Resources.TxtLaModificationDesCaracteristiquesDUnModeleSApplique, My.Resources.TitleModificationDeModele, _
                              SyvozaMessageBoxButtons.OKCancel, MessageBoxIcon.Warning) <> Windows.Forms.DialogResult.OK Then Exit Sub

        If frmModEdit Is Nothing Then
            frmModEdit = New frmModInfo
            frmModEdit.Initialize()
        End If
        ' The dialog is prefilled from the row. IDGriL is set to -1 when the model has no second
        ' grid.
        frmModEdit.IDFourn = CInt(dr("idFourn"))
        frmModEdit.IDSCat = CInt(dr("idSCat"))
        frmModEdit.IDGriT = CInt(dr("idGri1"))
        frmModEdit.HasLong = dr("idGri2") IsNot DBNull.Value
        frmModEdit.IDGriL = If(frmModEdit.HasLong, CInt(dr("idGri2")), -1)
        ' IDCat is set only when the bound category id has a value; otherwise the reused dialog
        ' keeps its earlier value.
        If tbIdCat.Value IsNot DBNull.Value Then frmModEdit.IDCat = CInt(tbIdCat.Value)

        If frmModEdit.ShowDialog(lbModel.Text, False, False) = Windows.Forms.DialogResult.OK Then
            editing = True
            dr.BeginEdit()
            dr("idFourn") = frmModEdit.IDFourn
            dr("idSCat") = frmModEdit.IDSCat
            dr("idGri1") = frmModEdit.IDGriT
            ' CObj gives both branches the type Object, so the second grid is either the chosen id
            ' or a database null.
            dr("idGri2") = If(frmModEdit.HasLong, CObj(frmModEdit.IDGriL), DBNull.Value)
            dr.EndEdit()
            Try
                DSModel.Update()
                hasChanges = True
            Catch ex As Exception
                DSModel.RejectChanges()
                editing = False
                ' Errors other than a duplicate are wrapped and rethrown; a duplicate shows a
                ' message, and the form then refreshes with the reverted values.
                If Not cTools.ExceptionContains(ex, "IX_Model") Then Throw New cTools.SyvozaException(My.Resources.ErrorImpossibleDeValiderCeModele, ex)
                SyvozaMessage.Show(My.Resources.ErrorCeNomDeModeleExisteDejaPourCeFournisseurDansCetteCategorie, My.Resources.TxtModeles, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
            editing = False
            ' Refreshes the criteria, the Tag snapshots and the second-grid visibility, whether
            ' the change was saved or reverted.
            ChangeMod()
            LongChanged()
        End If
    End Sub

    ''' <summary>
    ''' A model that articles use cannot be deleted: it can only be hidden.
    ''' </summary>
    Private Sub DeleteModel()
        Dim dr As C1DataRow = GetCurrentModelRow()
        If dr Is Nothing Then Exit Sub
        ' CountArtMod returns through its cntArt output; any nonzero count blocks deletion.
        If SqlUtils.ExecReturnProc("CountArtMod", "idMod", GetCurrentModelId(), "cntArt", 0) <> 0 Then
            SyvozaMessage.Show(My.Resources.TxtDesArticlesUtilisentCeModeleLeModeleNePeutEtreEffacer, My.Resources.TxtSiLesStocksSontA0LeModelePeutEtreMasqueDansLaFenetre, _
                               My.Resources.TitleEffacementDeModele, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        If SyvozaMessage.Show(lbModel.Text, My.Resources.TitleEffacementDeModele, SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub
        dr.Delete()
        ' The deletion is sent to the database at once; the buttons are disabled if the view
        ' becomes empty.
        DSModel.Update()
        hasChanges = True
        If dvModel.Count = 0 Then EnableButtons(False)
    End Sub
#End Region

#Region "Images"
    ''' <summary>
    ''' Loads the image named by the bound tbPhotoFile from ImageDirectory and disposes the previous
    ''' bitmap first. If loading fails, the picture is cleared and an error mark is placed on the
    ''' file box.
    ''' </summary>
    Private Sub RefreshPicture()
        If Not myImage Is Nothing Then myImage.Dispose()
        Try
            myImage = New Bitmap(ImageDirectory & "\" & CStr(tbPhotoFile.Value))
            pbImage.Image = myImage
            erp.SetError(tbPhotoFile, "")
        Catch ex As Exception
            ClearPict()
            erp.SetError(tbPhotoFile, My.Resources.ErrorImpossibleDeChargerLImage)
        End Try
    End Sub

    ''' <summary>
    ''' Disposes the current bitmap, empties the picture box and removes any error marks.
    ''' </summary>
    Private Sub ClearPict()
        If Not myImage Is Nothing Then myImage.Dispose()
        pbImage.Image = Nothing
        erp.Clear()
    End Sub

    ''' <summary>
    ''' Stores the chosen image name in the model's imageFile field, then passes the name to
    ''' cTransferMgr.AddFile.
    ''' </summary>
    Private Sub SelectImage()
        Dim T As cTransferMgr

        Using dlg As New frmImageSelector
            If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                UpdateField("imageFile", dlg.ImageName)

                T = New cTransferMgr(slCommun.defs.gGlobalOptions.ServerName)
                cTransferMgr.AddFile(-2, dlg.ImageName)
                cTransferMgr.AddFile(-3, dlg.ImageName)
                T = Nothing
            End If
        End Using

    End Sub

    ''' <summary>
    ''' Clears the stored image name and the displayed picture.
    ''' </summary>
    Private Sub RemoveImage()
        UpdateField("imageFile", System.DBNull.Value)
        ClearPict()
    End Sub
#End Region

#Region "Impression"
    ''' <summary>
    ''' grp is 0 for no grouping, 1 for supplier and 2 for category. The five reader columns hold
    ''' model, supplier, category, sub-category and criteria, matching the headers. In grouped mode,
    ''' a new titled four-column table starts whenever the group column differs from l, and the
    ''' group column is left out of the rows. For example, suppliers A, A, B give two tables, titled
    ''' A and B.
    ''' </summary>
    Private Sub PrintModel(ByVal forcePreview As Boolean)
        Dim grp As Integer
        Dim l As String = ""
        Dim tb As C1.C1Preview.RenderTable = Nothing

        Using msg As New frmMessageBox
            msg.YesText = My.Resources.ButtonFournisseur
            msg.NoText = My.Resources.TxtCategorie
            msg.CancelText = My.Resources.TxtAucun
            Select Case msg.ShowDialog(My.Resources.TxtSelectionnezLeModeDeGroupementDeLImpression, _
                                    My.Resources.TitleImpressionModeles, _
                                    SyvozaMessageBoxButtons.YesNoCancel, _
                                    MessageBoxIcon.Question)

                Case DialogResult.Yes
                    grp = 1

                Case DialogResult.No
                    grp = 2

                Case DialogResult.Cancel
                    grp = 0
            End Select
        End Using

        Cursor.Current = Cursors.WaitCursor

        Using p As New CGridPrinter
            p.AddTitle(My.Resources.TitleListeDesModeles)
            ' These are shared printer defaults, so they stay set after this print.
            CGridPrinter.DefaultFontName = "Courier New"
            CGridPrinter.DefaultFontSize = 8
            p.DefaultLineSpacing = "1mm"


            ' Without grouping, one untitled five-column table is prepared before any row is read.
            If grp = 0 Then
                tb = p.PrepareTableCols("", 5)
                p.AddTableColText(tb, CGridPrinter.PrintStyleEnum.Bold, My.Resources.ButtonModele, My.Resources.ButtonFournisseur, My.Resources.TxtCategorie, My.Resources.TxtSousCategorie, My.Resources.TxtCriteres)
            End If

            Using p2 As New cProcExec("GetModelForPrint")
                ' Grouping compares each row only with the previous one, so the procedure must
                ' return rows ordered by the grouping column.
                p2.AddParam("order", grp)
                Dim r As SqlDataReader = p2.ExecReader()
                While r.Read()
                    If grp Then
                        If r.GetString(grp) <> l Then
                            If Not tb Is Nothing Then
                                p.AddElement(tb)
                            End If
                            tb = p.PrepareTableCols(r.GetString(grp), 4)

                            Select Case grp
                                Case 1
                                    p.AddTableColText(tb, CGridPrinter.PrintStyleEnum.Bold, My.Resources.ButtonModele, My.Resources.TxtCategorie, My.Resources.TxtSousCategorie, My.Resources.TxtCriteres)

                                Case 2
                                    p.AddTableColText(tb, CGridPrinter.PrintStyleEnum.Bold, My.Resources.ButtonModele, My.Resources.ButtonFournisseur, My.Resources.TxtSousCategorie, My.Resources.TxtCriteres)

                            End Select

                            l = r.GetString(grp)
                        End If
                    End If

                    Select Case grp
                        Case 0
                            p.AddTableColText(tb, r.GetString(0), r.GetString(1), r.GetString(2), r.GetString(3), r.GetString(4))
                        Case 1
                            p.AddTableColText(tb, r.GetString(0), r.GetString(2), r.GetString(3), r.GetString(4))
                        Case 2
                            p.AddTableColText(tb, r.GetString(0), r.GetString(1), r.GetString(3), r.GetString(4))
                    End Select

                    r.GetString(0)
                End While
                r.Close()
            End Using

            ' Appends the last table: the single table when ungrouped, or the last group when
            ' grouped.
            p.AddElement(tb)

            Cursor.Current = Cursors.Default
            ' Shift held on the print button forces a preview; otherwise the workstation's preview
            ' setting decides.
            If forcePreview Then
                p.LaunchPrintDoc(My.Resources.TitleSyvozaDetail, True, 1)
            Else
                p.LaunchPrintDoc(My.Resources.TitleSyvozaDetail, MyPoste.DispPrintPrev, 1)
            End If
        End Using
    End Sub
#End Region

#Region "Closing"
    ''' <summary>
    ''' Disposes the reused info dialog. On a remote workstation with saved changes, answering Yes
    ''' sets DialogResult to Retry so the caller can run the update.
    ''' </summary>
    Private Sub frmMod_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If Not frmModEdit Is Nothing Then
            frmModEdit.Dispose()
            frmModEdit = Nothing
        End If

        If MyPoste.IsDistant And hasChanges Then
            If SyvozaMessage.Show(My.Resources.TxtVotrePosteEstDeclareCommeEtantDistant, _
                       My.Resources.TxtLesModificationsNeSerontVisiblesDansLesAutresBoites, _
                       My.Resources.TxtVoulezVousFaireLaMiseAJourMaintenant & vbCrLf & _
                       My.Resources.TxtVousPouvezFaireCetteOperationAToutMomentDansLaBoite, _
                       My.Resources.TitleAttention, SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Me.DialogResult = Windows.Forms.DialogResult.Retry
            End If
        End If
    End Sub
#End Region

#Region "Event handlers"
    Private Sub btFindImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFindImage.Click
        SelectImage()
    End Sub

    Private Sub btRemoveImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRemoveImage.Click
        RemoveImage()
    End Sub

    Private Sub tbPhotoFile_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbPhotoFile.ValueChanged
        If tbPhotoFile.Value Is System.DBNull.Value Then
            ClearPict()
        Else
            RefreshPicture()
        End If
    End Sub

    Private Sub btCrit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCrit.Click
        ChangeCrit()
    End Sub

    Private Sub btObs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btObs.Click
        ChangeObs()
    End Sub

    Private Sub btChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btChange.Click
        ChangeModelInfo()
    End Sub

    Private Sub btAddModel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAddModel.Click
        CreateModel()
    End Sub

    Private Sub tbModelFilter_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbModelFilter.TextChanged
        FilterModelList()
    End Sub

    Private Sub lbModel_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbModel.SelectedValueChanged
        If Not lbModel.SelectedValue Is Nothing Then
            ChangeMod()
        Else
            CleanMod()
        End If
    End Sub

    Private Sub btRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRename.Click
        RenameModel()
    End Sub

    ''' <summary>
    ''' F3 creates and F2 renames, but only when the matching button is visible.
    ''' </summary>
    Private Sub frmMod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F3 Then
            If btAddModel.Visible Then
                CreateModel()
            End If
        ElseIf e.KeyCode = Keys.F2 Then
            If btRename.Visible Then
                RenameModel()
            End If
        End If
    End Sub

    Private Sub tbGrLong_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbGrLong.ValueChanged
        LongChanged()
    End Sub

    Private Sub btDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btDelete.Click
        DeleteModel()
    End Sub

    Private Sub btPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btPrint.Click
        PrintModel((ModifierKeys And Keys.Shift) = Keys.Shift)
    End Sub

    Private Sub tbPA_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbPA.ValueChanged
        ComputeMarge()
    End Sub

    Private Sub tbPV_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbPV.ValueChanged
        ComputeMarge()
    End Sub

    ''' <summary>
    ''' The margin is PV divided by PA, rounded to two decimals; for example, PA 40 and PV 100 give
    ''' 2.5. It is 0 when either value is null or PA is zero.
    ''' </summary>
    Private Sub ComputeMarge()
        If Not tbPA.Value Is System.DBNull.Value AndAlso Not tbPV.Value Is System.DBNull.Value Then
            If CDbl(tbPA.Value) = 0 Then
                tbMarge.Value = 0
            Else
                tbMarge.Value = Math.Round(CDbl(tbPV.Value) / CDbl(tbPA.Value), 2)
            End If
        Else
            tbMarge.Value = 0
        End If
    End Sub

    ''' <summary>
    ''' Poids and volume are written as the box text, while the two price handlers write the box
    ''' Value.
    ''' </summary>
    Private Sub tbPoids_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles tbPoids.Validating
        'has the content of the textbox really changed
        If CStr(tbPoids.Tag) <> tbPoids.Text Then
            editing = True
            UpdateField("poids", tbPoids.Text)
            tbPoids.Tag = tbPoids.Text
            editing = False
        End If
    End Sub

    Private Sub tbVolume_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles tbVolume.Validating
        'has the content of the textbox really changed
        If CStr(tbVolume.Tag) <> tbVolume.Text Then
            editing = True
            UpdateField("volume", tbVolume.Text)
            tbVolume.Tag = tbVolume.Text
            editing = False
        End If
    End Sub

    Private Sub tbPA_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles tbPA.Validating
        'has the content of the textbox really changed
        If CStr(tbPA.Tag) <> tbPA.Text Then
            editing = True
            ' Writes the typed value, updates the snapshot, then recomputes the margin from the
            ' new price.
            UpdateField("PA", CObj(tbPA.Value))
            tbPA.Tag = tbPA.Text
            ComputeMarge()
            editing = False
        End If
    End Sub

    Private Sub tbPV_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles tbPV.Validating
        'has the content of the textbox really changed
        If CStr(tbPV.Tag) <> tbPV.Text Then
            editing = True
            UpdateField("Pv", CObj(tbPV.Value))
            tbPV.Tag = tbPV.Text
            ComputeMarge()
            editing = False
        End If
    End Sub

    ''' <summary>
    ''' When the bound unit text changes, selects the matching unit in the combo, using 0 for empty
    ''' text. The editing guard keeps this from looping with cbUniteVente_Validated.
    ''' </summary>
    Private Sub lblUniteVente_TextChanged(sender As Object, e As EventArgs) Handles lblUniteVente.TextChanged
        If editing Then Exit Sub
        If Not Me.Visible Then Exit Sub

        editing = True
        If String.IsNullOrEmpty(lblUniteVente.Text) Then
            cbUniteVente.SelectedValue = 0
        Else
            cbUniteVente.SelectedValue = CInt(lblUniteVente.Text)
        End If
        editing = False
    End Sub

    ''' <summary>
    ''' Copies the chosen unit ID into the label as text and saves it to the "unite" field. The
    ''' editing guard keeps the label's TextChanged handler from acting on this copy.
    ''' </summary>
    Private Sub cbUniteVente_Validated(sender As Object, e As EventArgs) Handles cbUniteVente.Validated
        If editing Then Exit Sub
        If cbUniteVente.SelectedValue Is Nothing Then Exit Sub
        If Not Me.Visible Then Exit Sub

        editing = True
        lblUniteVente.Text = CStr(cbUniteVente.SelectedValue)
        UpdateField("unite", lblUniteVente.Text)

        editing = False

    End Sub
#End Region

    Private Sub btextDataExtension_Click(sender As Object, e As System.EventArgs) Handles btextDataExtension.Click
        ProcessExtDataExtension(GetCurrentModelId())
    End Sub

    ''' <summary>
    ''' Only rows with visible = 1 are loaded, so hidden models never appear in the list.
    ''' </summary>
    Private Sub DSModel_BeforeFill(sender As Object, e As C1.Data.FillEventArgs) Handles DSModel.BeforeFill
        e.Filter.Add(New FilterCondition(DSModel, dvModel.TableViewName, "visible = 1"))
    End Sub

    Private Sub btTestCreate_Click(sender As Object, e As System.EventArgs) Handles btTestCreate.Click
        Using dlg As New FrmEditModel
            dlg.ShowDialog(0)
        End Using
    End Sub

    Private Sub btTestEdit_Click(sender As Object, e As System.EventArgs) Handles btTestEdit.Click
        Using dlg As New FrmEditModel
            dlg.ShowDialog(lbModel.SelectedValue)
        End Using
    End Sub
End Class
