' Lets the user view stock, orders, or goods still to receive, broken down by one criterion chosen
' in cbEtat, and works through the hooks of frmRepartBase. ShowDialog records the mode before the
' base dialog opens. PostInitializeDialog then checks the matching radio button, which runs
' SetTypeRepart to load the criterion list and choose visible columns. FillGrid builds the report
' object for the selected criterion and lets it fill fgResult. ComputeTotal then turns the totals
' row into percentage columns, and DisplayGraph picks the column to chart from the sort column and
' the visible columns.
Imports Syvoza.slCommun
Imports System.Windows.Forms
Imports Syvoza.slCommun.cCommon
Imports Syvoza.slTools
Imports Syvoza.slConnect
Imports Syvoza.slBase
Public Class frmRepartStock
    Inherits frmRepartBase


    ''' <summary>
    ''' Grid column layout, indexed by position throughout this form: 0 rank, 1 label, 2 quantity, 3
    ''' quantity %, 4 amount, 5 amount %, 6–8 ordered/to-receive/received amounts, 9–11 the matching
    ''' quantities, 12 order %, 13 "pv", 14 "pa", 15 forecast margin. Any reordering must be
    ''' mirrored in DisplayStockCommCols, FillGrid, the total calculations and DisplayGraph.
    ''' </summary>
    Private myColList() As cGridColDesc = {New cGridColDesc(My.Resources.ButtonRang, cGridColDesc.gridColType.gcCol),
         New cGridColDesc(My.Resources.ButtonFournisseur, cGridColDesc.gridColType.gcString, 8),
         New cGridColDesc(My.Resources.ButtonQuantite, cGridColDesc.gridColType.gcCol, 2),
         New cGridColDesc(My.Resources.ButtonQtePercent, cGridColDesc.gridColType.gcPercent, 8),
         New cGridColDesc(My.Resources.ButtonMontant, cGridColDesc.gridColType.gcAmount, 2),
         New cGridColDesc(My.Resources.ButtonMontantPercent, cGridColDesc.gridColType.gcPercent, 8),
         New cGridColDesc(My.Resources.ButtonMtCommande, cGridColDesc.gridColType.gcAmount, 2),
         New cGridColDesc(My.Resources.ButtonMtARecevoir, cGridColDesc.gridColType.gcAmount, 2),
         New cGridColDesc(My.Resources.ButtonMtRecu, cGridColDesc.gridColType.gcAmount, 2),
         New cGridColDesc(My.Resources.ButtonQteCommandee, cGridColDesc.gridColType.gcCol, 2),
         New cGridColDesc(My.Resources.ButtonQteARecevoir, cGridColDesc.gridColType.gcCol, 2),
         New cGridColDesc(My.Resources.ButtonQteRecue, cGridColDesc.gridColType.gcCol, 2),
         New cGridColDesc(My.Resources.ButtonPercentCommande, cGridColDesc.gridColType.gcPercent, 8),
         New cGridColDesc("pv", cGridColDesc.gridColType.gcAmount, 3),
         New cGridColDesc("pa", cGridColDesc.gridColType.gcAmount, 3),
         New cGridColDesc(My.Resources.ButtonMargePrev, cGridColDesc.gridColType.gcMarge)}

    ''' <summary>
    ''' Typed as Array so the constructor can point it at any one of the four stock criterion lists
    ''' below; SetTypeRepart binds it to cbEtat in stock mode.
    ''' </summary>
    Private listEtatStock As Array
    ''' <summary>
    ''' Full list for a central post that may see purchase prices; the Caisse variants drop the
    ''' criterion and store-based entries, and the NOPA variants drop the purchase price entry.
    ''' </summary>
    Private listEtatStockCentral() As cListItem = {New cListItem(My.Resources.TxtFournisseurs, CInt(cBaseStockReport.crFourn)),
        New cListItem(My.Resources.TxtCategorie, CInt(cBaseStockReport.crCat)),
        New cListItem(My.Resources.TxtPrixAchat, CInt(cBaseStockReport.crPriceBuy)),
        New cListItem(My.Resources.TxtPrixVente, CInt(cBaseStockReport.crPriceSell)),
        New cListItem(My.Resources.TxtSousCategorieCategorie, CInt(cBaseStockReport.crSCat)),
        New cListItem(My.Resources.TxtCouleurCategorie, CInt(cBaseStockReport.crColor)),
        New cListItem(My.Resources.TxtTailleCategorie, CInt(cBaseStockReport.crSize)),
        New cListItem(My.Resources.TxtCritere, CInt(cBaseStockReport.crCritere)),
       New cListItem(My.Resources.TxtMagasinFournisseur, CInt(cBaseStockReport.crBoutFourn)),
      New cListItem(My.Resources.TxtMagasinCategorie, CInt(cBaseStockReport.crBoutCat)),
      New cListItem(My.Resources.TxtMagasin, CInt(cBaseStockReport.crMag))}

    Private listEtatStockCaisse() As cListItem = {New cListItem(My.Resources.TxtFournisseurs, CInt(cBaseStockReport.crFourn)),
          New cListItem(My.Resources.TxtCategorie, CInt(cBaseStockReport.crCat)),
          New cListItem(My.Resources.TxtPrixAchat, CInt(cBaseStockReport.crPriceBuy)),
          New cListItem(My.Resources.TxtPrixVente, CInt(cBaseStockReport.crPriceSell)),
          New cListItem(My.Resources.TxtSousCategorieCategorie, CInt(cBaseStockReport.crSCat)),
          New cListItem(My.Resources.TxtCouleurCategorie, CInt(cBaseStockReport.crColor)),
          New cListItem(My.Resources.TxtTailleCategorie, CInt(cBaseStockReport.crSize))}

    Private listEtatStockCentralNOPA() As cListItem = {New cListItem(My.Resources.TxtFournisseurs, CInt(cBaseStockReport.crFourn)),
        New cListItem(My.Resources.TxtCategorie, CInt(cBaseStockReport.crCat)),
        New cListItem(My.Resources.TxtPrixVente, CInt(cBaseStockReport.crPriceSell)),
        New cListItem(My.Resources.TxtSousCategorieCategorie, CInt(cBaseStockReport.crSCat)),
        New cListItem(My.Resources.TxtCouleurCategorie, CInt(cBaseStockReport.crColor)),
        New cListItem(My.Resources.TxtTailleCategorie, CInt(cBaseStockReport.crSize)),
        New cListItem(My.Resources.TxtCritere, CInt(cBaseStockReport.crCritere)),
       New cListItem(My.Resources.TxtMagasinFournisseur, CInt(cBaseStockReport.crBoutFourn)),
      New cListItem(My.Resources.TxtMagasinCategorie, CInt(cBaseStockReport.crBoutCat)),
      New cListItem(My.Resources.TxtMagasin, CInt(cBaseStockReport.crMag))}

    Private listEtatStockCaisseNOPA() As cListItem = {New cListItem(My.Resources.TxtFournisseurs, CInt(cBaseStockReport.crFourn)),
          New cListItem(My.Resources.TxtCategorie, CInt(cBaseStockReport.crCat)),
          New cListItem(My.Resources.TxtPrixVente, CInt(cBaseStockReport.crPriceSell)),
          New cListItem(My.Resources.TxtSousCategorieCategorie, CInt(cBaseStockReport.crSCat)),
          New cListItem(My.Resources.TxtCouleurCategorie, CInt(cBaseStockReport.crColor)),
          New cListItem(My.Resources.TxtTailleCategorie, CInt(cBaseStockReport.crSize))}
    ''' <summary>
    ''' Criteria offered in order mode; only these two values are handled by the order branch of
    ''' FillGrid.
    ''' </summary>
    Private listEtatStockCom() As cListItem = {New cListItem(My.Resources.TxtFournisseurs, CInt(cBaseStockReport.crFournCom)),
          New cListItem(My.Resources.TxtCategorie, CInt(cBaseStockReport.crCatCom))}
    ''' <summary>
    ''' Set by ShowDialog and read once by PostInitializeDialog to pick the starting radio button.
    ''' </summary>
    Private commandMode As Boolean

    ''' <summary>
    ''' The mode is stored before MyBase.ShowDialog because the base dialog's initialization, which
    ''' calls PostInitializeDialog, needs it.
    ''' </summary>
    Public Overloads Function ShowDialog(Optional ByVal startWithCommandMode As Boolean = False) As System.Windows.Forms.DialogResult
        commandMode = startWithCommandMode

        Me.SetIcon(My.Resources.StockRepart_16)
        Return (MyBase.ShowDialog)
    End Function


    Public Sub New()

        ' Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

        ' Field initializers have already run at this point, so the criterion arrays exist when
        ' one is picked below.
        Me.szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.Grid

        colList = myColList
        rankCol = 0
        ' Two fixed rows; PrepareGrid hides row 0, so only the second one shows as a header.
        fixedRows = 2

        ' Chosen once at construction: whether the user may see purchase prices decides if the
        ' price buy entry is offered, and central versus till post decides if store and criterion
        ' reports are offered.
        If slCommun.Utils.CanViewPA Then
            If slBase.defs.MyPoste.IsCentral Then
                listEtatStock = listEtatStockCentral
            Else
                listEtatStock = listEtatStockCaisse
            End If
        Else
            If slBase.defs.MyPoste.IsCentral Then
                listEtatStock = listEtatStockCentralNOPA
            Else
                listEtatStock = listEtatStockCaisseNOPA
            End If
        End If
        ' Passes margin column 15 with the "pv" (13) and "pa" (14) columns of myColList.
        AddAverageCol(15, 13, 14)
    End Sub
    Protected Overrides Sub InitializeDialog()
        MyBase.InitializeDialog()
        ' On a till post, store selection is locked to the post's own store: the global store
        ' selector is forced to that one store and the element selector is made single-choice and
        ' disabled.
        If slBase.defs.MyPoste.IsCaisse Then
            CType(slCommun.defs.gMagSelector, cBaseElemSel).MonoSelection = slBase.defs.MyPoste.IdMag
            elemSel.SingleSelection = True
            elemSel.InitSelectionMode()
            elemSel.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' Setting Checked raises CheckedChanged, which runs SetTypeRepart and binds the right list to
    ''' cbEtat before index 0 is selected; the help page follows the chosen mode.
    ''' </summary>
    Protected Overrides Sub PostInitializeDialog()
        If commandMode Then
            rbtCommande.Checked = True
            MyBase.HelpIndex = HelpPage.stockCommande
        Else
            rbtStock.Checked = True
            MyBase.HelpIndex = HelpPage.stockStock
        End If
        cbEtat.SelectedIndex = 0
    End Sub

    Protected Overrides Sub PrepareGrid()
        MyBase.PrepareGrid()
        Me.fgResult.Rows(0).Visible = False
    End Sub
    ''' <summary>
    ''' display is True in order mode. Stock quantity, amount and percent columns are then hidden
    ''' and order columns 9–12 shown. Amount columns 6–8 and margin 15 follow display only for users
    ''' allowed to see purchase prices; otherwise they stay hidden, as do 4 and 5.
    ''' </summary>
    Private Sub DisplayStockCommCols(ByVal display As Boolean)
        With Me.fgResult
            .Cols(2).Visible = Not display
            .Cols(3).Visible = Not display
            If slCommun.Utils.CanViewPA Then
                .Cols(4).Visible = Not display
                .Cols(5).Visible = Not display
                .Cols(6).Visible = display
                .Cols(7).Visible = display
                .Cols(8).Visible = display
                .Cols(15).Visible = display  '' Marge prev
            Else
                .Cols(4).Visible = False
                .Cols(5).Visible = False
                .Cols(6).Visible = False
                .Cols(7).Visible = False
                .Cols(8).Visible = False
                .Cols(15).Visible = False  '' Marge prev
            End If
            .Cols(9).Visible = display
            .Cols(10).Visible = display
            .Cols(11).Visible = display
            .Cols(12).Visible = display
        End With

    End Sub
    ''' <summary>
    ''' Clears the grid first, since the previous results belong to the other mode. The graph button
    ''' is left on only in stock mode with data rows present.
    ''' </summary>
    Private Sub SetTypeRepart()
        Me.CleanGrid()
        If rbtStock.Checked Then
            Me.cbEtat.DataSource = listEtatStock
            Me.chkPeriodeLivr.Enabled = False
            Me.ucDRPeriode.Enabled = False
            DisplayStockCommCols(False)
            Me.Text = My.Resources.TitleRepartitionDesStocks
            Me.btGraph.Enabled = (dataRows > 0)

        Else
            Me.cbEtat.DataSource = listEtatStockCom
            Me.chkPeriodeLivr.Enabled = True
            Me.ucDRPeriode.Enabled = True
            DisplayStockCommCols(True)
            ' rbtARecevoir has no handler of its own; the title reads its state when rbtCommande
            ' or rbtStock change.
            If rbtARecevoir.Checked Then
                Me.Text = My.Resources.TitleRepartitionDesStocksARecevoir
            Else
                Me.Text = My.Resources.TitleRepartitionDesStocksEnCommande
            End If
            Me.btGraph.Enabled = False
        End If
    End Sub
    Protected Overrides Function FillGrid() As Integer

        Dim sType As cBaseStockReport = Nothing
        ' Defaults: single-column sorting with the amount column (4) as current sort; price and
        ' size reports below turn sorting off and use the label column instead.
        Me.fgResult.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.SingleColumn
        Me.currentSortCol = 4
        If Me.rbtStock.Checked Then
            hasTotalRow = True
            Select Case CInt(Me.cbEtat.SelectedValue)
                Case cBaseStockReport.crFourn
                    ' Category and subcategory filters come from the combo boxes; -1 in the
                    ' generic reports below is passed as their filter arguments.
                    sType = New cStockFourn(CInt(Me.cbCategorie.SelectedValue), CInt(Me.cbScat.SelectedValue))
                Case cBaseStockReport.crCat
                    sType = New cStockCat(CInt(Me.cbFourn.SelectedValue))
                Case cBaseStockReport.crPriceBuy
                    sType = New cBaseStockReport("R_RepartStockPrixAchat", -1, -1)
                    Me.fgResult.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
                    Me.currentSortCol = 1
                Case cBaseStockReport.crPriceSell
                    sType = New cBaseStockReport("R_RepartStockPrixVente", -1, -1)
                    Me.fgResult.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
                    Me.currentSortCol = 1
                Case cBaseStockReport.crSCat
                    sType = New cStockSousCat(CInt(Me.cbCategorie.SelectedValue))
                Case cBaseStockReport.crColor
                    sType = New cStockCoul(CInt(Me.cbCategorie.SelectedValue), CInt(Me.cbScat.SelectedValue))
                Case cBaseStockReport.crSize
                    sType = New cStockTaille(CInt(Me.cbCategorie.SelectedValue), CInt(Me.cbScat.SelectedValue))
                    Me.fgResult.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
                    Me.currentSortCol = 1
                Case cBaseStockReport.crCritere
                    ' The criterion report is the only stock report filled without a totals row.
                    sType = New cBaseStockReport("R_RepartStockCritere", -1, -1)
                    hasTotalRow = False
                Case cBaseStockReport.crBoutFourn
                    sType = New cStockBoutFourn(CInt(Me.cbFourn.SelectedValue))
                Case cBaseStockReport.crBoutCat
                    sType = New cStockBoutCat(CInt(Me.cbCategorie.SelectedValue), CInt(Me.cbScat.SelectedValue))
                Case cBaseStockReport.crMag
                    ' The all-stores report reuses the store/category class with 0 for both
                    ' category and subcategory.
                    sType = New cStockBoutCat(0, 0)
            End Select
        Else
            Select Case CInt(Me.cbEtat.SelectedValue)
                Case cBaseStockReport.crFournCom
                    ' Order reports also take the date range and two flags: filter on delivery
                    ' rather than order date, and restrict to goods still to receive.
                    sType = New cStockCommFourn(CInt(Me.cbCategorie.SelectedValue), CInt(Me.cbScat.SelectedValue), _
                                                Me.ucDRPeriode.StartDateStr, Me.ucDRPeriode.EndDateStr, Me.chkPeriodeLivr.Checked, Me.rbtARecevoir.Checked)
                Case cBaseStockReport.crCatCom
                    sType = New cStockCommCat(CInt(Me.cbFourn.SelectedValue), Me.ucDRPeriode.StartDateStr, Me.ucDRPeriode.EndDateStr, Me.chkPeriodeLivr.Checked, Me.rbtARecevoir.Checked)
            End Select
        End If

        sType.useAllCrit = Me.allCrit
        ' The second argument tells the report object whether it is filling stock or order data;
        ' its return value becomes this method's row count.
        FillGrid = sType.FillGrid(Me.fgResult, Me.rbtStock.Checked)
        sType = Nothing

        ' Column 1 sorting is switched on only for size and price reports, and colList and the
        ' grid column are kept in step so the base class sees the same setting.
        If CInt(Me.cbEtat.SelectedValue) = cBaseStockReport.crSize _
         Or CInt(Me.cbEtat.SelectedValue) = cBaseStockReport.crPriceSell _
         Or CInt(Me.cbEtat.SelectedValue) = cBaseStockReport.crPriceBuy Then
            colList(1).AllowSorting = True
            Me.fgResult.Cols(1).AllowSorting = True
        Else
            Me.fgResult.Cols(1).AllowSorting = False
            colList(1).AllowSorting = False
        End If

        ' Without purchase price rights the amount column is hidden, so rows are sorted by
        ' quantity (column 2) from largest down.
        If Not slCommun.Utils.CanViewPA Then
            Me.fgResult.Sort(C1.Win.C1FlexGrid.SortFlags.Descending, 2)
        End If
    End Function

    Protected Overrides Sub ComputeTotal(ByVal clearGrid As Boolean)
        ' The base computation runs first; the mode then decides which percentage columns are
        ' derived from the totals row.
        MyBase.ComputeTotal(clearGrid)
        If rbtStock.Checked Then
            Me.CalculTotaux()
        Else
            Me.CalculTotauxCommande()
        End If


    End Sub
    ''' <summary>
    ''' Each row's share is its value divided by the total row: quantities 30 and 70 with total 100
    ''' give 0.30 and 0.70 in column 3, and column 5 is derived from amounts the same way. A zero
    ''' total skips the loop, leaving the shares unset instead of dividing by zero.
    ''' </summary>
    Private Sub CalculTotaux()
        Dim rw As Integer
        Dim vTotal As Double
        Dim mTotal As Double

        vTotal = CDbl(Me.fgResult(Me.totalRow, 2))
        If vTotal <> 0 Then
            For rw = firstDataRow To lastDataRow
                Me.fgResult(rw, 3) = CDbl(Me.fgResult(rw, 2)) / vTotal
            Next
        End If
        mTotal = CDbl(Me.fgResult(Me.totalRow, 4))
        If mTotal <> 0 Then
            For rw = firstDataRow To lastDataRow
                Me.fgResult(rw, 5) = CDbl(Me.fgResult(rw, 4)) / mTotal
            Next

        End If
    End Sub
    ''' <summary>
    ''' Order share in column 12 comes from the amount column 4 even though it is hidden in order
    ''' mode: amounts 250 and 750 give 0.25 and 0.75. Zero total skips the loop.
    ''' </summary>
    Private Sub CalculTotauxCommande()
        Dim rw As Integer


        Dim mTotal As Double

        mTotal = CDbl(Me.fgResult(Me.totalRow, 4))
        If mTotal <> 0 Then
            For rw = firstDataRow To lastDataRow
                Me.fgResult(rw, 12) = CDbl(Me.fgResult(rw, 4)) / mTotal

            Next
        End If


    End Sub
    Protected Overrides Function GetStartTitle() As String
        If Me.rbtStock.Checked Then
            Return My.Resources.TitleRepartitionDesStocksGroupeePar

        Else
            If Me.rbtCommande.Checked Then
                Return My.Resources.TitleRepartitionDesCommandesGroupeePar

            Else
                Return My.Resources.TitleRepartitionDesCommandesARecevoirGroupeePar

            End If
        End If
    End Function
    ''' <summary>
    ''' The period checkbox is enabled only in order mode, so stock titles get no suffix; the order
    ''' suffix starts on a new line and names which date the filter used.
    ''' </summary>
    Protected Overrides Function GetEndTitle() As String
        If Me.chkPeriodeLivr.Enabled Then
            If Me.chkPeriodeLivr.Checked Then
                Return vbCrLf + My.Resources.TxtFiltrageSurLaPeriodeDeLivraison
            Else
                Return vbCrLf + My.Resources.TxtFiltrageSurLaPeriodeDeCommande
            End If

        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' With purchase price rights, a sort on quantity charts stock quantity (2) or, when that is
    ''' hidden, ordered quantity (9). A sort on column 10 charts that column. Any other sort charts
    ''' amount to receive (7), stock amount (4) or ordered amount (6). Without those rights only
    ''' quantity columns are charted. colGraph must be set before MyBase.DisplayGraph.
    ''' </summary>
    Protected Overrides Sub DisplayGraph()
        If slCommun.Utils.CanViewPA Then
            Select Case Me.currentSortCol
                Case 2
                    If Me.fgResult.Cols(2).Visible Then
                        colGraph = 2
                    Else
                        colGraph = 9
                    End If
                Case 10
                    colGraph = 10
                Case Else
                    If rbtARecevoir.Checked Then
                        colGraph = 7
                    Else
                        If Me.fgResult.Cols(4).Visible Then
                            colGraph = 4
                        Else
                            colGraph = 6
                        End If
                    End If
            End Select
        Else
            If rbtARecevoir.Checked Then
                colGraph = 10
            Else
                If Me.fgResult.Cols(2).Visible Then
                    colGraph = 2
                Else
                    colGraph = 9
                End If
            End If
        End If
        MyBase.DisplayGraph()
    End Sub

    ''' <summary>
    ''' Only relabels the date range; the checkbox value itself reaches the report through FillGrid
    ''' and the title through GetEndTitle.
    ''' </summary>
    Private Sub chkPeriodeLivr_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPeriodeLivr.CheckedChanged
        If chkPeriodeLivr.Checked Then
            Me.ucDRPeriode.TitleText = My.Resources.TxtPeriodeDeLivraison
        Else
            Me.ucDRPeriode.TitleText = My.Resources.TxtPeriodeDeCommande
        End If
    End Sub

    Private Sub rbtStock_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtStock.CheckedChanged
        SetTypeRepart()
    End Sub

    Private Sub rbtCommande_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtCommande.CheckedChanged
        SetTypeRepart()
    End Sub
End Class
