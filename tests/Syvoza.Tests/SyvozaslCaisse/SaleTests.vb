Imports System.Reflection
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Windows.Forms
Imports Syvoza.Caisse
Imports Syvoza.slBase
Imports Syvoza.slCaisse
Imports Syvoza.slCaisse.ECaisse
Imports Syvoza.Tests.SyvozaslConnect

Namespace SyvozaslCaisse

    ''' <summary>
    ''' The sale of the till offline, from local data made with the program's own classes: the
    ''' station of store 1, the local copies of the till options and sellers (Data\*.xml), and the
    ''' article files of offline work (Data\DBArt.dat, DBArtEAN.dat, Stocks.dat) read by
    ''' SyvozaCaisse's cCaisseBackup. frmVente's members are Private: they are called by name, as
    ''' its keys and buttons do.
    ''' </summary>
    <Collection("slBase globals")>
    Public Class SaleTests
        Implements IDisposable

        ''' <summary>
        ''' A station of store 1 named CAISSE_1 with two tills and an empty local loyalty formula.
        ''' The constructor sets it as MyPoste before Prepare runs, so everything Prepare builds
        ''' sees this station.
        ''' </summary>
        Private Class Poste
            Inherits cBasePoste
            Public Sub New()
                posteInfo.m_idMag = 1 : posteInfo.m_posteName = "CAISSE_1" : posteInfo.m_FormuleFidelLocal = "" : posteInfo.m_nbrCaisses = 2
            End Sub
        End Class

        ''' <summary>A till station: the Caisse right (the misc. article of the assistant), not the Stock right.</summary>
        Private Class AdminOpt
            Inherits Syvoza.slCommun.cBaseAdminOptMgr
            ''' <summary>
            ''' The body is empty, so no option value changes anything. The station's rights come
            ''' only from HasRight below.
            ''' </summary>
            Public Overrides Sub SetOptions(opt As Integer)
            End Sub
            Public Overrides Function HasRight(right As PosteAccess) As Boolean
                ' Only the Caisse right answers True, and every other right answers False, the
                ' Stock right included. StockCall_OfAStationWithoutTheStockRight expects
                ' checkStockNeg = 1 because of this.
                Return right = PosteAccess.Caisse
            End Function
        End Class

        ''' <summary>Writes the article files as cCaisseBackup.SaveStocks does: by id, by EAN, and the stock by id.</summary>
        Private Class LocalArticles
            Inherits cBaseCaisseBackup
            ''' <summary>
            ''' Builds three Hashtables: articles keyed by Long id, the same artInfo objects keyed
            ''' by EAN string, and stocks keyed by id. Hashtable.Add throws on a duplicate key, so
            ''' every id and every EAN in the list must be distinct.
            ''' </summary>
            Public Shared Sub Write(ByVal dir As String)
                Dim arts As New Hashtable, eans As New Hashtable, stocks As New Hashtable
                For Each a In {(1001L, "2000000010018", "Robe", 25.0, 3.0), (1002L, "2000000010025", "Pull", 12.5, 2.0), (1003L, "2000000010032", "Ceinture", 8.0, 0.0)}
                    Dim art As New artInfo With {.idArt = a.Item1, .EAN = a.Item2, .model = a.Item3, .categ = "Femme", .fourn = "Mode SA", .designation = "", .tva = 20}
                    arts.Add(a.Item1, art)
                    eans.Add(a.Item2, art)
                    ' pv and pvs both take the sale price, and pa is half of it. For example, Robe
                    ' gives pv 25.0, pa 12.5 and qte 3.0. Ceinture is stocked at 0.
                    stocks.Add(a.Item1, New stockInfo With {.qte = a.Item5, .pv = a.Item4, .pvs = a.Item4, .pa = a.Item4 / 2})
                Next
                For Each f In {("DBArt.dat", arts), ("DBArtEAN.dat", eans), ("Stocks.dat", stocks)}
                    ' FileMode.Create truncates an existing file, so each run replaces the
                    ' previous article files rather than appending to them.
                    Using s As New FileStream(dir & "\" & f.Item1, FileMode.Create)
                        ' VB needs the Call keyword to use a method of a New expression as a
                        ' statement.
                        Call New BinaryFormatter().Serialize(s, f.Item2)
                    End Using
                Next
            End Sub
        End Class

        ''' <summary>
        ''' The path is built once per test instance from the current date, formatted as two-digit
        ''' year, month and day. It is the same file the offline save writes and that JournalValues
        ''' reads back.
        ''' </summary>
        Private ReadOnly journal As String = String.Format("{0}\Data\vt{1:yyMMdd}.dat", Application.StartupPath, Now)

        ''' <summary>
        ''' The order matters. The station and the rights come first, then Prepare builds the
        ''' globals, then the article files are written and yesterday's journal and recap files
        ''' removed. Only then are the real cCaisseBackup and cCaisseRecap(-1) created, so they
        ''' start from these files and an empty day.
        ''' </summary>
        Public Sub New()
            slBase.defs.MyPoste = New Poste
            Syvoza.slCommun.defs.gAdminOptMgr = New AdminOpt
            Prepare()
            LocalArticles.Write(dataDir)
            For Each f In {journal, dataDir & "\recap.dat", dataDir & "\recap.old"}
                ' File.Delete does nothing when the file does not exist, so a first run does not
                ' fail here.
                File.Delete(f)
            Next
            slCaisse.defs.caisseBackup = New cCaisseBackup
            slCaisse.defs.gCaisseRecap = New cCaisseRecap(-1)
        End Sub

        ''' <summary>
        ''' Restores what the tests change: the assistant flag set by the assistant test, the recap
        ''' global, the journal and recap.dat. recap.old is not deleted here; the test that creates
        ''' it removes it itself.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            If slBase.defs.MyPoste.ShowAssistVente Then slBase.defs.MyPoste.ShowAssistVente = False
            slCaisse.defs.gCaisseRecap = New cBaseCaisseRecap
            For Each f In {journal, dataDir & "\recap.dat"}
                File.Delete(f)
            Next
        End Sub

        ''' <summary>A new ticket of till 7 with the codes scanned in the code column, as its Enter does.</summary>
        Private Shared Function NewSale(ParamArray codes() As String) As frmVente
            ' The first argument is 1 and the second is 7. InitializeDialog is private and is
            ' called by name. dateTicket is set by reflection because the ticket date is a private
            ' field.
            Dim f As New frmVente(1, 7)
            [Call](f, "InitializeDialog")
            GetType(frmVente).GetField("dateTicket", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(f, Now)
            For Each c In codes
                ' Each code must be accepted. AjoutLigne then receives the index of the grid's
                ' last row.
                Assert.True(CBool([Call](f, "CheckArtCode", c)))
                [Call](f, "AjoutLigne", Grid(f).Rows.Count - 1)
            Next
            Return f
        End Function

        ''' <summary>Pays the ticket (cash, then card) and saves it: offline, into today's journal.</summary>
        Private Shared Sub PayAndSave(ByVal f As frmVente, ByVal cash As Double, ByVal card As Double)
            ' The cash payment is always added, even when it is 0. The card payment is added only
            ' when its amount is not zero.
            [Call](f, "AddRegl", TypeRegl.Especes, cash, "", Nothing)
            If card <> 0 Then [Call](f, "AddRegl", TypeRegl.CarteCredit, card, "VISA", Nothing)
            [Call](f, "SwitchToReglMode")
            ' The form is switched to payment mode before SaveVente(True), which must report
            ' success.
            Assert.True(CBool([Call](f, "SaveVente", True)))
        End Sub

        ''' <summary>One parameter of each journal line of the procedure, read back as the replay does.</summary>
        Private Function JournalValues(ByVal f As frmVente, ByVal proc As String, ByVal param As String) As List(Of Integer)
            ' An "AddTicket" request uses the ticket procedure builder; any other name uses the
            ' stock one. The builder parses each matching journal line, and IntParamValue reads
            ' the named parameter. Only lines for which rd(proc) is True are read, so the list has
            ' one value per line of that procedure.
            Dim p = CType([Call](f, If(proc = "AddTicket", "NewTicketProc", "NewStockProc")), Syvoza.slConnect.cProcExec)
            Dim values As New List(Of Integer)
            Dim rd As New cVenteFileReader
            rd.Open(journal)
            rd.FirstLine()
            While Not rd.IsFinished
                If rd(proc) Then
                    p.ReadProcValues(rd.CurrentLine)
                    values.Add(p.IntParamValue(param))
                End If
                rd.NextLine()
            End While
            rd.Close(False)
            Return values
        End Function

        ' ---- Jobs ----

        <Fact>
        Public Sub ScannedEAN_IsFoundOffline_InTheLocalArticles_AnUnknownOneRefused()
            Using f = NewSale("2000000010025")
                Dim fg = Grid(f)
                ' Row 1 is the first ticket line. Its price, 12.5, comes from the pv written to
                ' Stocks.dat.
                Assert.Equal(1002L, CLng(fg(1, colDef.idArt)))
                Assert.Equal(12.5, CDbl(fg(1, colDef.pVendu)))
                Assert.Equal("Pull", CStr(fg(1, colDef.modele)))
                ' An EAN missing from DBArtEAN.dat is refused, and the code appears in the error
                ' box.
                Assert.False(CBool([Call](f, "CheckArtCode", "2000000099999")))
                Assert.Contains("2000000099999", f.rtbError.Text)
            End Using
        End Sub

        <Fact>
        Public Sub Sale_FeedsTheQuickRecap_WhichRecapDatKeeps()
            Using f = NewSale("2000000010018", "2000000010025")
                ' Robe 25 plus Pull 12.5 makes 37.5, paid as 30 in cash and 7.5 by card. The
                ' expected recap lines are therefore turnover 37.5, one sale, two articles, cash
                ' 30 and card 7.5.
                PayAndSave(f, 30, 7.5)
            End Using
            Dim recap As String = slCaisse.defs.gCaisseRecap.GetRecap(False)
            For Each l In {String.Format(slCaisse.My.Resources.TxtRecapChiffreDAffaireC, 37.5), String.Format(slCaisse.My.Resources.TxtRecapNombreDeVentes, 1),
                           String.Format(slCaisse.My.Resources.TxtRecapNombreDArticlesVendus, 2), String.Format(slCaisse.My.Resources.TxtRecapReglementsEspeces, 30),
                           String.Format(slCaisse.My.Resources.TxtRecapReglementsCarte, 7.5)}
                Assert.Contains(l, recap)
            Next
            ' The next start reads the day from Data\recap.dat.
            Assert.Equal(recap, New cCaisseRecap(-1).GetRecap(False))
        End Sub

        <Fact>
        Public Sub PreviousDayRecap_WithoutCards_DoesNotShowTodaysCards()
            ' The day before had no card payment: its recap.old has an empty card line.
            slCaisse.defs.gCaisseRecap.SaveDataToFile()
            ' No sale has been made yet and the constructor deleted the old recap, so this
            ' recap.old holds an empty day.
            File.Copy(dataDir & "\recap.dat", dataDir & "\recap.old", True)
            Try
                Using f = NewSale("2000000010018")
                    PayAndSave(f, 17.5, 7.5)
                End Using
                ' GetRecap(True) reads the previous day from recap.old, which has no card line.
                ' GetRecap(False) holds today's 7.5 VISA payment.
                Assert.DoesNotContain("VISA", slCaisse.defs.gCaisseRecap.GetRecap(True))
                Assert.Contains("VISA", slCaisse.defs.gCaisseRecap.GetRecap(False))
            Finally
                File.Delete(dataDir & "\recap.old")
            End Try
        End Sub

        <Fact>
        Public Sub Assistant_ShownByThePosteOption_ItsMiscArticleAddsAPricedDiversLine_AtTheFirstLocalRate()
            ' The flag is set before the form is created so that the assistant is shown. Dispose
            ' resets it.
            slBase.defs.MyPoste.ShowAssistVente = True
            slCaisse.Utils.InitLocalTVA()                   ' as the till's start does, after its data
            Using f = NewSale()
                ' PerformClick does nothing on a button that cannot be selected, so the form must
                ' be shown first.
                f.Show()
                Dim divers = f.UcVenteAssist1.Controls.Find("flPanel", True)(0).Controls.OfType(Of Button)().Single()
                Assert.Equal(slCaisse.My.Resources.TxtArtDivers, divers.Text)
                Using driver As New DialogDriver(
                        Sub()
                            Dim entry = Application.OpenForms.OfType(Of slTools.frmEnterNumber)().Single()
                            DialogDriver.Find(Of C1.Win.C1Input.C1NumericEdit)(entry, "neText").Value = 7.5
                            DialogDriver.Find(Of Button)(entry, "btOK").PerformClick()
                        End Sub)
                    divers.PerformClick()
                End Using
                Dim fg = Grid(f)
                ' The invariant culture gives "7.5" whatever the machine's decimal separator.
                Assert.Equal({"0", "DIVERS", "7.5"}, {CStr(fg(1, colDef.idArt)), CStr(fg(1, colDef.designation)), CDbl(fg(1, colDef.pVendu)).ToString(Globalization.CultureInfo.InvariantCulture)})
                Assert.Equal(7.5, CDbl(f.tbTotal.Value))
                ' The rate 5.5 is the first local rate, id 1, which Prepare wrote to
                ' DBMiscData.xml.
                Assert.Equal(5.5, CDbl(fg(1, colDef.tauxTVA)))
            End Using
        End Sub

        <Fact>
        Public Sub RemiseButton_LeftFromTheTotal_DiscountsTheWholeTicket()
            ' The two lines total 25 + 12.5 = 37.5.
            Using f = NewSale("2000000010018", "2000000010025")
                f.Show()
                f.tbTotal.Select()
                f.btRemise.Focus()                          ' the click moves the focus first
                Using driver As New DialogDriver(
                        Sub()
                            Dim entry = Application.OpenForms.OfType(Of slTools.frmEnterNumber)().Single()
                            DialogDriver.Find(Of C1.Win.C1Input.C1NumericEdit)(entry, "neText").Value = 0.2
                            DialogDriver.Find(Of Button)(entry, "btOK").PerformClick()
                        End Sub)
                    f.btRemise.PerformClick()
                End Using
                Dim fg = Grid(f)
                Assert.Equal(30.0, CDbl(f.tbTotal.Value))   ' 37.50 less 20 %
                ' The 20 % is spread over the lines: 25 × 0.2 = 5 and 12.5 × 0.2 = 2.5. Together
                ' that is 7.5, which takes 37.5 to 30.
                Assert.Equal({5.0, 2.5}, {CDbl(fg(1, colDef.montantRemise)), CDbl(fg(2, colDef.montantRemise))})
            End Using
        End Sub

        <Fact>
        Public Sub JournaledTicket_IsMarkedASale_ForTheHourlyZoom()
            Using f = NewSale("2000000010018")
                PayAndSave(f, 25, 0)
                Dim opt = JournalValues(f, "AddTicket", "optionTicket").Single()
                ' optionTicket is a bit set. The Vente bit must be on and the CarteCadeau bit off.
                Assert.Equal(CInt(TicketOptions.Vente), opt And TicketOptions.Vente)
                Assert.Equal(0, opt And TicketOptions.CarteCadeau)
            End Using
        End Sub

        <Fact>
        Public Sub SpecialArticle_F11_ChosenServiceIsLinedWithItsLabel_AndItsFreePriceEditable()
            slCaisse.defs.gArtSpecialDataMgr = New cArticleSpecialMgr
            ' Injects one service article, id 900001, labelled "Retouche" at price 0, into the
            ' manager's private dictionary instead of loading special articles.
            CType(GetType(cArticleSpecialMgr).GetField("lstArtSpe", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(slCaisse.defs.gArtSpecialDataMgr), Dictionary(Of Long, ArticleSpecial)).Add(
                900001L, New ArticleSpecial With {.id = 900001L, .type = TypeArticleSpecial.Service, .libelle = "Retouche", .PV = 0D})
            Using f = NewSale()
                ' The first step picks 900001 in the list dialog. The second checks that the
                ' service dialog shows the label, then enters the observation.
                Using driver As New DialogDriver(
                        Sub()
                            Dim lst = Application.OpenForms.OfType(Of slTools.frmList)().Single()
                            lst.lstItems.SelectedValue = 900001L
                            lst.btOK.PerformClick()
                        End Sub,
                        Sub()
                            Dim serv = Application.OpenForms.OfType(Of frmEnterService)().Single()
                            Assert.Equal("Retouche", serv.lblLibelle.Text)
                            serv.tbObs.Text = "Ourlet"
                            serv.btOK.PerformClick()
                        End Sub)
                    [Call](f, "SelectArtSpecial")
                End Using
                Dim fg = Grid(f)
                Assert.Equal({"900001", "Retouche", "Ourlet"}, {CStr(fg(1, colDef.idArt)), CStr(fg(1, colDef.designation)), CStr(fg(1, colDef.obs))})
                Assert.Equal("Ourlet", CType(fg.Rows(1).UserData, cService).obs)
                Dim startEdit As New C1.Win.C1FlexGrid.RowColEventArgs(1, colDef.pVendu)
                ' The grid's StartEdit handler is called on the price column. If it leaves Cancel
                ' False, the price can still be edited.
                [Call](f, "fgTicket_StartEdit", fg, startEdit)
                Assert.False(startEdit.Cancel)
            End Using
        End Sub

        <Fact>
        Public Sub StockCall_OfAStationWithoutTheStockRight_AsksTheNegativeStockCheck()
            Using f = NewSale("2000000010018")
                PayAndSave(f, 25, 0)
                ' One stock line is expected. Its checkStockNeg is 1 because AdminOpt grants no
                ' Stock right.
                Assert.Equal({1}, JournalValues(f, "UpdateStockFromTicket", "checkStockNeg"))
            End Using
        End Sub

        <Fact>
        Public Sub TillEdit_ReplacedSaleAndItsReplacement_ShowEachOthersPosition()
            Using edit As New frmCaisseEdit
                Dim ventes = CType(GetType(frmCaisseEdit).GetField("lstVentes", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(edit), Dictionary(Of Integer, cVenteInfo))
                ' lstVentes is keyed by the position shown in the list. Position 1, ticket 10,
                ' names ticket 11 as its previous ticket.
                ventes.Add(1, New cVenteInfo With {.idTicket = 10, .idPreviousTicket = 11})
                ventes.Add(2, New cVenteInfo With {.idTicket = 11})
                Assert.Equal(2, CInt([Call](edit, "GetPosVenteFromId", ventes(1).idPreviousTicket.Value)))   ' "Modifiée par N° 2"
                Assert.Equal(1, CInt([Call](edit, "ModifiedFrom", 11)))                                  ' "Modif. de N° 1"
                ' No sale names ticket 10 as its previous ticket, so the lookup returns -1.
                Assert.Equal(-1, CInt([Call](edit, "ModifiedFrom", 10)))
            End Using
        End Sub

    End Class

End Namespace
