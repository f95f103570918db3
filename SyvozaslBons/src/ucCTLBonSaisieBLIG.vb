' Drives a grid for entering the quantities of one model's articles that a sender passes to
' several destination shops, keyed by colour, size, optional length and shop. Callers first
' register the destinations with SetBonsMags, then pass the data views to SetData and the per-shop
' pricing modes to SetRetroOptions. RefreshControl then loads a model, fills gridDataRetro with
' the sender's stock and fills gridData with one element per article and shop, pricing each from
' its existing bon line or from the shop's mode. As the selection moves, grid rows 1 and 2 show
' the sender stock and the destination stock of the current line. In tree mode edits are capped by
' the sender's stock, and UpdateDataView writes the elements back into the line view.
Imports Syvoza.slStVt
Imports Syvoza.slStVt.defs
Imports Syvoza.slTools.cTools
Imports Syvoza.slBase
Imports Syvoza.slCommun.defs
Imports Syvoza.slCommun.CV

Public Class ucCTLBonSaisieBLIG
  Inherits ucCTLBon

  ''' <summary>
  ''' Trace object; UpdateDataView logs its entry, its exit and a verbose message per element.
  ''' </summary>
  Private tr As slTools.CBaseTrace = slTools.CBaseTrace.GetTracePtr()

  ''' <summary>
  ''' Lookups pass an article id and a destination bon id, so the view given by the caller must be
  ''' sorted on those two keys in that order.
  ''' </summary>
  Private dvLigne As C1.Data.C1DataView
  ''' <summary>
  ''' Keyed by shop id; FillGridDataMag reads the ModeRetro of any shop whose article has a nonzero
  ''' dernierPA, so such shops need an entry.
  ''' </summary>
  Private retroInfoList As Dictionary(Of Integer, cRetroInfo)
  ''' <summary>
  ''' Margin for the PrixMarge mode: a sender average price of 10 with a margin of 0.2 gives a
  ''' purchase price of 12. It stays -1 until SetRetroOptions is called.
  ''' </summary>
  Private margeRetro As Double = -1
  Private dvArtModRetro As C1.Data.C1DataView
  ''' <summary>
  ''' Sender stock indexed by list, line and column; FillRetroData replaces this initial array with
  ''' one sized to the current layout.
  ''' </summary>
  Private gridDataRetro(,,) As gridElemRetro = New gridElemRetro(1, 1, 1) {}
  Private dvArtMod As C1.Data.C1DataView
  ''' <summary>
  ''' Grid row whose sender stock is shown on row 1; 0 means none.
  ''' </summary>
  Private rootRow As Integer = 0
  ''' <summary>
  ''' Grid row whose destination stock is shown on row 2; 0 means none.
  ''' </summary>
  Private curRow As Integer = 0
  Private currentIdGri As Integer
  Private prList() As Double = New Double(5) {}

  Public Sub New()
    ' Cet appel est requis par le concepteur.
    InitializeComponent()

    ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

  End Sub

  ''' <summary>
  ''' Purchase price given to articles that have no bon quantity and a dernierPA of 0.
  ''' </summary>
  Private _prixAchat As Double
  Public Property PrixAchat() As Double
    Get
      Return _prixAchat
    End Get
    Set(ByVal value As Double)
      _prixAchat = value
    End Set
  End Property

  ''' <summary>
  ''' Sale price given in the same case as PrixAchat.
  ''' </summary>
  Private _prixVente As Double
  Public Property PrixVente() As Double
    Get
      Return _prixVente
    End Get
    Set(ByVal value As Double)
      _prixVente = value
    End Set
  End Property

#Region "Initialisation"
  Public Overloads Sub Init()
    typeDeBon = TypeBon.Sortie
    modeVisu = ModeVisualisation.Saisie

    ' Four fixed rows: grid data starts at row 4, which is why cell positions subtract fixedRows.
    fixedRows = 4

    DefineStyles()
    AllowEdit(True)
  End Sub

  ''' <summary>
  ''' Rebuilds the destination list from scratch; each entry ties a shop id to its temporary bon id,
  ''' which GetIdBonFromIdDest later maps back. The count decides whether shops become a grid level.
  ''' </summary>
  Public Sub SetBonsMags(ByVal lstBCI As List(Of cBCIInfo))
    slMag = New cInfoListDestBon()

    Dim bci As cBCIInfo
    For i As Integer = 0 To lstBCI.Count - 1
      bci = lstBCI.Item(i)
      slMag.Add(bci.idMag, bci.nomMag, bci.idBLTemp)
      bci = Nothing
    Next

    nbElemCTL(CTLDataType.Magasins) = lstBCI.Count
  End Sub

  Protected Overloads Overrides Sub FillCTLMGrid()
    MyBase.FillCTLMGrid()

    ' Rows 1 and 2 are read-only info rows, filled by ChangeExpRow and ChangeDestRow.
    With Me.fgDetail.Rows(1)
      .Item(0) = My.Resources.ButtonStockExp
      .AllowEditing = False
      .Style = styleTotalHRetro
    End With

    With Me.fgDetail.Rows(2)
      .Item(0) = My.Resources.ButtonStockDest
      .AllowEditing = False
      .Style = styleTotalHRetro
    End With

    fgDetail.AutoSizeCols()
    Me.fgDetail.Tree.Show(0)

  End Sub

  Public Overloads Sub SetData(ByRef dvLigneBon As C1.Data.C1DataView, ByVal rowsBon As ArrayList, _
                               ByRef dvArtModele As C1.Data.C1DataView, ByVal dvArtModR As C1.Data.C1DataView)
    MyBase.CanUseLigneType = True
    MyBase.SetData()

    dvLigne = dvLigneBon
    dvArtMod = dvArtModele
    dvArtModRetro = dvArtModR

    ' The views have changed, so any previously shown info rows no longer apply.
    rootRow = 0: curRow = 0

    ' Clears elements 1 to 5 and leaves element 0 as it was.
    Array.Clear(prList, 1, 5)
  End Sub

  Public Sub SetRetroOptions(ByVal retroInfoList As Dictionary(Of Integer, cRetroInfo), _
                             ByVal marge As Double)
    margeRetro = marge
    Me.retroInfoList = retroInfoList
  End Sub

  ''' <summary>
  ''' Order matters: load the model's colours and sizes, build the colour list, filter the article
  ''' views to those colours, fill the size and length lists, pick the layout, and only then size
  ''' and fill the data arrays. The function always returns True.
  ''' </summary>
  Public Overloads Function RefreshControl(ByVal idMod As Integer, ByVal existingCoulList As ArrayList) As Boolean
    Dim filter As C1.Data.FilterConditions = New C1.Data.FilterConditions

    Me.idMod = idMod

    DSModCTL.Clear()
    filter.Clear()
    filter.Add(New C1.Data.FilterCondition(Me.dvCoul.TableView, "[idMod]=" & idMod))
    filter.Add(New C1.Data.FilterCondition(Me.dvTail.TableView, "[idMod]=" & idMod))

    ' Lengths are loaded only when the option is on; otherwise only the size and colour tables are
    ' filled.
    If gGlobalOptions.UseLongueur Then
      filter.Add(New C1.Data.FilterCondition(Me.dvLong.TableView, "[idMod]=" & idMod))
      DSModCTL.Fill(filter, False)
    Else
      DSModCTL.Fill(filter, New String() {Me.dvTail.TableViewName, Me.dvCoul.TableViewName})
    End If
    CheckGridChange()

    Dim coulHash As New Hashtable
    Dim idCoul As Integer
    Dim coulIndex As Integer

    ' Correction ici de la gestion des coleurs en édition
    ' En effet avant toutes les collueurs étaient prisesen compte dans les sous-totaux
    ' même si elles n'étaient plus affecter au modèle
    dvCoul.Sort = "idCoul"
    For Each idCoul In existingCoulList
      coulIndex = dvCoul.Find(idCoul)
      coulHash.Add(idCoul, CStr(dvCoul.Item(coulIndex)("nomCoul")))
    Next
    dvCoul.Sort = "nomCoul"

    ' The overload below orders the colours by name.
    nbElemCTL(CTLDataType.Couleurs) = FillCTLList(coulHash, slCoul)

    Dim deleteColor As Boolean = False
    Dim filterColor As New Text.StringBuilder
    filterColor.Append("(")

    ' Builds a filter such as "(idCoul=3 or idCoul=7 or ". Removing the last three characters ("or
    ' ") then leaves "(idCoul=3 or idCoul=7 )", so at least one colour is needed.
    For Each idCoul In coulHash.Keys
      filterColor.AppendFormat("idCoul={0} or ", idCoul)
      If Not deleteColor AndAlso dvArtMod.Find(idCoul) < 0 Then
        deleteColor = True
      End If
    Next

    filterColor.Length -= 3
    filterColor.Append(")")

    If dvArtMod.Count <> 0 Then
      Dim pa As Double = dvArtMod.Item(0).Item("PrixAchatMoy")
      Dim pv As Double = dvArtMod.Item(0).Item("prixVente")
    End If

    dvArtMod.RowFilter = filterColor.ToString()
    ' Ordered by article, then shop.
    dvArtMod.Sort = "idArt, idMag"

    ' The sender view is optional here and gets the same colour filter.
    If Not dvArtModRetro Is Nothing Then dvArtModRetro.RowFilter = filterColor.ToString()

    nbElemCTL(CTLDataType.Longueurs) = FillCTLList(dvLong, slLong, "idLong", "nomLong")

    nbElemCTL(CTLDataType.Tailles) = FillCTLList(dvTail, slTail, "idTail", "nomTail")

    ' Shops become a level only when there are several. Example: one length and three shops give
    ' (0, Couleurs, Tailles, Magasins). Several lengths move colours up to the list level.
    If nbElemCTL(CTLDataType.Longueurs) <= 1 Then
      If nbElemCTL(CTLDataType.Magasins) <= 1 Then
        RefreshControlLayout(0, CTLDataType.Couleurs, CTLDataType.Tailles, 0)
      Else
        RefreshControlLayout(0, CTLDataType.Couleurs, CTLDataType.Tailles, CTLDataType.Magasins)
      End If
    Else
      If nbElemCTL(CTLDataType.Magasins) <= 1 Then
        RefreshControlLayout(CTLDataType.Couleurs, CTLDataType.Longueurs, CTLDataType.Tailles, 0)
      Else
        RefreshControlLayout(CTLDataType.Couleurs, CTLDataType.Longueurs, CTLDataType.Tailles, CTLDataType.Magasins)
      End If
    End If

    FillGridDataMag()

    RefreshGrid()

    Return True
  End Function

  ''' <summary>
  ''' Goes through a SortedList keyed on the colour name, so the list is alphabetical; two colours
  ''' with the same name make Add throw. Returns the number of colours.
  ''' </summary>
  Protected Overloads Shared Function FillCTLList(ByVal coulSel As Hashtable, _
                                                  ByVal sl As cInfoList) As Integer
    Dim coulIndex As Integer = 0
    Dim idCoul As Integer
    Dim coulName As String

    Dim toto As SortedList = New SortedList

    sl.Clear()
    For Each idCoul In coulSel.Keys
      toto.Add(CStr(coulSel.Item(idCoul)), idCoul)
    Next

    For Each coulName In toto.Keys
      sl.Add(CInt(toto(coulName)), coulName)
      coulIndex = CInt(coulIndex) + 1
    Next

    Return sl.Count
  End Function

  ''' <summary>
  ''' For each article and shop row that maps to a grid cell, takes the quantity and prices from the
  ''' matching bon line. When there is no quantity it derives the prices, then stores one element in
  ''' gridData. FillRetroData runs first because the derived prices read the sender stock.
  ''' </summary>
  Private Sub FillGridDataMag()
    Dim j As Integer, list As Integer, line As Integer, col As Integer
    Dim dvRow As C1.Data.C1DataRow
    Dim articleID As Long, idMag, destID As Integer, paExp As Double
    Dim qtt As Decimal
    Dim prixAchatBon, prixVenteBon, PvSolde As Double, qttDest As Decimal
    Dim prixVenteArt, dernierPA, PrixAchatMoy As Double

    FillRetroData()

    For i As Integer = 0 To dvArtMod.Count - 1
      dvRow = dvArtMod.Item(i)
      qtt = 0
      paExp = 0

      If GetTableIndexesFromId(dvRow, list, line, col) Then
        prixVenteArt = dvRow.Item("prixVente")
        dernierPA = dvRow.Item("dernierPA")
        PrixAchatMoy = dvRow.Item("prixAchatMoy")
        qttDest = dvRow.Item("quantite")
        PvSolde = dvRow.Item("PVSolde")
        articleID = dvRow.Item("idArt")
        idMag = dvRow.Item("idMag")
        destID = slMag.GetIdBonFromIdDest(idMag)

        ' Line of this article in this shop's bon, looked up by the (idArt, bon id) key of
        ' dvLigne.
        j = dvLigne.Find(New Object() {articleID, destID})

        If j >= 0 Then
          prixAchatBon = dvLigne(j)("prixAchat")
          prixVenteBon = dvLigne(j)("prixVente")
          paExp = dvLigne(j)("prixAchatExpediteur")
          qtt = dvLigne(j)("quantite")
        End If

        ' Covers both a missing line and a line with zero quantity; in both cases the prices are
        ' recomputed, and paExp keeps the line's value or 0.
        If qtt = 0 Then
          ' Pas de ligne de bon pour cet article, on détermine des prix
          If dernierPA = 0 Then
            ' Cet article n'a jamais été en rétorcession
            prixAchatBon = Me.PrixAchat
            prixVenteBon = Me.PrixVente
          Else
            ' The shop's mode picks the sender price. PrixIdentique takes the sender average
            ' price, PrixMarge adds margeRetro to it, and DernierPA takes the last purchase price.
            ' The Agreg modes pass the last price and the sender sale price to ComputePR with a
            ' mode number from 1 to 5. The sender array is indexed by the plain line from GetIndex
            ' and needs an element at that position.
            Select Case retroInfoList(idMag).ModeRetro
              Case TypeRetro.PrixIdentique
                paExp = Me.gridDataRetro(list, GetIndex(dvRow, dataLigne), col).pamStock
                prixAchatBon = paExp
              Case TypeRetro.PrixMarge
                paExp = Me.gridDataRetro(list, GetIndex(dvRow, dataLigne), col).pamStock
                prixAchatBon = paExp * (1 + Me.margeRetro)
              Case TypeRetro.DernierPA
                paExp = Me.gridDataRetro(list, GetIndex(dvRow, dataLigne), col).dernierPA
                prixAchatBon = paExp
              Case TypeRetro.AgregPAMPA
                paExp = Me.gridDataRetro(list, GetIndex(dvRow, dataLigne), col).dernierPA
                prixAchatBon = gPrixReventeMgr.ComputePR(articleID, paExp, Me.gridDataRetro(list, GetIndex(dvRow, dataLigne), col).pvStock, 1)
              Case TypeRetro.AgregPAMDPA
                paExp = Me.gridDataRetro(list, GetIndex(dvRow, dataLigne), col).dernierPA
                prixAchatBon = gPrixReventeMgr.ComputePR(articleID, paExp, Me.gridDataRetro(list, GetIndex(dvRow, dataLigne), col).pvStock, 2)
              Case TypeRetro.AgregPAMPAMPA
                paExp = Me.gridDataRetro(list, GetIndex(dvRow, dataLigne), col).dernierPA
                prixAchatBon = gPrixReventeMgr.ComputePR(articleID, paExp, Me.gridDataRetro(list, GetIndex(dvRow, dataLigne), col).pvStock, 3)
              Case TypeRetro.AgregPAMpvPAM
                paExp = Me.gridDataRetro(list, GetIndex(dvRow, dataLigne), col).dernierPA
                prixAchatBon = gPrixReventeMgr.ComputePR(articleID, paExp, Me.gridDataRetro(list, GetIndex(dvRow, dataLigne), col).pvStock, 4)
              Case TypeRetro.AgregPAMPVPAMPAM
                paExp = Me.gridDataRetro(list, GetIndex(dvRow, dataLigne), col).dernierPA
                prixAchatBon = gPrixReventeMgr.ComputePR(articleID, paExp, Me.gridDataRetro(list, GetIndex(dvRow, dataLigne), col).pvStock, 5)
              Case Else
                Throw New slTools.cTools.SyvozaException("Type de rétrocession inconnu: " & CInt(retroInfoList(idMag).ModeRetro))
            End Select

            ' With derived prices, the sale price is the article's own prixVente.
            prixVenteBon = prixVenteArt
          End If
        End If

        ' Only the purchase price goes through CMoney.
        gridData(list, line, col) = New gridElemBonSaisie(articleID, idMag, qtt, paExp, CMoney(prixAchatBon), _
                                                          prixVenteBon, PvSolde, qttDest, dernierPA, _
                                                          prixVenteArt, PrixAchatMoy)
      End If
    Next
  End Sub

  Private Function GetClientTableIndexesFromId(ByVal r As C1.Data.C1DataRow, _
                                               ByVal idDest As Integer, _
                                               ByRef list As Integer, ByRef line As Integer, ByRef col As Integer) As Boolean
    If Me.isCTL Then
      list = GetIndex(r, dataList)
    Else
      list = 0
    End If

    line = GetIndex(r, dataLigne)
    col = GetIndex(r, dataCol)

    If Me.isTree Then
      line = line * (Me.nbElemCTL(dataDet) + 1) + 1 + Me.slMag.GetPosFromId(idDest)
    End If

    If line < 0 OrElse list < 0 OrElse col < 0 Then
      Return False
    End If

    Return True
  End Function
#End Region

  Private Sub DisplayNoArticleInModelErrorMessage()
    slTools.SyvozaMessage.Show(My.Resources.ErrorCeModeleNeContientAucunArticle, _
                               My.Resources.TitleSelectionDeModele, _
                               slTools.SyvozaMessageBoxButtons.OK, _
                               MessageBoxIcon.Error)
  End Sub

#Region "Interface graphique"
  Public Overrides Sub ChangeDisplayMode(ByVal mode As CTLDisplayMode, ByVal refresh As Boolean)
    Dim i As Integer

    ' Sets the group box caption to the label of the matching mode before the base class switches
    ' the display.
    For i = 0 To displayModes.Length - 1
      If displayModes(i).ID = mode Then
        Me.gbGros.Text = My.Resources.LblAffichage & displayModes(i).Value
        Exit For
      End If
    Next i

    MyBase.ChangeDisplayMode(mode, refresh)
  End Sub

  Protected Overrides Sub CheckNewLigneTypeAvailability(ByVal row As Integer)
    ' The new-line-type menu is enabled only for one selected, non-subtotal cell in Tree mode.
    Me.NouvelleToolStripMenuItem.Enabled = Me.fgDetail.Selection.IsSingleCell AndAlso Not isSubTotal(row) AndAlso currentDisplayMode = CTLDisplayMode.Tree
  End Sub

  Public Sub FillRetroData()
    Dim list As Integer, line As Integer, col As Integer
    Dim dvRow As C1.Data.C1DataRow

    ' ReDim discards the previous sender data and takes its size from the current layout, so it
    ' must run after RefreshControlLayout.
    ReDim gridDataRetro(ListSize - 1, nbElemCTL(dataLigne) - 1, nbElemCTL(dataCol) - 1)

    For i As Integer = 0 To dvArtModRetro.Count - 1
      dvRow = dvArtModRetro.Item(i)

      If Me.isCTL Then
        list = GetIndex(dvRow, dataList)
      Else
        list = 0
      End If

      line = GetIndex(dvRow, dataLigne)
      col = GetIndex(dvRow, dataCol)

      ' Rows that map to no list, line or column position are skipped and leave Nothing, which
      ' later reads treat as no stock.
      If list >= 0 AndAlso line >= 0 AndAlso col >= 0 Then
        gridDataRetro(list, line, col) = New gridElemRetro(CInt(dvRow.Item("quantite")), dvRow.Item("dernierPA"), dvRow.Item("prixAchatMoy"), dvRow.Item("prixVente"))
      End If

    Next i
  End Sub

  Protected Overloads Overrides Sub RefreshInfoPanel(ByVal row As Integer, ByVal col As Integer)
    MyBase.RefreshInfoPanel(row, col)

    ' Row 0 (the header) clears both info rows and forgets the selection.
    If row = 0 Then
      fgDetail.GetCellRange(1, fixedCols - 1, 1, fgDetail.Cols.Count - 1).Clear(C1.Win.C1FlexGrid.ClearFlags.Content)
      fgDetail.GetCellRange(2, fixedCols - 1, 2, fgDetail.Cols.Count - 1).Clear(C1.Win.C1FlexGrid.ClearFlags.Content)

      rootRow = 0
      curRow = 0

      Return
    End If

    ' Moving to another row blanks the destination row first, so a subtotal row leaves it empty.
    If row <> curRow Then
      fgDetail.GetCellRange(2, fixedCols - 1, 2, fgDetail.Cols.Count - 1).Clear(C1.Win.C1FlexGrid.ClearFlags.Content)
    End If

    ' In tree mode the sender row is refreshed only when the selection enters another subtotal
    ' group. The destination row is shown only for a detail row, and selecting the subtotal itself
    ' sets curRow to 0.
    If Me.isTree Then
      Dim stotRow As Integer = GetSTotRow(row)

      If stotRow <> rootRow Then
        rootRow = stotRow
        ChangeExpRow(rootRow)
      End If

      If stotRow <> row Then
        If row <> curRow Then
          curRow = row
          ChangeDestRow(curRow)
        End If
      Else
        curRow = 0
      End If
    Else
      If row <> rootRow Then
        rootRow = row
        curRow = row
        ChangeExpRow(rootRow)
        ChangeDestRow(curRow)
      End If
    End If
  End Sub

  Private Sub ChangeExpRow(ByVal rootRow As Integer)
    ' The line index is found again from the label text in column 0. Empty sender cells show blank
    ' and count as 0 in the total written to column fixedCols-1.
    Dim line As Integer = GetIndex(CStr(fgDetail(rootRow, 0)), dataLigne)
    Dim totQtt As Decimal = 0
    For j As Integer = fixedCols To fgDetail.Cols.Count - 1
      Dim g As gridElemRetro = gridDataRetro(ListIndex, line, j - fixedCols)
      If g Is Nothing Then
        fgDetail.Item(1, j) = Nothing
      Else
        fgDetail.Item(1, j) = g.qttStock
        totQtt += g.qttStock
      End If
    Next
    fgDetail.Item(1, fixedCols - 1) = totQtt
  End Sub

  Private Sub ChangeDestRow(ByVal row As Integer)
    Dim g As gridElemBonSaisie
    Dim totQtt As Decimal = 0
    For j As Integer = fixedCols To fgDetail.Cols.Count - 1
      ' Sums this row's element quantities into the total column, the same way ChangeExpRow does
      ' for the sender.
      g = CType(gridData(ListIndex, row - fixedRows, j - fixedCols), gridElemBonSaisie)
      If g Is Nothing Then
        fgDetail.Item(2, j) = Nothing
      Else
        fgDetail.Item(2, j) = g.qttStock
        totQtt += g.qttStock
      End If
    Next
    fgDetail.Item(2, fixedCols - 1) = totQtt
  End Sub

  ''' <summary>
  ''' In tree mode the typed quantity may not exceed the sender stock minus what ComputeSTotRow
  ''' returns for the other rows of the group. Stock 10, 4 already given and 8 typed give diff -2:
  ''' missingStock grows by 2, the cell becomes 6 and g.qtt is 6. Outside tree mode totD stays 0.
  ''' Other display modes are left to the base class.
  ''' </summary>
  Protected Overrides Sub ProcessCellChange(ByVal row As Integer, ByVal col As Integer)
    If currentDisplayMode = CTLDisplayMode.Tree Then
      Dim g As gridElemBonSaisie
      Dim diff As Decimal
      Dim totD As Decimal
      Dim line As Integer
      g = CType(gridData(ListIndex, row - fixedRows, col - fixedCols), gridElemBonSaisie)

      totD = 0
      If Me.isTree Then
        line = GetIndex(CStr(fgDetail(GetSTotRow(row), 0)), dataLigne)
        totD = ComputeSTotRow(GetSTotRow(row), col, row)
      Else
        line = GetIndex(CStr(fgDetail(row, 0)), dataLigne)
      End If

      ' When the sender has no stock for this cell, the typed quantity counts as missing and the
      ' cell and g.qtt are reset to 0.
      If Me.gridDataRetro(ListIndex, line, col - fixedCols) Is Nothing OrElse Me.gridDataRetro(ListIndex, line, col - fixedCols).qttStock <= 0 Then
        missingStock += CInt(fgDetail.Item(row, col))
        fgDetail.Item(row, col) = 0
        g.qtt = 0
        Return
      Else
        diff = Me.gridDataRetro(ListIndex, line, col - fixedCols).qttStock - CDec(fgDetail.Item(row, col)) - totD

        If diff < 0 Then
          missingStock += (-diff)
          fgDetail.Item(row, col) = Me.gridDataRetro(ListIndex, line, col - fixedCols).qttStock - totD
        End If
      End If

      g.qtt = CDec(fgDetail.Item(row, col))
    Else
      MyBase.ProcessCellChange(row, col)
    End If
  End Sub

  ''' <summary>
  ''' Hidden values are passed to the element, with what cast to the element's enum.
  ''' </summary>
  Protected Overloads Overrides Sub ProcessCellHiddenChange(ByVal row As Integer, ByVal col As Integer, ByVal what As Integer, ByVal newval As Double)
    Dim g As gridElemBonSaisie
    g = CType(gridData(ListIndex, row - fixedRows, col - fixedCols), gridElemBonSaisie)
    g.ChangeValue(CType(what, gridElemBonSaisieEnum), CDbl(newval))
  End Sub
