' Shows purchases or sales broken down by a chosen grouping (supplier, category, price, store,
' seller, hour, day, month and so on) and can compare them against a second period or against the
' opposite flow. ShowDialog fixes typeStat and the grouping list, and GetStatReport turns the
' chosen grouping into a report object that fills fgResult. A plain search fills columns 2 to 7.
' The compare buttons then rerun the search without clearing the grid, so FillCompareGrid adds
' columns 8 to 15 next to the existing rows. A plain search must therefore come before a
' comparison. The fields PA, PV and PVHT carry the report totals from the fill step to the total
' step, which works out the percentage and ratio columns.
Imports System.Data.SqlClient
Imports Syvoza.slConnect
Imports Syvoza.slCommun
Imports Syvoza.slBase
Imports C1.Win.C1FlexGrid
Imports Syvoza.slTools


Public Class frmRepartStat
    Inherits frmRepartBase

    ''' <summary>
    ''' Column layout: 0 is the rank column (rankCol), 1 the group label, 2 to 7 the main period
    ''' (quantity, quantity share, amount, amount share, rate, net gain), 8 to 11 the compared data
    ''' (quantity, amount, amount share, rate) and 12 to 15 the block titled by SetCompareColsTitle.
    ''' The other methods address these columns by index, so the order here must not change.
    ''' </summary>
    Dim myColList() As cGridColDesc = New cGridColDesc() { _
         New cGridColDesc(My.Resources.ButtonRang, cGridColDesc.gridColType.fmtDefault), _
         New cGridColDesc(My.Resources.ButtonFournisseur, cGridColDesc.gridColType.fmtString, 8), _
         New cGridColDesc(My.Resources.ButtonQuantite, cGridColDesc.gridColType.fmtDefault, 2), _
         New cGridColDesc(My.Resources.ButtonQtePercent, cGridColDesc.gridColType.fmtPercent, 8), _
             New cGridColDesc(My.Resources.ButtonMontant, cGridColDesc.gridColType.fmtMontant, 2), _
             New cGridColDesc(My.Resources.ButtonMontantPercent, cGridColDesc.gridColType.fmtPercent, 8), _
             New cGridColDesc(My.Resources.ButtonTaux, cGridColDesc.gridColType.fmtTaux, 8), _
             New cGridColDesc(My.Resources.ButtonGainNet, cGridColDesc.gridColType.fmtMontant, 2), _
             New cGridColDesc(My.Resources.ButtonQuantite, cGridColDesc.gridColType.fmtDefault, 2), _
             New cGridColDesc(My.Resources.ButtonMontant, cGridColDesc.gridColType.fmtMontant, 2), _
             New cGridColDesc(My.Resources.ButtonMontantPercent, cGridColDesc.gridColType.fmtPercent, 8), _
             New cGridColDesc(My.Resources.ButtonTaux, cGridColDesc.gridColType.fmtTaux, 8), _
             New cGridColDesc(My.Resources.ButtonQuantite, cGridColDesc.gridColType.fmtDefault, 2), _
             New cGridColDesc(My.Resources.ButtonMontant, cGridColDesc.gridColType.fmtMontant, 2), _
             New cGridColDesc(My.Resources.ButtonQtePercent, cGridColDesc.gridColType.fmtPercent, 8), _
             New cGridColDesc(My.Resources.ButtonMontantPercent, cGridColDesc.gridColType.fmtPercent, 8)}

    ''' <summary>
    ''' Purchase groupings offered when CanViewPA allows purchase prices; it is the only purchase
    ''' list holding pAchat.
    ''' </summary>
    Dim listEtatAchat() As cListItem = New cListItem() { _
        New cListItem(My.Resources.TxtFournisseurs, typeEtat.fournisseur), _
        New cListItem(My.Resources.TxtCategorie, typeEtat.categorie), _
        New cListItem(My.Resources.TxtPrixAchat, typeEtat.pAchat), _
        New cListItem(My.Resources.TxtSousCategorieCategorie, typeEtat.sousCategorie), _
        New cListItem(My.Resources.TxtCouleurCategorie, typeEtat.couleur), _
        New cListItem(My.Resources.TxtTailleCategorie, typeEtat.taille), _
        New cListItem(My.Resources.TxtModeleFournisseur, typeEtat.modeleFourn), _
        New cListItem(My.Resources.TxtModeleCategorie, typeEtat.modeleCat), _
        New cListItem(My.Resources.TxtMagasinFournisseur, typeEtat.boutiqueFourn), _
        New cListItem(My.Resources.TxtMagasinCategorie, typeEtat.boutiqueCat), _
        New cListItem(My.Resources.TxtMagasin, typeEtat.boutique)}

    ''' <summary>
    ''' Same purchase groupings without the purchase-price entry, used when CanViewPA is false.
    ''' </summary>
    Dim listEtatAchatNoPA() As cListItem = New cListItem() { _
        New cListItem(My.Resources.TxtFournisseurs, typeEtat.fournisseur), _
        New cListItem(My.Resources.TxtCategorie, typeEtat.categorie), _
         New cListItem(My.Resources.TxtSousCategorieCategorie, typeEtat.sousCategorie), _
        New cListItem(My.Resources.TxtCouleurCategorie, typeEtat.couleur), _
        New cListItem(My.Resources.TxtTailleCategorie, typeEtat.taille), _
        New cListItem(My.Resources.TxtModeleFournisseur, typeEtat.modeleFourn), _
        New cListItem(My.Resources.TxtModeleCategorie, typeEtat.modeleCat), _
        New cListItem(My.Resources.TxtMagasinFournisseur, typeEtat.boutiqueFourn), _
        New cListItem(My.Resources.TxtMagasinCategorie, typeEtat.boutiqueCat), _
        New cListItem(My.Resources.TxtMagasin, typeEtat.boutique)}

    ''' <summary>
    ''' Sales groupings add sales price, seller and the hour/day/month time groupings; the month
    ''' caption is a literal rather than a resource.
    ''' </summary>
    Dim ListEtatVente() As cListItem = New cListItem() { _
        New cListItem(My.Resources.TxtFournisseurs, typeEtat.fournisseur), _
        New cListItem(My.Resources.TxtCategorie, typeEtat.categorie), _
        New cListItem(My.Resources.TxtPrixVente, typeEtat.pVente), _
        New cListItem(My.Resources.TxtSousCategorieCategorie, typeEtat.sousCategorie), _
        New cListItem(My.Resources.TxtCouleurCategorie, typeEtat.couleur), _
        New cListItem(My.Resources.TxtTailleCategorie, typeEtat.taille), _
        New cListItem(My.Resources.TxtModeleFournisseur, typeEtat.modeleFourn), _
        New cListItem(My.Resources.TxtModeleCategorie, typeEtat.modeleCat), _
        New cListItem(My.Resources.TxtMagasinFournisseur, typeEtat.boutiqueFourn), _
        New cListItem(My.Resources.TxtMagasinCategorie, typeEtat.boutiqueCat), _
        New cListItem(My.Resources.TxtMagasin, typeEtat.boutique), _
        New cListItem(My.Resources.TxtVendeur, typeEtat.vendeur), _
        New cListItem(My.Resources.TxtHeure, typeEtat.heure), _
        New cListItem(My.Resources.TxtJour, typeEtat.jour), _
        New cListItem("Mois", typeEtat.mois)}

    ''' <summary>
    ''' Set only by ShowDialog; it decides the grouping list, titles, hidden columns and which flow
    ''' the compare modes query.
    ''' </summary>
    Dim typeStat As slCommun.defs.TypeStatEnum

    ''' <summary>
    ''' -1 means all sellers; the value reaches the report only while btVendeur is visible.
    ''' </summary>
    Dim idVendeur As Integer = -1
    ''' <summary>
    ''' True when comparing against the opposite flow (btCompareAV), false for a same-flow period
    ''' comparison.
    ''' </summary>
    Dim compareAVMode As Boolean = False

    ''' <summary>
    ''' Totals read from the report after each FillGrid; ComputeSearchTotal and ComputeCompareTotal
    ''' divide PV by PA for the rate in the total row.
    ''' </summary>
    Dim PA As Double
    Dim PV As Double
    ''' <summary>
    ''' PVHT holds the main-period total-row value of column 6 across a comparison, which clears the
    ''' total rows.
    ''' </summary>
    Dim PVHT As Double

