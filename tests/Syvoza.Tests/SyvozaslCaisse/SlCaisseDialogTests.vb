Imports System.Reflection
Imports System.Windows.Forms
Imports Syvoza.slBase
Imports Syvoza
Imports Syvoza.slCaisse
Imports Syvoza.Tests.SyvozaslConnect

Namespace SyvozaslCaisse

    ''' <summary>
    ''' The till dialogs that SyvozaCaisse opens before the sale screen: what the user enters and
    ''' what each hands back to its caller.
    ''' </summary>
    <Collection("slBase globals")>
    Public Class SlCaisseDialogTests

        ''' <summary>
        ''' A station with no overrides. The AvAc and currency tests use it as MyPoste so that the
        ''' data manager reads the local files with the base station.
        ''' </summary>
        Private Class Poste
            Inherits cBasePoste
        End Class

        <Fact>
        Public Sub Acompte_BadCodeOrAmountKeepsItOpen_ThenHandsBackCodeAmountAndNote()
            Using dlg As New frmAcompte
                Dim tbCode = DialogDriver.Find(Of TextBox)(dlg, "tbCodeBarre")
                Dim tbMontant = DialogDriver.Find(Of C1.Win.C1Input.C1TextBox)(dlg, "tbMontant")
                Dim btOK = DialogDriver.Find(Of Button)(dlg, "btOK")
                Dim open1 As Boolean, open2 As Boolean
                ' Three steps run in turn while the dialog is open. The code "12A4" with 50 is
                ' refused, then a 13-digit code with amount 0 is refused, then amount 50 with a
                ' note is accepted.
                Using driver As New DialogDriver(
                        Sub()
                            tbCode.Text = "12A4"
                            tbMontant.Value = 50D
                            btOK.PerformClick()
                        End Sub,
                        Sub()
                            open1 = dlg.Visible
                            tbCode.Text = "2000000012345"
                            tbMontant.Value = 0D
                            btOK.PerformClick()
                        End Sub,
                        Sub()
                            open2 = dlg.Visible
                            tbMontant.Value = 50D
                            DialogDriver.Find(Of TextBox)(dlg, "tbObs").Text = " Mme Durand, robe "
                            btOK.PerformClick()
                        End Sub)
                    ' Each refused step leaves the dialog visible. Two messages are expected, one
                    ' for each refusal.
                    Assert.Equal(DialogResult.OK, dlg.ShowDialog())
                    Assert.True(open1 AndAlso open2)
                    Assert.Equal(2, driver.Messages.Count)
                End Using
                Assert.Equal(2000000012345L, dlg.CodeBarre)
                Assert.Equal(50.0, dlg.Montant)
                ' The surrounding spaces of the note are trimmed away.
                Assert.Equal("Mme Durand, robe", dlg.Obs)
            End Using
        End Sub

        <Fact>
        Public Sub VentesDiff_LinesOfOneDateMakeOneSale_AndOKHandsThePickedSaleToTheSaleScreen()
            Dim file As String = Application.StartupPath & "\Data\VentesDiff.xml"
            Directory.CreateDirectory(Application.StartupPath & "\Data")
            Dim saved As cAccessRightsMgr = slBase.defs.gAccessRights
            Try
                Using ds As New C1.Data.C1DataSet With {.DataLibrary = "slDataLibrary", .DataSetDef = "_DSVenteDiff", .SchemaClassName = "Syvoza.slDataLibrary.DataClass"}
                    Using dv As New C1.Data.C1DataView With {.DataSet = ds, .TableViewName = "_VenteDiff"}
                        For Each l In {({"1", "10/03/2026 10:15:00", "1001", "2", "15"}), ({"2", "10/03/2026 10:15:00", "1002", "1", "40"}), ({"3", "11/03/2026 16:00:00", "1003", "1", "9.5"})}
                            Dim r As C1.Data.C1DataRow = dv.AddNew()
                            r("id") = CInt(l(0)) : r("dateVente") = CDate(l(1)) : r("codeB") = l(2)
                            ' The invariant culture makes "9.5" parse the same on any machine.
                            r("qte") = CDec(l(3)) : r("pVendu") = Decimal.Parse(l(4), Globalization.CultureInfo.InvariantCulture)
                            r("vendeurId") = 7 : r("vendeurStr") = "Julie" : r("nomClient") = "Durand"
                            r.EndEdit()
                        Next
                    End Using
                    Syvoza.slCommun.Utils.WriteCryptedXML(ds, file)
                End Using
                ' Builds its own rights manager: level L3 gets the password "vendeur" and the
                ' VentesDiff right, then that password switches to L3. The previous manager is put
                ' back in Finally.
                slBase.defs.gAccessRights = New cAccessRightsMgr
                slBase.defs.gAccessRights.ChangePassword(AccessLevel.L3, "vendeur")
                slBase.defs.gAccessRights.SetAccess(AccessLevel.L3, UserAccess.VentesDiff, True)
                slBase.defs.gAccessRights.ChangeLevel("vendeur")

                Using dlg As New frmVentesDiff
                    Dim grid = DialogDriver.Find(Of C1.Win.C1FlexGrid.C1FlexGrid)(dlg, "fgVentes")
                    Dim rows As Integer, total As Object = Nothing
                    Using driver As New DialogDriver(
                            Sub()
                                rows = grid.Rows.Count
                                total = grid(1, 4)
                                grid.Row = 1
                                DialogDriver.Find(Of Button)(dlg, "btOK").PerformClick()
                            End Sub)
                        Assert.Equal(DialogResult.OK, dlg.ShowDialog())
                    End Using
                    ' Three rows means the header plus two sales, one per date.
                    Assert.Equal(3, rows)
                    ' Column 4 of the first sale is its total: 2 × 15 + 1 × 40 = 70.
                    Assert.Equal(70.0, CDbl(total))
                    Dim vd As cVenteDiff = dlg.VenteDiff
                    Assert.Equal(1, vd.idVenteDiff)
                    Assert.Equal(7, vd.idVendeur)
                    Assert.Equal("Julie", vd.nomVendeur)
                    ' The picked sale keeps both lines of its date, in id order, with their
                    ' quantities and prices.
                    Assert.Equal({1001L, 1002L}, vd.artList.Select(Function(a) a.idArt))
                    Assert.Equal({2.0, 1.0}, vd.artList.Select(Function(a) a.qtt))
                    Assert.Equal({15.0, 40.0}, vd.artList.Select(Function(a) a.pv))
                End Using
            Finally
                slBase.defs.gAccessRights = saved
                System.IO.File.Delete(file)
            End Try
        End Sub

        <Fact>
        Public Sub AvAc_DepositsOrCreditNotesOfTheShop_UnusedOnly_AndNothingToPick()
            ' This overwrites the same DBMiscData.xml that Prepare writes. The shared "slBase
            ' globals" collection keeps xUnit from running these classes in parallel.
            Dim file As String = Application.StartupPath & "\Data\DBMiscData.xml"
            Directory.CreateDirectory(Application.StartupPath & "\Data")
            Try
                Using ds As New C1.Data.C1DataSet With {.DataLibrary = "slDataLibrary", .DataSetDef = "DSCaisseOptions", .SchemaClassName = "Syvoza.slDataLibrary.DataClass"}
                    Using dv As New C1.Data.C1DataView With {.DataSet = ds, .TableViewName = "AvAc"}
                        ' Credit note (idArt -1), deposit, gift card, used deposit.
                        For Each l In {({"1", "-1", "Martin", "0", ""}), ({"2", "2000000012345", "Durand", "0", ""}), ({"3", "2000000099999", "Petit", "1", ""}), ({"4", "2000000011111", "Leroy", "0", "55"})}
                            Dim r As C1.Data.C1DataRow = dv.AddNew()
                            r("id") = CInt(l(0)) : r("idArt") = CLng(l(1)) : r("client") = l(2) : r("isCadeau") = CInt(l(3))
                            ' An empty fifth field becomes DBNull, meaning not used yet. Row 4 is
                            ' marked as used by ticket 55.
                            r("idTicketUtil") = If(l(4) = "", CObj(DBNull.Value), CInt(l(4)))
                            r("idMag") = 0 : r("idTicket") = 10 : r("montant") = 20D : r("dateAvAc") = Now : r("obs") = ""
                            r.EndEdit()
                        Next
                    End Using
                    Syvoza.slCommun.Utils.WriteCryptedXML(ds, file)
                End Using
                slBase.defs.MyPoste = New Poste
                Syvoza.slCommun.defs.gGlobalOptions = New Syvoza.slCommun.cGlobalOptions
                Syvoza.slCaisse.defs.caisseDataMgr = New cCaisseDataMgr(0)

                ' The dialog is run in both modes. True lists deposits and False lists credit
                ' notes.
                For Each acompte In {True, False}
                    Using dlg As New frmAvAc
                        Dim grid = DialogDriver.Find(Of C1.Win.C1FlexGrid.C1FlexGrid)(dlg, "fgResult")
                        Dim clients As New List(Of String), canPick As Boolean = True, title As String = ""
                        Using driver As New DialogDriver(
                                Sub()
                                    For i As Integer = 1 To grid.Rows.Count - 1
                                        clients.Add(CStr(grid(i, 2)))
                                    Next
                                    canPick = DialogDriver.Find(Of Button)(dlg, "btOK").Visible
                                    title = dlg.Text
                                    DialogDriver.Find(Of Button)(dlg, "btCancel").PerformClick()
                                End Sub)
                            dlg.ShowDialog(acompte)
                        End Using
                        ' Only one row appears in each mode. The gift card is excluded, and so is
                        ' the deposit already used.
                        Assert.Equal(If(acompte, "Durand", "Martin"), String.Join(",", clients))
                        Assert.Equal(If(acompte, "Liste des acomptes", "Liste des avoirs"), title)
                        ' The OK button stays hidden in both modes, so nothing can be picked and
                        ' the step closes the dialog with Cancel.
                        Assert.False(canPick)
                    End Using
                Next
            Finally
                System.IO.File.Delete(file)
            End Try
        End Sub

        ' A key as the form sees it first (KeyPreview), typed in the control c.
        Private Shared Sub Press(ByVal f As Form, ByVal c As Control, ByVal e As EventArgs)
            ' The control is made active first so that the form's handlers see it as the field
            ' where the key was typed.
            f.ActiveControl = c
            Dim handler As String = If(TypeOf e Is KeyPressEventArgs, "OnKeyPress", "OnKeyDown")
            ' The form's protected handler is invoked through Control's method. Any EventArgs that
            ' is not a KeyPressEventArgs goes to OnKeyDown, whose Invoke accepts only a
            ' KeyEventArgs.
            GetType(Control).GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {e})
        End Sub

        <Fact>
        Public Sub Cash_EnterInTheCashFieldRefusesAnAmountAboveWhatIsDue()
            ' 50 due; the cashier types 80 paid, 100 handed over, Enter in the cash field.
            Using dlg As New frmCompEsp
                ' The first step's 80 is above the 50 due and must be refused with the dialog
                ' still visible. The second step lowers it to 50, which closes the dialog with OK.
                Dim open As Boolean
                Using driver As New DialogDriver(
                        Sub()
                            dlg.tbEspMontant.Value = 80.0
                            dlg.tbEspEncaisse.Value = 100.0
                            Press(dlg, dlg.tbEspEncaisse, New KeyEventArgs(Keys.Return))
                        End Sub,
                        Sub()
                            open = dlg.Visible
                            dlg.tbEspMontant.Value = 50.0
                            Press(dlg, dlg.tbEspEncaisse, New KeyEventArgs(Keys.Return))
                        End Sub)
                    Assert.Equal(DialogResult.OK, dlg.ShowDialog(50.0))
                    Assert.True(open)
                    ' Only the first Enter produces a message.
                    Assert.Equal(1, driver.Messages.Count)
                End Using
                Assert.Equal(50.0, dlg.Montant)
                Assert.Equal(100.0, dlg.Encaisse)
            End Using
        End Sub

        <Fact>
        Public Sub Cheques_EnterOnTheDateOfASplitLine_KeepsThatLinesAmount()
            ' 100 split in three cheques of 34, 33 and 33; Enter on the second cheque's date.
            Using dlg As New frmCompChq
                ' Starts at -1 so that a step that never ran would fail the assertion.
                Dim second As Double = -1
                Using driver As New DialogDriver(
                        Sub()
                            dlg.tbEch1.Value = 34
                            ' The second and third fields are enabled before their values are set:
                            ' 34 + 33 + 33 = 100.
                            dlg.tbEch2.Enabled = True : dlg.tbEch2.Value = 33
                            dlg.tbEch3.Enabled = True : dlg.tbEch3.Value = 33
                            Press(dlg, dlg.dtp2, New KeyPressEventArgs(ChrW(13)))
                            second = CDbl(dlg.tbEch2.Value)
                            ' Setting DialogResult on a modal form closes it, which ends
                            ' ShowDialog.
                            dlg.DialogResult = DialogResult.Cancel
                        End Sub)
                    dlg.ShowDialog(100.0)
                End Using
                Assert.Equal(33.0, second)
            End Using
        End Sub

        <Fact>
        Public Sub Currency_EnterInTheEuroField_OffersTheChangeOfThatPayment()
            Dim file As String = Application.StartupPath & "\Data\DBMiscData.xml"
            Directory.CreateDirectory(Application.StartupPath & "\Data")
            Try
                Using ds As New C1.Data.C1DataSet With {.DataLibrary = "slDataLibrary", .DataSetDef = "DSCaisseOptions", .SchemaClassName = "Syvoza.slDataLibrary.DataClass"}
                    Using dv As New C1.Data.C1DataView With {.DataSet = ds, .TableViewName = "Devises"}
                        Dim r As C1.Data.C1DataRow = dv.AddNew()
                        ' The Devises table is written with a single currency at rate 1.25,
                        ' matching the 100 euros / 80 dollars of the scenario.
                        r("id") = 1 : r("nom") = "Dollar" : r("taux") = 1.25 : r.EndEdit()
                    End Using
                    Syvoza.slCommun.Utils.WriteCryptedXML(ds, file)
                End Using
                slBase.defs.MyPoste = New Poste
                Syvoza.slCommun.defs.gGlobalOptions = New Syvoza.slCommun.cGlobalOptions
                Syvoza.slCaisse.defs.caisseDataMgr = New cCaisseDataMgr(0)

                ' 100 euros due (80 dollars); the cashier types 125 euros and presses Enter.
                Using dlg As New frmCompDevise
                    Dim change As Object = Nothing
                    ' This WinForms timer ticks on the UI thread while the modal dialogs run.
                    ' Every 50 ms it looks for a visible change dialog, records its euro change
                    ' and closes it with OK.
                    Using prompt As New Timer With {.Interval = 50}
                        AddHandler prompt.Tick,
                            Sub()
                                ' ToArray copies the forms first, because closing one changes
                                ' Application.OpenForms during the loop.
                                For Each f In Application.OpenForms.OfType(Of frmCompDeviseRendu)().Where(Function(x) x.Visible).ToArray()
                                    change = f.neRendreE.Value
                                    f.DialogResult = DialogResult.OK
                                Next
                            End Sub
                        prompt.Start()
                        Using driver As New DialogDriver(
                                Sub()
                                    dlg.neVerseE.Value = 125.0
                                    Press(dlg, dlg.neVerseE, New KeyPressEventArgs(ChrW(13)))
                                End Sub)
                            Assert.Equal(DialogResult.OK, dlg.ShowDialog(100.0, False))
                        End Using
                    End Using
                    ' 125 handed over for 100 due leaves 25 in change. Both the change dialog and
                    ' RenduEuro(False) must show it.
                    Assert.Equal(25.0, CDbl(change))
                    Assert.Equal(25.0, dlg.RenduEuro(False))
                    Assert.Equal(100.0, dlg.VerseDevise)
                End Using
            Finally
                System.IO.File.Delete(file)
            End Try
        End Sub

    End Class

End Namespace
