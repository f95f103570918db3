' Loads and displays one store's cash register day for the date picked in dtpDate, and picks which
' article grid columns are visible for screen or print. FillGrid clears the dialog, replaces
' csInfo for the selected store and date, and refills DSCaisseJour. PostFillGrid then builds the
' article list, day stats, lists and sale tab, but only when dataRows is nonzero.
' PostProcessSearch either auto-prints or jumps to the sale at heureVente. csInfo,
' dateCurrentCaisse, currentTicketPos and heureVente are shared form state read across these
' steps.
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports Syvoza.slConnect
Imports C1.Win.C1FlexGrid
Imports Syvoza.slCommun.defs
Imports Syvoza.Transfert
Imports Syvoza.slCommun
Imports Syvoza.slTools


Partial Public Class frmCaisseEdit
    Inherits Syvoza.slBaseGrid.frmBaseRech

    ''' <summary>
    ''' printMode True reads csOptList(0), otherwise csOptList(1). Columns 11 and 12 are always
    ''' shown. Column 3 also needs CanShowFourn and column 15 also needs CanViewPA.
    ''' </summary>
    Private Sub ChangeArtGridColVisibility(ByVal printMode As Boolean)
        Dim opt As csOpt
        If printMode Then
            opt = csOptList(0).caisseOpt
        Else
            opt = csOptList(1).caisseOpt
        End If
        Dim i As Integer
        With fgListArt
            .Cols(1).Visible = opt.numVente
            .Cols(2).Visible = opt.idArt
            .Cols(3).Visible = opt.fourn AndAlso slCommun.Utils.CanShowFourn()
            .Cols(4).Visible = opt.cat
            .Cols(5).Visible = opt.sCat
            .Cols(6).Visible = Not opt.hideModel
            .Cols(7).Visible = opt.crit
            .Cols(8).Visible = opt.coul
            .Cols(9).Visible = opt.tail
            .Cols(10).Visible = opt.longueur
            .Cols(11).Visible = True
            .Cols(12).Visible = True
            .Cols(13).Visible = opt.pVendu
            .Cols(14).Visible = opt.pVente
            .Cols(15).Visible = opt.pAchat And slCommun.Utils.CanViewPA()
            .Cols(16).Visible = opt.remise
            .Cols(17).Visible = opt.remisePourcent
            .Cols(18).Visible = opt.motifRemise
            .Cols(22).Visible = opt.vendeur
            .Cols(23).Visible = opt.heure
            ' Stock columns are reworked only when column 19's visibility or column 20's caption
            ' differs from the options, so per-row stock updates don't run on every call; when
            ' they do run, every data row is recomputed.
            If .Cols(19).Visible <> opt.stocks OrElse .Cols(20).Caption <> My.Resources.TxtStockShort & opt.autreStockLbl Then
                .Cols(19).Visible = opt.stocks
                ' The second stock column is hidden whenever stocks are off, even if autreStock is
                ' nonzero.
                If opt.autreStock = 0 Or Not opt.stocks Then
                    .Cols(20).Visible = False
                Else
                    .Cols(20).Visible = True
                    .Cols(20).Caption = My.Resources.TxtStockShort & opt.autreStockLbl
                End If
                For i = 1 To .Rows.Count - 1
                    UpdateStockStuff(.Rows(i))
                Next
            End If
            ' Loop starts at 1 to skip the header row; a row whose column 11 text contains the
            ' cancel marker gets the canceled style.
            For i = 1 To .Rows.Count - 1
                If CStr(.Rows(i)(11)).Contains(My.Resources.TxtAnnule) Then
                    .Rows(i).Style = styleCanceled
                    UpdateCanceledLine(.Rows(i))
                End If
            Next
            .Cols(21).Visible = opt.modeRegl
            ' With the payment mode column shown, rows are sorted ascending over columns 1 to 21
            ' and merged freely, and user sorting is turned off.
            If opt.modeRegl Then
                .AllowMerging = AllowMergingEnum.Free
                .Sort(SortFlags.Ascending, 1, 21)
                .AllowSorting = AllowSortingEnum.None
            Else
                .AllowSorting = AllowSortingEnum.SingleColumn
                .AllowMerging = AllowMergingEnum.None
            End If
            .AutoSizeCols()
            .AutoSizeRows()
        End With
    End Sub

    ''' <summary>
    ''' Returns 0 when no register exists for the store and date, leaving the dialog cleared;
    ''' otherwise 1.
    ''' </summary>
    Protected Overrides Function FillGrid() As Integer
        tr.TraceFunctionEntry(False)
        'Evénements de début de recherche
        If Visible Then CleanDialogData()
        elemSel.StoreMonoSelection()
        dateCurrentCaisse = CDate(dtpDate.Value).ToShortDateString
        Text = My.Resources.TxtEditionDesCaisses & " (" & dateCurrentCaisse & ")"
        ' The previous csInfo is disposed before being replaced by one for the new store and date.
        If Not csInfo Is Nothing Then csInfo.Dispose()
        csInfo = New cCaisseInfo(gMagSelector.SelectedElemId, CDate(dtpDate.Value))
        If Not csInfo.CaisseExists Then
            tr.TraceFunctionExit("0: csInfo.idCaisse = 0: la caisse n'existe pas !!! Sortie")
            Return 0
        End If
        csInfo.ProcessFullData()
        lblComment.Text = csInfo.Comment
        lblCaisseInvalide.Visible = Not csInfo.isEmpreinteOK
        BeginDatabaseSearch()
        ' Clearing first and resetting the view's filter to empty lets the refilled data appear
        ' unfiltered in dvCaisseListeArt.
        DSCaisseJour.Clear()
        dvCaisseListeArt.RowFilter = ""
        DSCaisseJour.Fill()
        EndDatabaseSearch()
        ' One row is added to fgResult whatever DSCaisseJour holds.
        fgResult.Rows.Add()
        tr.TraceFunctionExit("1")
        Return 1
    End Function

    Protected Overrides Sub PostFillGrid()
        tr.TraceFunctionEntry(False)
        ' With no rows, all filling is skipped but the base PostFillGrid still runs.
        If dataRows <> 0 Then
            ' The value FillArticleList returns is passed on to RefreshVenteTab.
            Dim listArtFirstTicket As Integer = FillArticleList()
            FillStatsJournee()
            FillListsJournee()
            RefreshVenteTab(listArtFirstTicket)
            CheckCaisseStatus()
            SetStatusInfo("")
        End If
        tr.TraceFunctionExit()
        MyBase.PostFillGrid()
    End Sub
    Protected Overrides Function PostProcessSearch() As Boolean
        ' Auto-print prints and returns False; every other path returns True.
        If AutoPrint Then
            PrintSelection(False)
            Return False
        End If
        If Not heureVente = Nothing Then
            ' Searches column 23 from row 1 for an exact match to heureVente, without wrapping; if
            ' found, the scrollbar takes that row's column 1 value and the second details tab is
            ' selected.
            Dim rowCaisse = fgListArt.FindRow(heureVente, 1, 23, False, True, False)
            If rowCaisse > 0 Then hScrollVente.Value = CInt(fgListArt.Rows(rowCaisse).Item(1))
            dtDetailArticles.SelectedIndex = 1
            Return True
        Else
            Return True
        End If
    End Function
    Protected Overrides Sub NoResult()
        ' The form's own "no sale" message is used only when the selector is hidden and the search
        ' wasn't canceled.
        If Not elemSel.Visible AndAlso Not canceledSearch Then
            lblNoResult.Text = My.Resources.TxtAucuneVente
            lblNoResult.Visible = True
        Else
            MyBase.NoResult()
        End If
    End Sub

    Private Sub CleanDialogData()
        lblClot.Visible = False
        lblCAJour.Value = 0
        lblObjJour.Value = 0
        lblRemiseJour.Value = 0
        lblVentesJour.Value = 0
        lblPiecesJour.Value = 0
        lblPceVenteJour.Value = 0
        lblVentesJourReel.Value = 0
        lblPiecesJourReel.Value = 0
        lblMargeJour.Value = 0
        lblPanMoyJour.Value = 0
        lblEspJour.Value = 0
        lblChqJour.Value = 0
        lblCCJour.Value = 0
        lblAvoirJour.Value = 0
        lblReglEsp.Value = 0
        lblReglChq.Value = 0
        lblReglCC.Value = 0
        lblReglAvoir.Value = 0
        lblPrixVente.Value = 0
        lblPrixVendu.Value = 0
        lblRemise.Value = 0
        lblRemisePourcent.Value = 0
        lblVendeur.Value = ""
        lblHeure.Value = Nothing
        lblTotVentes.Text = "/0"
        lblCurVente.Text = "0"
        lblCanceled.Visible = False
        lblDetaxe.Visible = False
        lblAcompte.Visible = False
        lblCarteCadeau.Visible = False
        UpdateFondCaisse(True)

        ' RemoveRange from row 1 empties each grid but keeps its header row 0.
        fgListArt.Rows.RemoveRange(1, fgListArt.Rows.Count - 1)
        fgVentes.Rows.RemoveRange(1, fgVentes.Rows.Count - 1)
        fgVendeurs.Rows.RemoveRange(1, fgVendeurs.Rows.Count - 1)
        fgPaiements.Rows.RemoveRange(1, fgPaiements.Rows.Count - 1)
        fgVteAnnul.Rows.RemoveRange(1, fgVteAnnul.Rows.Count - 1)
        fgVentilationCateg.Rows.RemoveRange(1, fgVentilationCateg.Rows.Count - 1)
        fgVentilationFourn.Rows.RemoveRange(1, fgVentilationFourn.Rows.Count - 1)

        dtDetailsJour.BeginUpdate()
        dtpVendeurs.Text = My.Resources.TxtVendeurs
        dtpPaiements.Text = My.Resources.TxtReglements
        dtpVentesAnnul.Text = My.Resources.TxtAnnule
        dtpDepenses.Text = My.Resources.TxtDepenses
        dtDetailsJour.EndUpdate()

        ChangesInProgress(False)
    End Sub

    ''' <summary>
    ''' hide True hides all four labels without touching csInfo; otherwise csInfo must be set, and
    ''' each amount is shown only when greater than zero.
    ''' </summary>
    Private Sub UpdateFondCaisse(hide As Boolean)
        If hide Then
            lblTFondCaisse.Visible = False
            lblFondCaisse.Visible = False
            lblTFondCaisseVeille.Visible = False
            lblFondCaisseVeille.Visible = False
            Exit Sub
        End If
        If csInfo.FondDeCaisse <= 0 Then
            lblTFondCaisse.Visible = False
            lblFondCaisse.Visible = False
        Else
            lblFondCaisse.Value = csInfo.FondDeCaisse
            lblTFondCaisse.Visible = True
            lblFondCaisse.Visible = True
        End If
        If csInfo.fondCaisseVeille <= 0 Then
            lblTFondCaisseVeille.Visible = False
            lblFondCaisseVeille.Visible = False
        Else
            lblFondCaisseVeille.Value = csInfo.fondCaisseVeille
            lblTFondCaisseVeille.Visible = True
            lblFondCaisseVeille.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' While changes are in progress, the print, options and article list tabs and the print button
    ''' are disabled, the bottom buttons are hidden and the in-progress label is shown.
    ''' </summary>
    Private Sub ChangesInProgress(ByVal changing As Boolean)
        dtDetailArticles.BeginUpdate()
        dtpPrint.Enabled = Not changing
        dtpOptions.Enabled = Not changing
        dtpListArticles.Enabled = Not changing
        dtDetailArticles.EndUpdate()
        btPrint.Enabled = Not changing
        gbBoutonsBas.Visible = Not changing
        lblChangesInProgress.Visible = changing
    End Sub

    'Permet de griser les boutons d'action (Imprimer etc.) sans griser le reste de la fenêtre
    Protected Overrides Sub EnableActionButtons(ByVal enable As Boolean)
        btPrint2.Enabled = enable
        dtDetailArticles.Enabled = enable
        dtDetailsJour.Enabled = enable
        btCloture.Enabled = enable
        btValidStats.Enabled = enable
        btExportComptable.Enabled = enable
        MyBase.EnableActionButtons(enable)
    End Sub
    Private Sub RefreshChangesInProgress()
        ' The current sale's scroll position is kept in currentTicketPos for the duration of the
        ' new search, then reset to -1.
        currentTicketPos = hScrollVente.Value
        ProcessStartSearch()
        lblChangesInProgress.Visible = False
        currentTicketPos = -1
    End Sub

End Class
