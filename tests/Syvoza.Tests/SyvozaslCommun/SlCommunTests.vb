Imports System.Collections.Specialized
Imports System.Globalization
Imports Syvoza.slBase
Imports SC = Syvoza.slCommun

Namespace Commun012

    Public Class SlCommunTests

        ' --- Jobs ---

        <Fact>
        Public Sub TicketPrintedToAFileWhenThePortIsNoCOMPort()
            ' A fresh options object keeps port settings from earlier tests out of this one; with
            ' the port name SCR, the printed text is read back from ticket0.tmp in the
            ' application's startup folder.
            SC.defs.gTicketOptMgr = New SC.cTicketOptMgr
            SC.defs.gTicketOptMgr.PortName = "SCR"
            Using tp As New SC.cTicketPrinter
                ' The file is read only after the Using block has disposed the printer, so the
                ' asserts see everything the printer wrote.
                tp.PrintArt("Manteau", 112.5, SC.defs.TicketLineMode.EMPHASIZED, True)
            End Using
            ' Encoding.Default is the system's ANSI code page, so accented text reads back as
            ' written.
            Dim ticket As String = File.ReadAllText(Path.Combine(Windows.Forms.Application.StartupPath, "ticket0.tmp"), Text.Encoding.Default)
            Assert.Contains("Manteau", ticket)
            ' The price 112.5 must appear with two decimals and the current culture's decimal
            ' separator, so the expected text is built from NumberFormat: "112,50" under a comma
            ' culture, "112.50" under a dot culture.
            Assert.Contains("112" & CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & "50", ticket)
        End Sub

        <Fact>
        Public Sub PriceRoundedThroughTheRoundingPanel()
            ' The control is initialised before its properties are set, the order this test relies
            ' on.
            Using uc As New SC.ucArrondi
                uc.InitControl()
                ' "au 1/2 euro" in the panel's list
                uc.type = TypeArrondi.BILLET
                ' PROCHE rounds to the nearest step in either direction.
                uc.sens = SensArrondi.PROCHE
                Assert.Equal(TypeArrondi.BILLET, uc.type)
                ' 12.3 is 30 cents past the euro, between 25 and 75, so it rounds to the half
                ' euro, 12.5. RoundingRules checks the same case.
                Assert.Equal(12.5, uc.ComputeValue(12.3))
            End Using
        End Sub

        <Fact>
        Public Sub TicketAndDisplayOptionsSavedAndReadBack()
            ' The options are saved by one set of instances and read by fresh ones through
            ' LoadOptions, so the values must travel through storage and not stay in the objects.
            Dim tOpt As New SC.cTicketOptMgr
            tOpt.PortName = "COM4"
            tOpt.PortConfig = "19200,8,One,None,None"
            ' The default property stores text lines by index. The fiscal ticket test uses index 6
            ' for a footer line.
            tOpt(1) = "Magasin Test"
            tOpt.SaveOptions()
            Dim aOpt As New SC.cAfficheurOptMgr
            aOpt.ComPort = 3
            aOpt.Msg1Line1 = "Bienvenue"
            aOpt.SaveOptions()

            Dim tRead As New SC.cTicketOptMgr
            tRead.LoadOptions()
            Assert.Equal("COM4", tRead.PortName)
            Assert.Equal("19200,8,One,None,None", tRead.PortConfig)
            Assert.Equal("Magasin Test", tRead(1))
            Dim aRead As New SC.cAfficheurOptMgr
            aRead.LoadOptions()
            Assert.Equal(3, aRead.ComPort)
            Assert.Equal("Bienvenue", aRead.Msg1Line1)
        End Sub

        <Fact>
        Public Sub UserDateShortcutSavedAndReadBackWithoutTheDefaults()
            ' Deleting x first clears what an earlier run saved, so adding X can succeed.
            Dim mgr As New SC.cDateShortcutMgr
            mgr.Initialize()
            mgr.DeleteShortcut("x"c)
            ' The key is given as X but is saved and read back as x, so keys are stored in lower
            ' case.
            Assert.True(mgr.AddShortcut("X"c, "Soldes", "2026-07-01", "2026-07-31"))
            ' a is already a default shortcut, so adding it again is refused.
            Assert.False(mgr.AddShortcut("a"c, "Autre", "", ""))
            mgr.SaveShortcuts()

            ' Only the user's shortcut reaches the saved table, not the defaults.
            Dim saved As Hashtable = CType(Syvoza.slConfigMgr.ConfigurationManager.Read("DateShortcuts"), Hashtable)
            Assert.Equal(New Object() {"x"}, saved.Keys.Cast(Of Object).ToArray())
            Dim read As New SC.cDateShortcutMgr
            read.Initialize()
            ' The list holds the defaults a, j, m and s followed by the saved x.
            Assert.Equal("ajmsx", read.ShortcutStringList)
            Assert.True(read.IsDefault("A"c))
            Assert.Equal(New Date(2026, 7, 31), read.GetEndDate("x"c))
            ' The default m has no fixed start, so it gives Date.MinValue.
            Assert.Equal(Date.MinValue, read.GetStartDate("m"c))
        End Sub

        <Fact>
        Public Sub SerialPortSettingsEditedAndWrittenBack()
            ' The five fields are baud rate, data bits, stop bits, parity and handshake. The
            ' dialog must give them back unchanged.
            Using dlg As New SC.frmCOMOptions("19200,7,Two,Even,XOnXOff")
                Assert.Equal("19200,7,Two,Even,XOnXOff", dlg.SelectedConfig)
            End Using
            ' An empty string falls back to 9600 baud and no parity.
            Dim cfg As New SC.cCOMPortConfig("")
            Assert.Equal(9600, cfg.BaudRate)
            Assert.Equal(IO.Ports.Parity.None, cfg.Parity)
        End Sub

        <Fact>
        Public Sub GraphBindsADotSeriesOfMoreThanAHundredPoints()
            Dim dt As New System.Data.DataTable
            dt.Columns.Add("jour", GetType(String))
            dt.Columns.Add("ca", GetType(Double))
            ' 150 rows make the series longer than a hundred points.
            For i As Integer = 1 To 150
                dt.Rows.Add("J" & i, i * 10.0)
            Next
            Using g As New SC.ucGraph
                g.BindSeries(dt.DefaultView, "ca", 0, "jour")
                ' The dot series is bound over the same view after BindSeries. The assert below
                ' shows that all 150 Y values are kept.
                g.BindSeriesDot(dt.DefaultView, "ca", 0)
                Assert.Equal(150, g.GetChart().ChartGroups(0).ChartData.SeriesList(0).Y.Length)
            End Using
        End Sub

        <Fact>
        Public Sub MaxDiscountEditedInTheOptions()
            ' String.Format writes 0.35 with the current culture's separator, so the expected text
            ' matches whatever the control formats.
            Dim opt As String = String.Format("True|{0}|secret|True", 0.35)
            Using uc As New SC.ucMaxRemise
                uc.Initialize(opt)
                Assert.Equal(opt, uc.Formule())
            End Using
        End Sub

        <Fact>
        Public Sub InventoryFormatEditedAndGivenBack()
            Using uc As New SC.ucFormatInventaire
                ' Data must give back the initialising string field for field, including its ";"
                ' separator.
                uc.Initialize("invent*|1|6|8|6|1|;")
                Assert.Equal("invent*|1|6|8|6|1|;", uc.Data)
            End Using
        End Sub

        <Fact>
        Public Sub FiscalTicketTotalledBeforeItsFirstPaymentWithoutFooter()
            SC.defs.gTicketOptMgr = New SC.cTicketOptMgr
            SC.defs.gTicketOptMgr.PortName = "SCR"
            SC.defs.gTicketOptMgr(6) = "Merci de votre visite"
            Using tp As New SC.cTicketPrinter
                tp.SetFiscalTicketMode(SC.EpsonFiscalTicketMode.NoPrintFooter, False)
                tp.BeginFiscalTicket()
                ' The quantity 2 is printed ahead of the article as "2 x Manteau".
                tp.PrintArtFiscal("Manteau", 2, 100)
                tp.PrintArtFiscalDiscount("Remise", 10)
                tp.PrintFiscalRegl("Especes", 50)
                tp.PrintFiscalRegl("Carte", 40)
                tp.PrintFooter(False)
            End Using
            Dim ticket As String = File.ReadAllText(Path.Combine(Windows.Forms.Application.StartupPath, "ticket0.tmp"), Text.Encoding.Default)
            Assert.Contains("2 x Manteau", ticket)
            ' Only the text before the first payment line is searched, so the total of 90 must
            ' already be printed there. The payments 50 + 40 add up to that same figure.
            Assert.Contains("90" & CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & "00", ticket.Substring(0, ticket.IndexOf("Especes")))
            Assert.DoesNotContain("Merci", ticket)
        End Sub

        ' --- Rules ---

        <Fact>
        Public Sub FiscalPrinterKnownByTheUSBTicketPrinterName()
            SC.defs.gTicketOptMgr = New SC.cTicketOptMgr
            ' With UseUSBPrinter on, the fiscal printer is recognised from the USB printer name
            ' alone: the first name gives True and the second gives False.
            SC.defs.gTicketOptMgr.UseUSBPrinter = True
            SC.defs.gTicketOptMgr.USBPrinterName = "EPSON FP-81 II"
            Assert.True(SC.Utils.UseFiscalPrinter())
            SC.defs.gTicketOptMgr.USBPrinterName = "EPSON TM-T20"
            Assert.False(SC.Utils.UseFiscalPrinter())
        End Sub

        <Fact>
        Public Sub ChequeNotPrintedWhileThePayeeAndCityAreUnset()
            Dim opt As New SC.cTicketOptMgr
            ' Turning cheque printing on is not enough: CanPrintChq stays false until both the
            ' payee and the city are set.
            opt.PrintCheque = True
            Assert.False(opt.CanPrintChq)
            opt.OrdreCheque = "Fenbero"
            opt.VilleCheque = "Lyon"
            Assert.True(opt.CanPrintChq)
        End Sub

        <Fact>
        Public Sub TicketLinesFramedAndBroken()
            SC.defs.gTicketOptMgr = New SC.cTicketOptMgr
            SC.defs.gTicketOptMgr.PortName = "SCR"
            Using tp As New SC.cTicketPrinter
                ' WithStars centres the text in a 40-character line. "CARTE" with a space on each
                ' side is 7 characters, which leaves 33 stars, 16 on the left and 17 on the right.
                tp.PrintLn("CARTE", SC.defs.TicketLineMode.WithStars)
                ' AutoBreak breaks at a word boundary. "Livraison du magasin central vers le" is
                ' 36 characters, and adding " magasin" would make it 44, which is more than 40.
                tp.PrintLn("Livraison du magasin central vers le magasin de Lyon", SC.defs.TicketLineMode.AutoBreak)
            End Using
            ' Lines are split on LF, and the asserts match with EndsWith, so text printed before
            ' each line's content does not matter.
            Dim lines() As String = File.ReadAllText(Path.Combine(Windows.Forms.Application.StartupPath, "ticket0.tmp"), Text.Encoding.Default).Split(ChrW(10))
            Assert.Contains(lines, Function(l) l.EndsWith(New String("*"c, 16) & " CARTE " & New String("*"c, 17)))
            Assert.Contains(lines, Function(l) l.EndsWith("Livraison du magasin central vers le"))
            Assert.Contains(lines, Function(l) l.EndsWith("magasin de Lyon"))
        End Sub

        <Fact>
        Public Sub RoundingRules()
            ' The lambda shortens the calls. u is the fixed last digit that DIXEURO uses.
            Dim r = Function(v As Double, t As TypeArrondi, s As SensArrondi, u As Integer) SC.Utils.ComputeArrondiValue(v, t, s, u)
            ' half euro: below 25 cents down, from 75 cents up, otherwise .5
            Assert.Equal(12.0, r(12.2, TypeArrondi.BILLET, SensArrondi.PROCHE, 0))
            Assert.Equal(12.5, r(12.3, TypeArrondi.BILLET, SensArrondi.PROCHE, 0))
            Assert.Equal(13.0, r(12.8, TypeArrondi.BILLET, SensArrondi.PROCHE, 0))
            ' PLUSBAS always goes down to the step below: 12.7 becomes 12.5, not 13.
            Assert.Equal(12.5, r(12.7, TypeArrondi.BILLET, SensArrondi.PLUSBAS, 0))
            ' PLUSHAUT goes up as soon as the value passes a step: 12.51 becomes 13.
            Assert.Equal(13.0, r(12.51, TypeArrondi.BILLET, SensArrondi.PLUSHAUT, 0))
            ' tens shifted by the fixed unit
            Assert.Equal(19.0, r(23, TypeArrondi.DIXEURO, SensArrondi.PROCHE, 9))
            Assert.Equal(29.0, r(23, TypeArrondi.DIXEURO, SensArrondi.PLUSHAUT, 9))
            ' 0 or 5 euros
            Assert.Equal(20.0, r(22, TypeArrondi.CINQEURO, SensArrondi.PROCHE, 0))
            ' 22 is 2 from 20 and 3 from 25, so it rounds to 20. 23 is 3 from 20 and 2 from 25, so
            ' it rounds to 25.
            Assert.Equal(25.0, r(23, TypeArrondi.CINQEURO, SensArrondi.PROCHE, 0))
            Assert.Equal(30.0, r(25.1, TypeArrondi.CINQEURO, SensArrondi.PLUSHAUT, 0))
            ' DIXCENT rounds to tenths: 1.21 rounded up gives 1.3.
            Assert.Equal(1.3, r(1.21, TypeArrondi.DIXCENT, SensArrondi.PLUSHAUT, 0))
        End Sub

        <Fact>
        Public Sub EANCheckDigit()
            SC.defs.gGlobalOptions = New SC.cGlobalOptions
            SC.defs.gGlobalOptions.IdEAN = "200"
            ' The prefix 200 and the number 45 fill 12 digits as 200000000045. Weighting these
            ' digits 1, 3, 1, 3 from the left gives 2 + 4 + 15 = 21, so the check digit is (10 −
            ' 1) mod 10 = 9.
            Dim ean As String = SC.Utils.BuildEAN(45)
            Assert.Equal("2000000000459", ean)
            Assert.True(slTools.cTools.CheckEAN(ean))
            ' The same code with a wrong last digit must fail the check.
            Assert.False(slTools.cTools.CheckEAN("2000000000458"))
        End Sub

        <Fact>
        Public Sub GlobalOptionsTakeDefaultsForMissingFields()
            Dim opt As New SC.cGlobalOptions
            ' The fields are separated by ¤. Only the first three are given here, so every later
            ' field keeps its default.
            opt.SetOptions("3¤srv¤True")
            Assert.Equal(3.0, opt.TauxMarqueMin)
            Assert.Equal("srv", opt.ServerName)
            Assert.True(opt.UseLongueur)
            Assert.Equal("55555", opt.IdEAN)
            Assert.Equal("Soldes", opt.MessageSolde)
            Assert.False(opt.AutoNumBC)
        End Sub

        <Fact>
        Public Sub GlobalOptionsSetAgainReplaceTheEarlierOnes()
            Dim opt As New SC.cGlobalOptions
            opt.SetOptions("3¤srv¤True")
            ' A second call replaces all three given fields instead of merging them with the first
            ' string.
            opt.SetOptions("4¤central¤False")
            Assert.Equal(4.0, opt.TauxMarqueMin)
            Assert.Equal("central", opt.ServerName)
            Assert.False(opt.UseLongueur)
        End Sub

        <Fact>
        Public Sub MaxDiscountParsedAndFormatted()
            Dim mr As New SC.cMaxRemise(String.Format("True|{0}|secret|True", 0.35))
            Assert.True(mr.UseMaxRemise)
            Assert.Equal(0.35, mr.MaxRemise)
            Assert.Equal("secret", mr.Password)
            ' Formatting, parsing the result and formatting again gives the same text, so Format
            ' and the parser agree.
            Assert.Equal(mr.Format, New SC.cMaxRemise(mr.Format).Format)
            ' a password holding "|" makes five parts: the defaults stay
            Dim bad As New SC.cMaxRemise("True|0|a|b|True")
            ' The defaults kept are off, with a 0.2 rate.
            Assert.False(bad.UseMaxRemise)
            Assert.Equal(0.2, bad.MaxRemise)
        End Sub

        <Fact>
        Public Sub VersionsCompared()
            ' The parts are compared as numbers, so 10 beats 9 and 3 loses to 40 does not matter.
            ' As strings, "2.10" would sort before "2.9".
            Assert.True(SC.Utils.CompareVersion("2.10.3", "2.9.40") > 0)
            ' Commas and dots are both accepted as part separators.
            Assert.Equal(0, SC.Utils.CompareVersion("2,5,13", "2.5.13"))
            Assert.True(SC.Utils.CompareVersion("1.0.0", "1.0.1") < 0)
        End Sub

        <Fact>
        Public Sub KeyedListKeepsInsertionOrder()
            Dim kl As IOrderedDictionary = New SC.cKeyedList
            kl.Add("b", 2)
            kl.Add("c", 3)
            kl.Insert(0, "a", 1)
            ' An integer index addresses by position, so position 1, which is b after the insert,
            ' becomes 20.
            kl(1) = 20
            Assert.Equal(New Object() {"a", "b", "c"}, kl.Keys.Cast(Of Object).ToArray())
            Assert.Equal(20, kl("b"))
            ' Removing position 0 drops a, so the enumeration starts at b.
            kl.RemoveAt(0)
            Dim en As IDictionaryEnumerator = kl.GetEnumerator()
            Assert.True(en.MoveNext())
            Assert.Equal("b", en.Key)
            ' A duplicate key throws and leaves the count at 2.
            Assert.Throws(Of ArgumentException)(Sub() kl.Add("c", 4))
            Assert.Equal(2, kl.Count)
        End Sub

        <Fact>
        Public Sub InventoryLinesReadAndWritten()
            Using fi As New SC.cFormatInventaire
                ' In this fixed-width layout the code is padded to 6 digits and the quantity to 4,
                ' separated by a space. The default property returns the code part.
                fi.Initialize("inv.txt|1|6|8|4")
                Assert.Equal("000042 0003", fi.FormatLine(42, 3))
                Assert.Equal("000042", fi("000042 0003"))
                Assert.Equal(3, fi.Qte("000042 0003"))
                Assert.False(fi.HasPrice("000042 0003"))
                ' The price is read from a third field when the line has one.
                Assert.Equal(12.5, fi.Price("000042 0003 12.50"))
                ' With the sixth field set to 1, the seventh field ";" separates the values and no
                ' padding is applied.
                fi.Initialize("inv.txt|0|0|0|0|1|;")
                Assert.Equal("123;7", fi.FormatLine(123, 7))
                Assert.Equal(7, fi.Qte("123;7"))
                Assert.False(fi.HasPrice("123;7"))
                Assert.Equal(4.5, fi.Price("123;7;4,5"))
                ' A format with only three fields is rejected with SyvozaException.
                Assert.Throws(Of slTools.cTools.SyvozaException)(Sub() fi.Initialize("inv.txt|1|6"))
            End Using
        End Sub

    End Class

End Namespace