#End Region

#Region "Enregistrement et annulation"
  ''' <summary>
  ''' Returns False at the first element with a nonzero quantity and a zero purchase price, and True
  ''' otherwise, including when every element is Nothing.
  ''' </summary>
  Public Function CheckPARetro() As Boolean
    Dim untreatedGrid As gridElemBonSaisie

    For i As Integer = 0 To Me.ListSize - 1
      For j As Integer = 0 To gridData.GetUpperBound(1)
        For k As Integer = 0 To gridData.GetUpperBound(2)
          If Not gridData(i, j, k) Is Nothing Then
            untreatedGrid = gridData(i, j, k)
            If untreatedGrid.qtt <> 0D AndAlso untreatedGrid.pa = 0D Then
              Return False
            End If
          End If
        Next k
      Next j
    Next i

    Return True
  End Function

  ''' <summary>
  ''' For every element it looks up its bon line. An existing line with zero quantity is deleted. A
  ''' missing line with nonzero quantity is added with its article, bon and model ids. Any nonzero
  ''' quantity then writes the quantity and the three prices and ends the edit. Zero quantities with
  ''' no line leave the view unchanged.
  ''' </summary>
  Public Overrides Sub UpdateDataView()
    Dim j As Integer, k As Integer, l As Integer
    Dim untreatedGrid As gridElemBonSaisie
    Dim destID As Integer
    Dim linePos As Integer
    Dim lineData As C1.Data.C1DataRow = Nothing
    Dim filter(1) As Object

    tr.TraceFunctionEntry(False)

    For j = 0 To Me.ListSize - 1
      For k = 0 To gridData.GetUpperBound(1)
        For l = 0 To gridData.GetUpperBound(2)
          If Not gridData(j, k, l) Is Nothing Then
            untreatedGrid = gridData(j, k, l)
            tr.TraceMsg("récupération du numéro de bon pour le magasin: " & untreatedGrid.idMag, System.Diagnostics.TraceLevel.Verbose)
            destID = slMag.GetIdBonFromIdDest(untreatedGrid.idMag)
            filter(0) = untreatedGrid.idArt
            filter(1) = destID
            linePos = dvLigne.Find(filter)

            If linePos >= 0 Then
              lineData = dvLigne.Item(linePos)

              If untreatedGrid.qtt = 0 Then
                lineData.Delete()
              End If
            Else
              If untreatedGrid.qtt <> 0 Then
                lineData = dvLigne.AddNew
                lineData.Item("idArt") = untreatedGrid.idArt
                lineData.Item("idLivr") = destID
                lineData.Item("_idMod") = idMod
              End If
            End If

            If untreatedGrid.qtt <> 0 Then
              lineData.Item("quantite") = untreatedGrid.qtt
              lineData.Item("prixAchatExpediteur") = untreatedGrid.paExp
              lineData.Item("prixAchat") = untreatedGrid.pa
              lineData.Item("prixVente") = untreatedGrid.pv
              lineData.EndEdit()
            End If
          End If
        Next l
      Next k
    Next j

    tr.TraceFunctionExit()
  End Sub

  ''' <summary>
  ''' Stores one "dernierPA_prixVente" string under modHash[idMod][idCoul][idMag], creating the
  ''' nested tables as needed. For example, dernierPA 12 and prixVente 30 give "12_30".
  ''' </summary>
  Public Sub UpdateNewPAPVList(ByVal modHash As Hashtable)
    Dim coulID, idMag As Integer
    Dim dernierPA As Double
    Dim pvArt As Double
    Dim artID As Long
    Dim artIndex As Integer

    Dim prList As Hashtable

    If modHash.Contains(Me.idMod) Then
      prList = CType(modHash.Item(Me.idMod), Hashtable)
    Else
      prList = New Hashtable()
      modHash.Item(Me.idMod) = prList
    End If

    For i As Integer = 0 To slCoul.Count - 1
      coulID = slCoul.GetIdFromPos(i)
      dvArtMod.RowFilter = "idArt > 0 AND idCoul=" & coulID
      ' Normalement une et une seul ligen doit être trouvée
      If dvArtMod.Count <> 0 AndAlso dvArtMod.Item(0).RowState <> C1.Data.DataRowStateEnum.DataRowDeleted Then
        dernierPA = dvArtMod.Item(0).Item("dernierPA")
        artID = dvArtMod.Item(0).Item("idArt")

        ' Refilters on that article to visit it in each shop; dvArtMod stays filtered on the last
        ' article processed.
        dvArtMod.RowFilter = "idArt = " & artID
        For artIndex = 0 To dvArtMod.Count - 1
          pvArt = CDbl(dvArtMod(artIndex)("prixVente"))
          idMag = dvArtMod(artIndex)("idMag")
          Dim htCoul As Hashtable

          If prList.Contains(coulID) Then
            htCoul = CType(prList.Item(coulID), Hashtable)
          Else
            htCoul = New Hashtable()
            prList.Item(coulID) = htCoul
          End If

          htCoul.Item(idMag) = dernierPA & "_" & pvArt
        Next
      End If
    Next
  End Sub

#End Region
End Class
