' Shows a search dialog that lists stock per model, with purchase, sale and sale-price totals,
' their averages, margins and discount. ShowDialog or ProcessStartSearch runs the base search
' flow, in which DSStockArt_BeforeFill adds the model-name and zero-stock filters before FillGrid
' loads one grid row per result. ComputeMargeRemise derives the ratios for each row, and
' ComputeTotal derives the discount for the total row. Opening a row hands its model id to
' frmStockConsult, and an article code chosen there is passed back to the caller through
' SelectedArtCode.
Imports Syvoza.slTools
Imports C1.Win.C1FlexGrid
Imports Syvoza.slCommun
Imports Syvoza.slBaseGrid
Imports Syvoza.slBase


Public Class frmModeleRech : Inherits frmBaseRech

#Region "Attributs/Propriétés"

    Private tr As CBaseTrace = CBaseTrace.GetTracePtr()

    ''' <summary>
    ''' Grid column indexes; the order must match myColList entry for entry, since both are indexed
    ''' by these values. lastCol follows the last real column.
    ''' </summary>
    Private Enum colDef
        fourn
        cat
        scat
        model
        qtt
        pam
        pa
        pat
        pvm
        pvt
        margePV
        pvsm
        pvst
        margePVS
        remise
        idMod

        lastCol
    End Enum

    ''' <summary>
    ''' One descriptor per colDef entry in the same order (16 entries, fourn through idMod); the
    ''' numeric argument sets decimal places where given.
    ''' </summary>
    Private myColList() As cGridColDesc = {New cGridColDesc(My.Resources.ButtonFournisseur, cGridColDesc.gridColType.ColStr), _
                                            New cGridColDesc(My.Resources.ButtonCategorie, cGridColDesc.gridColType.ColStr), _
                                            New cGridColDesc(My.Resources.ButtonSousCategorie, cGridColDesc.gridColType.ColStr), _
                                            New cGridColDesc(My.Resources.TxtModele, cGridColDesc.gridColType.ColStr), _
                                            New cGridColDesc(My.Resources.ButtonQte, cGridColDesc.gridColType.ColFixedNumeric, 2), _
                                            New cGridColDesc(My.Resources.ButtonPAMoyen, cGridColDesc.gridColType.ColMoney), _
                                            New cGridColDesc(My.Resources.ButtonDernierPA, cGridColDesc.gridColType.ColMoney), _
                                            New cGridColDesc(My.Resources.ButtonTotal, cGridColDesc.gridColType.ColMoney, 2), _
                                            New cGridColDesc(My.Resources.ButtonPV, cGridColDesc.gridColType.ColMoney), _
                                            New cGridColDesc(My.Resources.ButtonTotal, cGridColDesc.gridColType.ColMoney, 2), _
                                            New cGridColDesc(My.Resources.ButtonMarge, cGridColDesc.gridColType.ColCoef), _
                                            New cGridColDesc(My.Resources.ButtonPVS, cGridColDesc.gridColType.ColMoney), _
                                            New cGridColDesc(My.Resources.ButtonTotal, cGridColDesc.gridColType.ColMoney, 2), _
                                            New cGridColDesc(My.Resources.ButtonMarge, cGridColDesc.gridColType.ColCoef), _
                                            New cGridColDesc(My.Resources.ButtonRemise, cGridColDesc.gridColType.ColPercent), _
                                            New cGridColDesc("idMod", cGridColDesc.gridColType.ColFixedNumeric, 1)}

    ''' <summary>
    ''' Copied onto the detail form opened by ZoomGrid.
    ''' </summary>
    Public Property ModeVente() As Boolean = False

    ''' <summary>
    ''' Stays 0 until ZoomGrid receives a non-zero article code from the detail form.
    ''' </summary>
    Private _selectedArtCode As Long
    Public Property SelectedArtCode() As Long
        Get
            Return _selectedArtCode
        End Get
        Private Set(ByVal value As Long)
            _selectedArtCode = value
        End Set
    End Property

#End Region

