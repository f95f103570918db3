' Shows the stock of one model in a grid whose axes are built from colours, sizes, lengths and
' stores, with one gridElemStock per cell. Call SetData first to store the stock view, the model
' id and the store list. Then RefreshControlModel or RefreshControlArticle picks the layout,
' FillGridData turns each view row into an element of gridData(list, row, col), and RefreshGrid
' writes one chosen value per cell. User edits update the elements through ProcessCellChange and
' ProcessCellHiddenChange. UpdateDataView copies the prices back into the view rows, found by the
' key (model, article, store). Grid cell (row, col) maps to gridData index (row - 2, col - 2).
Imports Syvoza.slStVt
Imports C1.Win.C1Input
Imports C1.Win.C1FlexGrid
Imports Syvoza.slBaseGrid
Imports Syvoza.slTools
Imports Syvoza.slBase
Imports Syvoza.slTools.cTools
Imports Syvoza.slCommun.defs

Partial Public Class ucCTLStock

    ''' <summary>
    ''' The stock rows passed to SetData: FillGridData reads them, and UpdateDataView and
    ''' PrintModeleHeader use them later.
    ''' </summary>
    Private dvSto As C1.Data.C1DataView

    Public Event ZoomArticle As EventHandler(Of ZoomArticleEventArgs)

    ''' <summary>
    ''' Retourne le code article courant sélectionné par l'utilisateur 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property SelectedCode() As Long
        Get
            ' Example: current cell (3, 4) reads gridData(ListIndex, 1, 2). Returning Nothing from
            ' a Long property gives 0, which HandleDoubleClick treats as no article.
            Dim currentElem As gridElemStock = CType(gridData(ListIndex, fgDetail.Row - 2, fgDetail.Col - 2), gridElemStock)
            If currentElem Is Nothing Then Return Nothing
            Return currentElem.idArt
        End Get
    End Property

    ''' <summary>
    ''' modeVisu is read again by RefreshGrid, which re-applies edit permission on every refresh.
    ''' </summary>
    Public Sub SetMode(ByVal modeVisu As ModeVisualisation)
        Me.modeVisu = modeVisu
        Me.AllowEdit(modeVisu = ModeVisualisation.Edition)
    End Sub

    ''' <summary>
    ''' Must run before either Refresh method. nbElemCTL(4) receives the number of stores from
    ''' either the selected stores or all stores, and the layout choices later test it.
    ''' </summary>
    Public Sub SetData(ByRef dv As C1.Data.C1DataView, ByVal idMod As Integer, ByVal useFilteredMag As Boolean)
        MyBase.SetData()
        Me.dvSto = dv
        Me.idMod = idMod
        Dim magView As C1.Data.C1DataView
        If useFilteredMag Then
            magView = gMagSelector.SelectedElemList
        Else
            magView = gMagSelector.ElemList
        End If
        slMag = New cInfoListDestBon
        nbElemCTL(4) = FillCTLList(magView, slMag, "id", "raison_sociale")
    End Sub

    ''' <summary>
    ''' Layout depends on the counts. When nbElemCTL(3) is at most 1, colours and sizes form the
    ''' grid and stores are added only if there are more than one, with isCTL False. Otherwise
    ''' colours lead with a dataCalc axis and isCTL is True. Example: 3 colours, nbElemCTL(3) = 1
    ''' and 2 stores give (None, Coul, Tail, Mag).
    ''' </summary>
    Public Overloads Sub RefreshControlModel(ByRef isCTL As Boolean)
        Me.DefineStyles()
        Me.PrepareTailLong()
        ' The colour list is rebuilt and re-sorted from dvSto on each refresh.
        nbElemCTL(1) = FillAndSortCTLList(dvSto, slCoul, "idCoul", "couleur")
        If nbElemCTL(3) <= 1 Then
            If nbElemCTL(4) <= 1 Then
                Me.RefreshControlLayout(CTLDataType.dataNone, CTLDataType.dataCoul, CTLDataType.dataTail, CTLDataType.dataNone)
            Else
                Me.RefreshControlLayout(CTLDataType.dataNone, CTLDataType.dataCoul, CTLDataType.dataTail, CTLDataType.dataMag)
            End If
            isCTL = False
        Else
            If nbElemCTL(4) <= 1 Then
                Me.RefreshControlLayout(CTLDataType.dataCoul, CTLDataType.dataCalc, CTLDataType.dataTail, CTLDataType.dataNone)
            Else
                Me.RefreshControlLayout(CTLDataType.dataCoul, CTLDataType.dataCalc, CTLDataType.dataTail, CTLDataType.dataMag)
            End If
            isCTL = True
        End If
        ' gridData is filled after the layout is set and before RefreshGrid reads it.
        Me.FillGridData()
        Me.RefreshGrid()
    End Sub

    ''' <summary>
    ''' Single-article view: forcing nbElemCTL(1) to 0 is what makes PrepareGrids add the code row
    ''' and PrintModeleHeader take the colour from the data.
    ''' </summary>
    Public Overloads Sub RefreshControlArticle()
        Me.DefineStyles()
        Me.PrepareTailLong()
        nbElemCTL(1) = 0
        If nbElemCTL(3) <= 1 Then
            Me.RefreshControlLayout(CTLDataType.dataNone, CTLDataType.dataArt, CTLDataType.dataTail, CTLDataType.dataNone)
        Else
            If nbElemCTL(4) <= 1 Then
                Me.RefreshControlLayout(CTLDataType.dataNone, CTLDataType.dataCalc, CTLDataType.dataTail, CTLDataType.dataNone)
            Else
                Me.RefreshControlLayout(CTLDataType.dataNone, CTLDataType.dataCalc, CTLDataType.dataTail, CTLDataType.dataMag)
            End If
        End If
        Me.FillGridData()
        Me.RefreshGrid()
    End Sub

    ''' <summary>
    ''' List positions are shifted by 2 for the fixed rows and columns, so a size at position 0
    ''' lands in column 2. On a central post the first data row is used; otherwise the row of this
    ''' post's store is used.
    ''' </summary>
    Public Sub SelectStockCell(ByVal idTail As Integer, ByVal idLong As Integer)
        If nbElemCTL(3) <= 1 Then
            If MyPoste.IsCentral Then
                SelectCell(2, Me.slTail.GetPosFromId(idTail) + 2)
            Else
                SelectCell(Me.slMag.GetPosFromId(MyPoste.IdMag) + 2, Me.slTail.GetPosFromId(idTail) + 2)
            End If
        Else
            If nbElemCTL(4) <= 1 Then
                SelectCell(Me.slLong.GetPosFromId(idLong) + 2, Me.slTail.GetPosFromId(idTail) + 2)
            Else
                SelectCell(2, Me.slTail.GetPosFromId(idTail) + 2)
            End If
        End If
    End Sub

    ''' <summary>
    ''' No articles are created from this grid, so the override is left empty.
    ''' </summary>
    Protected Overrides Sub CreateArticles(ByVal row As Integer, ByVal col As Integer)
    End Sub

    ''' <summary>
    ''' Rows that GetTableIndexesFromId cannot place are skipped. A later row mapping to the same
    ''' indexes replaces the earlier element.
    ''' </summary>
    Private Sub FillGridData()
        Dim indRow As Integer
        For indRow = 0 To dvSto.Count - 1
            Dim drv As C1.Data.C1DataRow = dvSto(indRow)
            Dim indList, indT, indL As Integer
            If GetTableIndexesFromId(drv, indList, indT, indL) Then
                gridData(indList, indT, indL) = New gridElemStock(CLng(dvSto(indRow)("idArt")), CInt(dvSto(indRow)("idMag")), _
                                                            CInt(dvSto(indRow)("qtt")), CDbl(dvSto(indRow)("PAM")), CDbl(dvSto(indRow)("dernierPA")), _
                                                            CDbl(dvSto(indRow)("PV")), CDbl(dvSto(indRow)("PVSolde")))
            End If
        Next
    End Sub

    ''' <summary>
    ''' row and col are ignored: the current cell is read through SelectedCode, and an empty cell
    ''' (code 0) raises no event.
    ''' </summary>
    Protected Overrides Sub HandleDoubleClick(ByVal row As Integer, ByVal col As Integer)
        Dim codeArt As Long = Me.SelectedCode
        If codeArt <> 0 Then
            RaiseEvent ZoomArticle(Me, New ZoomArticleEventArgs(codeArt))
        End If
    End Sub

    Protected Overrides Sub RefreshGrid()
        ' In displayNone mode the grid keeps whatever it shows.
        If Me.currentDisplayMode = CTLDisplayMode.displayNone Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Dim indRow, indCol, indList As Integer
        indList = ListIndex
        SetColFormat()
        AllowEdit(Not modeVisu = ModeVisualisation.Visualisation)

        ' Each mode copies a single field of the element into the cell, and empty elements clear
        ' the cell. The grid position is offset by fixedRows and fixedCols.
        Select Case Me.currentDisplayMode
            Case CTLDisplayMode.displayQtt
                For indRow = 0 To IIf(Me.gridData Is Nothing, -1, Me.gridData.GetUpperBound(1))
                    For indCol = 0 To IIf(Me.gridData Is Nothing, -1, Me.gridData.GetUpperBound(2))
                        If Me.gridData(indList, indRow, indCol) Is Nothing Then
                            fgDetail(indRow + fixedRows, indCol + fixedCols) = Nothing
                        Else
                            fgDetail(indRow + fixedRows, indCol + fixedCols) = CType(Me.gridData(indList, indRow, indCol), gridElemStock).qtt
                        End If
                    Next
                Next

            Case CTLDisplayMode.displayLastPrice
                For indRow = 0 To IIf(Me.gridData Is Nothing, -1, Me.gridData.GetUpperBound(1))
                    For indCol = 0 To IIf(Me.gridData Is Nothing, -1, Me.gridData.GetUpperBound(2))
                        If Me.gridData(indList, indRow, indCol) Is Nothing Then
                            fgDetail(indRow + fixedRows, indCol + fixedCols) = Nothing
                        Else
                            fgDetail(indRow + fixedRows, indCol + fixedCols) = CType(Me.gridData(indList, indRow, indCol), gridElemStock).pa
                        End If
                    Next
                Next
            Case CTLDisplayMode.displayPrixAchatMoyen
                For indRow = 0 To IIf(Me.gridData Is Nothing, -1, Me.gridData.GetUpperBound(1))
                    For indCol = 0 To IIf(Me.gridData Is Nothing, -1, Me.gridData.GetUpperBound(2))
                        If Me.gridData(indList, indRow, indCol) Is Nothing Then
                            fgDetail(indRow + fixedRows, indCol + fixedCols) = Nothing
                        Else
                            fgDetail(indRow + fixedRows, indCol + fixedCols) = CType(Me.gridData(indList, indRow, indCol), gridElemStock).pam
                        End If
                    Next
                Next
            Case CTLDisplayMode.displayPrixVente
                For indRow = 0 To IIf(Me.gridData Is Nothing, -1, Me.gridData.GetUpperBound(1))
                    For indCol = 0 To IIf(Me.gridData Is Nothing, -1, Me.gridData.GetUpperBound(2))
                        If Me.gridData(indList, indRow, indCol) Is Nothing Then
                            fgDetail(indRow + fixedRows, indCol + fixedCols) = Nothing
                        Else
                            fgDetail(indRow + fixedRows, indCol + fixedCols) = CType(Me.gridData(indList, indRow, indCol), gridElemStock).pv
                        End If
                    Next
                Next
            Case CTLDisplayMode.displaySoldePrixVente
                For indRow = 0 To IIf(Me.gridData Is Nothing, -1, Me.gridData.GetUpperBound(1))
                    For indCol = 0 To IIf(Me.gridData Is Nothing, -1, Me.gridData.GetUpperBound(2))
                        If Me.gridData(indList, indRow, indCol) Is Nothing Then
                            fgDetail(indRow + fixedRows, indCol + fixedCols) = Nothing
                        Else
                            fgDetail(indRow + fixedRows, indCol + fixedCols) = CType(Me.gridData(indList, indRow, indCol), gridElemStock).pvs
                        End If
                    Next
                Next

            ' The cursor is reset here because the final reset below is not reached once the
            ' exception is thrown.
            Case Else
                Me.Cursor = Cursors.Default
                Dim ex As New SyvozaException(My.Resources.ErrorValeurInvalide)
                ex.AddParam("currentDisplay", CInt(Me.currentDisplayMode))
                Throw ex
        End Select
        ' ChangeDisplayMode allows totals only in quantity mode. In other modes the totals are
        ' emptied and the grid is resized instead of recalculated.
        If Me.allowTotalDisplay Then
            Me.RecalculateTotal()
        Else
            Me.EmptyTotal()
            Me.ResizeGrid()
        End If
        Me.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Quantity mode uses integer columns with a seven-digit edit mask; every price mode uses
    ''' currency-formatted doubles. The style of header row fixedRows - 1 is switched to match.
    ''' </summary>
    Protected Overrides Sub SetColFormat()
        Dim indCol As Integer
        With Me.fgDetail.GetCellRange(fixedRows - 1, fixedCols - 1, fixedRows - 1, Me.fgDetail.Cols.Count - 1)
            Select Case Me.currentDisplayMode
                Case CTLDisplayMode.displayNone
                    'rien
                Case CTLDisplayMode.displayQtt
                    For indCol = fixedCols - 1 To Me.fgDetail.Cols.Count - 1
                        Me.fgDetail.Cols(indCol).DataType = GetType(Int32)
                        Me.fgDetail.Cols(indCol).Format = ""
                        Me.fgDetail.Cols(indCol).EditMask = "#######"
                    Next
                    .Style = styleTotalH

                Case Else
                    For indCol = fixedCols - 1 To Me.fgDetail.Cols.Count - 1
                        Me.fgDetail.Cols(indCol).DataType = GetType(System.Double)
                        Me.fgDetail.Cols(indCol).Format = "c"
                        Me.fgDetail.Cols(indCol).EditMask = ""
                    Next
                    .Style = styleTotalHMoney
            End Select
        End With
    End Sub

    ''' <summary>
    ''' With refresh False the mode changes without redrawing; totals are enabled for quantities
    ''' only and cleared for prices.
    ''' </summary>
    Public Overridable Overloads Sub ChangeDisplayMode(ByVal mode As CTLDisplayMode, ByVal refresh As Boolean)
        Me.currentDisplayMode = mode
        Select Case currentDisplayMode
            Case CTLDisplayMode.displayQtt
                allowTotalDisplay = True ' Pour clavier facture
            Case Else
                allowTotalDisplay = False
                Me.EmptyTotal()
        End Select
        If refresh Then Me.RefreshGrid()
    End Sub

    ''' <summary>
    ''' Writes the four prices of every non-empty element in all lists back to dvSto; quantities are
    ''' not written. If a row is missing it throws with idArt and idMag, and rows already updated
    ''' keep their new values.
    ''' </summary>
    Public Sub UpdateDataView()
        ' Slot 0 keeps the model id, and slots 1 and 2 are refilled with each element's article
        ' and store.
        Dim findKey() As Object = {Me.idMod, Nothing, Nothing}
        Dim i, j, k, indRow As Integer
        Dim curElem As gridElemStock
        Dim ex As SyvozaException
        For i = 0 To Me.ListSize - 1
            For j = 0 To Me.gridData.GetUpperBound(1)
                For k = 0 To Me.gridData.GetUpperBound(2)
                    If Me.gridData(i, j, k) IsNot Nothing Then
                        curElem = CType(Me.gridData(i, j, k), gridElemStock)
                        findKey(1) = curElem.idArt
                        findKey(2) = curElem.idMag
                        indRow = dvSto.Find(findKey)
                        If indRow < 0 Then
                            ex = New SyvozaException(My.Resources.ErrorImpossibleDeTrouverLArticle)
                            ex.AddParam("idArt", curElem.idArt)
                            ex.AddParam("idMag", curElem.idMag)
                            Throw ex
                        End If
                        dvSto(indRow)("dernierPA") = curElem.pa
                        dvSto(indRow)("PV") = curElem.pv
                        dvSto(indRow)("PAM") = curElem.pam
                        dvSto(indRow)("PVSolde") = curElem.pvs
                        ' EndEdit commits each row's four changes before moving to the next
                        ' element.
                        dvSto(indRow).EndEdit()
                    End If
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' Only the quantity of the element in the current list changes.
    ''' </summary>
    Protected Overrides Sub ProcessCellChange(ByVal row As Integer, ByVal col As Integer)
        CType(gridData(Me.ListIndex, row - 2, col - 2), gridElemStock).qtt = CType(fgDetail(row, col), Integer)
    End Sub

    ''' <summary>
    ''' what carries an ElemStockPart value as an integer, and newval becomes that price.
    ''' </summary>
    Protected Overrides Sub ProcessCellHiddenChange(ByVal row As Integer, ByVal col As Integer, ByVal what As Integer, ByVal newval As Double)
        Dim curElem As gridElemStock = CType(gridData(Me.ListIndex, row - 2, col - 2), gridElemStock)
        curElem.ChangeValue(CType(what, ElemStockPart), newval)
    End Sub

    ''' <summary>
    ''' Returns the view row behind the cell, or Nothing when the cell is empty or its key is not in
    ''' dvSto.
    ''' </summary>
    Protected Overrides Function CellSelectionInfo(ByVal row As Integer, ByVal col As Integer) As C1.Data.C1DataRow
        If gridData(Me.ListIndex, row - 2, col - 2) Is Nothing Then Return Nothing
        Dim curElem As gridElemStock = CType(gridData(Me.ListIndex, row - 2, col - 2), gridElemStock)
        Dim findKey() As Object = {Me.idMod, curElem.idArt, curElem.idMag}
        Dim indRow As Integer = dvSto.Find(findKey)
        If indRow < 0 Then Return Nothing
        Return dvSto(indRow)
    End Function

    ''' <summary>
    ''' In article mode the code row is inserted only while the base preparation runs, and is
    ''' removed right after it.
    ''' </summary>
    Protected Overrides Function PrepareGrids() As Boolean
        If nbElemCTL(1) = 0 Then
            SetupArticleRow(False)
            Dim bRet As Boolean = MyBase.PrepareGrids
            SetupArticleRow(True)
            Return bRet
        Else : Return MyBase.PrepareGrids()
        End If
    End Function

    ''' <summary>
    ''' undo True removes row 1 and resizes. Otherwise it inserts row 1 labelled TxtCodeB, holding
    ''' for each column the article id from list 0, row 0 of gridData, or a blank.
    ''' </summary>
    Private Sub SetupArticleRow(Optional ByVal undo As Boolean = False)
        If undo Then
            Me.fgDetail.Rows.Remove(1)
            ResizeGrid()
        Else
            Dim indCol As Integer
            Dim dr As Row = Me.fgDetail.Rows.Insert(1)
            dr.Style = styleTotalH
            dr.Item(0) = My.Resources.TxtCodeB
            For indCol = 2 To Me.fgDetail.Cols.Count - 1
                Dim ge As gridElemStock
                If Me.gridData(0, 0, indCol - 2) Is Nothing Then
                    dr.Item(indCol) = ""
                Else
                    ge = CType(Me.gridData(0, 0, indCol - 2), gridElemStock)
                    dr.Item(indCol) = ge.idArt
                End If
            Next
        End If
    End Sub


    ''' <summary>
    ''' In article mode the colour, and the length when idLong is not 0, are replaced by those of
    ''' the first dvSto row, so dvSto must hold at least one row.
    ''' </summary>
    Public Overrides Sub PrintModeleHeader(ByVal idMod As Integer, ByVal couleur As String, ByVal longueur As String)
        If Me.nbElemCTL(1) = 0 Then
            couleur = CType(dvSto(0)("couleur"), String)
            If CInt(dvSto(0)("idLong")) <> 0 Then
                longueur = CType(dvSto(0)("longueur"), String)
            End If
        End If
        MyBase.PrintModeleHeader(idMod, couleur, longueur)
    End Sub
End Class 'ucCTLStock


''' <summary>
''' Carries the article id from the double-clicked cell to ZoomArticle handlers.
''' </summary>
Public Class ZoomArticleEventArgs
    Inherits EventArgs

    Private _idArt As Long
    Public Property IdArt() As Long
        Get
            Return _idArt
        End Get
        Set(ByVal Value As Long)
            _idArt = Value
        End Set
    End Property

    Public Sub New(ByVal art As Long)
        IdArt = art
    End Sub

End Class
