Imports System.Reflection
Imports System.Windows.Forms
Imports Syvoza.slBase
Imports Syvoza.slCaisse
Imports Syvoza.slCaisse.ECaisse

Namespace SyvozaslCaisse

    ''' <summary>
    ''' The till offline, as frmCaisse2 starts it without a server: the station of store 1, the
    ''' sellers and till options read from the local copies (Data\*.xml) and the article look-up
    ''' answered by the offline backup. frmVente's members are Private: they are called by name,
    ''' as its keys and buttons do.
    ''' </summary>
    <Collection("slBase globals")>
    Public Class SlCaisseTests

        ''' <summary>
        ''' Station fixed in code to store 1 and name CAISSE_1 with an empty local loyalty formula,
        ''' instead of being read from configuration as in the till-day tests.
        ''' </summary>
        Private Class Poste
            Inherits cBasePoste
            Public Sub New()
                posteInfo.m_idMag = 1 : posteInfo.m_posteName = "CAISSE_1" : posteInfo.m_FormuleFidelLocal = ""
            End Sub
        End Class

        ''' <summary>
        ''' Grants no right: HasRight answers False for every PosteAccess value, and SetOptions
        ''' ignores the options it is given.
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
        ''' xUnit builds a new instance for each test, so these globals are set again before every
        ''' test. The shared collection keeps them from running in parallel with other classes that
        ''' set the same slBase globals.
        ''' </summary>
        Public Sub New()
            slBase.defs.MyPoste = New Poste
            Syvoza.slCommun.defs.gAdminOptMgr = New AdminOpt
            Prepare()
        End Sub

        ''' <summary>Types code 123 and adds it on the entry row, as the code column's Enter does.</summary>
        Private Shared Sub TypeArticle(ByVal f As frmVente)
            Dim fg = Grid(f)
            ' Asserting here makes a failed look-up fail at the look-up, not later at a total. The
            ' 999 test shows that CheckArtCode answers False for an unknown code.
            Assert.True(CBool([Call](f, "CheckArtCode", "123")))
            ' The entry row is the grid's last row. The sale test edits rows 1 and 2 after the
            ' first and second calls, so each added line takes the next row down.
            [Call](f, "AjoutLigne", fg.Rows.Count - 1)
        End Sub

        ' ---- Jobs ----

        <Fact>
        Public Sub SaleTypedLineByLine_IsJournaledOffline_AndReadBackByTheReplay()
            ' The name comes from today's date in yyMMdd form, so it is the journal SaveVente
            ' writes to today. Deleting it first means the read-back below sees only this sale's
            ' lines.
            Dim journal = String.Format("{0}\vt{1:yyMMdd}.dat", dataDir, Now)
            IO.File.Delete(journal)
            ' The second argument comes back as the ticket's idCaisse in the journal: "AddTicket 7
            ' …".
            Using f As New frmVente(1, 7)
                [Call](f, "InitializeDialog")
                ' dateTicket is non-public, so it is set through reflection. It is set to now so
                ' the ticket belongs to the day whose journal is read below.
                f.GetType().GetField("dateTicket", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(f, Now)
                Dim fg = Grid(f)
                TypeArticle(f)
                ' Writing the cell and then calling ModifQte is what the grid edit does. Row 1
                ' becomes 2 x 10.00 = 20.00.
                fg(1, colDef.qte) = 2.0 : [Call](f, "ModifQte", 1)                     ' 2 x 10.00
                TypeArticle(f)
                ' ModifPrixVendu turns the 10.00 to 8.00 change into a 2.00 discount on the line,
                ' which is checked on montantRemise below.
                fg(2, colDef.pVendu) = 8.0 : [Call](f, "ModifPrixVendu", 2, False)     ' 10.00 less 2.00
                ' 20.00 + 8.00 = 28.00.
                Assert.Equal(28.0, CDbl(f.tbTotal.Value))
                Assert.Equal(2.0, CDbl(fg(2, colDef.montantRemise)))
                Assert.Equal(20.0, CDbl(fg(2, colDef.tauxTVA)))
                ' 20.00 in cash (50.00 handed over: 30.00 given back) and 8.00 by card
                [Call](f, "AddRegl", TypeRegl.Especes, 20.0, "", Nothing)
                [Call](f, "AddRegl", TypeRegl.CarteCredit, 8.0, "VISA", Nothing)
                ' The payments are entered before switching to payment mode, and the cash handed
                ' over is entered after it.
                [Call](f, "SwitchToReglMode")
                f.neVerse.Value = 50.0
                [Call](f, "neVerse_Validated", f.neVerse, EventArgs.Empty)
                ' 30.00 is 50.00 less the 20.00 cash part, not 50.00 less the 28.00 total, so the
                ' card part does not enter the change.
                Assert.Equal(30.0, CDbl(f.neARendre.Value))
                ' SaveVente answers True once the sale is written, which here includes the journal
                ' lines read back below.
                Assert.True(CBool([Call](f, "SaveVente", True)))

                ' Each journal line is read back into the procedure the replay builds for it.
                Dim procs As New Dictionary(Of String, Syvoza.slConnect.cProcExec) From {
                    {"AddTicket", CType([Call](f, "NewTicketProc"), Syvoza.slConnect.cProcExec)},
                    {"AddLigneTicket", CType([Call](GetType(frmVente), "NewLigneProc"), Syvoza.slConnect.cProcExec)},
                    {"AddReglementTicket", CType([Call](GetType(frmVente), "NewReglProc"), Syvoza.slConnect.cProcExec)},
                    {"UpdateStockFromTicket", CType([Call](GetType(frmVente), "NewStockProc"), Syvoza.slConnect.cProcExec)}}
                Dim read As New List(Of String)
                Dim rd As New cVenteFileReader
                rd.Open(journal)
                rd.FirstLine()
                While Not rd.IsFinished
                    ' rd(k) tells whether the current line belongs to procedure k. First throws
                    ' when no key matches, so an unexpected journal line fails the test.
                    Dim name = procs.Keys.First(Function(k) rd(k))
                    Dim p = procs(name)
                    ' Each name reuses one cProcExec, and its parameter values are overwritten by
                    ' every line read.
                    p.ReadProcValues(rd.CurrentLine)
                    Select Case name
                        ' Doubles print without trailing zeros, so 28.00 appears as "28".
                        Case "AddTicket" : read.Add(String.Format("{0} {1} {2}", name, p.IntParamValue("idCaisse"), p.DblParamValue("montant")))
                        Case "AddLigneTicket" : read.Add(String.Format("{0} {1} {2} {3} {4}", name, p.LngParamValue("idArticle"), p.DblParamValue("quantite"), p.DblParamValue("pVente"), p.DblParamValue("remise")))
                        ' Cash has empty info, so its expected string ends with a bare space.
                        Case "AddReglementTicket" : read.Add(String.Format("{0} {1} {2} {3}", name, CType(p.IntParamValue("idTypeRegl"), TypeRegl), p.DblParamValue("montant"), p.StrParamValue("info")))
                        Case Else : read.Add(name)
                    End Select
                    rd.NextLine()
                End While
                rd.Close(False)
                ' pVente in the journal is the line amount, 2 x 10 = 20, not the unit price. The
                ' lines keep grid order, the payments keep the order they were added, and the
                ' stock update comes last.
                Assert.Equal({"AddTicket 7 28", "AddLigneTicket 123 2 20 0", "AddLigneTicket 123 1 8 2",
                              "AddReglementTicket " & TypeRegl.Especes.ToString & " 20 ", "AddReglementTicket " & TypeRegl.CarteCredit.ToString & " 8 VISA", "UpdateStockFromTicket"}, read)
            End Using
        End Sub

        <Fact>
        Public Sub Validation_RefusesAnEmptyTicket_AndAPaymentShortOfTheTotal()
            Using f As New frmVente(1, 7)
                [Call](f, "InitializeDialog")
                ' With no line at all, Validation leaves DialogResult at None.
                [Call](f, "Validation", False)
                Assert.Equal(DialogResult.None, f.DialogResult)
                TypeArticle(f)
                ' A 5.00 cheque against the 10.00 line.
                [Call](f, "AddRegl", TypeRegl.Cheque, 5.0, "", Nothing)                ' 5.00 paid of 10.00
                [Call](f, "SwitchToReglMode")
                [Call](f, "Validation", False)
                Assert.Equal(DialogResult.None, f.DialogResult)
                ' The refusal is told through rtbError with the insufficient-payment text.
                Assert.Equal(slCaisse.My.Resources.TxtLeMontantVerseEstInsuffisant, f.rtbError.Text)
            End Using
        End Sub

        <Fact>
        Public Sub UnknownCode_IsRefused_WithTheCodeInTheMessage()
            Using f As New frmVente(1, 7)
                [Call](f, "InitializeDialog")
                ' Code 999 is not answered by the backup, so CheckArtCode returns False.
                Assert.False(CBool([Call](f, "CheckArtCode", "999")))
                Assert.Contains("999", f.rtbError.Text)
            End Using
        End Sub

        <Fact>
        Public Sub SellerOfThisStore_IsNamed_AfterTheOtherStoresListWasShown()
            ' The local sellers: 3 of store 1, 8 of store 2.
            Dim ds As New C1.Data.C1DataSet With {.DataLibrary = "slDataLibrary", .DataSetDef = "DSVendeursCaisse", .SchemaClassName = "Syvoza.slDataLibrary.DataClass"}
            Dim vd As New C1.Data.C1DataView With {.DataSet = ds, .TableViewName = "VendeursCaisse"}
            For Each v In {(3, 1, "Dupont Marie", "Marie"), (8, 2, "Martin Paul", "Paul")}
                Dim r As C1.Data.C1DataRow = vd.AddNew()
                r("idVendeur") = v.Item1 : r("idMag") = v.Item2 : r("nomcomplet") = v.Item3 : r("nomcourt") = v.Item4 : r.EndEdit()
            Next
            ' cVendeurMgr is built after this write, so it sees these two sellers.
            Syvoza.slCommun.Utils.WriteCryptedXML(ds, dataDir & "\DBVendeurs.xml")
            Dim mgr As New cVendeurMgr
            ' Of the two sellers, only seller 8 has a store other than the station's store 1,
            ' hence a count of 1.
            Assert.Equal(1, mgr.AutresVendeurs.Count)          ' the "other seller" dialog's list, left unchosen
            ' The indexer gives nomcomplet. VendeurTicketName gives nomcourt.
            Assert.Equal("Dupont Marie", mgr(3))
            Assert.Equal("Marie", mgr.VendeurTicketName(3))
            ' No clock record is written, and seller 3 in store 1 is reported as Depart.
            Assert.Equal(cVendeurMgr.typePointage.Depart, mgr.VendeurStatusPointage(3, 1))
        End Sub

        <Fact>
        Public Sub ClockCode_OfASellerOfThisStore_IsChecked_AfterTheOtherStoresListWasShown()
            Dim ds As New C1.Data.C1DataSet With {.DataLibrary = "slDataLibrary", .DataSetDef = "DSVendeursCaisse", .SchemaClassName = "Syvoza.slDataLibrary.DataClass"}
            Dim vd As New C1.Data.C1DataView With {.DataSet = ds, .TableViewName = "VendeursCaisse"}
            For Each v In {(3, 1, "Abc"), (8, 2, "Xyz")}
                Dim r As C1.Data.C1DataRow = vd.AddNew()
                r("idVendeur") = v.Item1 : r("idMag") = v.Item2 : r("nomcomplet") = "V" & v.Item1 : r("password") = v.Item3 : r.EndEdit()
            Next
            Syvoza.slCommun.Utils.WriteCryptedXML(ds, dataDir & "\DBVendeurs.xml")
            Dim mgr As New cVendeurMgr
            Assert.Equal(1, mgr.AutresVendeurs.Count)          ' the "other seller" dialog's list, left unchosen
            ' The stored code is "Abc" and the check with "abc" passes, so the comparison ignores
            ' case.
            Assert.True(mgr.IsValidPassword(3, "abc"))         ' the clock-in grid's code check
        End Sub

        <Fact>
        Public Sub LocalVatFile_MapsEachRateOfTheTill_TheLastOneToo()
            ' tvaLocale.csv: one local rate a line, for the till's rates in order (5.5 %, then 20 %).
            Dim csv As String = Application.StartupPath & "\tvaLocale.csv"
            ' Two lines for the till's two rates. The first line maps the first rate and the
            ' second line maps the last one.
            File.WriteAllLines(csv, {"2.1", "10"})
            ' Kept so the Finally block can put back the value InitLocalTVA overwrites.
            Dim tvaDivers As Double = slCaisse.Utils.TVADivers
            Try
                Using driver As New SyvozaslConnect.DialogDriver()
                    slCaisse.Utils.InitLocalTVA()                       ' as the till's start does
                    ' No message was raised while the file loaded.
                    Assert.Empty(driver.Messages)
                End Using
                ' TVADivers takes 2.1, the first line of the file.
                Assert.Equal(2.1, slCaisse.Utils.TVADivers)
                Assert.Equal({2.1, 10.0}, {slCaisse.Utils.GetTVALocale(5.5), slCaisse.Utils.GetTVALocale(20.0)})
            Finally
                File.Delete(csv)
                ' Both statics are non-public, so they are reset through reflection. Other tests
                ' then find the local table unloaded and TVADivers as it was.
                GetType(slCaisse.Utils).GetField("localTVAHash", BindingFlags.Static Or BindingFlags.NonPublic).SetValue(Nothing, Nothing)
                GetType(slCaisse.Utils).GetField("_TVADivers", BindingFlags.Static Or BindingFlags.NonPublic).SetValue(Nothing, tvaDivers)
            End Try
        End Sub

        <Fact>
        Public Sub CardPayment_OverTcpIp_SendsTheTillNumberOnTwoDigits()
            ' A terminal on this machine: it reads the request and accepts it.
            Dim terminal As New System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 0)
            ' Port 0 lets the system pick a free port, which is read back from LocalEndpoint for
            ' TerminalPort.
            terminal.Start()
            Try
                Dim request = Threading.Tasks.Task.Run(
                    Function()
                        ' Only one Read is done, of at most 1024 bytes, so the whole request must
                        ' arrive in that read.
                        Using c = terminal.AcceptTcpClient(), s = c.GetStream()
                            Dim buf(1023) As Byte
                            Dim msg = Text.Encoding.ASCII.GetString(buf, 0, s.Read(buf, 0, buf.Length))
                            ' A fixed reply written back on the same stream. The True from
                            ' SendAmount below shows that the transaction accepts it.
                            Dim ack = Text.Encoding.ASCII.GetBytes("AE00210")
                            s.Write(ack, 0, ack.Length)
                            Return msg
                        End Using
                    End Function)
                Dim opt As New cCBOptMgr With {.ModeConnexion = cCBOptMgr.ModeConnexionTPE.TcpIp, .TerminalIP = "127.0.0.1",
                                               .TerminalPort = CType(terminal.LocalEndpoint, System.Net.IPEndPoint).Port}
                Using cb As New cCBTransaction(opt)
                    ' Till number 3 and amount 12.50.
                    Assert.True(cb.SendAmount(3, 12.5))
                End Using
                ' Result waits for the listener task and compares the exact text sent.
                Assert.Equal("CZ0040300CJ012012345678901CA00203CE003978BA0010CD0010CB0041250", request.Result)
            Finally
                ' Stopping in Finally frees the port even when an assertion fails.
                terminal.Stop()
            End Try
        End Sub

        ' ---- Till day and footprint ----

        Private Shared Function NewTicket(ByVal id As Integer, ByVal opt As Integer, ParamArray lignesEtRegl() As Object) As Ticket
            ' The minute is the ticket id, so ticket times rise with ids. Every ticket is on till
            ' 1.
            Dim t As New Ticket With {.id = id, .idCaisse = 1, .heure = New Date(2026, 3, 2, 10, id, 0), .optionTicket = opt}
            For Each o In lignesEtRegl
                ' Anything that is not a TicketLigne is cast to TicketReglement, so another type
                ' throws InvalidCastException.
                If TypeOf o Is TicketLigne Then t.TicketLignes.Add(CType(o, TicketLigne)) Else t.TicketReglements.Add(CType(o, TicketReglement))
            Next
            Return t
        End Function

        Private Shared Function Ligne(ByVal qte As Decimal, ByVal pv As Decimal, ByVal remise As Decimal) As TicketLigne
            ' Every line is article 123 at 20 % VAT with a purchase price of 4.
            Return New TicketLigne With {.idArticle = 123, .quantite = qte, .pVente = pv, .remise = remise, .TVA = 20, .pAchat = 4}
        End Function

        Private Shared Function Regl(ByVal type As TypeRegl, ByVal montant As Decimal, Optional ByVal info As String = "") As TicketReglement
            Return New TicketReglement With {.idTypeRegl = type, .montant = montant, .info = info}
        End Function

        <Fact>
        Public Sub TillDay_FiguresFromItsTickets_PaymentsAndExpenses()
            ' Ticket 4 is cancelled, ticket 3 is a return paid back in cash, and ticket 2 is paid
            ' half by cheque and half by credit note.
            Dim tickets = {NewTicket(1, 0, Ligne(2, 20, 0), Ligne(1, 8, 2), Regl(TypeRegl.Especes, 20), Regl(TypeRegl.CarteCredit, 8, "VISA")),
                           NewTicket(2, 0, Ligne(1, 12, 0), Regl(TypeRegl.Cheque, 6), Regl(TypeRegl.Avoir, 6)),
                           NewTicket(3, 0, Ligne(1, -10, 0), Regl(TypeRegl.Especes, -10)),
                           NewTicket(4, TicketOptions.Annule, Ligne(1, 10, 0), Regl(TypeRegl.Especes, 10))}
            ' Of the two expenses, only the 5.00 one, whose motif starts with 99, appears in
            ' depenses99.
            Dim deps = {New Depense With {.montant = 5, .motif = "99 timbres"}, New Depense With {.montant = 3, .motif = "café"}}
            Using ci As New cCaisseInfo(New ECaisse.Caisse With {.id = 1, .idMag = 1, .[date] = New Date(2026, 3, 2)})
                ' The last argument comes back as fondCaisseVeille.
                ci.ComputeData(tickets, deps, 150)
                ' Cash is 20 - 10 = 10, with the 10.00 of the cancelled ticket left out.
                Assert.Equal({10.0, 6.0, 8.0, 6.0}, {ci.esp, ci.chq, ci.cb, ci.av})
                ' Card takings are also split by the card's info, here 8.00 under VISA.
                Assert.Equal(8.0, CDbl(ci.hashCB("VISA")))
                Assert.Equal(24.0, ci.CATTC)                     ' 40.00 sold less the 6.00 paid by credit note and the 10.00 returned
                ' 24.00 including tax / 1.2 = 20.00 excluding tax, and 4.00 of VAT.
                Assert.Equal(20.0, ci.CAHT)
                Assert.Equal(4.0, ci.TVA)
                Assert.Equal(2.0, ci.remise)
                ' nbrVentes is 3 when four tickets are given, one of them cancelled.
                Assert.Equal({3, 2}, {ci.nbrVentes, ci.nbrVentesReel})
                Assert.Equal(3.0, ci.nbrPieces)                  ' 4 sold, 1 returned
                Assert.Single(ci.ventesAnnulees)
                Assert.Equal({8.0, 5.0, 150.0}, {ci.depenses, ci.depenses99, ci.fondCaisseVeille})
                ' Matches the two payments of ticket 1.
                Assert.Equal(2, ci.CountTicketRegl(1))
            End Using
        End Sub

        <Fact>
        Public Sub Footprint_OfATicket_FailsOnceTheTicketIsChanged()
            Dim t = NewTicket(1, 0, Ligne(2, 20, 0), Regl(TypeRegl.Especes, 20))
            t.empreinte = cFootprint.ComputeTicketEmpreinte(t)
            ' A separate ticket with the same content gives the same footprint, so the footprint
            ' depends on the content, not on the object.
            Assert.Equal(t.empreinte, cFootprint.ComputeTicketEmpreinte(NewTicket(1, 0, Ligne(2, 20, 0), Regl(TypeRegl.Especes, 20))))
            ' The first line's amount goes from 20 to 2.
            t.TicketLignes(0).pVente = 2
            Assert.NotEqual(t.empreinte, cFootprint.ComputeTicketEmpreinte(t))
            Dim c As New ECaisse.Caisse With {.id = 1, .idMag = 1, .[date] = New Date(2026, 3, 2)}
            ' The till footprint changes with the list passed next to the Caisse, {1, 2} against
            ' {1}.
            Assert.NotEqual(cFootprint.ComputeCaisseEmpreinte(c, {1, 2}), cFootprint.ComputeCaisseEmpreinte(c, {1}))
        End Sub

    End Class

End Namespace