#Region "Windows Form Designer generated code "

    'REQUIRED by the Windows Form Designer
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.Grid
        colList = myColList
        rankCol = 0
        ' Two fixed rows; row 0 holds the merged group titles written by SetCompareColsTitle and
        ' FillCompareGrid.
        fixedRows = 2

        Me.RequiredAccess = UserAccess.lecture
    End Sub

#End Region

    ''' <summary>
    ''' Must be called instead of the base ShowDialog so that typeStat and the grouping list are set
    ''' before the form appears.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal theStatType As slCommun.defs.TypeStatEnum) As DialogResult
        typeStat = theStatType

        If typeStat = slCommun.defs.TypeStatEnum.achats Then
            If slCommun.Utils.CanViewPA Then
                cbEtat.DataSource = listEtatAchat
            Else
                cbEtat.DataSource = listEtatAchatNoPA
            End If
            Me.Text = My.Resources.TitleRepartitionDesAchats
            SetIcon(My.Resources.StatARepart_16)
        Else
            cbEtat.DataSource = ListEtatVente
            Me.Text = My.Resources.TitleRepartitionDesVentes
            SetIcon(My.Resources.StatVRepart_16)
        End If

        ' Seller visibility depends on typeStat and the grouping just bound, so it is refreshed
        ' after both are set.
        Me.UpdateVendeurVisibility()
        Return MyBase.ShowDialog()
    End Function

    Protected Overrides Sub PrepareGrid()
        MyBase.PrepareGrid()

        ' Compare columns start hidden because compareMode is false until a compare button is
        ' clicked.
        DisplayCompareCols()


        ' Without purchase-price rights, the rate and gain columns 6 and 7 are hidden for both
        ' flows. For purchases, the amount columns 4 and 5 are hidden too.
        If Not slCommun.Utils.CanViewPA Then
            If Me.typeStat = slCommun.defs.TypeStatEnum.achats Then
                fgResult.Cols.Item(4).Visible = False
                fgResult.Cols.Item(5).Visible = False
            End If
            fgResult.Cols.Item(6).Visible = False
            fgResult.Cols.Item(7).Visible = False
        End If

        With fgResult.Rows.Item(0)
            .AllowMerging = True
            ' Double height because FillCompareGrid writes each title as two lines (caption, then
            ' the period on a new line).
            .Height = fgResult.Rows.DefaultSize * 2
            .TextAlign = TextAlignEnum.CenterCenter
            .Style.Font = New Font(.Style.Font, FontStyle.Bold)
            ' Row 0 stays hidden during plain searches; FillCompareGrid shows it.
            .Visible = False
        End With

        SetCompareColsTitle()

        fgResult.AutoSizeCols()

    End Sub

    Private Sub SetCompareColsTitle()
        ' Columns 12 to 15 share one merged title: "realisation" for the purchase-vs-sales
        ' comparison, "evolution" for the period comparison.
        With fgResult.GetCellRange(0, 12, 0, 15)
            If Me.compareAVMode Then
                .Data = My.Resources.TitleRealisation
            Else
                .Data = My.Resources.TitleEvolution
            End If
        End With
    End Sub

    ''' <summary>
    ''' The compare controls follow the same enabled state as the base action buttons.
    ''' </summary>
    Protected Overrides Sub EnableActionButtons(ByVal enable As Boolean)
        Me.btComparePeriod.Enabled = enable
        Me.btCompareAV.Enabled = enable
        Me.gbCompare.Enabled = enable

        MyBase.EnableActionButtons(enable)
    End Sub

    ''' <summary>
    ''' Only acts in compare mode. FillCompareGrid passes True, and a change to the compare period
    ''' passes False. So printing and graphing stay off until the comparison is rerun.
    ''' </summary>
    Protected Sub SpecialEnableActionButtons(ByVal enable As Boolean)
        If compareMode Then
            Me.btPrint.Enabled = enable
            Me.btGraph.Enabled = enable
        End If
    End Sub

    ''' <summary>
    ''' Columns 8, 12 and 14 follow compareMode. Columns 9, 10, 11, 13 and 15 also need
    ''' purchase-price rights and stay hidden without them.
    ''' </summary>
    Private Sub DisplayCompareCols()
        With fgResult
            .Cols.Item(8).Visible = Me.compareMode
            .Cols.Item(12).Visible = Me.compareMode
            .Cols.Item(14).Visible = Me.compareMode
            If slCommun.Utils.CanViewPA Then
                .Cols.Item(9).Visible = Me.compareMode
                .Cols.Item(13).Visible = Me.compareMode
                .Cols.Item(10).Visible = Me.compareMode
                .Cols.Item(15).Visible = Me.compareMode
                .Cols.Item(11).Visible = Me.compareMode
            Else
                .Cols.Item(9).Visible = False
                .Cols.Item(13).Visible = False
                .Cols.Item(10).Visible = False
                .Cols.Item(15).Visible = False
                .Cols.Item(11).Visible = False
            End If
        End With
    End Sub

    Protected Overrides Sub SelectedStateChange()
        MyBase.SelectedStateChange()
        ' A new grouping can change whether the seller filter applies.
        UpdateVendeurVisibility()
    End Sub

    Protected Overrides Function PreProcessSearch() As Boolean
        If MyBase.PreProcessSearch Then
            ' compareMode has already been set by OnStartSearch or a compare button, so the
            ' compare columns are shown or hidden only after the base checks pass.
            DisplayCompareCols()
            Return True
        Else
            Return False
        End If
    End Function

    Protected Overrides Function FillGrid() As Integer
        ' The purchase-vs-sales comparison queries the opposite flow over ucDRCompare. The period
        ' comparison queries the same flow. Otherwise a plain search over ucDRPeriode runs.
        If compareMode Then
            If Me.compareAVMode Then
                If typeStat = slCommun.defs.TypeStatEnum.achats Then
                    Return FillCompareGrid(slCommun.defs.TypeStatEnum.ventes)
                Else
                    Return FillCompareGrid(slCommun.defs.TypeStatEnum.achats)
                End If
            Else
                Return FillCompareGrid(typeStat)
            End If
        Else
            Return FillSearchGrid()
        End If
    End Function

    Protected Overrides Sub ComputeTotal(ByVal clearGrid As Boolean)
        MyBase.ComputeTotal(clearGrid)
        If compareMode Then
            ComputeCompareTotal()
        Else
            ComputeSearchTotal()
        End If
    End Sub

    ''' <summary>
    ''' Builds the report for the selected grouping and resets sorting to single-column sorting on
    ''' amount column 4. Price, size, hour, day and month groupings turn sorting off and use column
    ''' 1, so rows keep the order the report returns. Groupings that take filters read them from the
    ''' category, subcategory or supplier combos.
    ''' </summary>
    Private Function GetStatReport() As cBaseStatReport
        Dim statReport As cBaseStatReport = Nothing

        fgResult.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.SingleColumn
        currentSortCol = 4

        Select Case CType(cbEtat.SelectedValue, typeEtat)
            'PA, PV, quantite (%)
            Case typeEtat.fournisseur
                statReport = New cStatFourn(CType(cbCategorie.SelectedValue, Integer), _
                                            CType(cbScat.SelectedValue, Integer))
                'PV, quantite (%)
            Case typeEtat.categorie
                statReport = New cStatCat(CType(cbFourn.SelectedValue, Integer))

                'PA, PV, quantite (%)
            Case typeEtat.pAchat, typeEtat.pVente
                statReport = New cBaseStatReport("R_RepartStatPrixAV", -1, -1)
                fgResult.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
                currentSortCol = 1

                'PV, quantite (%)
            Case typeEtat.sousCategorie
                statReport = New cStatSousCat(CType(cbCategorie.SelectedValue, Integer))

                'PA, PV, quantite (%)
            Case typeEtat.couleur
                statReport = New cStatCouleur(CType(cbCategorie.SelectedValue, Integer), _
                                              CType(cbScat.SelectedValue, Integer))

                'PA, PV, quantite (%)
            Case typeEtat.taille
                statReport = New cStatTaille(CType(cbCategorie.SelectedValue, Integer), _
                                             CType(cbScat.SelectedValue, Integer))
                fgResult.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
                currentSortCol = 1

                'PA, PV, quantite (%)
            Case typeEtat.modeleFourn
                statReport = New cStatModelFourn(CType(cbFourn.SelectedValue, Integer))

                'PV, quantite(%)
            Case typeEtat.modeleCat
                statReport = New cStatModelCat(CType(cbCategorie.SelectedValue, Integer), _
                                               CType(cbScat.SelectedValue, Integer))

                'PV, quantite (%)
            Case typeEtat.boutiqueFourn
                statReport = New cStatBoutiqueFourn(CType(cbFourn.SelectedValue, Integer))

                'PV, quantite (%)
            Case typeEtat.boutiqueCat
                statReport = New cStatBoutiqueCat(CType(cbCategorie.SelectedValue, Integer), _
                                                  CType(cbScat.SelectedValue, Integer))

                'PV, quantite (%)
            Case typeEtat.boutique
                statReport = New cStatBoutique

            Case typeEtat.heure
                statReport = New cBaseStatReport("R_RepartStatHeure", -1, -1)
                fgResult.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
                currentSortCol = 1

            Case typeEtat.jour
                statReport = New cBaseStatReport("R_RepartStatJour", -1, -1)
                fgResult.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
                currentSortCol = 1

            Case typeEtat.mois
                statReport = New cBaseStatReport("R_RepartStatMois", -1, -1)
                fgResult.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
                currentSortCol = 1

            Case typeEtat.vendeur
                statReport = New cBaseStatReport("R_RepartStatVendeur", -1, -1)

        End Select

        ' allCrit is passed on as it stands.
        statReport.useAllCrit = allCrit

        ' A seller chosen earlier is ignored once the button is hidden (purchases, store
        ' groupings, several stores), so the report is asked for all sellers.
        If btVendeur.Visible Then
            statReport.setIdVendeur = idVendeur
        Else
            statReport.setIdVendeur = -1
        End If

        Return statReport
    End Function

    ''' <summary>
    ''' Fills columns 0 to 7 for the main period and saves the report totals in PA, PV and PVHT for
    ''' ComputeSearchTotal.
    ''' </summary>
    Private Function FillSearchGrid() As Integer
        Dim statReport As cBaseStatReport = Nothing
        Dim nbRows As Integer

        With fgResult
            .Rows.Item(0).Visible = False
        End With

        statReport = GetStatReport()

        BeginDatabaseSearch()
        ' The two False flags are the ones FillCompareGrid sets to True and compareAVMode.
        nbRows = statReport.FillGrid(fgResult, ucDRPeriode, typeStat, False, False)
        EndDatabaseSearch()

        PA = statReport.PA
        PV = statReport.PV
        PVHT = statReport.PVHT

        statReport = Nothing

        ' Without purchase-price rights, the result is sorted by quantity (column 2) instead of
        ' amount. currentSortCol is updated so DisplayGraph and GetOtherData plot quantity.
        If Not slCommun.Utils.CanViewPA Then
            fgResult.Sort(C1.Win.C1FlexGrid.SortFlags.Descending, 2)
            currentSortCol = 2
        End If

        Return nbRows
    End Function

    ''' <summary>
    ''' Fills the share columns from the total row. For example, a total quantity of 200 and a row
    ''' quantity of 50 give 0.25 in column 3. Column 5 is worked out the same way from amounts. A
    ''' zero total leaves the shares unchanged.
    ''' </summary>
    Private Sub ComputeSearchTotal()
        Dim value As Double
        Dim i As Integer

        Dim qtot As Double = CDbl(fgResult.Item(totalRow, 2))
        If qtot <> 0 Then
            For i = firstDataRow To lastDataRow
                fgResult.Item(i, 3) = CDbl(fgResult.Item(i, 2)) / qtot
            Next
        End If

        value = CDbl(fgResult.Item(totalRow, 4))
        If value <> 0 Then
            For i = firstDataRow To lastDataRow
                fgResult.Item(i, 5) = CDbl(fgResult.Item(i, 4)) / value
            Next
        End If

        ' Total rate = PV / PA rounded to 2 decimals, for example 1500 / 600 gives 2.5. If PA is
        ' zero, the rate is 0.
        If PA <> 0 Then
            fgResult.Item(totalRow, 6) = Math.Round((Me.PV / Me.PA), 2)
        Else
            fgResult.Item(totalRow, 6) = 0
        End If
    End Sub

    ''' <summary>
    ''' Adds the compared data to rows already filled by a plain search. Columns 2 to 7 are kept,
    ''' and the total of column 6 is read before the total rows are cleared.
    ''' </summary>
    Private Function FillCompareGrid(ByVal stat As slCommun.defs.TypeStatEnum) As Integer
        Dim statReport As cBaseStatReport = Nothing
        Dim cr As CellRange

        SpecialEnableActionButtons(True)

        SetCompareColsTitle()

        ' The title over columns 2 to 7 names the form's own flow and the main period. The title
        ' over columns 8 to 11 names the queried flow and the compare period.
        cr = fgResult.GetCellRange(0, 2, 0, 7)
        If Me.typeStat = slCommun.defs.TypeStatEnum.achats Then
            cr.Data = My.Resources.ButtonStatistiquesAchats
        Else
            cr.Data = My.Resources.ButtonStatistiquesVentes
        End If
        cr.Data = CType(cr.Data, String) & vbCrLf & _
                    String.Format(My.Resources.TxtFormatDu0Au1, ucDRPeriode.StartDateStr, ucDRPeriode.EndDateStr)

        cr = fgResult.GetCellRange(0, 8, 0, 11)
        If stat = slCommun.defs.TypeStatEnum.achats Then
            cr.Data = My.Resources.ButtonComparaisonAchats
        Else
            cr.Data = My.Resources.ButtonComparaisonVentes
        End If
        cr.Data = CType(cr.Data, String) & vbCrLf & _
                    String.Format(My.Resources.TxtFormatDu0Au1, ucDRCompare.StartDateStr, ucDRCompare.EndDateStr)

        fgResult.Rows(0).Visible = True

        ' Compare cells are zeroed first, so groups that are missing from the compare result show
        ' 0 instead of old values.
        cr = fgResult.GetCellRange(firstDataRow, 8, lastDataRow, 15)
        cr.Data = 0

        ' GetStatReport resets currentSortCol, so the current sort column is saved and restored
        ' around the call.
        Dim sortCol As Integer = currentSortCol
        statReport = GetStatReport()
        currentSortCol = sortCol
        ' Saved before ClearTotalRows; ComputeCompareTotal writes it back into column 6 of the
        ' total row.
        PVHT = CDbl(fgResult.Item(totalRow, 6))
        ClearTotalRows()
        statReport.FillGrid(fgResult, ucDRCompare, stat, True, Me.compareAVMode)
        PV = statReport.PV
        PA = statReport.PA

        statReport = Nothing

        ' Returns the existing data row count, not the value from FillGrid, because the rows come
        ' from the earlier search.
        Return dataRows

    End Function

    ''' <summary>
    ''' Column 10 is each row's share of the compared amount total. Columns 14 and 15 hold ratios
    ''' rounded to 4 decimals, and column 11 of the total row holds the compared PV / PA.
    ''' </summary>
    Private Sub ComputeCompareTotal()
        Dim value As Double
        Dim i As Integer
        Dim idxCurA As Integer, idxCurP As Integer
        Dim idxOldA As Integer, idxOldP As Integer

        value = CDbl(fgResult.Item(totalRow, 9))
        If value <> 0 Then
            For i = firstDataRow To lastDataRow
                fgResult.Item(i, 10) = CDbl(fgResult.Item(i, 9)) / value
            Next
        End If

        ' In the purchase-vs-sales mode, the indices are chosen so that column 15 is always the
        ' sales amount divided by the purchase amount, and column 14 is the sold quantity divided
        ' by the purchased quantity, whichever flow is the main one. For example, purchases of 400
        ' and sales of 1000 give 2.5.
        If compareAVMode Then
            If typeStat = slCommun.defs.TypeStatEnum.achats Then
                idxCurA = 4
                idxCurP = 9
                idxOldA = 8
                idxOldP = 2
            Else
                idxCurA = 9
                idxCurP = 4
                idxOldA = 2
                idxOldP = 8
            End If

            For i = firstDataRow To lastDataRow
                ' IIf evaluates both branches, so the division always runs. With Doubles, a zero
                ' divisor gives Infinity or NaN instead of an exception, and the guard then picks
                ' 0.
                fgResult.Item(i, 15) = IIf(CDbl(fgResult.Item(i, idxCurA)) <= 0, _
                                        0, _
                                        Math.Round(CDbl(fgResult.Item(i, idxCurP)) / CDbl(fgResult.Item(i, idxCurA)), 4))

                fgResult.Item(i, 14) = IIf(CDbl(fgResult.Item(i, idxOldP)) <= 0, _
                                        0, _
                                        Math.Round(CDbl(fgResult.Item(i, idxOldA)) / CDbl(fgResult.Item(i, idxOldP)), 4))
            Next

        Else
            ' In the period mode, column 15 is column 13 divided by column 9, and column 14 is
            ' column 12 divided by column 8. For example, 600 over 500 gives 1.2. Only an exact
            ' zero divisor is guarded here.
            idxCurA = 9
            idxCurP = 13
            idxOldA = 12
            idxOldP = 8

            For i = firstDataRow To lastDataRow
                fgResult.Item(i, 15) = IIf(CDbl(fgResult.Item(i, idxCurA)) = 0, _
                                        0, _
                                        Math.Round(CDbl(fgResult.Item(i, idxCurP)) / CDbl(fgResult.Item(i, idxCurA)), 4))

                fgResult.Item(i, 14) = IIf(CDbl(fgResult.Item(i, idxOldP)) = 0, _
                                        0, _
                                        Math.Round(CDbl(fgResult.Item(i, idxOldA)) / CDbl(fgResult.Item(i, idxOldP)), 4))
            Next
        End If

        If PA <> 0 Then
            fgResult.Item(totalRow, 11) = Math.Round((PV / PA), 2)
        Else
            fgResult.Item(totalRow, 11) = 0
        End If

        ' Puts back the main-period value of column 6 that was saved in FillCompareGrid.
        fgResult.Item(totalRow, 6) = PVHT
    End Sub

    ''' <summary>
    ''' The seller filter applies only to sales and only to non-store groupings. It also needs
    ''' exactly one store selected, or only one store available, in gMagSelector.
    ''' </summary>
    Private Sub UpdateVendeurVisibility()
        Dim statEtat As typeEtat
        Dim showVendeur As Boolean = False
        Dim showGroup As Boolean = False

        If Me.typeStat = slCommun.defs.TypeStatEnum.ventes Then

            statEtat = CType(cbEtat.SelectedValue, typeEtat)
            If statEtat <> typeEtat.boutiqueFourn And _
                statEtat <> typeEtat.boutiqueCat And _
                statEtat <> typeEtat.boutique Then
                showGroup = True
            End If

            If slCommun.defs.gMagSelector.SelectedElemCount = 1 Or _
                slCommun.defs.gMagSelector.ElemCount = 1 Then
                showVendeur = True
            End If

            Me.btVendeur.Visible = showVendeur And showGroup
            Me.lblVendeur.Visible = showVendeur And showGroup

        Else
            Me.btVendeur.Visible = False
            Me.lblVendeur.Visible = False
        End If
    End Sub


    Private Sub SelectVendeur()
        Dim list As New ArrayList
        Dim sqlR As SqlDataReader

        ' The main period is stored before the seller list procedure runs.
        ucDRPeriode.Store()

        Using procExec As New cProcExec("R_GetVendeursStatVente")
            sqlR = procExec.ExecReader
            While sqlR.Read()
                ' Column 0 of the reader is the seller id and column 1 the display name.
                list.Add(New cListItem(sqlR.GetString(1), sqlR.GetInt32(0)))
            End While
            sqlR.Close()
            sqlR = Nothing
        End Using

        If list.Count = 0 Then
            SyvozaMessage.Show(My.Resources.ErrorAucunVendeurDisponiblePourCeFiltre, _
                                My.Resources.TitleRepartition, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
            list = Nothing
            Exit Sub
        End If

        ' The first entry uses id -1, which the rest of the form treats as all sellers.
        list.Insert(0, New cListItem("TOUS", -1))

        Using frm As New frmList
            If frm.ShowDialog(My.Resources.TitleSelectionVendeur, list, "Value", "ID") = DialogResult.OK Then
                Me.idVendeur = CType(frm.ResultValue, Integer)
                If idVendeur = -1 Then
                    lblVendeur.Text = My.Resources.TxtTousVendeurs
                Else
                    lblVendeur.Text = frm.Result
                End If
                ' Results shown no longer match the new seller filter, so the action buttons stay
                ' off until the next search.
                EnableActionButtons(False)
            End If
        End Using

        list = Nothing

    End Sub

    ''' <summary>
    ''' The start of the title depends on compare mode and flow. Both compare modes share the same
    ''' title.
    ''' </summary>
    Protected Overrides Function GetStartTitle() As String
        If compareMode Then
            If Me.typeStat = slCommun.defs.TypeStatEnum.achats Then
                Return My.Resources.TitleEditionComparativeEnPrixDAchatGroupeePar
            Else
                Return My.Resources.TitleEditionComparativeEnPrixDeVenteGroupeePar
            End If
        Else
            If Me.typeStat = slCommun.defs.TypeStatEnum.achats Then
                Return My.Resources.TitleRepartitionDesAchatsGroupeePar
            Else
                Return My.Resources.TitleRepartitionDesVentesGroupeePar
            End If
        End If

    End Function

    Protected Overrides Function GetEndTitle() As String
        ' A seller line is added only when one specific seller is chosen.
        If Me.idVendeur <> -1 Then
            Return vbCrLf & String.Format(My.Resources.TxtFormatVendeur0, lblVendeur.Text)
        End If
        Return ""
    End Function

    ''' <summary>
    ''' The graph plots the column the grid is sorted by: quantity when sorted on column 2,
    ''' otherwise amount (column 4).
    ''' </summary>
    Protected Overrides Sub DisplayGraph()
        If Me.currentSortCol = 2 Then
            colGraph = 2
        Else
            colGraph = 4
        End If

        MyBase.DisplayGraph()
    End Sub

    ''' <summary>
    ''' With purchase-price rights, tooltips for the first max data rows show the rate (column 6,
    ''' two decimals) and the gain (column 7, currency). y1p and y2p need at least max elements.
    ''' </summary>
    Protected Overrides Function GetToolTipData(ByRef label1 As String, ByRef y1p() As String, _
                                        ByRef label2 As String, ByRef y2p() As String, _
                                        ByVal max As Integer) As Boolean
        If slCommun.Utils.CanViewPA Then
            Dim i As Integer

            label1 = My.Resources.ButtonTaux
            label2 = My.Resources.TxtGain

            For i = 0 To max - 1
                y1p(i) = String.Format("{0:#,##0.00}", fgResult.Item(i + firstDataRow, 6))
                y2p(i) = String.Format("{0:c}", fgResult.Item(i + firstDataRow, 7))
            Next
            Return True
        Else
            Return False
        End If
    End Function

    Protected Overrides Function GetOtherData(ByRef xp2() As String, _
                                             ByRef yp2() As Double, _
                                             ByVal max As Integer, _
                                             ByVal legend() As String) As Boolean
        ' In compare mode with purchase-price rights, a second series is built from compare column
        ' 8 or 9, matching the quantity or amount plotted by DisplayGraph.
        If compareMode AndAlso slCommun.Utils.CanViewPA Then
            Dim i As Integer

            For i = 0 To max - 1
                xp2(i) = CStr(fgResult.Item(i + firstDataRow, 1))
                If currentSortCol = 2 Then
                    yp2(i) = CDbl(fgResult.Item(i + firstDataRow, 8))
                Else
                    yp2(i) = CDbl(fgResult.Item(i + firstDataRow, 9))
                End If
            Next

            If typeStat = slCommun.defs.TypeStatEnum.achats Then
                legend(0) = My.Resources.TxtAchats
            Else
                legend(0) = My.Resources.TxtVentes
            End If
            legend(0) &= String.Format(My.Resources.TxtFormatDu0Au1, ucDRPeriode.StartDateStr, ucDRPeriode.EndDateStr)

            ' The second legend names the compared flow: purchase-vs-sales on sales gives
            ' purchases, on purchases gives sales, and a period comparison keeps the form's own
            ' flow.
            If (Me.compareAVMode Xor typeStat = slCommun.defs.TypeStatEnum.achats) Then
                legend(1) = My.Resources.TxtAchats
            Else
                legend(1) = My.Resources.TxtVentes
            End If
            legend(1) &= String.Format(My.Resources.TxtFormatDu0Au1, ucDRCompare.StartDateStr, ucDRCompare.EndDateStr)
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' A change in the store selection can change the seller rule, so the seller resets to all
    ''' before visibility is recomputed.
    ''' </summary>
    Protected Overrides Sub OnElemChanged()
        If typeStat = slCommun.defs.TypeStatEnum.ventes Then
            idVendeur = -1
            lblVendeur.Text = My.Resources.TxtTousVendeurs
            UpdateVendeurVisibility()
        End If
        MyBase.OnElemChanged()
    End Sub

    ''' <summary>
    ''' A plain search always leaves compare mode and clears the grid before filling.
    ''' </summary>
    Protected Overrides Sub OnStartSearch()
        compareMode = False
        clearGridOnFill = True
        MyBase.OnStartSearch()
    End Sub

    Private Sub btComparePeriod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btComparePeriod.Click
        compareMode = True
        compareAVMode = False
        ' The grid is not cleared, so FillCompareGrid can reuse the rows and main columns from the
        ' previous search.
        clearGridOnFill = False
        ProcessStartSearch()
    End Sub

    Private Sub btCompareAV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCompareAV.Click
        compareMode = True
        compareAVMode = True
        clearGridOnFill = False
        ProcessStartSearch()
    End Sub

    Private Sub btVendeur_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btVendeur.Click
        SelectVendeur()
    End Sub

    ''' <summary>
    ''' Changing the compare period makes the displayed comparison stale.
    ''' </summary>
    Private Sub ucDRCompare_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ucDRCompare.ValueChanged
        SpecialEnableActionButtons(False)
    End Sub

End Class