#Region "Initialisations"

    ''' <summary>
    ''' Presets a search on a model name; AutoSearch lets PostProcessSearch open the detail directly
    ''' when only one model matches.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal modelName As String) As DialogResult

        AutoSearch = True
        chkDisplayStockZero.Checked = False

        tbModel.Text = modelName

        Return Me.ShowDialog()
    End Function

    Public Overloads Function ShowDialog() As DialogResult
        Me.SetIcon(My.Resources.StockMod_16)
        Return MyBase.ShowDialog()
    End Function


    Public Sub New()
        InitializeComponent()

        szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.Grid
        colList = myColList
        ' Each call pairs an average column with the two columns it is derived from, mirroring the
        ' ratios computed per row: price averages are total/qty and margins are sale
        ' total/purchase total.
        AddAverageCol(colDef.pam, colDef.pat, colDef.qtt)
        AddAverageCol(colDef.pvm, colDef.pvt, colDef.qtt)
        AddAverageCol(colDef.margePV, colDef.pvt, colDef.pat)
        AddAverageCol(colDef.pvsm, colDef.pvst, colDef.qtt)
        AddAverageCol(colDef.margePVS, colDef.pvst, colDef.pat)
        fgAllowEdit = False
        ' Row 0 carries the merged group titles set in PrepareGrid, above the row of column
        ' captions.
        fixedRows = 2
        modelCol = colDef.idMod
    End Sub

    Protected Overrides Sub InitializeDialog()
        MyBase.InitializeDialog()

        'Si la fenetre est appelée depuis une caisse (MAJ du stock)
        'le magasin doit être fixé sur le magasin associé à la caisse
        If MyPoste.IsCaisse Then
            gMagSelector.MonoSelection() = MyPoste.IdMag
            elemSel.SingleSelection = True
            elemSel.InitSelectionMode()
            ' Disabled so the store forced above cannot be changed by the user.
            elemSel.Enabled = False
        End If

    End Sub


    Protected Overrides Sub PrepareGrid()
        ' Set on the descriptor before the base prepares the grid so that the base applies it.
        colList(colDef.fourn).Visible = slCommun.Utils.CanShowFourn()
        MyBase.PrepareGrid()

        ' Ligne de titre
        With fgResult.Rows(0)
            .AllowMerging = True
            .TextAlign = TextAlignEnum.CenterCenter
            .Style.Font = New Font(.Style.Font, FontStyle.Bold)
        End With
        ' Each range spans one price group in the title row; AllowMerging lets the same text show
        ' as one merged cell.
        Dim rg As CellRange = fgResult.GetCellRange(0, colDef.pam, 0, colDef.pat)
        rg.Data = My.Resources.TxtPrixDAchat
        rg = fgResult.GetCellRange(0, colDef.pvm, 0, colDef.margePV)
        rg.Data = My.Resources.TxtPrixDeVente
        rg = fgResult.GetCellRange(0, colDef.pvsm, 0, colDef.remise)
        rg.Data = My.Resources.TxtPrixDeVenteSolde
        ' Columns 0 to 3 are fourn, cat, scat and model.
        rg = fgResult.GetCellRange(0, 0, 0, 3)
        rg.Data = My.Resources.TxtDesignation

        fgResult.Cols(colDef.pam).Visible = slCommun.Utils.CanViewPA()
        fgResult.Cols(colDef.pa).Visible = slCommun.Utils.CanViewPA()
        fgResult.Cols(colDef.pat).Visible = slCommun.Utils.CanViewPA()
        ' Margins are hidden along with purchase prices because a margin times the sale price
        ' would reveal the purchase price.
        fgResult.Cols(colDef.margePV).Visible = slCommun.Utils.CanViewPA()
        fgResult.Cols(colDef.margePVS).Visible = slCommun.Utils.CanViewPA()
        fgResult.AutoSizeCols()

    End Sub


    Protected Overrides Function FillGrid() As Integer

        Dim i As Integer
        Dim row As C1.Data.C1DataRow
        Dim arrayOfTableNames() As String
        Dim newRow As C1.Win.C1FlexGrid.Row

        tr.TraceFunctionEntry(False)
        BeginDatabaseSearch()
        tr.TraceTime("Debut recherche")
        ' Fill takes an array of table view names; only the search view is loaded, and BeforeFill
        ' adds its filters.
        Dim dvArray(0) As String : dvArray(0) = dvRechStock.TableViewName
        arrayOfTableNames = dvArray
        DSStockArt.Clear()
        DSStockArt.Fill(arrayOfTableNames)
        tr.TraceTime("Fin recherche.")

        ' EndDatabaseSearch runs on both paths before the grid is filled, so the search state is
        ' closed even when nothing is found.
        If dvRechStock.Count = 0 Then
            EndDatabaseSearch()
            tr.TraceFunctionExit("0")
            Return 0
        End If

        EndDatabaseSearch()

        With dvRechStock
            For i = 0 To .Count - 1
                ' Fraction from 0 up to just below 1.
                StepProgressBar(i / (.Count))
                row = dvRechStock.Item(i)

                With fgResult
                    newRow = .Rows.Add()
                    With newRow
                        .Item(colDef.fourn) = row.Item("fourn")
                        .Item(colDef.model) = row.Item("nomMod")
                        .Item(colDef.cat) = row.Item("cat")
                        .Item(colDef.scat) = row.Item("SCat")
                        .Item(colDef.qtt) = row.Item("qtt")
                        .Item(colDef.pat) = row.Item("PA")
                        .Item(colDef.pvt) = row.Item("PV")
                        .Item(colDef.pvst) = row.Item("PVS")
                        ' Averages are totals divided by quantity, e.g. PA 120 and qtt 4 give an
                        ' average of 30; with zero quantity the average prices stored on the row
                        ' are used to avoid dividing by zero.
                        If CDec(row.Item("qtt")) <> 0 Then
                            .Item(colDef.pam) = CV.CMoney(CDbl(row("PA")) / CDec(row("qtt")))
                            .Item(colDef.pvm) = CV.CMoney(CDbl(row("PV")) / CDec(row("qtt")))
                            .Item(colDef.pvsm) = CV.CMoney(CDbl(row("PVS")) / CDec(row("qtt")))
                        Else
                            .Item(colDef.pam) = CV.CMoney(row.Item("PAM"))
                            .Item(colDef.pvm) = CV.CMoney(row.Item("PVM"))
                            .Item(colDef.pvsm) = CV.CMoney(row.Item("PVSM"))
                        End If

                        ComputeMargeRemise(newRow)

                        .Item(colDef.idMod) = row.Item("idMod")
                    End With
                End With
            Next
        End With
        tr.TraceFunctionExit(CStr(dvRechStock.Count))
        Return dvRechStock.Count
    End Function

    ''' <summary>
    ''' Margins are average sale price over average purchase price, e.g. pvm 45 and pam 30 give 1.5;
    ''' discount is 1 minus sale price over normal price, e.g. pvsm 36 and pvm 45 give 0.2. Any zero
    ''' divisor or zero price yields 0.
    ''' </summary>
    Private Shared Sub ComputeMargeRemise(ByVal gridRow As C1.Win.C1FlexGrid.Row)
        If CDbl(gridRow.Item(colDef.pam)) = 0 Then
            gridRow.Item(colDef.margePV) = 0
            gridRow.Item(colDef.margePVS) = 0
        Else
            gridRow.Item(colDef.margePV) = CDbl(gridRow.Item(colDef.pvm)) / CDbl(gridRow.Item(colDef.pam))
            gridRow.Item(colDef.margePVS) = CDbl(gridRow.Item(colDef.pvsm)) / CDbl(gridRow.Item(colDef.pam))
        End If

        ' Or evaluates both sides; either price being zero sets the discount to 0.
        If CDbl(gridRow.Item(colDef.pvm)) = 0 Or (CDbl(gridRow.Item(colDef.pvsm)) = 0) Then
            gridRow.Item(colDef.remise) = 0
        Else
            gridRow.Item(colDef.remise) = 1.0 - (CDbl(gridRow.Item(colDef.pvsm)) / CDbl(gridRow.Item(colDef.pvm)))
        End If

    End Sub

    ''' <summary>
    ''' The base builds the total row; the discount is then recomputed from the summed totals, since
    ''' adding up per-row ratios would be meaningless. E.g. pvt 450 and pvst 360 give 0.2.
    ''' </summary>
    Protected Overrides Sub ComputeTotal(ByVal clearGrid As Boolean)
        Dim totalGridRow As C1.Win.C1FlexGrid.Row

        MyBase.ComputeTotal(clearGrid)

        ' Calcul de la remise
        totalGridRow = fgResult.Rows(totalRow)

        If CDbl(totalGridRow.Item(colDef.pvt)) = 0 Or _
            CDbl(totalGridRow.Item(colDef.pvst)) = 0 Then
            totalGridRow.Item(colDef.remise) = 0
        Else
            totalGridRow.Item(colDef.remise) = 1.0 - (CDbl(totalGridRow.Item(colDef.pvst)) / CDbl(totalGridRow.Item(colDef.pvt)))
        End If


    End Sub


    Protected Overrides Function PostProcessSearch() As Boolean
        ' When an automatic search finds exactly one model, its detail opens at once and False is
        ' returned; True otherwise.
        If AutoSearch AndAlso dataRows = 1 Then
            ZoomGrid(fgResult.Rows(firstDataRow))
            Return (False)
        End If
        Return (True)
    End Function

    Protected Overrides Sub ZoomGrid(ByVal gridRow As C1.Win.C1FlexGrid.Row)
        Using frm As New frmStockConsult
            frm.SetModelData(CInt(gridRow.Item(colDef.idMod)))
            frm.ModeVente = ModeVente
            ' The detail form receives the store selection state; nothing happens unless it closes
            ' with OK.
            If frm.ShowDialog(gMagSelector.AllElemSelected) = Windows.Forms.DialogResult.OK Then
                ' A non-zero article code closes this dialog with OK so the caller can read
                ' SelectedArtCode; otherwise the search is rerun to refresh the grid.
                If frm.SelectedArtCode <> 0 Then
                    Me.SelectedArtCode = frm.SelectedArtCode
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Me.Close()
                Else
                    ProcessStartSearch()
                End If
            End If

        End Using
    End Sub

    Protected Overrides Function GetTextReportHeader() As String
        Return String.Format(My.Resources.TxtFormatDetailDesStocksAu0, Now.Date.ToShortDateString())
    End Function


    Protected Overrides Sub PrepareHeaders()
        ' Report headers list the model filter and, when checked, the zero-stock inclusion.
        SetDefaultHeaderTable(Nothing)


        cp.AddText(String.Format(My.Resources.TxtFormatModeles0, tbModel.Text))
        If chkDisplayStockZero.Checked Then
            cp.AddText(My.Resources.TxtIncluLesStocksA0)
        End If
    End Sub

