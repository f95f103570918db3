Imports System.Windows.Forms
Imports Syvoza.slBase
Imports Syvoza.slStVt
Imports Syvoza.slTools

' The product filters, the criteria picker and the quantity grid of slStVt.
<Collection("slBase globals")>
Public Class SlStVtTests

    ''' <summary>
    ''' Concrete subclass with nothing added, so the test can create a station, set its
    ''' posteInfo.m_distant flag and install it as slBase.defs.MyPoste.
    ''' </summary>
    Private Class Poste
        Inherits cBasePoste
    End Class

    ''' <summary>
    ''' Subclass that lets the tests set the chosen ids, the typed model text and the criteria list
    ''' directly, without going through the filter's combos and dialogs.
    ''' </summary>
    Private Class QuickFilter
        Inherits ucProdFilterQuick
        ''' <summary>
        ''' An id of 0 counts as no choice in the expectations below: Choose(0, 0, 0, 0, "O'Neil")
        ''' leaves only the typed-name clause, while a nonzero model id makes Filter the model
        ''' clause alone.
        ''' </summary>
        Public Sub Choose(ByVal fourn As Integer, ByVal cat As Integer, ByVal sCat As Integer, ByVal model As Integer, ByVal typed As String)
            idFourn = fourn
            idCat = cat
            idSCat = sCat
            idMod = model
            tbMod.Text = typed
        End Sub
        ''' <summary>
        ''' critArray is cleared before the ids are added, so each call replaces the earlier
        ''' criteria; a call with no ids leaves the list empty. isOr decides how several criteria
        ''' are joined in Filter.
        ''' </summary>
        Public Sub Criteria(ByVal isOr As Boolean, ByVal ParamArray ids As Integer())
            critOr = isOr
            critArray.Clear()
            critArray.AddRange(ids)
        End Sub
    End Class

    ''' <summary>
    ''' Subclass of ucCTLBon that loads fixed colours, sizes and shops into the grid's lists and
    ''' cell data, and exposes the detail grid's cells to the assertions.
    ''' </summary>
    Private Class Grille
        Inherits ucCTLBon
        ' Two colours in rows, three sizes in columns; Bleu has 2 S and 3 L, Rouge 5 M.
        Public Sub Charger()
            ' Every loader calls SetData before filling slCoul and slTail. Colours are keyed 1 and
            ' 2, sizes 10 to 12; these keys are the idCoul and idTail values that Placer uses
            ' later.
            SetData()
            slCoul.Add(1, "Bleu")
            slCoul.Add(2, "Rouge")
            slTail.Add(10, "S")
            slTail.Add(11, "M")
            slTail.Add(12, "L")
            ' The counts must match the entries just added: 2 colours and 3 sizes. They are set
            ' before DefineStyles and RefreshControlLayout, which lay out the grid.
            nbElemCTL(CTLDataType.Couleur) = 2
            nbElemCTL(CTLDataType.Taille) = 3
            DefineStyles()
            ' Colour is passed as the row dimension, size as the column dimension and None as the
            ' detail dimension. The test expects row 1 and column 1 to hold totals, rows 2 and 3
            ' to be Bleu and Rouge, and columns 2 to 4 to be S, M and L.
            RefreshControlLayout(CTLDataType.None, CTLDataType.Couleur, CTLDataType.Taille, CTLDataType.None)
            ' The index order is (list, colour line, size column), so this cell is Bleu/S. Its
            ' arguments are the article id, the shop id (1), the quantity (2) and the value the
            ' second display mode shows (10.5).
            gridData(0, 0, 0) = New gridElemBonSaisie(101, 1, 2, 10.5, 20, 0)
            ' Bleu/L with quantity 3. Bleu's row total is therefore 2 + 3 = 5.
            gridData(0, 0, 2) = New gridElemBonSaisie(103, 1, 3, 10.5, 20, 0)
            ' Rouge/M with quantity 5. The grand total is 2 + 3 + 5 = 10.
            gridData(0, 1, 1) = New gridElemBonSaisie(202, 1, 5, 11, 22, 0)
        End Sub
        ' The same colours with the shops as detail rows under each colour: Bleu 2 S in Paris, 3 S
        ' and 4 M in Lyon; Rouge 5 M in Paris.
        Public Sub ChargerParMagasin()
            ' This has the same colour and size setup as Charger but only two sizes, and it adds a
            ' shop list so each colour gets Paris and Lyon detail lines.
            SetData()
            slCoul.Add(1, "Bleu")
            slCoul.Add(2, "Rouge")
            slTail.Add(10, "S")
            slTail.Add(11, "M")
            ' slMag is replaced with a new list, so each loader starts from only the shops it
            ' adds.
            slMag = New cInfoListDestBon
            slMag.Add(1, "Paris", 0)
            slMag.Add(2, "Lyon", 0)
            nbElemCTL(CTLDataType.Couleur) = 2
            nbElemCTL(CTLDataType.Taille) = 2
            ' Three counts must be set before the layout: 2 colours, 2 sizes and 2 shops.
            nbElemCTL(CTLDataType.Magasin) = 2
            DefineStyles()
            ' Shop is passed as the detail dimension, which gives six lines: 0 Bleu, 1 Bleu/Paris,
            ' 2 Bleu/Lyon, 3 Rouge, 4 Rouge/Paris and 5 Rouge/Lyon. Grid row = line + 2.
            RefreshControlLayout(CTLDataType.None, CTLDataType.Couleur, CTLDataType.Taille, CTLDataType.Magasin)
            gridData(0, 1, 0) = New gridElemBonSaisie(101, 1, 2, 10, 20, 0)
            gridData(0, 2, 0) = New gridElemBonSaisie(101, 2, 3, 10, 20, 0)
            ' Lyon under Bleu, size M, quantity 4. The Lyon row therefore totals 3 + 4 = 7.
            gridData(0, 2, 1) = New gridElemBonSaisie(102, 2, 4, 10, 20, 0)
            gridData(0, 4, 1) = New gridElemBonSaisie(202, 1, 5, 10, 20, 0)
        End Sub
        ' The same colours with a single shop, Paris, as the detail row under each colour.
        Public Sub ChargerUnMagasin()
            ' No cell data is set here. The test places each article afterwards with Placer, which
            ' shows where the grid itself puts a stock row.
            SetData()
            slCoul.Add(1, "Bleu")
            slCoul.Add(2, "Rouge")
            slTail.Add(10, "S")
            slTail.Add(11, "M")
            slMag = New cInfoListDestBon
            slMag.Add(1, "Paris", 0)
            nbElemCTL(CTLDataType.Couleur) = 2
            nbElemCTL(CTLDataType.Taille) = 2
            ' With one shop there are four lines: 0 Bleu, 1 Bleu/Paris, 2 Rouge and 3 Rouge/Paris.
            nbElemCTL(CTLDataType.Magasin) = 1
            DefineStyles()
            RefreshControlLayout(CTLDataType.None, CTLDataType.Couleur, CTLDataType.Taille, CTLDataType.Magasin)
        End Sub
        ' An article's stock row placed where the grid finds it, as the stock and order grids do.
        Public Function Placer(ByVal idMag As Integer, ByVal idCoul As Integer, ByVal idTail As Integer, ByVal qtt As Integer) As Boolean
            ' Builds a one-row ZoomStock view so that GetTableIndexesFromId can work out the row's
            ' list, line and column from its ids, the same way the stock and order grids place
            ' their rows.
            Dim ds As New C1.Data.C1DataSet With {.DataLibrary = "slDataLibrary", .SchemaClassName = "Syvoza.slDataLibrary.DataClass", .DataSetDef = "DSZoomStock"}
            Dim dv As New C1.Data.C1DataView With {.DataSet = ds, .TableViewName = "ZoomStock"}
            Dim r As C1.Data.C1DataRow = dv.AddNew()
            ' This gives a distinct article id for each colour and size pair: colour 1 with size
            ' 10 gives 110, and colour 2 with size 11 gives 211.
            r("idArt") = CLng(idCoul * 100 + idTail)
            r("idMag") = idMag
            r("idCoul") = idCoul
            r("idTail") = idTail
            ' EndEdit commits the new row so its fields can be read back.
            r.EndEdit()
            Dim list, line, col As Integer
            ' A row whose shop, colour or size has no place in the grid is rejected here and
            ' nothing is written. Shop 9 in the test is an example.
            If Not GetTableIndexesFromId(r, list, line, col) Then Return False
            ' The article id is read back from the committed row, and the quantity goes into the
            ' cell the grid chose.
            gridData(list, line, col) = New gridElemBonSaisie(CLng(r("idArt")), idMag, qtt, 10, 20, 0)
            Return True
        End Function
        Public Function Cell(ByVal row As Integer, ByVal col As Integer) As Object
            ' Reads the cell straight from fgDetail. An empty cell gives Nothing, which the tests
            ' check for totals that should not be shown.
            Return fgDetail(row, col)
        End Function
    End Class

    <Fact>
    Public Sub RemoteTill_ProductFilter_ReadsTheSavedFile_AndNarrowsByCategory()
        ' The station global is saved and then restored in Finally, because the other tests in the
        ' "slBase globals" collection read it too.
        Dim saved As cBasePoste = slBase.defs.MyPoste
        Dim dataDir As String = Application.StartupPath & "\Data"
        Try
            Dim p As New Poste
            ' The station is marked as remote. The test then expects the filter to take its lists
            ' from the file written below.
            p.posteInfo.m_distant = True
            slBase.defs.MyPoste = p
            IO.Directory.CreateDirectory(dataDir)
            Using ds As New C1.Data.C1DataSet With {.DataLibrary = "slDataLibrary", .SchemaClassName = "Syvoza.slDataLibrary.DataClass", .DataSetDef = "DSModFilter"}
                AddRow(ds, "Categorie", "id", 3, "nom", "Chemises", "idTva", 1)
                AddRow(ds, "Categorie", "id", 4, "nom", "Pantalons", "idTva", 1)
                AddRow(ds, "SousCategorie", "id", 31, "nom", "Manches longues", "idCat", 3)
                AddRow(ds, "SousCategorie", "id", 41, "nom", "Jeans", "idCat", 4)
                ' The single supplier is id 7, which all three models reference.
                AddRow(ds, "FournMagSimple", "id", 7, "raison_sociale", "Tissages", "type", DestType.Fournisseur)
                ' Crit holds semicolon-delimited criterion ids. visible = 1 keeps the model in the
                ' picker.
                AddRow(ds, "ModelCritSimple", "id", 100, "nom", "Oxford", "idFourn", 7, "idCat", 3, "idSCat", 31, "Crit", ";2;", "visible", 1)
                ' This model has visible = 0, so it must not appear in the model list.
                AddRow(ds, "ModelCritSimple", "id", 101, "nom", "Popeline", "idFourn", 7, "idCat", 3, "idSCat", 31, "Crit", ";5;", "visible", 0)
                AddRow(ds, "ModelCritSimple", "id", 200, "nom", "Slim", "idFourn", 7, "idCat", 4, "idSCat", 41, "Crit", ";2;", "visible", 1)
                ' The dataset is written encrypted to DBProdFilter.xml in the Data folder. The
                ' test expects the remote station's filter to load this file.
                slCommun.Utils.WriteCryptedXML(ds, dataDir & "\DBProdFilter.xml")
            End Using

            ' The filter is placed on a shown form so that its controls and bindings are created
            ' before Init runs.
            Using f As New Form, filter As New ucProdFilter
                f.Controls.Add(filter)
                f.Show()
                filter.Init(True)
                ' Before any category is chosen, there is no filter and the subcategory combo is
                ' disabled.
                Assert.False(filter.HasFilter)
                Assert.False(filter.cbSCat.Enabled)

                ' Choosing category 3 enables the subcategory combo and narrows the subcategory
                ' and model views to that category.
                filter.cbCat.SelectedValue = 3
                Assert.True(filter.cbSCat.Enabled)
                ' The list starts with a blank entry, followed only by the subcategories of
                ' category 3. Jeans belongs to category 4 and is excluded.
                Assert.Equal({" ", "Manches longues"}, Names(filter.dvSCat, "nom"))
                ' The hidden Popeline and the other category's Slim are left out.
                Assert.Equal({" ", "Oxford"}, Names(filter.dvModCrit, "nom"))
                ' With only a category chosen, the filter expression holds just the category
                ' clause.
                Assert.Equal("[idCat] = 3", filter.Filter)
                Assert.Equal("Catégorie Chemises" & vbCrLf, filter.FormatedTextResult.TrimStart())
            End Using
        Finally
            slBase.defs.MyPoste = saved
            ' Only the written file is removed. The Data folder stays.
            IO.File.Delete(dataDir & "\DBProdFilter.xml")
        End Try
    End Sub

    <Fact>
    Public Sub FilterText_ModelWins_SubcategoryReplacesCategory_CriteriaAllOrAny()
        Using filter As New QuickFilter
            ' Supplier 7, category 3 and subcategory 12 are chosen. The expected filter keeps the
            ' supplier and subcategory but drops the category clause.
            filter.Choose(7, 3, 12, 0, "")
            ' With AND, each criterion gets its own subquery and the subqueries are intersected,
            ' so a model must carry both 3 and 8.
            filter.Criteria(False, 3, 8)
            Assert.Equal("[idFourn] = 7 and [idSCat] = 12 and idMod in (select idMod from mod_crit where idCrit = 3 intersect select idMod from mod_crit where idCrit = 8)", filter.Filter)

            filter.Criteria(True, 3, 8)
            ' With OR, one distinct subquery with an in list matches models that carry either
            ' criterion.
            Assert.Equal("[idFourn] = 7 and [idSCat] = 12 and idMod in (select distinct idMod from mod_crit where idCrit in (3, 8))", filter.Filter)

            filter.Choose(0, 0, 0, 0, "O'Neil")
            filter.Criteria(False)
            ' With no ids and no criteria, only the typed name remains. Its apostrophe is doubled
            ' inside the SQL literal, and % matches names that start with the text.
            Assert.Equal("[nommod] like 'O''Neil%'", filter.Filter)

            filter.Choose(7, 3, 12, 55, "Oxford")
            ' A chosen model id of 55 replaces every other clause, including the supplier,
            ' subcategory and typed text.
            Assert.Equal("[idMod] = 55", filter.Filter)
        End Using
    End Sub

    <Fact>
    Public Sub BarCode_AShortCodeIsTheArticleId_NoCodeIsMinusOne()
        Using filter As New QuickFilter
            ' With no bar code entered, IdArt is -1.
            Assert.Equal(-1L, filter.IdArt)
            ' A short code is taken directly as the article id, and it alone is enough for
            ' HasFilter to be true.
            filter.tbCodeBarre.Value = 4512L
            Assert.Equal(4512L, filter.IdArt)
            Assert.True(filter.HasFilter)
        End Using
    End Sub

    <Fact>
    Public Sub MultiCriteria_KeepsTheEarlierChoice_AndReturnsTheCheckedIdsAndText()
        ' Each item pairs a display name with its id: Coton 3, Laine 7, Soie 9.
        Dim crits As New ArrayList From {New cListItem("Coton", 3), New cListItem("Laine", 7), New cListItem("Soie", 9)}
        Using frm As New frmMultiCrit
            ' The Shown handler runs inside ShowDialog's modal loop, so it can check and change
            ' the list before closing the dialog with OK.
            AddHandler frm.Shown, Sub()
                                      ' Id 7 was passed as the earlier choice, so Laine at index 1
                                      ' starts checked.
                                      Assert.True(frm.lstCrit.GetItemChecked(1))
                                      ' The AND/OR choice is disabled while only one item is
                                      ' checked and becomes enabled once a second item is checked.
                                      Assert.False(frm.gbFilterType.Enabled)
                                      frm.lstCrit.SetItemChecked(0, True)
                                      Assert.True(frm.gbFilterType.Enabled)
                                      frm.IsOr = True
                                      frm.btOK.PerformClick()
                                  End Sub
            Assert.Equal(DialogResult.OK, frm.ShowDialog(crits, New ArrayList From {7}))
            Assert.Equal(2, frm.CountChecked)
            ' With OR chosen, the readable text joins the names with "ou", in list order.
            Assert.Equal("Coton ou Laine", frm.ReadableCritList)
            Dim ids As New ArrayList
            frm.FillCritList(ids)
            ' The checked ids are appended in list order: Coton 3, then Laine 7.
            Assert.Equal(New Object() {3, 7}, ids.ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub Grid_TotalsQuantitiesByRowAndColumn_AndDropsThemForPrices()
        Using f As New Form, g As New Grille
            f.Controls.Add(g)
            f.Show()
            g.Charger()
            ' The first display mode shows quantities. Row totals: Bleu 2 + 3 = 5 and Rouge 5.
            ' Column totals: S 2, M 5 and L 3. The grand total at (1, 1) is 10.
            g.ChangeDisplayMode(CType(slStVt.defs.displayModes(0).ID, CTLDisplayMode))
            Assert.Equal(5.0, CDbl(g.Cell(2, 1)))
            Assert.Equal(5.0, CDbl(g.Cell(3, 1)))
            Assert.Equal(2.0, CDbl(g.Cell(1, 2)))
            Assert.Equal(5.0, CDbl(g.Cell(1, 3)))
            Assert.Equal(3.0, CDbl(g.Cell(1, 4)))
            Assert.Equal(10.0, CDbl(g.Cell(1, 1)))
            ' Rouge has no S, so that cell stays empty rather than showing 0.
            Assert.Null(g.Cell(3, 2))

            ' In the second display mode the cells show the per-article value (10.5 for Bleu/S),
            ' and the totals cell is left empty.
            g.ChangeDisplayMode(CType(slStVt.defs.displayModes(1).ID, CTLDisplayMode))
            Assert.Equal(10.5, CDbl(g.Cell(2, 2)))
            Assert.Null(g.Cell(1, 1))
        End Using
    End Sub

    <Fact>
    Public Sub Grid_ByShop_SubtotalsEachColour_AndTotalsOnlyTheSubtotals()
        Using f As New Form, g As New Grille
            f.Controls.Add(g)
            f.Show()
            g.ChargerParMagasin()
            g.ChangeDisplayMode(CTLDisplayMode.Qte)
            ' Rows: 2 Bleu, 3 Paris, 4 Lyon, 5 Rouge, 6 Paris, 7 Lyon.
            Assert.Equal(5.0, CDbl(g.Cell(2, 2)))
            ' The Bleu subtotal for M is Lyon's 4. The Bleu total is 5 + 4 = 9.
            Assert.Equal(4.0, CDbl(g.Cell(2, 3)))
            Assert.Equal(9.0, CDbl(g.Cell(2, 1)))
            ' The Lyon row under Bleu totals 3 + 4 = 7.
            Assert.Equal(7.0, CDbl(g.Cell(4, 1)))
            ' The Rouge subtotal for M is Paris's 5. The M column total is Bleu's 4 + Rouge's 5 =
            ' 9.
            Assert.Equal(5.0, CDbl(g.Cell(5, 3)))
            Assert.Equal(9.0, CDbl(g.Cell(1, 3)))
            ' The grand total is 9 + 5 = 14. It adds only the colour subtotals, so the shop lines
            ' are not counted twice.
            Assert.Equal(14.0, CDbl(g.Cell(1, 1)))
        End Using
    End Sub

    <Fact>
    Public Sub Grid_WithASingleShop_PlacesEachArticleUnderItsColour_AndSkipsAnUnknownShop()
        Using f As New Form, g As New Grille
            f.Controls.Add(g)
            f.Show()
            g.ChargerUnMagasin()
            Assert.True(g.Placer(1, 1, 10, 2))
            Assert.True(g.Placer(1, 2, 11, 5))
            ' Shop 9 is not in the grid: the article has no row there.
            Assert.False(g.Placer(9, 1, 11, 3))
            g.ChangeDisplayMode(CTLDisplayMode.Qte)
            ' Rows: 2 Bleu, 3 Paris, 4 Rouge, 5 Paris.
            Assert.Equal(2.0, CDbl(g.Cell(3, 2)))
            Assert.Equal(5.0, CDbl(g.Cell(5, 3)))
            ' Each colour's subtotal equals its single Paris line: Bleu 2 and Rouge 5.
            Assert.Equal(2.0, CDbl(g.Cell(2, 1)))
            Assert.Equal(5.0, CDbl(g.Cell(4, 1)))
            ' The grand total is 2 + 5 = 7. The rejected row for shop 9 adds nothing.
            Assert.Equal(7.0, CDbl(g.Cell(1, 1)))
        End Using
    End Sub

    ''' <summary>
    ''' values must alternate between column name and value. An odd count fails on the missing last
    ''' value.
    ''' </summary>
    Private Shared Sub AddRow(ByVal ds As C1.Data.C1DataSet, ByVal table As String, ByVal ParamArray values As Object())
        Dim dv As New C1.Data.C1DataView With {.DataSet = ds, .TableViewName = table}
        Dim r As C1.Data.C1DataRow = dv.AddNew()
        For i As Integer = 0 To values.Length - 1 Step 2
            r(CStr(values(i))) = values(i + 1)
        Next
        ' EndEdit commits the row to the table that the view wraps.
        r.EndEdit()
    End Sub

    Private Shared Function Names(ByVal dv As C1.Data.C1DataView, ByVal field As String) As String()
        ' Returns the field of each row in the view's current order, so the filtered view's sort
        ' and blank first entry appear as they are.
        Return Enumerable.Range(0, dv.Count).Select(Function(i) CStr(dv(i)(field))).ToArray()
    End Function

End Class
