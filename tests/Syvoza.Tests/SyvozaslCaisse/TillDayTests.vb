Imports System.Reflection
Imports System.Windows.Forms
Imports Syvoza.slBase
Imports Syvoza.slCaisse
Imports Syvoza.slConfigMgr
Imports Syvoza.Tests.SyvozaslConnect

Namespace SyvozaslCaisse

    ''' <summary>
    ''' The till day offline: the station of store 1 read from its saved PosteInfo, its options,
    ''' sellers and till data from the local copies (Data\*.xml), the article look-up answered by
    ''' the offline backup. Deferred sales, gift cards from the deposit screen, the sold-articles
    ''' list and the voucher tooltip of the till editor.
    ''' </summary>
    <Collection("slBase globals")>
    Public Class TillDayTests
        Implements IDisposable

        ''' <summary>
        ''' Today's journal, named in yyMMdd form under Data beside the executable.
        ''' </summary>
        Private ReadOnly journal As String = String.Format("{0}\Data\vt{1:yyMMdd}.dat", Application.StartupPath, Now)
        Private ReadOnly ventesDiff As String = Application.StartupPath & "\Data\VentesDiff.xml"
        ''' <summary>
        ''' Field initializers run before the constructor body, so this keeps the rights as they
        ''' were before any test replaces them. Dispose puts them back.
        ''' </summary>
        Private ReadOnly savedRights As cAccessRightsMgr = slBase.defs.gAccessRights

        Public Sub New()
            ' Written before cPoste.Initialize, so the station built next is read as store 1,
            ' CAISSE_1.
            ConfigurationManager.Write("PosteInfo", New cBasePoste.gPosteInfo With {.m_posteName = "CAISSE_1", .m_idMag = 1})
            Dim poste As New Syvoza.slCommun.cPoste(1)
            poste.Initialize(False)
            slBase.defs.MyPoste = poste
            ' Options read offline for store 1.
            Syvoza.slCommun.defs.gAdminOptMgr = New Syvoza.slCommun.cCaisseAdminOptMgr(1)
            Prepare()
            ' The journal starts empty for each test, so JournalProcs lists only that test's
            ' lines.
            File.Delete(journal)
        End Sub

        ''' <summary>
        ''' xUnit calls Dispose after each test. It clears the saved PosteInfo, restores the rights
        ''' and deletes both local files.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            ConfigurationManager.Write("PosteInfo", Nothing)
            slBase.defs.gAccessRights = savedRights
            File.Delete(journal)
            File.Delete(ventesDiff)
        End Sub

        ''' <summary>The procedures the day's journal holds, in order.</summary>
        Private Function JournalProcs() As List(Of String)
            Dim names As New List(Of String)
            Dim rd As New cVenteFileReader
            rd.Open(journal)
            rd.FirstLine()
            While Not rd.IsFinished
                ' The procedure name is the run of letters that starts the line, ending at the
                ' first non-letter.
                names.Add(New String(rd.CurrentLine.TakeWhile(AddressOf Char.IsLetter).ToArray()))
                rd.NextLine()
            End While
            rd.Close(False)
            Return names
        End Function

        ''' <summary>Ids of the deferred-sale lines the local list holds.</summary>
        Private Function VentesDiffIds() As List(Of Integer)
            Using ds As New C1.Data.C1DataSet With {.DataLibrary = "slDataLibrary", .DataSetDef = "_DSVenteDiff", .SchemaClassName = "Syvoza.slDataLibrary.DataClass"}
                Using dv As New C1.Data.C1DataView With {.DataSet = ds, .TableViewName = "_VenteDiff", .Sort = "id"}
                    Syvoza.slCommun.Utils.ReadCryptedXML(ds, ventesDiff)
                    ' Ids come out ascending, as the view is sorted on id.
                    Return Enumerable.Range(0, dv.Count).Select(Function(i) CInt(dv(i)("id"))).ToList()
                End Using
            End Using
        End Function

        <Fact>
        Public Sub DeferredSale_PaidDiffereIsListed_AndOnceSettledLeavesTheList()
            ' A sale of two articles paid "Différé" writes a deferred-sale line per article, no ticket.
            slBase.defs.gAccessRights = New cAccessRightsMgr
            ' The password and the VentesDiff right are set before ChangeLevel, which logs level
            ' L3 in with that password.
            slBase.defs.gAccessRights.ChangePassword(AccessLevel.L3, "vendeur")
            slBase.defs.gAccessRights.SetAccess(AccessLevel.L3, UserAccess.VentesDiff, True)
            slBase.defs.gAccessRights.ChangeLevel("vendeur")
            Using f As New frmVente(1, 7)
                [Call](f, "InitializeDialog")
                f.GetType().GetField("dateTicket", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(f, Now)
                For i As Integer = 1 To 2
                    Assert.True(CBool([Call](f, "CheckArtCode", "123")))
                    ' Row i is the entry row at each pass: row 1 first, then row 2 once the first
                    ' line is in.
                    [Call](f, "AjoutLigne", i)
                Next
                ' When Reglement opens the payment dialog, the driver clicks its btDiff button.
                ' Single fails unless exactly one frmRegl is open.
                Using driver As New DialogDriver(Sub() DialogDriver.Find(Of Button)(Application.OpenForms.OfType(Of frmRegl)().Single(), "btDiff").PerformClick())
                    [Call](f, "Reglement")
                End Using
                Assert.True(CBool([Call](f, "SaveVente", True)))
            End Using
            ' Two deferred-sale lines, one per article, and no AddTicket.
            Assert.Equal({"AddVenteDiff", "AddVenteDiff"}, JournalProcs())

            ' Listed deferred sales: lines 1 and 2 (one sale), line 3 (another). Settling the first
            ' bills it and takes both its lines out of the list.
            Using ds As New C1.Data.C1DataSet With {.DataLibrary = "slDataLibrary", .DataSetDef = "_DSVenteDiff", .SchemaClassName = "Syvoza.slDataLibrary.DataClass"}
                Using dv As New C1.Data.C1DataView With {.DataSet = ds, .TableViewName = "_VenteDiff"}
                    For Each l In {({1, 10}), ({2, 10}), ({3, 11})}
                        Dim r As C1.Data.C1DataRow = dv.AddNew()
                        r("id") = l(0) : r("dateVente") = New Date(2026, 3, l(1), 10, 15, 0) : r("codeB") = "123"
                        r("qte") = 1D : r("pVendu") = 10D : r("vendeurId") = 0 : r("vendeurStr") = "" : r("nomClient") = "Durand"
                        r.EndEdit()
                    Next
                End Using
                Syvoza.slCommun.Utils.WriteCryptedXML(ds, ventesDiff)
            End Using
            Dim vd As New cVenteDiff With {.idVenteDiff = 1}
            vd.addArt(123, 1, 10) : vd.addArt(123, 1, 10)
            Dim saved As Boolean
            Using f As New frmVente(1, 7)
                ' The action runs while the sale screen is shown modally. Setting DialogResult
                ' closes the dialog, so ShowDialog returns.
                Using driver As New DialogDriver(
                        Sub()
                            [Call](f, "AddRegl", TypeRegl.Especes, 20.0, "", Nothing)
                            [Call](f, "SwitchToReglMode")
                            saved = CBool([Call](f, "SaveVente", True))
                            f.DialogResult = DialogResult.Abort
                        End Sub)
                    f.ShowDialog(vd)
                End Using
            End Using
            Assert.True(saved)
            Assert.Equal({3}, VentesDiffIds())
            Assert.Contains("AddTicket", JournalProcs())
        End Sub

        <Fact>
        Public Sub GiftCard_ChosenOnTheDepositScreen_IsSoldAsAGiftCard()
            Dim saved As Boolean
            Using till As New Syvoza.Caisse.frmCaisse2
                ' The actions follow the order the dialogs open: first the deposit screen, then
                ' the sale screen that follows it.
                Using driver As New DialogDriver(
                        Sub()
                            Dim dlg = Application.OpenForms.OfType(Of frmAcompte)().Single()
                            DialogDriver.Find(Of TextBox)(dlg, "tbCodeBarre").Text = "2000000012345"
                            DialogDriver.Find(Of C1.Win.C1Input.C1TextBox)(dlg, "tbMontant").Value = 50D
                            DialogDriver.Find(Of CheckBox)(dlg, "chkCarteCadeau").Checked = True
                            DialogDriver.Find(Of Button)(dlg, "btOK").PerformClick()
                        End Sub,
                        Sub()
                            Dim f = Application.OpenForms.OfType(Of frmVente)().Single()
                            ' 50.00 in cash for the 50.00 card.
                            [Call](f, "AddRegl", TypeRegl.Especes, 50.0, "", Nothing)
                            [Call](f, "SwitchToReglMode")
                            saved = CBool([Call](f, "SaveVente", True))
                            f.DialogResult = DialogResult.Abort
                        End Sub)
                    till.mnuSaisieAcompte.PerformClick()
                End Using
            End Using
            Assert.True(saved)
            ' One gift card with that barcode, and no deposit recorded.
            Assert.Equal(1, slCaisse.defs.caisseDataMgr.CarteCadeauList(1, "2000000012345", True).Count)
            Assert.Equal(0, slCaisse.defs.caisseDataMgr.AcompteList(1, "").Count)
        End Sub

        <Fact>
        Public Sub SoldArticles_LeaveOutTheLinesOfCancelledSales()
            Using f As New frmArticlesVendus
                Dim e As New C1.Data.FillEventArgs(New C1.Data.FilterConditions)
                ' The handler is called directly with an empty filter list, and the conditions it
                ' adds are then inspected.
                [Call](f, "DSCaisseJour_BeforeFill", f.DSCaisseJour, e)
                ' Condition and Values are non-public fields of FilterCondition, so they are read
                ' through reflection.
                Dim field = Function(c As C1.Data.FilterCondition, name As String) GetType(C1.Data.FilterCondition).GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(c)
                ' ISNULL treats a ticket with no option as 0, so that ticket is kept. A ticket
                ' with the Annule bit set fails the test and its lines are left out.
                Dim cancelled = e.Filter.Single(Function(c) CStr(field(c, "Condition")) = "(ISNULL(optionTicket, 0) & {0}) = 0")
                Assert.Equal(New Object() {CInt(TicketOptions.Annule)}, CType(field(cancelled, "Values"), Object()))
            End Using
        End Sub

        <Fact>
        Public Sub TillEdit_VoucherTooltip_ListsEachVoucher()
            Dim vente As New cVenteInfo
            vente.lstBonsAchat.Add(New BonAchat With {.codeBon = "A1", .label = "Rentrée", .montant = 5})
            ' One voucher by amount and one by percentage.
            vente.lstBonsAchat.Add(New BonAchat With {.codeBon = "B2", .label = "Soldes", .pourcent = 0.1})
            Dim info As String = vente.GetBonAchatInfo()
            Assert.StartsWith("Bon d'achat N° A1" & vbCrLf & "Rentrée" & vbCrLf, info)
            ' The expected text uses the same {0:p} format, so the check holds under any culture.
            Assert.EndsWith(vbCrLf & "Soldes" & vbCrLf & String.Format("Pourcentage: {0:p}", 0.1), info)
        End Sub

        <Fact>
        Public Sub CreditNote_WrittenOrUsedInTheSaleTransaction_LeavesTheTillDataOnItsOwnConnection()
            ' Online, on the connection of a logged-in till whose server does not answer: the Update fails.
            Try
                ' TransactionMgr's non-public fields are set to look connected, on a connection
                ' built from the configured connection string.
                For Each f In {("isCon", CObj(True)), ("dbConnection", New System.Data.SqlClient.SqlConnection(Syvoza.slConnect.defs.gDBConfigMgr.cxString))}
                    GetType(Syvoza.slConnect.TransactionMgr).GetField(f.Item1, BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Syvoza.slConnect.defs.gTxMgr, f.Item2)
                Next
                Dim data = slCaisse.defs.caisseDataMgr
                ' DSOptions is non-public and is read through reflection.
                Dim ds = CType(GetType(cCaisseDataMgr).GetProperty("DSOptions", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(data), C1.Data.C1DataSet)
                ' Writing a credit note, then using the first listed credit note for 7.00.
                For Each write As Action In {Sub() data.SaveAvoir(Now, 10, "Martin", 5, "", False, Nothing), Sub() data.UseAvAc(CInt(data.AvoirList(1, "", True)(0)("id")), 7)}
                    Assert.Throws(Of System.Data.SqlClient.SqlException)(write)
                    ' After the failed write, the dataset's connection is not left set to the
                    ' transaction's connection.
                    Assert.Null(ds.Schema.Connections(0).DbConnection)
                Next
            Finally
                ' A fresh TransactionMgr replaces the altered one so later tests do not inherit
                ' it.
                Syvoza.slConnect.defs.gTxMgr = New Syvoza.slConnect.TransactionMgr()
            End Try
        End Sub

    End Class

End Namespace
