Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports C1.Data
Imports Syvoza.slEtiq
Imports SB = Syvoza.slBase

Namespace Etiq003

    ' Labels: the sheet printing of the designer, the sort options, the article selection, the
    ' default label model and the file-format output.
    <Collection("slBase globals")>
    Public Class SlEtiqTests

        ''' <summary>
        ''' Empty subclass of the base workstation, so each test can install a workstation object of
        ''' its own as the global one.
        ''' </summary>
        Private Class Poste
            Inherits SB.cBasePoste
        End Class

        ''' <summary>
        ''' Installs a new workstation as SB.defs.MyPoste. The options a test sets therefore start
        ''' from a fresh object, and the "slBase globals" collection keeps these tests from running
        ''' in parallel on the same globals.
        ''' </summary>
        Private Shared Function NewPoste() As SB.cBasePoste
            Dim p As New Poste
            SB.defs.MyPoste = p
            Return p
        End Function

        ' The print list as the database gives it: one row per article (shop, model, size, EAN,
        ' PA, PV, quantity).
        Private Shared Function PrintList(ByVal ParamArray arts As Object()()) As C1DataView
            ' Built from the DSEtiqPrint definition of slDataLibrary, so the view has the
            ' EtiqPrintList columns that the print code reads.
            Dim ds As New C1DataSet With {.DataLibrary = "slDataLibrary", .SchemaClassName = "Syvoza.slDataLibrary.DataClass", .DataSetDef = "DSEtiqPrint"}
            Dim dv As New C1DataView With {.DataSet = ds, .TableViewName = "EtiqPrintList"}
            For Each a As Object() In arts
                ' Each inner array must hold seven values in the order of the assignments below; a
                ' shorter array throws when it is indexed.
                Dim r As C1DataRow = dv.AddNew()
                r("nomMag") = a(0)
                r("nomMod") = a(1)
                r("nomTail") = a(2)
                r("codeB_EAN") = a(3)
                r("PA") = a(4)
                r("PV") = a(5)
                r("quantite") = a(6)
            Next
            Return dv
        End Function

        ''' <summary>
        ''' Joins the cell's text children in ordinal order, so the assertion doesn't depend on the
        ''' order the label elements were added. A cell with no render object comes out as "-",
        ''' which marks an empty slot on the sheet.
        ''' </summary>
        Private Shared Function Texts(ByVal ro As C1.C1Preview.RenderObject) As String
            If ro Is Nothing Then Return "-"
            Return String.Join(" ", ro.Children.OfType(Of C1.C1Preview.RenderText)().Select(Function(t) t.Text).OrderBy(Function(t) t, StringComparer.Ordinal))
        End Function

        ' --- Jobs ---

        <Fact>
        Public Sub PrintSheet_StartsAtTheChosenSlot_FillsEachCopyFromItsArticle_AndGoesOnOnANewSheet()
            ' With fr-FR, the {0:C} strings built at the end of this test are formatted the same
            ' way as the printed PV.
            Thread.CurrentThread.CurrentCulture = New CultureInfo("fr-FR")
            NewPoste().PrintEtiqGroupByMag = False
            ' Replaced with a fresh manager, so the page created next is the one cEtiq finds by
            ' its PageId.
            gEtiqPageMgr = New cEtiqPageManager
            Dim page As cEtiqPage = gEtiqPageMgr.CreateEtiqPage("Planche 3x2")
            ' 3 rows by 2 columns gives six slots per sheet, and the loop over cells below reads
            ' exactly that grid.
            page.nbEtiqRow = 3
            page.nbEtiqCol = 2
            page.etiqWidth = 60
            page.etiqHeight = 30
            page.etiqSpaceWidth = 65
            page.etiqSpaceHeight = 35
            ' The page is kept in the manager before the label is built from its id.
            gEtiqPageMgr.PreserveEtiqPage(page)

            Dim sheets As New List(Of String), startText As String = Nothing
            ' The code string gives ten letters, one for each digit 0 to 9, which is how the PA is
            ' written on the label.
            Using etiq As New cEtiq(page.PageId, "Prix", codeTypeEnum.code, "ABCDEFGHIJ", typeEtiqEnum.product),
                    uc As New ucEtiq
                Assert.True(uc.Initialize(etiq))
                uc.currentDBLabelType = ProductLabelTypeEnum.pv
                ' Two elements per label: the PV at the top and the coded PA below it. This is why
                ' each filled cell holds two texts.
                uc.AddDBLabel(4, 4)
                uc.currentDBLabelType = ProductLabelTypeEnum.paCode
                uc.AddDBLabel(4, 40)
                ' Quantities 3 and 1 make four copies, which is the count the start dialog
                ' announces.
                Dim dv = PrintList({"Centre", "Pull", "M", "3700000000017", 12.5D, 19.9D, 3D},
                                   {"Centre", "Jupe", "S", "3700000000024", 20D, 35D, 1D})
                ' The first handler answers the start dialog and the second reads the preview and
                ' closes it.
                Using d As New SyvozaslConnect.DialogDriver(
                        Sub()
                            Dim f = Application.OpenForms.OfType(Of frmStartEtiq).First
                            startText = SyvozaslConnect.DialogDriver.Find(Of Label)(f, "lblCount").Text
                            ' Starting at row 2, column 2 leaves the first three slots in
                            ' row-major order empty. The three Pull copies then fill the last
                            ' three slots, and the Jupe copy has no slot left, so it begins a
                            ' second sheet.
                            SyvozaslConnect.DialogDriver.Find(Of NumericUpDown)(f, "nudRow").Value = 2
                            SyvozaslConnect.DialogDriver.Find(Of NumericUpDown)(f, "nudCol").Value = 2
                            f.AcceptButton.PerformClick()
                        End Sub,
                        Sub()
                            Dim prev = Application.OpenForms.OfType(Of Syvoza.slCommun.frmPrev).First
                            Dim doc = CType(prev.Document, C1.C1Preview.C1PrintDocument)
                            For Each t As C1.C1Preview.RenderTable In doc.Body.Children
                                Dim cells As New List(Of String)
                                For r As Integer = 0 To 2
                                    For c As Integer = 0 To 1
                                        cells.Add(Texts(t.Cells(r, c).RenderObject))
                                    Next
                                Next
                                sheets.Add(String.Join(" | ", cells))
                            Next
                            prev.Close()
                        End Sub)
                    ' PrintList isn't public, so it is called through reflection. The call must
                    ' return True for the print to count as done.
                    Dim printed = GetType(ucEtiq).GetMethod("PrintList", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(uc, New Object() {dv, True})
                    Assert.True(CBool(printed))
                End Using
            End Using
            ' 3 copies of Pull plus 1 of Jupe.
            Assert.Equal("Vous allez imprimer 4 étiquettes.", startText)
            ' PA 12,50 gives the digits 001250, each read as a letter of the code.
            Dim pull = String.Format("{0:C} AABCFA", 19.9), jupe = String.Format("{0:C} AACAAA", 35)
            ' Sheet one: three empty slots, then Pull three times. Sheet two: Jupe in the first
            ' slot and the rest empty.
            Assert.Equal({String.Format("- | - | - | {0} | {0} | {0}", pull), jupe & " | - | - | - | - | -"}, sheets.ToArray())
        End Sub

        <Fact>
        Public Sub SortOptions_AreKeptForTheWorkstation_AndOrderThePrintList()
            Dim poste = NewPoste()
            ' With no sort chosen and no grouping, the sort expression is empty.
            poste.PrintEtiqSort = PrintEtiqSort.undefined
            poste.PrintEtiqGroupByMag = False
            Assert.Equal("", Utils.GetEtiqListSort())
            Using f As New frmOptEtiqSort
                Using d As New SyvozaslConnect.DialogDriver(
                        Sub()
                            ' Sorting by supplier with grouping by shop gives the supplier order
                            ' prefixed by idMag.
                            SyvozaslConnect.DialogDriver.Find(Of RadioButton)(f, "rbFourn").Checked = True
                            SyvozaslConnect.DialogDriver.Find(Of CheckBox)(f, "chkGroupByMag").Checked = True
                            f.AcceptButton.PerformClick()
                        End Sub)
                    Assert.Equal(DialogResult.OK, f.ShowDialog())
                End Using
            End Using
            Assert.Equal("idMag, nomFourn, nomCat, nomMod, nomCoul, idTail, idLong", Utils.GetEtiqListSort())
            ' Only the sort is reset. The grouping chosen in the dialog stays on the workstation,
            ' so idMag alone remains.
            poste.PrintEtiqSort = PrintEtiqSort.undefined
            Assert.Equal("idMag", Utils.GetEtiqListSort())
        End Sub

        <Fact>
        Public Sub ArticleSelection_RefusesAReversedRange_ThenGivesTheRangeAndQuantity()
            Using f As New frmEtiqArtSelection
                Dim tbFrom = SyvozaslConnect.DialogDriver.Find(Of C1.Win.C1Input.C1TextBox)(f, "tbArtFrom")
                Dim tbTo = SyvozaslConnect.DialogDriver.Find(Of C1.Win.C1Input.C1TextBox)(f, "tbArtTo")
                Dim btOK = SyvozaslConnect.DialogDriver.Find(Of Button)(f, "btOK")
                Dim stillOpen As Boolean
                Using d As New SyvozaslConnect.DialogDriver(
                        Sub()
                            SyvozaslConnect.DialogDriver.Find(Of RadioButton)(f, "rbRange").Checked = True
                            ' 102 to 100 is a reversed range. It is refused with a message and the
                            ' form stays open, and the second handler then widens the end to 104.
                            tbFrom.Value = 102L
                            tbTo.Value = 100L
                            SyvozaslConnect.DialogDriver.Find(Of C1.Win.C1Input.C1TextBox)(f, "tbQuantite").Value = 2
                            btOK.PerformClick()
                        End Sub,
                        Sub()
                            stillOpen = f.Visible
                            tbTo.Value = 104L
                            btOK.PerformClick()
                        End Sub)
                    Assert.Equal(DialogResult.OK, f.ShowDialog())
                    Assert.True(stillOpen)
                    ' Only the reversed range raised a message; the corrected range passes
                    ' silently.
                    Assert.Single(d.Messages)
                    Assert.Contains("Le numéro d'article final doit être supérieur", d.Messages(0))
                End Using
                ' The range and the quantity are still readable after the dialog has closed.
                Assert.Equal({102L, 104L, 2L}, {f.FirstArt, f.LastArt, CLng(f.Quantite)})
            End Using
        End Sub

        <Fact>
        Public Sub DefaultModel_FileFormatAndPortAreKept_AndThePrintThenHasADefault()
            Dim poste = NewPoste()
            ' File format chosen, but with no format file and no port, so there is no default yet.
            poste.TypeFormatEtiqProduct = SB.TypeFormatEtiq.file
            poste.DefaultProductEtiqFileFormat = ""
            poste.ProductEtiqFileFormatPort = ""
            Assert.False(Utils.HasDefaultEtiq(typeEtiqEnum.product))
            ' Without a default, printing stops at a message.
            Using d As New SyvozaslConnect.DialogDriver()
                ' Printing without a default stops at a single message instead of printing.
                cEtiqPrint.StartPrint(SB.EtiqPrintOpt.Produit, True, False)
                Assert.Contains("Veuillez d'abord sélectionner un format", d.Messages.Single())
            End Using

            ' The dialog lists the format files of the Etiq folder under the startup path by their
            ' name without extension, so the list finds "Zebra".
            Dim dir = Path.Combine(Application.StartupPath, "Etiq")
            Directory.CreateDirectory(dir)
            Dim fab = Path.Combine(dir, "Zebra.fab")
            File.WriteAllText(fab, "^XA^FD[nomMod]^FS^XZ")
            Try
                Using f As New frmDefaultEtiq
                    Dim stillOpen As Boolean
                    Using d As New SyvozaslConnect.DialogDriver(
                            Sub()
                                Dim lst = SyvozaslConnect.DialogDriver.Find(Of ListBox)(f, "lstFormat")
                                lst.SelectedIndex = lst.FindStringExact("Zebra")
                                ' The port "USB" is refused with the one message counted below,
                                ' and the form stays open. The second handler then gives "com3".
                                SyvozaslConnect.DialogDriver.Find(Of TextBox)(f, "tbPort").Text = "USB"
                                f.AcceptButton.PerformClick()
                            End Sub,
                            Sub()
                                stillOpen = f.Visible
                                SyvozaslConnect.DialogDriver.Find(Of TextBox)(f, "tbPort").Text = "com3"
                                f.AcceptButton.PerformClick()
                            End Sub)
                        Assert.Equal(DialogResult.OK, f.ShowDialog(typeEtiqEnum.product))
                        Assert.True(stillOpen)
                        Assert.Single(d.Messages)
                    End Using
                End Using
            Finally
                ' Deleted in Finally, so a failed assertion doesn't leave the file for later
                ' tests.
                File.Delete(fab)
            End Try
            ' The stored format is a full path. The port is kept in upper case, so "com3" becomes
            ' "COM3".
            Assert.EndsWith("Zebra.fab", poste.DefaultProductEtiqFileFormat)
            Assert.Equal("COM3", poste.ProductEtiqFileFormatPort)
            Assert.True(Utils.HasDefaultEtiq(typeEtiqEnum.product))
        End Sub

        <Fact>
        Public Sub FileFormat_FillsTheFieldsOncePerCopy_AndRefusesAMissingFile()
            Dim fab = Path.GetTempFileName()
            ' Bracketed names are columns of the print list and are replaced per copy. [autre] is
            ' no column, so it passes through unchanged.
            File.WriteAllText(fab, "N" & vbCrLf & "A[nomMod] [nomTail] [PV] [autre]" & vbCrLf & "B[codeB_EAN]" & vbCrLf)
            Try
                Dim print As New cEtiqFileFormatPrint
                Assert.True(print.Initialize(fab))
                Dim dv = PrintList({"Centre", "Pull", "M", "3700000000017", 12.5D, 19.9D, 2D},
                                   {"Centre", "Jupe", "S", "3700000000024", 20D, 35D, 1D})
                ' PV 19.9 is written with two decimals and a dot. Quantity 2 gives two Pull blocks
                ' before the single Jupe block.
                Dim pull = "N" & vbCrLf & "APull M 19.90 [autre]" & vbCrLf & "B3700000000017" & vbCrLf
                Dim jupe = "N" & vbCrLf & "AJupe S 35.00 [autre]" & vbCrLf & "B3700000000024" & vbCrLf
                Assert.Equal(pull & pull & jupe, print.GetPrintData(dv))
            Finally
                File.Delete(fab)
            End Try
            Using d As New SyvozaslConnect.DialogDriver()
                ' The file was deleted above, so Initialize returns False and shows one message.
                Assert.False(New cEtiqFileFormatPrint().Initialize(fab))
                Assert.Contains("Le format d'étiquette par défaut est introuvable", d.Messages.Single())
            End Using
        End Sub

        <Fact>
        Public Sub TextElement_SavedWithoutAlignment_OpensAlignedTopLeft()
            ' The row sets position, size, text and font but gives no alignment, so the loaded
            ' label must fall back to TopLeft.
            Dim ds As New C1DataSet With {.DataLibrary = "slDataLibrary", .SchemaClassName = "Syvoza.slDataLibrary.DataClass", .DataSetDef = "DSEtiqControl"}
            Dim dv As New C1DataView With {.DataSet = ds, .TableViewName = "EtiqControl"}
            Dim r As C1DataRow = dv.AddNew()
            r("id") = 1
            r("type") = ctrlTypeEnum.label
            r("_Left") = 4
            r("_Top") = 4
            r("_Width") = 80
            r("_Height") = 20
            r("Texte") = "Soldes"
            r("FontName") = "Microsoft Sans Serif"
            r("FontSize") = 9D
            r("FontStyle") = 0
            Dim ctl As New cEtiqLabel
            ctl.LoadData(r)
            Using lbl As New Label
                ctl.LoadWindowsControl(lbl)
                Assert.Equal("Soldes", lbl.Text)
                Assert.Equal(System.Drawing.ContentAlignment.TopLeft, lbl.TextAlign)
            End Using
        End Sub

        ' --- Rules ---

        <Fact>
        Public Sub PageManager_ListsPagesByName_RefusesATakenName_AndForgetsADeletedPage()
            Dim mgr As New cEtiqPageManager
            ' Created in reverse order so that the sorted list shows the ordering comes from the
            ' names.
            For Each n In {"Planche B", "Planche A"}
                mgr.PreserveEtiqPage(mgr.CreateEtiqPage(n))
            Next
            ' Names are compared without case: "planche a" is taken, and the manager returns
            ' Nothing.
            Assert.Null(mgr.CreateEtiqPage("planche a"))
            Dim list = mgr.GetEtiqPageList().Cast(Of Syvoza.slTools.cListItem)().ToList()
            Assert.Equal({"Planche A", "Planche B"}, list.Select(Function(i) i.Value).ToArray())
            Assert.True(mgr.HasChanges)
            ' list(0) is "Planche A". The first delete succeeds, and the second finds nothing and
            ' returns False.
            Assert.True(mgr.DeleteEtiqPage(CInt(list(0).ID)))
            Assert.False(mgr.DeleteEtiqPage(CInt(list(0).ID)))
            Assert.Equal({"Planche B"}, mgr.GetEtiqPageList().Cast(Of Syvoza.slTools.cListItem)().Select(Function(i) i.Value).ToArray())
        End Sub

        <Fact>
        Public Sub PriceCodes_EncodeThePriceAsWrittenOrReversedOrAsAMarkRate()
            Thread.CurrentThread.CurrentCulture = New CultureInfo("fr-FR")
            ' 12.5 is written in cents over six digits (001250). The reversed code is that string
            ' backwards, 052100.
            Assert.Equal("001250", Utils.EncodeValue(12.5, codeTypeEnum.endroit, ""))
            Assert.Equal("052100", Utils.EncodeValue(12.5, codeTypeEnum.envers, ""))
            Assert.Equal("A35", Utils.EncodeValue(1.35, codeTypeEnum.txMarque, ""))
            ' 9 is no price-code type, so encoding throws.
            Assert.Throws(Of Syvoza.slTools.cTools.SyvozaException)(Function() Utils.EncodeValue(1, CType(9, codeTypeEnum), ""))
        End Sub

    End Class

End Namespace
