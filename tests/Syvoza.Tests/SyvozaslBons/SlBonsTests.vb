Imports System.Reflection
Imports System.Windows.Forms
Imports Syvoza.slBase
Imports Syvoza.slBons

Namespace SyvozaslBons

    ''' <summary>
    ''' slBons' screens read the station (slBase.defs.MyPoste) and its rights
    ''' (slCommun.defs.gAdminOptMgr); the searches read the database "Detail", set here to a closed
    ''' local port so that each Fill fails at once, after its filter is built.
    ''' </summary>
    <Collection("slBase globals")>
    Public Class SlBonsTests

        ''' <summary>
        ''' An empty subclass; the constructor stores an instance of it as the global station, so
        ''' the screens see the base station's defaults.
        ''' </summary>
        Private Class Poste
            Inherits cBasePoste
        End Class

        ''' <summary>
        ''' A rights manager that ignores every option and refuses every right, so no screen under
        ''' test takes a branch that needs a right.
        ''' </summary>
        Private Class AdminOpt
            Inherits Syvoza.slCommun.cBaseAdminOptMgr
            Public Overrides Sub SetOptions(opt As Integer)
            End Sub
            Public Overrides Function HasRight(right As PosteAccess) As Boolean
                Return False
            End Function
        End Class

        ''' <summary>
        ''' Covers public and non-public instance members; the lookup helpers add DeclaredOnly so
        ''' that they search one class at a time.
        ''' </summary>
        Private Const Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance

        ''' <summary>
        ''' xUnit builds a new instance of this class for each test, so these globals are set again
        ''' before every test. Tests in the same collection never run in parallel, which keeps one
        ''' test from changing another's globals.
        ''' </summary>
        Public Sub New()
            Syvoza.slBase.defs.MyPoste = New Poste
            Syvoza.slCommun.defs.gAdminOptMgr = New AdminOpt
            ' Any connection attempt fails within its one-second timeout instead of reaching a
            ' database.
            Syvoza.slConnect.defs.gDBConfigMgr.server = "127.0.0.1,1;Connect Timeout=1"
        End Sub

        ''' <summary>
        ''' Walks from the runtime type up through its base types, trying a property and then a
        ''' field declared on each class. The walk is needed because reflection does not return
        ''' private members declared on a base class. Throws MissingMemberException once the chain
        ''' is exhausted.
        ''' </summary>
        Private Shared Function Member(Of T)(o As Object, name As String) As T
            Dim ty As Type = o.GetType()
            While ty IsNot Nothing
                Dim p = ty.GetProperty(name, Flags Or BindingFlags.DeclaredOnly)
                If p IsNot Nothing Then Return CType(p.GetValue(o), T)
                Dim f = ty.GetField(name, Flags Or BindingFlags.DeclaredOnly)
                If f IsNot Nothing Then Return CType(f.GetValue(o), T)
                ty = ty.BaseType
            End While
            Throw New MissingMemberException(name)
        End Function

        Private Shared Sub SetField(o As Object, name As String, value As Object)
            Dim ty As Type = o.GetType()
            ' Fields only: climbs the base types until one of them declares the name.
            While ty.GetField(name, Flags Or BindingFlags.DeclaredOnly) Is Nothing
                ty = ty.BaseType
            End While
            ty.GetField(name, Flags Or BindingFlags.DeclaredOnly).SetValue(o, value)
        End Sub

        Private Shared Function Invoke(o As Object, name As String, ParamArray args As Object()) As Object
            ' Looks the method up by name alone on the runtime type, so the name must match
            ' exactly one method. Any exception raised inside the method arrives wrapped in a
            ' TargetInvocationException, which the search tests expect.
            Return o.GetType().GetMethod(name, Flags).Invoke(o, args)
        End Function

        ''' <summary>The lines typed into the code entry grid: row 0 is the header, the last row the empty entry row.</summary>
        Private Shared Function SaisieWithLines(ParamArray lines As Object()()) As frmSaisieCB
            Dim f As New frmSaisieCB
            Dim fg = Member(Of C1.Win.C1FlexGrid.C1FlexGrid)(f, "fgSaisie")
            ' The grid has two rows beyond the lines, the header and the trailing entry row. For
            ' example, two lines give 4 rows: lines in rows 1 and 2, the entry row in row 3.
            fg.Rows.Count = lines.Length + 2
            For i As Integer = 0 To lines.Length - 1
                ' columns: 2 quantity, 3 purchase price, 5 article id
                fg(i + 1, 2) = lines(i)(0)
                fg(i + 1, 3) = lines(i)(1)
                fg(i + 1, 5) = lines(i)(2)
            Next
            ' The entry row holds quantity 0 and article 0, so it adds nothing to the totals.
            fg(lines.Length + 1, 2) = 0D
            fg(lines.Length + 1, 5) = 0L
            Return f
        End Function

        ' ---- Jobs ----

        <Fact>
        Public Sub CodeEntry_TotalsTheLinesLessTheDiscount()
            ' Worked example: 10 × 2.5 + 5 × 3.0 = 40, and a discount of 0.1 leaves 36. The
            ' quantity is 10 + 5 = 15.
            Using f = SaisieWithLines({10D, 2.5, 101L}, {5D, 3.0, 102L})
                Member(Of C1.Win.C1Input.C1TextBox)(f, "tbRemise").Value = 0.1
                Invoke(f, "ComputeTotaux")
                Assert.Equal(15D, f.QteBon)
                ' Compared to 6 decimal places because the total is a Double.
                Assert.Equal(36.0, f.TotalBon, 6)
            End Using
        End Sub

        <Fact>
        Public Sub CodeEntry_StockExitRefusesMoreThanTheStoreHolds()
            ' 4 of article 101 are already in the note; 3 more need 7 in stock.
            Using f = SaisieWithLines({4D, 2.5, 101L}, {3D, 2.5, 101L})
                ' typeDeBon is set directly, as the screen's initialisation would set it.
                SetField(f, "typeDeBon", TypeBon.SortieStock)
                ' A stock of 6 is refused and a stock of 7 is accepted, matching the 4 + 3 = 7
                ' needed.
                Assert.False(CBool(Invoke(f, "CheckQuantity", 2, 101L, 3D, 6D)))
                Assert.True(CBool(Invoke(f, "CheckQuantity", 2, 101L, 3D, 7D)))
                ' a plain delivery note takes no stock out and is not checked
                SetField(f, "typeDeBon", TypeBon.BL)
                Assert.True(CBool(Invoke(f, "CheckQuantity", 2, 101L, 3D, 0D)))
            End Using
        End Sub

        <Fact>
        Public Sub InternalDeliverySearch_ListsRetrocessionsNotInvoiced()
            Using f As New frmRechBLInterne
                Dim ds = Member(Of C1.Data.C1DataSet)(f, "DSRechBL")
                Dim conditions As New List(Of String)
                ' BeforeFill receives the built filter before the query runs. The private
                ' Condition text of each FilterCondition is read through reflection.
                AddHandler ds.BeforeFill, Sub(s, e)
                                              For Each c In e.Filter
                                                  conditions.Add(CStr(GetType(C1.Data.FilterCondition).GetField("Condition", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(c)))
                                              Next
                                          End Sub
                ' The fill fails at the unreachable server after BeforeFill has recorded the
                ' filter. The SqlException arrives wrapped by the reflective call.
                Dim ex = Assert.Throws(Of TargetInvocationException)(Sub() Invoke(f, "FillGrid"))
                Assert.IsAssignableFrom(Of System.Data.SqlClient.SqlException)(ex.InnerException)
                Assert.Contains("type=" & CInt(TypeBonLivraison.Retrocession), conditions)
                Assert.Contains("idFact IS NULL", conditions)
                ' received notes: the entry mode keeps the type it is given
                f.SetModeSaisie(TypeBonLivraison.Retour)
                ' Cleared so that the second fill's conditions are checked on their own.
                conditions.Clear()
                Assert.Throws(Of TargetInvocationException)(Sub() Invoke(f, "FillGrid"))
                Assert.Contains("type=" & CInt(TypeBonLivraison.Retour), conditions)
            End Using
        End Sub

        <Fact>
        Public Sub DeliverySearch_BalanceIsDeliveriesLessReturns()
            Using f As New frmRechBL
                Dim fg = Member(Of C1.Win.C1FlexGrid.C1FlexGrid)(f, "fgResult")
                ' The columns are sized to colDef.lastCol so that both total columns index into
                ' the grid.
                fg.Cols.Count = frmRechBL.colDef.lastCol
                fg.Rows.Count = 3
                fg(1, frmRechBL.colDef.TotalAchatLivraison) = 120D
                fg(2, frmRechBL.colDef.TotalAchatRetour) = 20D
                ' These bounds limit PostFillGrid's sum to rows 1 and 2: 120 delivered less 20
                ' returned gives 100.
                SetField(f, "firstDataRow", 1)
                SetField(f, "lastDataRow", 2)
                Invoke(f, "PostFillGrid")
                ' Formatted with the current culture's currency; EndsWith lets the label carry
                ' text before the amount.
                Assert.EndsWith(100D.ToString("C"), Member(Of C1.Win.C1Input.C1Label)(f, "lblSolde").Text)
            End Using
        End Sub

        <Fact>
        Public Sub StockCreationByCode_OpensThroughItsEntryPointWithoutServer()
            ' the till's menu at a shop's station whose user level may enter stock
            MyPoste.posteInfo.m_idMag = 2
            Syvoza.slCommun.defs.gGlobalOptions = New Syvoza.slCommun.cGlobalOptions()
            ' The level is forced and then granted Stocks; the Finally removes the grant again.
            gAccessRights.ForceUserLevel()
            gAccessRights.RightsTable(gAccessRights.GetLevel) = UserAccess.Stocks
            Try
                Using f As New frmSaisieCB
                    Dim shownText As String = Nothing
                    ' Shown fires once the modal dialog is displayed. Reading the title and then
                    ' closing ends ShowDialog with Cancel.
                    AddHandler f.Shown, Sub()
                                            shownText = f.Text
                                            f.Close()
                                        End Sub
                    Assert.Equal(DialogResult.Cancel, f.ShowDialog(TypeBon.BonStockDiff))
                    Assert.Equal("Saisie de Bon de création de stock", shownText)
                End Using
            Finally
                MyPoste.posteInfo.m_idMag = 0
                gAccessRights.RightsTable.Remove(gAccessRights.GetLevel)
            End Try
        End Sub

        <Fact>
        Public Sub OrderEntry_DiscountBeforeAnyLineLeavesTotalsAlone()
            Using f As New frmCommande
                ' Called on a fresh screen with no line entered; the total must stay 0.
                Invoke(f, "UpdateRemise")
                Assert.Equal(0.0, CDbl(Member(Of C1.Win.C1Input.C1Label)(f, "lblTotal").Value))
            End Using
        End Sub

        <Fact>
        Public Sub ParcelDelivery_StockCheckRefusesAQuantityAboveTheParcelStock()
            ' order 1, stock checked: parcel 5 has 3 in stock, 3 proposed; the user types 8
            Using f As New frmCreateBLColis(1, True)
                Dim fg = Member(Of C1.Win.C1FlexGrid.C1FlexGrid)(f, "fgBonColis")
                fg.Rows.Count = 2
                ' Columns 4 and 5 hold the parcel's stock and the proposed quantity, both 3.
                fg(1, 0) = 5L : fg(1, 1) = "Colis A" : fg(1, 2) = 10 : fg(1, 3) = 10 : fg(1, 4) = 3 : fg(1, 5) = 3
                ' FinishEditing returns False when the value is refused, and the editor stays
                ' open, so the next text can be tried in the same edit.
                Assert.True(fg.StartEditing(1, 5))
                fg.Editor.Text = "8"
                Assert.False(fg.FinishEditing())
                fg.Editor.Text = ""
                Assert.False(fg.FinishEditing())
                fg.Editor.Text = "2"
                Assert.True(fg.FinishEditing())
                ' Only the accepted 2 reaches the cell.
                Assert.Equal(2, CInt(fg(1, 5)))
            End Using
        End Sub

        <Fact>
        Public Sub ParcelDetail_ClearedQuantityIsRefusedNotACrash()
            Using f As New frmDetailBonColis(1, TypeBon.BL)
                Dim fg = Member(Of C1.Win.C1FlexGrid.C1FlexGrid)(f, "fgBonColis")
                fg.Rows.Count = 2
                ' a delivery's parcel line: id, name, change since loading, quantity
                fg(1, 0) = 5L : fg(1, 1) = "Colis A" : fg(1, 2) = 0 : fg(1, 3) = 4
                Assert.True(fg.StartEditing(1, 3))
                fg.Editor.Text = ""
                ' The cleared quantity is refused without an exception, and the cell keeps 4.
                Assert.False(fg.FinishEditing())
                Assert.Equal(4, CInt(fg(1, 3)))
            End Using
        End Sub

        ' ---- Rules ----

        <Fact>
        Public Sub DocumentTypes_SupplierStockExitAndOrderRules()
            ' Commande and BL count as supplier types; an internal order does not.
            Assert.True(Syvoza.slBons.Utils.IsTypeBonFournisseur(TypeBon.Commande))
            Assert.True(Syvoza.slBons.Utils.IsTypeBonFournisseur(TypeBon.BL))
            Assert.False(Syvoza.slBons.Utils.IsTypeBonFournisseur(TypeBon.BonDeCommandeInterne))
            ' Internal deliveries and returns take stock out; a plain delivery does not.
            Assert.True(Syvoza.slBons.Utils.IsTypeBonSortieStock(TypeBon.BLInterne))
            Assert.True(Syvoza.slBons.Utils.IsTypeBonSortieStock(TypeBon.Retour))
            Assert.False(Syvoza.slBons.Utils.IsTypeBonSortieStock(TypeBon.Livraison))
            Assert.True(Syvoza.slBons.Utils.IsTypeBonCommande(TypeBon.Commande))
            Assert.False(Syvoza.slBons.Utils.IsTypeBonCommande(TypeBon.BL))
        End Sub

        <Fact>
        Public Sub Codes_EanCompletedCheckedAndArticleNumbersKept()
            ' Passed by reference, so a 12-digit code comes back completed to 13 digits.
            Dim ean As String = "400638133393"
            ' Null means the code was accepted. The EAN-13 check digit uses weights 1 and 3,
            ' alternating from the left; over 400638133393 they sum to 89, so the digit is (10 −
            ' 9) mod 10 = 1.
            Assert.Null(Syvoza.slBons.Utils.CompleteCheckEAN(ean, False))
            Assert.Equal("4006381333931", ean)
            ' A wrong check digit (2 instead of 1) or a letter in the code gives a non-null
            ' result.
            Assert.NotNull(Syvoza.slBons.Utils.CompleteCheckEAN("4006381333932", False))
            Assert.NotNull(Syvoza.slBons.Utils.CompleteCheckEAN("40063A", False))

            Dim code As String = Nothing
            ' A short numeric code is taken as the article id itself. A 12-digit code is handled
            ' as an EAN: the id is -1, and the completed code is written into code.
            Assert.Equal(1234L, Syvoza.slBons.Utils.GetIdArtFromCode("1234", code))
            Assert.Equal(-1L, Syvoza.slBons.Utils.GetIdArtFromCode("400638133393", code))
            Assert.Equal("4006381333931", code)
        End Sub

    End Class

End Namespace
