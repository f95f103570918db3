Imports System.Reflection
Imports System.Windows.Forms
Imports Syvoza.slFidele
Imports SB = Syvoza.slBase
Imports SC = Syvoza.slCommun

Namespace Fidele009

    ' Loyalty cards: the search and the creation screens, the formula panel of the options, and
    ' the discount each formula gives on a sale.
    <Collection("slBase globals")>
    Public Class SlFideleTests

        ''' <summary>
        ''' Empty subclass, so a test can install a workstation of its own as the global one.
        ''' </summary>
        Private Class Poste
            Inherits SB.cBasePoste
        End Class

        ' A till of shop 1 with no connection: the central's default options, the given formula.
        Private Shared Sub TillOffline(ByVal formule As String, Optional ByVal formuleLocale As String = "")
            ' Options are reset from an empty option string before the formula is set, so each
            ' test starts from the same central options.
            SC.defs.gGlobalOptions = New SC.cGlobalOptions
            SC.defs.gGlobalOptions.SetOptions("")
            SC.defs.gGlobalOptions.FormuleFidel = formule
            Dim p As New Poste
            p.posteInfo.m_idMag = 1
            ' The till's own formula; empty unless a test gives one.
            p.posteInfo.m_FormuleFidelLocal = formuleLocale
            SB.defs.MyPoste = p
        End Sub

        ' A key as the form sees it first (KeyPreview), typed in the control c.
        Private Shared Sub Press(ByVal f As Form, ByVal c As Control, ByVal e As EventArgs)
            ' The active control is set first so the form's handler sees the key as typed in c.
            ' KeyPressEventArgs go to OnKeyPress and any other args go to OnKeyDown. Both are
            ' protected, hence the reflection.
            f.ActiveControl = c
            Dim handler As String = If(TypeOf e Is KeyPressEventArgs, "OnKeyPress", "OnKeyDown")
            GetType(Control).GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {e})
        End Sub

        ''' <summary>
        ''' Keys start at 1 in argument order, so l(1) is the first line of the sale.
        ''' </summary>
        Private Shared Function Lignes(ByVal ParamArray lv As ligneVente()) As SortedList
            Dim l As New SortedList
            For i As Integer = 0 To lv.Length - 1
                l.Add(i + 1, lv(i))
            Next
            Return l
        End Function

        ''' <summary>
        ''' A one-article line sold at pVendu, with no discount yet.
        ''' </summary>
        Private Shared Function Ligne(ByVal pVendu As Double) As ligneVente
            Return New ligneVente(1, "Pull", 1, pVendu, pVendu, 0, "")
        End Function

        ' --- Jobs ---

        <Fact>
        Public Sub SearchOffline_TakesTheCardNumberTyped_NameSearchAndCreationAreOff()
            ' The fields are mode, count, months and rate, as the rule tests below show: article
            ' mode, 3 articles, 6 months, 10 %. CStr writes the rate with the culture's separator.
            TillOffline("1|3|6|" & CStr(0.1D))
            Dim seen As frmRechFidel = Nothing
            Using mgr As New cFidelMgr, d As New SyvozaslConnect.DialogDriver(
                    Sub()
                        seen = Application.OpenForms.OfType(Of frmRechFidel).First
                        seen.tbNum.Text = "4521"
                        ' Enter in the number box accepts the typed card number.
                        Press(seen, seen.tbNum, New KeyPressEventArgs(ChrW(13)))
                    End Sub)
                Assert.True(mgr.RechFidel())
                Assert.Equal(4521, mgr.CurrentFidelId)
                ' The article formula is applied during the sale, so ApplyFormuleImmediatly is
                ' True.
                Assert.True(mgr.ApplyFormuleImmediatly)
            End Using
            ' With no connection, the name search and card creation are disabled.
            Assert.False(seen.tbNom.Enabled)
            Assert.False(seen.btCreate.Enabled)
        End Sub

        <Fact>
        Public Sub CreateCard_RefusesMissingRequiredFieldsThenAnImpossibleBirthDate()
            ' "0|" sets no loyalty formula, so the card form is tested on its own checks.
            TillOffline("0|")
            Dim stillOpen As New List(Of Boolean)
            Using frm As New frmClient, d As New SyvozaslConnect.DialogDriver(
                    Sub()
                        frm.tbNom.Value = "DUPONT"
                        ' F8 validates. With only the name filled in, the required fields message
                        ' comes first.
                        Press(frm, frm.tbObs, New KeyEventArgs(Keys.F8))
                    End Sub,
                    Sub()
                        stillOpen.Add(frm.Visible)
                        frm.tbAdresse.Value = "3 rue des Lilas"
                        frm.tbCodePostal.Value = "75011"
                        frm.tbVille.Value = "Paris"
                        ' The 30th of February fails the birth date check even with every required
                        ' field filled.
                        frm.tbJourNaiss.Value = 30
                        frm.tbMoisNaiss.Value = 2
                        Press(frm, frm.tbObs, New KeyEventArgs(Keys.F8))
                    End Sub,
                    Sub()
                        stillOpen.Add(frm.Visible)
                        frm.btCancel.PerformClick()
                    End Sub)
                Assert.Equal(DialogResult.Cancel, frm.ShowDialog())
                ' Cancelling leaves no client id, shown as -1.
                Assert.Equal(-1, frm.idClient)
                Assert.Equal({True, True}, stillOpen)
                Assert.Equal(2, d.Messages.Count)
                Assert.Contains(Syvoza.slFidele.My.Resources.ErrorLesChampsMarquesEnGrasSontObligatoires, d.Messages(0))
                Assert.Contains(Syvoza.slFidele.My.Resources.ErrorLaDateDeNaissanceEstInvalide, d.Messages(1))
            End Using
        End Sub

        <Fact>
        Public Sub FormulaPanel_ShowsTheSavedFormula_AnotherTypeStartsFromItsDefaults()
            Using uc As New ucFormuleFidel
                ' Mode 2 (amount), threshold 150, 6 months, 5 %.
                Dim ca As String = "2|150|6|" & CStr(0.05D)
                uc.Initialize(ca)
                Assert.Equal(CInt(modeFidelEnum.immediatCA), uc.cbTypeFormuleFidel.SelectedIndex)
                Assert.Equal(ca, uc.GetFormule)
                Assert.True(uc.ApplyFormuleImmediatly)

                uc.cbTypeFormuleFidel.SelectedIndex = modeFidelEnum.immediatArticle
                ' Switching type discards the loaded values and gives that type's defaults.
                Assert.Equal("1|1|1|" & CStr(0.1D), uc.GetFormule)
                uc.cbTypeFormuleFidel.SelectedIndex = modeFidelEnum.aucun
                Assert.Equal("0|", uc.GetFormule)
                Assert.False(uc.ApplyFormuleImmediatly)
                ' With no formula the panel keeps a single control.
                Assert.Equal(1, uc.pnlFormuleFidel.Controls.Count)
            End Using
        End Sub

        <Fact>
        Public Sub TicketOffline_PrintsTheCardAndThatThePurchaseIsKeptForLater()
            TillOffline("1|3|6|" & CStr(0.1D))
            SC.defs.gTicketOptMgr = New SC.cTicketOptMgr
            ' With this port name the ticket is written to ticket0.tmp in the startup folder,
            ' which is the file read below.
            SC.defs.gTicketOptMgr.PortName = "SCR"
            Using mgr As New cFidelMgr, tp As New SC.cTicketPrinter
                mgr.CurrentFidelId = 4521
                mgr.PrintTicket(tp)
            End Using
            ' Read with the system's default ANSI encoding.
            Dim ticket As String = File.ReadAllText(Path.Combine(Application.StartupPath, "ticket0.tmp"), Text.Encoding.Default)
            Assert.Contains("4521", ticket)
            Assert.Contains("prochain achat", ticket)
        End Sub

        ' --- Rules ---

        <Fact>
        Public Sub FormulaOfTheTill_WinsUnlessCardsAreShared_AndGivesItsControl()
            ' The central formula is by amount and the till's own formula is by article.
            TillOffline("2|100|6|" & CStr(0.1D), "True|1|3|6|" & CStr(0.1D))
            ' Cards not shared between shops: the till's formula wins.
            SC.defs.gGlobalOptions.ShareFidelInMags = False
            Assert.Equal(modeFidelEnum.immediatArticle, utils.GetCurrentModeFidel)
            Assert.True(utils.UseFidelite)
            SC.defs.gGlobalOptions.UseFidel = False
            ' Shared cards use the central formula. UseFidelite follows UseFidel.
            SC.defs.gGlobalOptions.ShareFidelInMags = True
            Assert.Equal(modeFidelEnum.immediatCA, utils.GetCurrentModeFidel)
            Assert.False(utils.UseFidelite)

            ' Both an empty formula and "0|" mean no loyalty.
            Assert.Equal(modeFidelEnum.aucun, utils.GetModeFidel(""))
            Assert.Equal(modeFidelEnum.aucun, utils.GetModeFidel("0|"))
            Dim c As ucBaseFidel = Nothing
            ' A fixed-rate mode gives the fixed-rate panel through the ByRef argument.
            utils.GetFidel(c, modeFidelEnum.remiseFixe)
            Assert.IsType(Of ucFidelTauxFixe)(c)
            ' 7 is no loyalty mode, and a formula missing its rate field is refused too.
            Assert.Throws(Of Syvoza.slTools.cTools.SyvozaException)(Sub() utils.GetFidel(c, CType(7, modeFidelEnum)))
            Using art As New ucFidelImmArt
                Assert.Throws(Of Syvoza.slTools.cTools.SyvozaException)(Sub() art.Initialize("1|3|6"))
            End Using
        End Sub

        <Fact>
        Public Sub ArticleFormula_DiscountsTheLinesThatReachTheCount_AndCountsAgainAfter()
            Using uc As New ucFidelImmArt
                uc.Initialize("1|3|6|" & CStr(0.1D))
                ' 1 article for 20 already on the card: the 2nd line reaches 3 articles.
                Dim l As SortedList = Lignes(Ligne(10), Ligne(30), Ligne(5))
                ' The call takes the count and the amount already on the card, and the date the
                ' counting began.
                uc.ComputeFidelite(l, 1, 20, Now.AddMonths(-1))
                ' 10 % of the 60 spent since the last discount, spread over the lines of this sale.
                Assert.Equal(6.0, uc.RemiseFidelite, 2)
                Assert.Equal(1.5, CType(l(1), ligneVente).remise, 2)
                Assert.Equal(4.5, CType(l(2), ligneVente).remise, 2)
                Assert.Equal(25.5, CType(l(2), ligneVente).pVendu, 2)
                Assert.False(CType(l(3), ligneVente).utilise)
                Assert.Equal(String.Format(Syvoza.slFidele.My.Resources.TxtNbrArticlesCourant0, 1), uc.GetStatusFidelite)
                ' After a discount, the deadline runs about six months from now.
                Assert.True(uc.DateMaxRemiseFidelite > Now.AddMonths(5))

                ' A discount larger than the lines of this sale is not given.
                Dim l2 As SortedList = Lignes(Ligne(10))
                Dim premier As Date = Now.AddMonths(-2)
                ' The single line reaches 3 articles. 10 % of 1000 + 10 is 101, more than the 10
                ' of this sale, so no discount, the line stays unused and the deadline stays six
                ' months after premier.
                uc.ComputeFidelite(l2, 2, 1000, premier)
                Assert.Equal(0.0, uc.RemiseFidelite)
                Assert.False(CType(l2(1), ligneVente).utilise)
                Assert.Equal(premier.AddMonths(6), uc.DateMaxRemiseFidelite)
            End Using
        End Sub

        <Fact>
        Public Sub AmountFormula_TakesTheRateOfAllSpendingOnceTheAmountIsReached()
            Using uc As New ucFidelImmCA
                ' Mode 2: threshold 100, 6 months, 10 %.
                uc.Initialize("2|100|6|" & CStr(0.1D))
                Dim l As SortedList = Lignes(Ligne(20), Ligne(30))
                uc.ComputeFidelite(l, 0, 70, Now.AddMonths(-1))
                ' 70 + 20 + 30 = 120 reached on the 2nd line: 12 off these two lines.
                Assert.Equal(12.0, uc.RemiseFidelite, 2)
                Assert.Equal(4.8, CType(l(1), ligneVente).remise, 2)
                Assert.Equal(22.8, CType(l(2), ligneVente).pVendu, 2)
                Assert.Equal(String.Format(Syvoza.slFidele.My.Resources.TxtMontantCourant0C, 0.0), uc.GetStatusFidelite)
                ' Six months: a start seven months back is past, five months back is not.
                Assert.True(uc.DateDepassee(Now.AddMonths(-7)))
                Assert.False(uc.DateDepassee(Now.AddMonths(-5)))
            End Using
        End Sub

        <Theory>
        <InlineData("fr-FR", "2|150.5|6|0.05")>
        <InlineData("en-US", "2|150,5|6|0,05")>
        Public Sub AmountFormula_SavedWithTheOtherDecimalSeparator_ReadsTheSameAmountAndRate(ByVal culture As String, ByVal formule As String)
            Dim saved As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
            Try
                Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(culture)
                Using uc As New ucFidelImmCA
                    uc.Initialize(formule)
                    Assert.Equal(150.5, CDbl(uc.tbFidMontant.Value), 2)
                    Assert.Equal(0.05, CDbl(uc.tbFidReduc.Value), 4)
                End Using
            Finally
                Threading.Thread.CurrentThread.CurrentCulture = saved
            End Try
        End Sub

        <Fact>
        Public Sub FixedRate_LastLineTakesTheRoundingRest()
            ' Fixed rate: the fourth argument is the rate, 0.1 here.
            Using uc As New ucFidelTauxFixe
                Dim l As SortedList = Lignes(Ligne(3.33), Ligne(3.33), Ligne(3.34))
                uc.ComputeFidelite(l, 0, 0.1, Now)
                Assert.Equal(1.0, uc.RemiseFidelite, 2)
                Assert.Equal(0.33, CType(l(1), ligneVente).remise, 2)
                Assert.Equal(0.34, CType(l(3), ligneVente).remise, 2)
                ' A fixed rate has no deadline, even five years back.
                Assert.False(uc.DateDepassee(Now.AddYears(-5)))
            End Using
        End Sub

    End Class

End Namespace
