Imports System.Reflection
Imports System.Windows.Forms
Imports Syvoza.slBase
Imports Syvoza.slBons

Namespace SyvozaslBons

    ''' <summary>
    ''' The stock documents of the tabs Pièces, Internes and Stocks: the type each entry screen gives
    ''' its note, and the screens that the saved note opens in, up to the first call to the database
    ''' "Detail" (set to a closed local port, so that call fails at once with a SqlException).
    ''' </summary>
    <Collection("slBase globals")>
    Public Class StockDocumentTests
        Implements IDisposable

        ''' <summary>
        ''' An empty subclass; the constructor stores an instance of it as the global station, so
        ''' the screens see the base station's defaults.
        ''' </summary>
        Private Class Poste
            Inherits cBasePoste
        End Class

        ''' <summary>
        ''' The default rights manager: it ignores every option and refuses every right.
        ''' </summary>
        Private Class AdminOpt
            Inherits Syvoza.slCommun.cBaseAdminOptMgr
            Public Overrides Sub SetOptions(opt As Integer)
            End Sub
            Public Overrides Function HasRight(right As PosteAccess) As Boolean
                Return False
            End Function
        End Class

        ''' <summary>A station that may manage the suppliers' prices, and nothing else.</summary>
        Private Class PriceRights
            Inherits Syvoza.slCommun.cBaseAdminOptMgr
            Public Overrides Sub SetOptions(opt As Integer)
            End Sub
            Public Overrides Function HasRight(right As PosteAccess) As Boolean
                ' Grants only the supplier-price right; the constructor puts back the refusing
                ' manager before the next test.
                Return right = PosteAccess.wManageFournPrices
            End Function
        End Class

        Private Const Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
        ''' <summary>
        ''' Field initialisers run before the constructor body, so this holds the culture in force
        ''' before fr-FR is set, and Dispose restores it.
        ''' </summary>
        Private ReadOnly culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture

        ''' <summary>
        ''' xUnit builds one instance per test and calls Dispose after it. The shared collection
        ''' keeps these global changes from overlapping another test.
        ''' </summary>
        Public Sub New()
            Syvoza.slBase.defs.MyPoste = New Poste
            Syvoza.slCommun.defs.gAdminOptMgr = New AdminOpt
            Syvoza.slCommun.defs.gGlobalOptions = New Syvoza.slCommun.cGlobalOptions()
            Syvoza.slConnect.defs.gDBConfigMgr.server = "127.0.0.1,1;Connect Timeout=1"
            ' dates as the till writes them (French), on the connection of a logged-in station, whose server can't be reached
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("fr-FR")
            ' Gives the transaction manager an unopened connection to the unreachable server. Code
            ' that needs a logged-in connection therefore gets past that need and fails at the
            ' first real database call.
            [Set](Syvoza.slConnect.defs.gTxMgr, "dbConnection", New System.Data.SqlClient.SqlConnection(Syvoza.slConnect.defs.gDBConfigMgr.cxString))
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Drops the connection, so no later test inherits it.
            [Set](Syvoza.slConnect.defs.gTxMgr, "dbConnection", Nothing)
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Sub

        ''' <summary>
        ''' Walks from the runtime type up through its base types, trying a property and then a
        ''' field declared on each class. Private members of a base class are found only this way.
        ''' Throws MissingMemberException once the chain is exhausted.
        ''' </summary>
        Private Shared Function [Get](o As Object, name As String) As Object
            Dim ty As Type = o.GetType()
            While ty IsNot Nothing
                Dim p = ty.GetProperty(name, Flags Or BindingFlags.DeclaredOnly)
                If p IsNot Nothing Then Return p.GetValue(o)
                Dim f = ty.GetField(name, Flags Or BindingFlags.DeclaredOnly)
                If f IsNot Nothing Then Return f.GetValue(o)
                ty = ty.BaseType
            End While
            Throw New MissingMemberException(name)
        End Function

        Private Shared Sub [Set](o As Object, name As String, value As Object)
            Dim ty As Type = o.GetType()
            ' Fields only: climbs the base types until one of them declares the name.
            While ty.GetField(name, Flags Or BindingFlags.DeclaredOnly) Is Nothing
                ty = ty.BaseType
            End While
            ty.GetField(name, Flags Or BindingFlags.DeclaredOnly).SetValue(o, value)
        End Sub

        Private Shared Function Invoke(o As Object, name As String, ParamArray args As Object()) As Object
            ' Looks the method up by name alone on the runtime type, so the name must match
            ' exactly one method. Errors arrive wrapped in a TargetInvocationException, which
            ' ReachesDatabase unwraps.
            Return o.GetType().GetMethod(name, Flags).Invoke(o, args)
        End Function

        ''' <summary>True when the action ends in the database call (a SqlException, however
        ''' wrapped); False when it ends without one; an exception of the code itself fails the test.</summary>
        Private Shared Function ReachesDatabase(action As Action) As Boolean
            Try
                action()
            Catch ex As Exception
                Dim e As Exception = ex
                ' Follows the InnerException chain, because the SqlException may sit under one or
                ' more reflection or application wrappers.
                While e IsNot Nothing
                    If TypeOf e Is System.Data.SqlClient.SqlException Then Return True
                    e = e.InnerException
                End While
                ' Rethrows the original exception with its stack, so a fault that is not a
                ' database error fails the calling test.
                Throw
            End Try
            Return False
        End Function

        ''' <summary>A detail screen over one stored note of the given type, as ShowDialog reads it
        ''' from the database: its required right and its initialisation, up to the lines' fill.</summary>
        Private Shared Function OpenStoredNote(f As frmDetailBon, type As Integer, Optional remise As Object = 0) As TypeBon
            Dim dvBon = CType([Get](f, "dvBon"), C1.Data.C1DataView)
            Dim row = dvBon.AddNew()
            ' The minimal columns of a stored note: id 1, store 2, supplier 3, and the type under
            ' test.
            row("id") = 1 : row("type") = type : row("idMag") = 2 : row("idFourn") = 3 : row("numero") = "12"
            row("dateLivr") = Now.Date : row("remise") = remise : row("pointe") = 0 : row("comRetro") = 1
            row.EndEdit()
            ' GetRequiredAccess reads the note's row before InitializeDialog, matching the order
            ' in which ShowDialog reads the stored note.
            Invoke(f, "GetRequiredAccess", dvBon(0))
            ' The result is ignored because initialisation may or may not reach the database; only
            ' an exception that is not a database error fails the test.
            ReachesDatabase(Sub() Invoke(f, "InitializeDialog"))
            ' The screen's own note type, derived from the stored type during the two calls above.
            Return CType([Get](f, "typeDeBon"), TypeBon)
        End Function

        ''' <summary>The model entry screen in a ribbon mode, set up as its ShowDialog sets it for one
        ''' destination, with one note of one line entered.</summary>
        Private Shared Function ModelEntry(type As TypeBon) As frmCommande
            Dim f As New frmCommande
            ' Order types use the order tables, views and line quantity column; every other type
            ' uses the delivery ones.
            Dim inBC As Boolean = Syvoza.slBons.Utils.IsTypeBonCommande(type)
            [Set](f, "typeDeBon", type)
            [Set](f, "idExp", 3)
            [Set](f, "destCount", 1)
            ' One destination: one empty recap list and one note number, "7".
            [Set](f, "recapList", New ArrayList() {New ArrayList})
            [Set](f, "numBons", New ArrayList From {"7"})
            CType([Get](f, "tbRemise"), C1.Win.C1Input.C1TextBox).Value = 0.0
            CType([Get](f, "dtpDate"), C1.Win.C1Input.C1DateEdit).Value = Now
            ' Consistent with the single line below: 4 × 2.5 gives a total of 10 and a quantity of
            ' 4.
            CType([Get](f, "lblTotal"), C1.Win.C1Input.C1Label).Value = 10.0
            CType([Get](f, "lblQtt"), C1.Win.C1Input.C1Label).Value = 4
            [Set](f, "DSSaisie", [Get](f, If(inBC, "DSSaisieBC", "DSSaisieBL")))
            Dim dvBon = CType([Get](f, If(inBC, "dvBonCommande", "dvBonLivr")), C1.Data.C1DataView)
            Dim dvLigne = CType([Get](f, If(inBC, "dvLigneCom", "dvLigneLivr")), C1.Data.C1DataView)
            [Set](f, "dvBon", dvBon)
            [Set](f, "dvLigneBon", dvLigne)
            Dim bon = dvBon.AddNew()
            bon("idMag") = 2 : bon("idFourn") = 3
            bon.EndEdit()
            Dim ligne = dvLigne.AddNew()
            ' Links the line to the note through the id the new row received on AddNew.
            ligne(If(inBC, "idCom", "idLivr")) = bon("id") : ligne("idArt") = 101L : ligne("prixAchat") = 2.5 : ligne("prixVente") = 5.0
            ligne(If(inBC, "quantiteCom", "quantite")) = 4D
            ligne.EndEdit()
            ' The note row PrepareBon and the later steps work on.
            [Set](f, "rowsBon", New ArrayList From {bon})
            Return f
        End Function

        ''' <summary>The code entry screen once its Init* has set the note's types.</summary>
        Private Shared Function CodeEntry(type As TypeBon, typeBL As TypeBonLivraison) As frmSaisieCB
            Dim f As New frmSaisieCB
            [Set](f, "typeDeBon", type)
            ' Set directly, as the screen's Init methods set them, so each step can be called
            ' without showing the screen.
            [Set](f, "typeBL", typeBL)
            Return f
        End Function

        ''' <summary>Opens the code entry screen from its ribbon mode at a shop's till whose user may
        ''' do everything, and runs the check on the shown screen.</summary>
        Private Shared Sub ShowCodeEntry(type As TypeBon, check As Action(Of frmSaisieCB))
            MyPoste.posteInfo.m_idMag = 2
            gAccessRights.ForceUserLevel()
            ' -1 sets every bit of the flags, granting every access; the Finally removes the grant
            ' again.
            gAccessRights.RightsTable(gAccessRights.GetLevel) = CType(-1, UserAccess)
            Dim failure As Exception = Nothing
            Try
                Using f As New frmSaisieCB
                    AddHandler f.Shown, Sub()
                                            ' An exception thrown inside the Shown handler would
                                            ' escape inside the modal loop. It is kept here
                                            ' instead and rethrown after cleanup, so an assertion
                                            ' failure reaches xUnit.
                                            Try
                                                check(f)
                                            Catch ex As Exception
                                                failure = ex
                                            End Try
                                            ' Closing ends ShowDialog whatever the check did.
                                            f.Close()
                                        End Sub
                    f.ShowDialog(type)
                End Using
            Finally
                MyPoste.posteInfo.m_idMag = 0
                gAccessRights.RightsTable.Remove(gAccessRights.GetLevel)
            End Try
            If failure IsNot Nothing Then Throw failure
        End Sub

        ''' <summary>Runs the action, answering OK to every message box it opens; returns their texts.</summary>
        Private Shared Function AnsweringMessages(action As Action) As List(Of String)
            Dim texts As New List(Of String)
            Dim allText As Func(Of Control, String) = Nothing
            ' Recursively joins the text of each child control and its own children, so a message
            ' nested in panels is still captured.
            allText = Function(c) String.Join(" ", c.Controls.Cast(Of Control)().Select(Function(x) x.Text & allText(x)))
            ' A Windows Forms timer ticks on the UI thread, so it keeps firing while a modal
            ' message box runs its own loop. The Using disposes it after the action, which stops
            ' it.
            Using t As New Timer With {.Interval = 50}
                AddHandler t.Tick, Sub()
                                       ' ToArray copies the list first, because setting
                                       ' DialogResult closes the box and changes OpenForms during
                                       ' the loop.
                                       For Each box As Form In Application.OpenForms.OfType(Of Syvoza.slTools.frmMessageBox)().ToArray()
                                           ' Only visible boxes are answered; one not yet shown is
                                           ' picked up on a later tick.
                                           If box.Visible Then
                                               texts.Add(allText(box))
                                               box.DialogResult = DialogResult.OK
                                           End If
                                       Next
                                   End Sub
                t.Start()
                action()
            End Using
            Return texts
        End Function

        ' ---- Jobs ----

        <Fact>
        Public Sub SupplierNoteDetail_OpensTheNotesTheEntriesAndOrderDeliveryStore()
            ' B2 and B4 store these, B6 lists them; the detail opens them (zoom, printout).
            Using f As New frmDetailBL
                Assert.Equal(TypeBon.Livraison, OpenStoredNote(f, TypeBonLivraison.FournisseurClient))
            End Using
            Using f As New frmDetailBL
                Assert.Equal(TypeBon.Retour, OpenStoredNote(f, TypeBonLivraison.FournisseurClientReprise))
                ' a return has no labels: the shown screen offers none
                f.Show()
                Assert.False(CType([Get](f, "btPrintEtiq"), Control).Visible)
            End Using
            ' B3: the note CopyBCToBL (or the parcel manager) makes from an order, a plain delivery once saved.
            Using f As New frmDetailBL
                ' The stored type 10 opens as a delivery from an order, and the row's type is
                ' rewritten to Livraison.
                Assert.Equal(TypeBon.LivraisonDeCommande, OpenStoredNote(f, 10))
                Assert.Equal(CInt(TypeBonLivraison.Livraison), CInt(CType([Get](f, "dvBon"), C1.Data.C1DataView)(0)("type")))
            End Using
        End Sub

        <Fact>
        Public Sub SupplierNoteDetail_OpensANoteWithoutDiscountAsNoDiscount()
            Using f As New frmDetailBL
                ' The stored discount is DBNull.
                Assert.Equal(TypeBon.Livraison, OpenStoredNote(f, TypeBonLivraison.FournisseurClient, DBNull.Value))
                Assert.Equal(0.0, CDbl(CType([Get](f, "tbRemise"), C1.Win.C1Input.C1NumericEdit).Value))
                ' A coefficient of 1.0 means the margin is not reduced by any discount.
                Assert.Equal(1.0, CDbl([Get](f, "coefRemiseMarge")))
            End Using
        End Sub

        <Fact>
        Public Sub InternalNoteDetail_OpensTheNotesTheEntriesAndOrderDeliveryStore()
            ' I4 (I6, I7 list them), S7 and S8, S5, S6 store these; the internal detail opens them.
            Dim stored = {TypeBonLivraison.BonRetro, TypeBonLivraison.SortieDeStock, TypeBonLivraison.Stock, TypeBonLivraison.BonCreationDeStock}
            ' Parallel to stored: each stored type opens as the type at the same index. Stock and
            ' BonCreationDeStock both open as CreationStock.
            Dim opened = {TypeBon.Retro, TypeBon.SortieStock, TypeBon.CreationStock, TypeBon.CreationStock}
            For i As Integer = 0 To stored.Length - 1
                Using f As New frmDetailBLInterne
                    Assert.Equal(opened(i), OpenStoredNote(f, stored(i)))
                    ' a stock exit has no labels: the shown screen offers none
                    If opened(i) = TypeBon.SortieStock Then f.Show() : Assert.False(CType([Get](f, "btPrintEtiq"), Control).Visible)
                End Using
            Next
            ' I5: an internal order copied to a delivery note, saved as a retrocession.
            Using f As New frmDetailBLInterne
                Assert.Equal(TypeBon.LivraisonDeCommandeRetro, OpenStoredNote(f, 10))
                Assert.Equal(CInt(TypeBonLivraison.Retrocession), CInt(CType([Get](f, "dvBon"), C1.Data.C1DataView)(0)("type")))
            End Using
        End Sub

        <Fact>
        Public Sub DeliveryByModel_KeepsTheSupplierNumberThenLogsLabelsAndPrints()
            Using f = ModelEntry(TypeBon.BonLivraison)
                CType([Get](f, "tbNum"), Control).Text = "BL-7"
                ' Called directly, because for a delivery PrepareBon must end without a database
                ' call. It must keep the number typed by the user and date the note today.
                Invoke(f, "PrepareBon")
                Dim bon = CType(CType([Get](f, "rowsBon"), ArrayList)(0), C1.Data.C1DataRow)
                Assert.Equal("BL-7", bon("numero"))
                Assert.Equal(Now.Date, CDate(bon("datelivr")))
                Assert.True(ReachesDatabase(Sub() Invoke(f, "WriteLog")))
                Assert.True(ReachesDatabase(Sub() Invoke(f, "PrintEtiquettes")))
                Assert.True(ReachesDatabase(Sub() Invoke(f, "PrintBon")))
            End Using
        End Sub

        <Fact>
        Public Sub ReturnByModel_NumbersThenLogsAndPrints()
            Using f = ModelEntry(TypeBon.BonRetour)
                ' For a return, PrepareBon itself reaches the database.
                Assert.True(ReachesDatabase(Sub() Invoke(f, "PrepareBon")))
                Assert.True(ReachesDatabase(Sub() Invoke(f, "WriteLog")))
                Assert.True(ReachesDatabase(Sub() Invoke(f, "PrintBon")))
            End Using
        End Sub

        <Fact>
        Public Sub StockCreationByModel_LogsLabelsAndPrints()
            Using f = ModelEntry(TypeBon.BonArticles)
                ' Called directly: for a stock creation, PrepareBon ends without a database call.
                Invoke(f, "PrepareBon")
                Assert.True(ReachesDatabase(Sub() Invoke(f, "WriteLog")))
                Assert.True(ReachesDatabase(Sub() Invoke(f, "PrintEtiquettes")))
                Assert.True(ReachesDatabase(Sub() Invoke(f, "PrintBon")))
            End Using
        End Sub

        <Fact>
        Public Sub StockExitByModel_NumbersThenLogsAndPrints()
            Using f = ModelEntry(TypeBon.BonSortie)
                Assert.True(ReachesDatabase(Sub() Invoke(f, "PrepareBon")))
                Assert.True(ReachesDatabase(Sub() Invoke(f, "WriteLog")))
                Assert.True(ReachesDatabase(Sub() Invoke(f, "PrintBon")))
            End Using
        End Sub

        <Fact>
        Public Sub InternalOrderByModel_NumbersAnOrderThenLogsAndPrints()
            ' The order row has no delivery date: its numbering is the first database call.
            Using f = ModelEntry(TypeBon.BonCommandeInterne)
                Assert.True(ReachesDatabase(Sub() Invoke(f, "PrepareBon")))
                Assert.True(ReachesDatabase(Sub() Invoke(f, "WriteLog")))
                Assert.True(ReachesDatabase(Sub() Invoke(f, "PrintBon")))
            End Using
        End Sub

        <Fact>
        Public Sub InternalOrderByCode_ShowsPrintsAndLabelsTheOrder()
            Using f = CodeEntry(TypeBon.BonCommandeInterne, TypeBonLivraison.None)
                Assert.True(ReachesDatabase(Sub() Invoke(f, "DisplayBon")))
                Assert.True(ReachesDatabase(Sub() Invoke(f, "PrintBon")))
                Assert.True(ReachesDatabase(Sub() Syvoza.slBons.Utils.PrintEtiquette(TypeBon.BonCommandeInterne, 1, False)))
            End Using
        End Sub

        <Fact>
        Public Sub RetrocessionByCode_NumbersShowsPrintsAndLabelsTheNote()
            Using f = CodeEntry(TypeBon.BonRetro, TypeBonLivraison.BonRetro)
                ' The note's number is computed from the database.
                Assert.True(ReachesDatabase(Sub() Invoke(f, "ComputeNumBon")))
                Assert.True(ReachesDatabase(Sub() Invoke(f, "DisplayBon")))
                Assert.True(ReachesDatabase(Sub() Invoke(f, "PrintBon")))
                Assert.True(ReachesDatabase(Sub() Syvoza.slBons.Utils.PrintEtiquette(TypeBon.BonRetro, 1, False)))
            End Using
        End Sub

        <Fact>
        Public Sub StockCreationByCode_StoresACreationByReferenceThenShowsAndPrintsIt()
            ShowCodeEntry(TypeBon.BonArticles,
                          Sub(f)
                              ' Opening in this ribbon mode must set the delivery type to a
                              ' creation by reference.
                              Assert.Equal(TypeBonLivraison.CreationStockParRef, CType([Get](f, "typeBL"), TypeBonLivraison))
                              Assert.True(ReachesDatabase(Sub() Invoke(f, "ComputeNumBon")))
                              Assert.True(ReachesDatabase(Sub() Invoke(f, "DisplayBon")))
                              Assert.True(ReachesDatabase(Sub() Invoke(f, "PrintBon")))
                              Assert.True(ReachesDatabase(Sub() Syvoza.slBons.Utils.PrintEtiquette(TypeBon.BonArticles, 1, False)))
                          End Sub)
        End Sub

        <Fact>
        Public Sub StockExitByCode_StoresAStockExitWithoutLabelsThenShowsAndPrintsIt()
            ShowCodeEntry(TypeBon.BonSortie,
                          Sub(f)
                              Assert.Equal(TypeBonLivraison.SortieStock, CType([Get](f, "typeBL"), TypeBonLivraison))
                              ' A stock exit offers no label printing.
                              Assert.False(CType([Get](f, "chkPrintEtiq"), Control).Visible)
                              Assert.True(ReachesDatabase(Sub() Invoke(f, "ComputeNumBon")))
                              Assert.True(ReachesDatabase(Sub() Invoke(f, "DisplayBon")))
                              Assert.True(ReachesDatabase(Sub() Invoke(f, "PrintBon")))
                          End Sub)
        End Sub

        <Fact>
        Public Sub StockExitByCode_SavesEachLineAtItsEnteredPrice()
            ' The lines' insert as SaveBLTemp declares it; ProcessSaveLignes sets each line's values and runs it.
            Using f = CodeEntry(TypeBon.BonSortie, TypeBonLivraison.SortieStock)
                Dim fg = CType([Get](f, "fgSaisie"), C1.Win.C1FlexGrid.C1FlexGrid)
                ' Header, one line and the trailing entry row.
                fg.Rows.Count = 3
                ' Column 2 holds the quantity 4, column 3 the price 12.34 and column 5 article
                ' 101.
                fg(1, 2) = 4D : fg(1, 3) = 12.34 : fg(1, 4) = 20.0 : fg(1, 5) = 101L : fg(1, 17) = 12.34
                Using pc As New Syvoza.slConnect.cProcExec("AddLigneLivr")
                    ' The parameters start at 0, so a PA of 12.34 after the call can only have
                    ' come from the line.
                    For Each p In {"idArt", "qte", "PA", "PV", "PAExp"} : pc.AddParam(p, 0D) : Next
                    Assert.True(ReachesDatabase(Sub() Invoke(f, "ProcessSaveLignes", pc)))
                    ' The parameters are set before the insert runs, so the value can be read once
                    ' the database call has failed.
                    Assert.Equal(12.34, pc.DblParamValue("PA"))
                End Using
            End Using
        End Sub

        <Fact>
        Public Sub InternalDeliveryReception_ListsOnlyTheNotesNotReceived()
            Using f As New frmRechBLInterne
                Dim ds = CType([Get](f, "DSRechBL"), C1.Data.C1DataSet)
                Dim conditions As New List(Of String)
                ' Records the private Condition text of each filter condition before the query
                ' runs.
                AddHandler ds.BeforeFill, Sub(s, e) conditions.AddRange(e.Filter.Select(Function(c) CStr(GetType(C1.Data.FilterCondition).GetField("Condition", Flags).GetValue(c))))
                Assert.True(ReachesDatabase(Sub() Invoke(f, "FillGrid")))
                ' The default mode lists notes whether or not they were received.
                Assert.DoesNotContain("pointe=0", conditions)
                f.SetModeSaisie(TypeBonLivraison.Retro)
                conditions.Clear()
                Assert.True(ReachesDatabase(Sub() Invoke(f, "FillGrid")))
                ' In Retro mode, only retrocessions not yet received (pointe=0) are listed.
                Assert.Contains("type=" & CInt(TypeBonLivraison.Retrocession), conditions)
                Assert.Contains("pointe=0", conditions)
            End Using
        End Sub

        <Fact>
        Public Sub OperationsLog_OpensTheDocumentsTheEntriesAndDeletionsLog()
            For Each op In {TypeOperation.Livraison, TypeOperation.CreationCommande}
                Using f As New frmOperations
                    Dim fg = CType([Get](f, "fgResult"), C1.Win.C1FlexGrid.C1FlexGrid)
                    ' 13 columns so that column 12 exists; column 11 holds the operation type and
                    ' column 12 the value 5.
                    fg.Cols.Count = 13
                    fg.Rows.Count = 2
                    fg(1, 11) = CInt(op)
                    fg(1, 12) = 5
                    ' the document's type is read from the database, then its detail opens
                    Assert.True(ReachesDatabase(Sub() Invoke(f, "ZoomGrid", fg.Rows(1))))
                End Using
            Next
        End Sub

        <Fact>
        Public Sub RestockRetrocession_OpensItsModeChoice()
            Using f As New frmReassortRetro
                ' Load is called directly, without showing the form, so its combo is filled in a
                ' hidden form.
                Invoke(f, "frmReassortRetro_Load", f, EventArgs.Empty)
                Assert.NotEqual(0, CType([Get]([Get](f, "UcModeRetrocession1"), "cbTypeRetro"), ComboBox).Items.Count)
            End Using
        End Sub

        <Fact>
        Public Sub VariablePriceDialog_OffersPVComputationOnceForceNewIsChosen()
            Syvoza.slCommun.defs.gAdminOptMgr = New PriceRights
            Using f As New frmPAPV(Nothing)
                [Set](f, "varPrice", True)
                ' Load starts on keep-prices, which has no PV to compute
                Invoke(f, "frmPAPV_Load", f, EventArgs.Empty)
                Dim bt = CType([Get](f, "btComputePV1"), Button)
                ' Disabled at first, because the form loads with the keep-prices choice.
                Assert.False(bt.Enabled)
                CType([Get](f, "rbForceNew"), RadioButton).Checked = True
                ' Checking force-new enables the button without another call to Load.
                Assert.True(bt.Enabled)
            End Using
        End Sub

        <Fact>
        Public Sub PriceDialog_LeavesThePVAsTypedWhenThePAIsCleared()
            Using f As New frmPAPV(Nothing)
                ' opened with a zero PA: leaving a PA field computes the PV
                [Set](f, "shouldComputePV", True)
                Dim tbPA = CType([Get](f, "tbPA"), C1.Win.C1Input.C1TextBox)
                Dim tbPV = CType([Get](f, "tbPV"), C1.Win.C1Input.C1TextBox)
                tbPV.Value = 15.0
                ' DBNull clears the PA field, as when the user empties it.
                tbPA.Value = DBNull.Value
                Invoke(f, "tbPA_Validated", tbPA, EventArgs.Empty)
                Invoke(f, "btComputePV2_Click", f, EventArgs.Empty)
                ' With no PA, computing the PV leaves the 15 the user typed.
                Assert.Equal(15.0, CDbl(tbPV.Value))
                ' the variable-price panel's button, with force-new chosen
                CType([Get](f, "rbForceNew"), RadioButton).Checked = True
                CType([Get](f, "tbPVForce"), C1.Win.C1Input.C1TextBox).Value = 12.0
                Invoke(f, "btComputePV1_Click", f, EventArgs.Empty)
                ' The force-new panel also keeps the typed 12 when there is no PA.
                Assert.Equal(12.0, CDbl(CType([Get](f, "tbPVForce"), C1.Win.C1Input.C1TextBox).Value))
            End Using
        End Sub

        <Fact>
        Public Sub OrderMerge_RefusesAnOrderWithoutDiscountBesideOneWithADiscount()
            Using f As New frmRechBC
                Dim fg = CType([Get](f, "fgResult"), C1.Win.C1FlexGrid.C1FlexGrid)
                ' below the two header rows, two checked orders of one supplier and store: no
                ' discount, then 5 %
                fg.Cols.Count = 19
                fg.Rows.Count = 4
                For r As Integer = 2 To 3
                    ' Column 0 checks the row, 16 and 17 give the same store and supplier, and 18
                    ' holds the discount.
                    fg(r, 0) = True : fg(r, 1) = CStr(r) : fg(r, 2) = r : fg(r, 16) = 2 : fg(r, 17) = 3
                Next
                fg(2, 18) = 0.0 : fg(3, 18) = 5.0
                ' Data rows 2 to 3, two in all, below the two header rows.
                [Set](f, "firstDataRow", 2) : [Set](f, "lastDataRow", 3) : [Set](f, "dataRows", 2)
                Dim reached As Boolean
                ' The action runs under AnsweringMessages, so the refusal message is answered and
                ' captured rather than blocking the test.
                Dim texts = AnsweringMessages(Sub() reached = ReachesDatabase(Sub() Invoke(f, "MergeBC")))
                ' refused before the orders' deliveries are looked up
                Assert.False(reached)
                Assert.Contains(texts, Function(t) t.Contains("même remise"))
            End Using
        End Sub

        <Fact>
        Public Sub ModelEntry_ACellCutToZeroForLackOfStockKeepsNoQuantity()
            ' a stock exit (the store's own stock), then a retrocession (the sender's stock row)
            For Each type In {TypeBon.SortieStock, TypeBon.Retrocession}
                Using u As New ucCTLBonSaisie
                    u.SetModeBon(type, ModeVisualisation.Saisie)
                    [Set](u, "currentDisplayMode", Syvoza.slStVt.CTLDisplayMode.Undividied)
                    ' Read from the control so that the test cell is the first one past the fixed
                    ' rows and columns.
                    Dim fixedRows = CInt([Get](u, "fixedRows")), fixedCols = CInt([Get](u, "fixedCols"))
                    ' one cell, already holding 4, of an article without stock
                    Dim elem As New Syvoza.slStVt.gridElemBonSaisie(101, 2, 4, 0, 2.5, 5.0, 0)
                    Dim data(0, 0, 0) As Syvoza.slStVt.gridElem
                    data(0, 0, 0) = elem
                    [Set](u, "gridData", data)
                    Dim coul As New Syvoza.slStVt.cInfoList
                    ' Colour 7 is named Rouge, which matches the row header written in column 0
                    ' below.
                    coul.Add(7, "Rouge")
                    [Set](u, "slCoul", coul)
                    [Set](u, "dataLigne", Syvoza.slStVt.CTLDataType.Couleur)
                    Dim retro(0, 0, 0) As Syvoza.slStVt.gridElemRetro
                    retro(0, 0, 0) = New Syvoza.slStVt.gridElemRetro(0, 2.0, 2.0, 5.0)
                    [Set](u, "gridDataRetro", retro)
                    Dim fg = CType([Get](u, "fgDetail"), C1.Win.C1FlexGrid.C1FlexGrid)
                    ' One data cell beyond the fixed rows and columns.
                    fg.Rows.Count = fixedRows + 1
                    fg.Cols.Count = fixedCols + 1
                    fg(fixedRows, 0) = "Rouge"
                    ' the user types 6 over the 4
                    fg(fixedRows, fixedCols) = 6D
                    ' Processes the typed 6 as if the user had changed the cell.
                    Invoke(u, "ProcessCellChange", fixedRows, fixedCols)
                    Assert.Equal(0D, CDec(fg(fixedRows, fixedCols)))
                    ' Both the grid cell and the element behind it fall to 0, not back to 4.
                    Assert.Equal(0D, CDec(elem.qtt))
                End Using
            Next
        End Sub

        <Fact>
        Public Sub ClientModelEntry_PricesANewFAMarClientAtTheArticlesAverageCost()
            Using f As New frmCommande, u As New ucCTLBonSaisie
                u.SetModeBon(TypeBon.Facture, ModeVisualisation.Saisie)
                ' one article of colour 7 held at an average cost of 20, for client 5
                Dim dv = CType([Get](f, "dvArtMod2"), C1.Data.C1DataView)
                Dim art = dv.AddNew()
                ' Three prices that differ: an average cost of 20, a last PA of 18 and a sale
                ' price of 40. Only the average cost should come out.
                art("idArt") = 101L : art("idMag") = 5 : art("idCoul") = 7 : art("prixAchatMoy") = 20D : art("dernierPA") = 18D : art("prixVente") = 40D : art("quantite") = 3D
                art.EndEdit()
                ' The article view is passed to SetData before the colour and client lists are
                ' filled.
                u.SetData(Nothing, New ArrayList, dv)
                CType([Get](u, "slCoul"), Syvoza.slStVt.cInfoList).Add(7, "Rouge")
                Dim clients As New Syvoza.slStVt.cInfoListDestBon
                clients.Add(5, "Client", 1)
                [Set](u, "slMag", clients)
                [Set](u, "dataLigne", Syvoza.slStVt.CTLDataType.Couleur)
                [Set](u, "dataCol", Syvoza.slStVt.CTLDataType.Magasin)
                ' Client 5 is set to newFAMar; the test expects such a client to be priced at the
                ' average cost.
                u.SetRetroOptions(New Dictionary(Of Integer, cRetroInfo) From {{5, New cRetroInfo(TypeRetro.newFAMar)}}, 0)
                Invoke(u, "FillGridDataClient")
                Dim data = CType([Get](u, "gridData"), Syvoza.slStVt.gridElem(,,))
                ' 20 is the average cost, not the last PA (18) or the sale price (40).
                Assert.Equal(20.0, CType(data(0, 0, 0), Syvoza.slStVt.gridElemBonSaisie).pa)
            End Using
        End Sub

    End Class

End Namespace