#End Region

#Region "Gestion des événements"

    Private Sub DSStockArt_BeforeFill(ByVal sender As Object, ByVal e As C1.Data.FillEventArgs) Handles DSStockArt.BeforeFill
        ' Blank or whitespace text adds no name filter. Otherwise a prefix match is used with
        ' single quotes doubled, e.g. O'Neil becomes [nommod] like 'O''Neil%'.
        If Trim(tbModel.Text).Length <> 0 Then
            e.Filter.Add(New C1.Data.FilterCondition(DSStockArt, _
                dvRechStock.TableViewName, String.Format("[nommod] like '{0}%'", Replace(Trim(tbModel.Text), "'", "''"))))
        End If
        ' Zero-quantity stock rows are excluded unless the box is checked.
        If Not chkDisplayStockZero.Checked Then
            e.Filter.Add(New C1.Data.FilterCondition(DSStockArt, _
                dvRechStock.TableViewName, "qtt <> 0"))
        End If

    End Sub

    Private Sub frmModeleRech_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' NE PAS OUBLIER DE PASSER KEYPREVIEW A TRUE
        If e.KeyChar = vbCr Then
            ' Enter starts a search only from the model box; Handled keeps the key from going
            ' further.
            If Me.ActiveControl Is tbModel Then
                ProcessStartSearch()
                e.Handled = True
            End If
        End If
    End Sub

#End Region

    Protected Overrides Sub SaveDialogOptions()
        ' On a till the zero-stock option is neither saved nor loaded, so ShowDialog(modelName)
        ' and the designer state decide it there.
        If Not MyPoste.IsCaisse Then
            gDialogOptMgr.SetOption(Me, Me.chkDisplayStockZero)
        End If
    End Sub

    Protected Overrides Sub LoadDialogOptions()
        If Not MyPoste.IsCaisse Then
            ' Restores the saved checkbox state, defaulting to unchecked.
            gDialogOptMgr.GetOption(Me, Me.chkDisplayStockZero, False)
        End If
    End Sub


End Class
