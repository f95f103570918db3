' Searches purchase orders and lists them in a grid with two header rows, then acts on the rows
' the user ticks: merging them, changing their delivery date, zeroing their remaining quantities
' or ticking the fully delivered ones. The constructor and the overridden hooks of the base search
' form set up the columns and adapt the screen to input mode and to caisse posts. PreProcessSearch
' runs first, then FillGrid picks one of four data views and fills the dataset, and
' DSRechBC_BeforeFill adds filters during that fill. Opening a row shows the order detail or, in
' input mode, builds a delivery note from the order. Each bulk action writes through
' dcBonsDataContext and then reruns the search.
Imports Syvoza.slTools
Imports Syvoza.slBase
Imports Syvoza.slCommun
Imports Syvoza.slConnect
Imports Syvoza.slBaseGrid
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Input

Public Class frmRechBC

    'Numéro de colonnes
    Public Enum colDef As Integer
        ''' <summary>
        ''' Each value is both the grid column index and the position of its descriptor in
        ''' myColList, so the two must stay in the same order: selection is 0, remise is 18, and
        ''' lastCol (19) equals the number of descriptors.
        ''' </summary>
        selection = 0               'Col Selection
        numero                      'N°
        id                          'ID
        nomMagasin
        dateCom                         'Date de Commande
        dateLivr
        nomFourn
        observation
        qteCom
        totCom                      'Total de la commande
        qteRest                         'Qtt restante
        totRest                          ' Total restant
        pvtcom       'PVT
        pvm     'PVM
        client                      'Client
        etat                        'EtatBC
        idMag       'Colonne cachée de l'ID Magasin
        idFourn     'idFournisseur
        remise
        lastCol
    End Enum

    ' Ajoute les défintions de colones visibles
    '*******************************************
    Dim myColList As New List(Of cGridColDesc) From {New cGridColDesc(My.Resources.ButtonSel, cGridColDesc.gridColType.Chk_Box, 4), _
                            New cGridColDesc(My.Resources.ButtonNumero, cGridColDesc.gridColType.Text_ColUnique), _
                            New cGridColDesc("idBC", cGridColDesc.gridColType.Text_Col, 1), _
                            New cGridColDesc("Magasin", cGridColDesc.gridColType.Text_ColUnique, 1), _
                            New cGridColDesc(My.Resources.ButtonDateCom, cGridColDesc.gridColType.DateTime_Col), _
                            New cGridColDesc(My.Resources.ButtonDateLivr, cGridColDesc.gridColType.DateTime_Col), _
                            New cGridColDesc(My.Resources.ButtonFournisseur, cGridColDesc.gridColType.Text_ColUnique), _
                            New cGridColDesc("Observations", cGridColDesc.gridColType.Text_ColUnique), _
                            New cGridColDesc(My.Resources.ButtonQte, cGridColDesc.gridColType.Decimal_Col, 2), _
                            New cGridColDesc(My.Resources.ButtonMontant, cGridColDesc.gridColType.Money_Col, 2), _
                            New cGridColDesc(My.Resources.ButtonQte, cGridColDesc.gridColType.Decimal_Col, 2), _
                            New cGridColDesc(My.Resources.ButtonMontant, cGridColDesc.gridColType.Money_Col, 2), _
                            New cGridColDesc(My.Resources.ButtonPVT, cGridColDesc.gridColType.Money_Col, 3), _
                            New cGridColDesc(My.Resources.ButtonPVM, cGridColDesc.gridColType.Money_Col), _
                            New cGridColDesc(My.Resources.ButtonClient, cGridColDesc.gridColType.Text_ColUnique), _
                            New cGridColDesc(My.Resources.ButtonEtat, cGridColDesc.gridColType.Text_ColUnique), _
                            New cGridColDesc("idMag", cGridColDesc.gridColType.Text_Col, 1), _
                            New cGridColDesc("idFourn", cGridColDesc.gridColType.Text_Col, 1), _
                            New cGridColDesc("remise", cGridColDesc.gridColType.Real_Col, 1)}

    ' Affecte l'entête du résultat de l'état
    '***************************************
    Dim etatStr As String = My.Resources.TxtSAR_StandardAccepteRefuse
    ''' <summary>
    ''' Shared trace object that ZoomGrid uses to record entry, exit and dialog steps.
    ''' </summary>
    Dim tr As CBaseTrace = CBaseTrace.GetTracePtr

    ''' <summary>
    ''' Tells the base form which columns hold the id, the order number, the totals label and the
    ''' observation. It also passes the PVM column together with the PVT and ordered-quantity
    ''' columns that FillGrid computes it from. Two fixed rows leave room for the group header
    ''' written in UpdatePAVisibility.
    ''' </summary>
    Sub New()
        MyBase.New()
        InitializeComponent()

        szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.Grid
        typeBon = TypeBon.Commande
        modeBon = ModeBon.Recherche
        colId = colDef.id
        colNumBon = colDef.numero
        AddAverageCol(colDef.pvm, colDef.pvtcom, colDef.qteCom)
        totalLabelCol = colDef.numero
        fixedRows = 2
        ' Editing is allowed so the selection check boxes can be ticked; the bulk actions read
        ' them.
        fgAllowEdit = True
        ColList = myColList
        SetIcon(My.Resources.BC_Rech_16)
        HelpIndex = HelpPage.bon_achat
        colObs = colDef.observation

    End Sub

    ''' <summary>
    ''' Input mode is used to pick an order when creating a delivery note, so the merge menu and the
    ''' tick-delivered button are hidden. Only input access is required.
    ''' </summary>
    Public Overrides Sub SetModeSaisie()
        MyBase.SetModeSaisie()
        btCheckDelivered.Visible = False
        btMenuSelection.Visible = False
        chkAllMag.visible = False
        RequiredAccess = UserAccess.Saisie
    End Sub

    ''' <summary>
    ''' Keeps the two order-specific action buttons in step with the base form's enabling of its own
    ''' actions.
    ''' </summary>
    Protected Overrides Sub EnableActionButtons(ByVal enable As Boolean)
        MyBase.EnableActionButtons(enable)
        btCheckDelivered.Enabled = enable
        btMenuSelection.Enabled = enable
    End Sub

    Protected Overrides Sub LoadDialog()
        MyBase.LoadDialog()
        ' Unchecking the hidden box forces FillGrid onto the views that exclude fully delivered
        ' orders.
        If modeSaisie Then
            Me.Text = My.Resources.TitleSaisieDeBLSelectionDuBonDeCommande
            chkIncludeDelivered.Visible = False
            chkIncludeDelivered.Checked = False
        End If
        ' A caisse post gets no bulk actions and no all-stores option.
        If slBase.defs.MyPoste.IsCaisse Then
            btCheckDelivered.Visible = False
            btMenuSelection.Visible = False
            chkAllMag.visible = False
        End If
    End Sub

    Protected Overrides Sub InitializeDialog()
        ' At a caisse post, the store selectors are locked to that post's store before the base
        ' initialisation runs.
        If slBase.defs.MyPoste.IsCaisse Then gMagSelector.MonoSelection = slBase.defs.MyPoste.IdMag : elemSel.MonoSelectionId = slBase.defs.MyPoste.IdMag
        MyBase.InitializeDialog()
    End Sub

    Protected Overrides Sub PrepareGrid()
        MyBase.PrepareGrid()
        ' The selection column is hidden wherever the actions that read it are hidden.
        If modeSaisie Or slBase.defs.MyPoste.IsCaisse Then fgResult.Cols(colDef.selection).Visible = False
    End Sub

    Protected Overrides Sub UpdatePAVisibility()
        MyBase.UpdatePAVisibility()
        ' The column list repeats the quantity and amount captions, so the merged bold cells in
        ' header row 0 label the first pair Commande and the second Restant. Without purchase
        ' price rights the amount columns are hidden and the two quantity columns carry those
        ' labels directly.
        If Utils.CanViewPA Then
            With fgResult.Rows(0)
                .AllowMerging = True
                .TextAlign = TextAlignEnum.CenterCenter
                .Style.Font = New System.Drawing.Font(.Style.Font, Drawing.FontStyle.Bold)
                fgResult.GetCellRange(0, colDef.qteCom, 0, colDef.totCom).Data = My.Resources.ButtonCommande
                fgResult.GetCellRange(0, colDef.qteRest, 0, colDef.totRest).Data = My.Resources.ButtonRestant
            End With
        Else
            fgResult.Cols(colDef.totCom).Visible = False
            fgResult.Cols(colDef.totRest).Visible = False
            fgResult.Cols(colDef.qteCom).Caption = My.Resources.ButtonCommande ' "Commande"
            fgResult.Cols(colDef.qteRest).Caption = My.Resources.ButtonRestant   '"Restant"
        End If
    End Sub


    ' Affiche ou cache la colonne Magasin suivant le CTBA
    '****************************************************
    Protected Overrides Function PreProcessSearch() As Boolean
        ' The store column is shown only when all stores are searched, since it would repeat the
        ' same store otherwise.
        elemSel.StoreMonoSelection()
        fgResult.Cols(colDef.nomMagasin).Visible = chkAllMag.Checked
        Return MyBase.PreProcessSearch
    End Function

    ''' <summary>
    ''' Set in FillGrid before the fill and read by DSRechBC_BeforeFill, which needs its table view
    ''' name to attach filters.
    ''' </summary>
    Dim currentDV As C1.Data.C1DataView

    Protected Overrides Function FillGrid() As Integer
        Dim resultRow As Row
        Dim dsRow As C1.Data.C1DataRow
        Dim currentTotal As Decimal

        ' Choisit la Dataview en fonction du choix des options
        '*****************************************************
        If chkLivr.Checked Then
            ' chkLivr chooses the views prefixed dvComL, and chkIncludeDelivered chooses between
            ' the full view and its Livrable variant, which gives four combinations.
            If chkIncludeDelivered.Checked Then
                currentDV = dvComL
            Else
                currentDV = dvComLLivrable
            End If
        Else
            If chkIncludeDelivered.Checked Then
                currentDV = dvCom
            Else
                currentDV = dvComLivrable
            End If
        End If

        ' Initialise un recherche avec des tables commandes et liaisonCmd
        '****************************************************************
        BeginDatabaseSearch()
        Dim tables() As String = {currentDV.TableViewName}
        DSRechBC.Clear()
        ' Filling triggers DSRechBC_BeforeFill, which adds the supplier, store and observation
        ' filters to this table view.
        DSRechBC.Fill(tables)

        ' S'il n'y a pas de résultat
        '***************************
        If currentDV.Count = 0 Then
            ' The search is ended on both the empty path and the normal path, before rows are
            ' copied into the grid.
            EndDatabaseSearch()
            Return 0
        End If

        EndDatabaseSearch()

        ' S'il y a un résultat
        '*********************
        For i As Integer = 0 To currentDV.Count - 1
            ' The progress fraction runs from 0 up to just below 1, for example 0, 0.2, 0.4, 0.6
            ' and 0.8 for five rows.
            StepProgressBar(i / currentDV.Count)
            dsRow = currentDV(i)
            resultRow = fgResult.Rows.Add

            currentTotal = CDec(dsRow("qteCom"))
            resultRow(colDef.selection) = False
            resultRow(colDef.id) = dsRow("id")
            resultRow(colDef.numero) = dsRow("numero")
            resultRow(colDef.nomFourn) = dsRow("raison_sociale")
            resultRow(colDef.dateLivr) = dsRow("dateLiv")
            resultRow(colDef.dateCom) = dsRow("dateCom")
            resultRow(colDef.idFourn) = dsRow("idFourn")
            resultRow(colDef.client) = dsRow("client")

            resultRow(colDef.totCom) = dsRow("Tot_com")
            resultRow(colDef.totRest) = dsRow("Tot_rest")
            resultRow(colDef.qteCom) = currentTotal
            resultRow(colDef.qteRest) = dsRow("qteRest")

            resultRow(colDef.pvtcom) = dsRow("PVTCom")
            resultRow(colDef.remise) = dsRow("remise")
            resultRow(colDef.idMag) = dsRow("idMag")
            resultRow(colDef.nomMagasin) = dsRow("nomMag")
            resultRow(colDef.observation) = dsRow("obs")

            ' The average price is total value over ordered quantity; for example PVTCom 150 and
            ' qteCom 12 give 12.5 before CV.CMoney. A zero quantity shows 0 instead of an infinite
            ' or NaN quotient.
            If currentTotal = 0 Then
                resultRow(colDef.pvm) = 0
            Else
                resultRow(colDef.pvm) = CV.CMoney(CDbl(dsRow("PVTCom")) / CDbl(currentTotal))
            End If

            ' Shows the single character at index etat of the resource string, so etat 0 gives its
            ' first character.
            resultRow(colDef.etat) = etatStr(CInt(dsRow("etat")))
        Next

        Return currentDV.Count

    End Function


    ' Permet de cocher les bons livrables
    '************************************
    Private Sub MarkDeliveredBC()
        ' Only rows whose remaining total is zero are ticked. Rows already ticked stay ticked, so
        ' this adds to the current selection.
        For i As Integer = firstDataRow To lastDataRow
            If CDbl(fgResult(i, colDef.totRest)) = 0 Then fgResult(i, colDef.selection) = True
        Next
    End Sub

    ' Modifie la date de livraison de plusieurs bons
    Private Sub ChangeDateLivr()
        If CountCheckedRows() = 0 Then
            SyvozaMessage.Show(My.Resources.VousDevezCocherLesBonsDontLesDatesDoiventÊtreChangées, My.Resources.ModificationDate)
            Exit Sub
        End If

        ' Today is offered as the default date; nothing is written unless the date dialog is
        ' confirmed.
        Dim newDate As Date = Now.Date

        If cTools.EnterDate(My.Resources.NouvelleDateDeLivraison, newDate) Then
            Using dc As New dcBonsDataContext(slConnect.defs.gDBConfigMgr.cxString)
                For Each r As Row In CheckedRows()
                    ' Every checked order gets the same new date, and the search then reruns so
                    ' the grid shows the stored values.
                    dc.UpdateBCDateLivr(CInt(r(colDef.id)), newDate)
                Next
            End Using
            ProcessStartSearch()
        End If

    End Sub

    ' Solde les quantités restantes des bons sélectionnés
    '****************************************************
    Private Sub SoldeQttRest()
        If CountCheckedRows() = 0 Then
            SyvozaMessage.Show(My.Resources.VousDevezCocherLesBonsDontLesQuantitésRestantesDoiventÊtreMisesÀZéro, My.Resources.SoldeQuantitésRestantes)
            Exit Sub
        End If
        ' For each checked order the remaining quantity is reset in the database and logged under
        ' its store. The logged amount and quantity are the remaining values still shown in the
        ' grid, which the reset does not change until the search reruns.
        Using dc As New dcBonsDataContext(slConnect.defs.gDBConfigMgr.cxString)
            For Each r As Row In CheckedRows()
                dc.UpdateBCResetQttCom(CInt(r(colDef.id)))
                Utils.LogOperation(CInt(r(colDef.idMag)), _
                                   String.Format("Solde des qtt restantes du bon de commande  N°{0} ({1}) du {2:dd/MM/yy}", _
                                                                        r(colDef.numero), r(colDef.nomFourn), r(colDef.dateCom)), _
                                                                        CDbl(CDec(r(colDef.totRest))), CDec(r(colDef.qteRest)), _
                                                                      TypeOperation.Commande, r(colDef.id), False, False)
            Next

        End Using

        SyvozaMessage.Show(My.Resources.OpérationEffectuée, My.Resources.SoldeBon, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        ProcessStartSearch()
    End Sub

    Protected Overrides Sub ZoomGrid(ByVal gridRow As C1.Win.C1FlexGrid.Row)
        Dim idBC As Integer
        Dim idBL As Integer

        tr.TraceFunctionEntry(False)
        ' In input mode the row is turned into a delivery note. Otherwise the order detail opens,
        ' and the list is refreshed if that dialog returns OK.
        idBC = CInt(gridRow(colDef.id))
        If modeSaisie Then
            Dim cm As cColisMgr = Nothing
            ' Il y a des passages en caisse sur ce bon de commande
            If cColisMgr.HasColis(idBC, True) AndAlso cColisMgr.UseColis Then
                cm = New cColisMgr
                If Not cm.PrepareBLColis(idBC, False) Then cm = Nothing : Exit Sub
                idBL = cm.idBL
            Else
                ' Aucun passage en caisse : Duplique le bon de commande pour faire un bon de livraison
                idBL = SqlUtils.ExecReturnProc("CopyBCToBL", "idBC", idBC, "idBL", 0)
            End If
            ' Ouvre l'écran de gestion du détail du bon de livraison
            Using f As New frmDetailBL
                ' Tells the delivery note form whether it was built from colis.
                f.BLCColis = cm IsNot Nothing
                f.DateCom = CStr(gridRow(colDef.dateCom))
                tr.TraceMsg("DetailBL ShowDialog", TraceLevel.Verbose)
                If f.ShowDialog(idBL, AutoPrintMode.None) = DialogResult.OK Then
                    tr.TraceMsg("BL validé", TraceLevel.Verbose)
                    ' The colis delivery note is created only after the user validates the note.
                    ' This search form then closes, because its selection is done.
                    If cm IsNot Nothing Then cm.CreateBLColis(False) : cm = Nothing
                    Me.Close()
                End If
            End Using
        Else
            Using f As New frmDetailBC
                If f.ShowDialog(idBC, AutoPrintMode.None) = DialogResult.OK Then
                    ProcessStartSearch()
                End If
            End Using
        End If
        tr.TraceFunctionExit()
    End Sub


    Protected Overrides Sub WriteDeleteLog(ByVal row As Integer)
        ' The row index comes from the base form's delete handling and is read here before the
        ' grid is refreshed.
        Dim l As Row = fgResult.Rows(row)
        ' Records the ordered amount and quantity of the deleted order under its own store.
        Utils.LogOperation(CInt(l(colDef.idMag)), _
                                String.Format(My.Resources.TxtFormatEffacement0N1Du2DdMMYy3, _
                                                        CV.TypeBonText(TypeBon.Commande), l(colDef.numero), l(colDef.dateCom), l(colDef.nomFourn)), _
                                                       CDbl(l(colDef.totCom)), CDec(l(colDef.qteCom)), _
                                                             TypeOperation.Commande, l(colDef.id), False, False)
    End Sub

    Protected Overrides Function GetTextReportHeader() As String
        ' The title follows the same chkLivr flag that picks the data view in FillGrid.
        If chkLivr.Checked Then
            Return My.Resources.TxtListeDesBonsDeCommandeLivrables
        Else
            Return My.Resources.TxtListeDesBonsDeCommande
        End If

    End Function

    Protected Overrides Function InitDetailForm() As frmDetailBon
        Return New frmDetailBC
    End Function

    ' Fusionne les bons sélectionnés
    '*******************************
    Private Sub MergeBC()
        Dim idBCCible As Integer
        Dim itemList As New List(Of ListItem)
        ' Controles
        '**********
        If CountCheckedRows() <= 1 Then
            SyvozaMessage.Show(My.Resources.VousDevezAuMoinsSélectionnerDeuxBons, My.Resources.FusionDeBons)
            Exit Sub
        End If

        ' Controle que tous les bons sélectionné ont le même fournisseur
        '
        Dim f As Integer = 0
        Dim m As Integer = 0
        For i As Integer = firstDataRow To lastDataRow
            If CBool(fgResult(i, colDef.selection)) Then
                ' The first ticked row sets the reference supplier and store, and every later
                ' ticked row must match both or the merge stops.
                If f = 0 Then
                    f = CInt(fgResult(i, colDef.idFourn))
                    m = CInt(fgResult(i, colDef.idMag))
                Else
                    If f <> CInt(fgResult(i, colDef.idFourn)) Then
                        SyvozaMessage.Show(My.Resources.OnNePeutFusionnerQueDesBonsAyantLeMêmeFournisseur, My.Resources.FusionDeBons)
                        Exit Sub
                    ElseIf m <> CInt(fgResult(i, colDef.idMag)) Then
                        SyvozaMessage.Show(My.Resources.OnNePeutFusionnerQueDesBonsDansLeMêmeMagasin, My.Resources.FusionDeBons)
                        Exit Sub
                    End If
                End If
            End If
        Next

        ' Contrôle que les bons sélectionnés ont la même remise
        Dim remise As Decimal? = Nothing
        For i As Integer = firstDataRow To lastDataRow
            If CBool(fgResult(i, colDef.selection)) Then
                ' The nullable stays empty until the first ticked row supplies the discount that
                ' all other ticked rows must equal.
                If Not remise.HasValue Then
                    remise = CDec(fgResult(i, colDef.remise))
                Else
                    If remise.Value <> CDec(fgResult(i, colDef.remise)) Then
                        SyvozaMessage.Show(My.Resources.OnNePeutFusionnerQueDesBonsAyantLaMêmeRemise, My.Resources.FusionDeBons)
                        Exit Sub
                    End If
                End If
            End If
        Next

        Using dc As New dcBonsDataContext(slConnect.defs.gDBConfigMgr.cxString)
            For i As Integer = firstDataRow To lastDataRow
                If CBool(fgResult(i, colDef.selection)) Then
                    Dim lh As Integer = CInt(fgResult(i, colDef.id))
                    ' Any ticked order with an associated delivery or return record blocks the
                    ' whole merge before anything is written.
                    If dc.LivraisonRetours.Any(Function(b) b.idCom = lh) Then
                        SyvozaMessage.Show(My.Resources.OnNePeutPasFusionnerDesBonsAyantUneLivraisonAssociée, My.Resources.FusionDeBons)
                        Exit Sub
                    End If
                End If
            Next
        End Using

        ' Tous les bons de commande qui doivent être fusionnés
        ' La méthode cToolsBon.MergeBC peut changer l'ordre d'affichage des bons de commande
        '************************************************************************************
        For i As Integer = firstDataRow To lastDataRow
            ' Ids and labels are captured here, before any merge, so a change of display order
            ' during merging cannot affect which orders are processed.
            If CBool(fgResult(i, colDef.selection)) Then
                itemList.Add(New ListItem With {.ID = CInt(fgResult(i, colDef.id)), .Value = String.Format(My.Resources.BonN0Montant1C, fgResult(i, colDef.numero), fgResult(i, colDef.totCom))})
            End If
        Next

        ' Choisit le bon de commande avec lequel les autres bons sont fusionnés
        '**********************************************************************
        Using lf As New frmList
            lf.Description = My.Resources.SélectionnezLeBonQuiDoitÊtreConservéEtDansLequelLesAutresBonsSerontInsérés
            ' Cancelling the choice leaves every order unchanged.
            If lf.ShowDialog(My.Resources.FusionDeBons, itemList) <> DialogResult.OK Then Exit Sub
            idBCCible = CInt(lf.ResultValue)
        End Using

        ' Processus de fusion des bons de commande
        '*****************************************
        For Each item As ListItem In itemList
            ' Every order except the kept one is merged into it. For example, with ids 10, 11 and
            ' 12 and 11 kept, the calls are MergeBC(11, 10) and MergeBC(11, 12).
            If item.ID <> idBCCible Then cToolsBon.MergeBC(idBCCible, item.ID)
        Next

        ProcessStartSearch()
    End Sub

    Private Sub btCheckDelivered_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btCheckDelivered.Click
        MarkDeliveredBC()
    End Sub

    Private Sub frmRechBC_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F6 works as a shortcut only where the tick-delivered button is shown, which excludes
        ' input mode and caisse posts.
        If e.KeyCode = Keys.F6 And btCheckDelivered.Visible Then
            MarkDeliveredBC()
        End If
    End Sub

    Private Sub btMerge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btMnuMerge.Click
        MergeBC()
    End Sub

    Private Sub btChangeDateLivr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btMnuChangeDateLivr.Click
        ChangeDateLivr()
    End Sub

    Private Sub btMnuSolderQttRest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btMnuSolderQttRest.Click
        SoldeQttRest()
    End Sub

    ''' <summary>
    ''' An id of -1 means no filter for supplier or store. The store condition takes its value from
    ''' the store selector, and the observation text becomes a LIKE condition on obs.
    ''' </summary>
    Private Sub DSRechBC_BeforeFill(ByVal sender As Object, ByVal e As C1.Data.FillEventArgs) Handles DSRechBC.BeforeFill
        ' Filtre sur le fournisseur s'il est sélectionné
        If idDest <> -1 Then e.Filter.Add(New C1.Data.FilterCondition(DSRechBC, currentDV.TableViewName, "[idFourn]=" & idDest))

        ' Filtre le magasin si CTBA
        If idMag <> -1 Then e.Filter.Add(New C1.Data.FilterCondition(DSRechBC, currentDV.TableViewName, "idmag=" & gMagSelector.SelectedElemId))

        ' Filtre l'observation
        If tbObs.Text.Length <> 0 Then e.Filter.Add(New C1.Data.FilterCondition(DSRechBC, currentDV.TableViewName, cTools.PrepareSQLLikeSearch("obs", cTools.SearchMode.smAll, tbObs.Text)))
    End Sub

    Protected Overrides Sub SaveDialogOptions()
        MyBase.SaveDialogOptions()
        ' The include-delivered choice is saved only while visible, so the value forced off in
        ' input mode is never stored. The supplier index is saved only when the supplier option is
        ' active.
        If chkIncludeDelivered.Visible Then slBase.defs.gDialogOptMgr.SetOption(Me, chkIncludeDelivered)
        If rbFournMag.Checked Then slBase.defs.gDialogOptMgr.SetOption(Me, "SelectedFourn", cbFournMag.SelectedIndex.ToString)
        slBase.defs.gDialogOptMgr.SetOption(Me, "ShowObsCol", cmdShowObsCol.Pressed.ToString)
    End Sub

    Protected Overrides Sub LoadDialogOptions()
        MyBase.LoadDialogOptions()
        If chkIncludeDelivered.Visible Then slBase.defs.gDialogOptMgr.GetOption(Me, chkIncludeDelivered, False)
        ' A stored supplier index that is not numeric or out of range raises an exception here,
        ' and the current selection is kept.
        Try
            Dim sfournInd As String = slBase.defs.gDialogOptMgr.GetOption(Me, "SelectedFourn", "0")
            cbFournMag.SelectedIndex = CInt(sfournInd)
        Catch ex As Exception
            ' Ignore
        End Try
        ' The observation column toggle is stored as True or False text and defaults to not
        ' pressed.
        cmdShowObsCol.Pressed = CBool(slBase.defs.gDialogOptMgr.GetOption(Me, "ShowObsCol", "False"))

    End Sub

End Class
