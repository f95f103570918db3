Imports C1.Win.C1FlexGrid
Imports Syvoza.slBase
Imports Syvoza.slBase.defs
Imports Syvoza.slCommun
Imports Syvoza.slCommun.defs
Imports Syvoza.slConnect
Imports Syvoza.slTools

''' <summary>
''' Partie de l'édition de caisse qui manquait: impressions (sélection, ticket d'une vente, récapitulatif
''' sur l'imprimante ticket), clôture et réouverture, validation des statistiques, changement du vendeur
''' d'une vente, et l'état des boutons d'action selon la caisse et la vente affichées.
''' </summary>
Partial Public Class frmCaisseEdit

#Region "Création"

   ''' <summary>
   ''' Store passed to ShowDialog, held until PostInitializeDialog fixes both store selectors to it.
   ''' </summary>
   Private idMagCaisse As Integer

   Public Sub New()
      InitializeComponent()
      tr = CBaseTrace.GetTracePtr
      ' La grille de base ne reçoit qu'une ligne par caisse trouvée (FillGrid): le détail est dans les onglets.
      ColList = New List(Of cGridColDesc) From {New cGridColDesc(My.Resources.TxtEditionDesCaisses)}
      ' Keyed by sale number from 1 upwards, the counter FillArticleList gives each ticket as it
      ' walks the day's lines.
      lstVentes = New Dictionary(Of Integer, cVenteInfo)
      ' Being sorted dictionaries keyed by category or supplier (group) name, both breakdowns come
      ' out in alphabetical key order.
      ventilationCat = New SortedDictionary(Of String, cVentilationLine)
      ventilationFourn = New SortedDictionary(Of String, cVentilationLine)
      ' The order is load-bearing: UpdateStockStuff and UpdateCanceledLine read entry 0 as the
      ' printing options and entry 1 as the display options.
      csOptList = New csList() {New csList("CaisseEdit.printOpt", True), New csList("CaisseEdit.displayOpt", False)}
      ' Stock d'un article dans l'autre magasin des options d'affichage (UpdateStockStuff)
      procGetStockArt = New cProcExec("getStockArt")
      ' The zero values are placeholders: UpdateStockStuff overwrites idArt and idMag for each row
      ' and reads back only qtt.
      procGetStockArt.AddParam("idArt", 0L)
      procGetStockArt.AddParam("idMag", 0)
      procGetStockArt.AddParam("qtt", 0D, ParameterDirection.Output)
      procGetStockArt.AddParam("PA", 0D, ParameterDirection.Output)
      procGetStockArt.AddParam("PV", 0D, ParameterDirection.Output)

      ' Colonnes des lignes de la journée (indexCols) et des lignes d'une vente (DisplayVente)
      Dim captions() As String = {"Caisse", "N°", "Id", "Fourn.", "Cat.", "S-Cat.", "Modèle", "Crit.", "Coul.", "Taille", "Long.", "Compl.",
                                  "Qté", "P. vendu", "Montant HT", "P. achat", "Remise", "Tx marque", "Motif", "Stock", "Stock", "Règlement", "Vendeur", "Heure"}
      ' The grid gets one column per caption, and the caption order must follow indexCols (24
      ' members for 24 captions). The two "Stock" columns are qteStock and modeRegl, which
      ' receives the other store's stock; "Vendeur" sits at idTicket, which holds the seller's
      ' name.
      fgListArt.Cols.Count = captions.Length
      For i As Integer = 0 To captions.Length - 1
         fgListArt.Cols(i).Caption = captions(i)
      Next
      ' caisseId holds the till id of the line, kept in the grid but never shown.
      fgListArt.Cols(indexCols.caisseId).Visible = False
      ' fgVentes positions used elsewhere by number: 9 discount, 13 line price, 14 ticket line id;
      ' ChangeRemise relies on these three.
      captions = New String() {"Caisse", "Id", "Fourn.", "Cat.", "S-Cat.", "Modèle", "Coul.", "Taille", "Long.", "Remise", "Motif", "Qté", "TVA", "Prix", "Ligne"}
      fgVentes.Cols.Count = captions.Length
      For i As Integer = 0 To captions.Length - 1
         fgVentes.Cols(i).Caption = captions(i)
      Next
      fgVentes.Cols(0).Visible = False
      ' Column 14 carries the TicketLignes id that ChangeRemise uses to find the database line, so
      ' it is hidden but must stay filled.
      fgVentes.Cols(14).Visible = False

      ' Styles des lignes; UpdateCanceledLine reconnaît une ligne annulée au nom de son style.
      styleNormal = fgListArt.Styles.Add("VteNormal")
      styleNoStock = fgListArt.Styles.Add("VteNoStock")
      styleNoStock.ForeColor = Color.Red
      styleCanceled = fgListArt.Styles.Add("VteCanceled")
      styleCanceled.ForeColor = Color.Gray
      styleRetour = fgListArt.Styles.Add("VteRetour")
      styleRetour.ForeColor = Color.DarkRed
      styleAcompte = fgListArt.Styles.Add("VteAcompte")
      styleAcompte.BackColor = Color.LightSteelBlue
      styleCarteCadeau = fgListArt.Styles.Add("VteCarteCadeau")
      styleCarteCadeau.BackColor = Color.PaleGreen
      styleFixedSize = fgListArt.Styles.Add("VteFixedSize")
      ' A CellStyle belongs to the grid whose Styles collection created it, so fgVentes gets its
      ' own return, deposit and gift-card styles under the same names and colours.
      styleRetourVt = fgVentes.Styles.Add("VteRetour")
      styleRetourVt.ForeColor = Color.DarkRed
      styleAcompteVt = fgVentes.Styles.Add("VteAcompte")
      styleAcompteVt.BackColor = Color.LightSteelBlue
      styleCarteCadeauVt = fgVentes.Styles.Add("VteCarteCadeau")
      styleCarteCadeauVt.BackColor = Color.PaleGreen
   End Sub

   ''' <summary>
   ''' Édition de la caisse du magasin idMag à la date dateCaisse (format court): la recherche se lance à
   ''' l'ouverture. idCaisseCloture donne ensuite la caisse clôturée pendant l'édition.
   ''' </summary>
   Public Overloads Function ShowDialog(ByVal idMag As Integer, ByVal dateCaisse As String) As DialogResult
      idMagCaisse = idMag
      ' CDate parses with the current culture, so dateCaisse must be in that culture's short date
      ' form or the conversion throws.
      dtpDate.Value = CDate(dateCaisse)
      ' With AutoSearch on, the search for this store and date runs as soon as the dialog opens,
      ' without the user pressing search.
      AutoSearch = True
      SetIcon(My.Resources.Caisse_16)
      Return MyBase.ShowDialog()
   End Function

   Protected Overrides Sub PostInitializeDialog()
      ' Both the global selector and elemSel are set to the one store before the options load and
      ' before the base initialisation runs last.
      gMagSelector.MonoSelection = idMagCaisse
      elemSel.MonoSelectionId = idMagCaisse
      ' On a till station the store selector is hidden so the store cannot be changed; elsewhere
      ' it stays visible with this store preselected.
      elemSel.Visible = Not MyPoste.IsCaisse
      InitializeOptions()
      ' Column visibility is loaded from the display options (entry 1), not the printing ones.
      LoadColOptions(csOptListEnum.displayOpt)
      MyBase.PostInitializeDialog()
   End Sub

#End Region

#Region "Impressions"

   ''' <summary>
   ''' Imprime les parties cochées de l'onglet Impression: le récapitulatif (statistiques, objectif,
   ''' totaux des règlements, vendeurs, paiements, annulations, dépenses, remises en banque,
   ''' ventilations) et la main courante. preview force l'aperçu.
   ''' </summary>
   Private Sub PrintSelection(ByVal preview As Boolean)
      tr.TraceFunctionEntry()
      ' Without a loaded day there is nothing to print; the exit trace keeps entry and exit
      ' balanced.
      If csInfo Is Nothing Then tr.TraceFunctionExit() : Return
      ' The printer mode comes from the printing options entry, independent of what is shown on
      ' screen.
      Dim cp As New cGridPrinter(CType(csOptList(csOptListEnum.printOpt).caisseOpt.printMode, EPrintMode))
      ' The same title heads the page and names the print job in LaunchPrintDoc.
      Dim title As String = String.Format("{0} {1} - {2}", My.Resources.TxtRecapitulatifDu, dateCurrentCaisse, gMagSelector.SelectedElemName)
      cp.AddTitle(title)
      If chkPrintRecap.Checked Then
         If chkPrintStatJour.Checked Then
            ' The :c format gives amounts in the current culture's currency, so the layout follows
            ' regional settings.
            cp.AddText(String.Format("{0} {1:c}    {2} {3}    {4} {5}", My.Resources.TxtRecapChiffreDAffaireC, csInfo.CATTC,
                                     My.Resources.TxtRecapNombreDeVentes, csInfo.nbrVentes, My.Resources.TxtRecapNombreDArticlesVendus, csInfo.nbrPieces))
         End If
         If chkPrintObjJour.Checked Then cp.AddText(My.Resources.TxtRecapObjectif & " " & lblObjJour.Text)
         If chkPrintTotalRegl.Checked Then
            cp.AddText(String.Format("{0} {1:c}", My.Resources.TxtRecapReglementsEspeces, csInfo.esp))
            cp.AddText(String.Format("{0} {1:c}", My.Resources.TxtRecapReglementsCheque, csInfo.chq))
            cp.AddText(String.Format("{0} {1:c}", My.Resources.TxtRecapReglementsCarte, csInfo.cb))
            cp.AddText(String.Format("{0} {1:c}", My.Resources.TxtRecapReglementsAvoirsInclus, csInfo.av))
            cp.AddText(String.Format("{0} {1:c}", My.Resources.TxtDepenses, csInfo.depenses))
         End If
         If chkPrintListeVendeurs.Checked Then cp.AddGrid(fgVendeurs)
         If chkPrintListePaiements.Checked Then cp.AddGrid(fgPaiements)
         ' Row 0 is the header, so cancellations and expenses are printed only when they have at
         ' least one data row; vendors and payments print even when empty.
         If chkPrintListeAnnulations.Checked AndAlso fgVteAnnul.Rows.Count > 1 Then cp.AddGrid(fgVteAnnul)
         If chkPrintListDepenses.Checked AndAlso fgDepenses.Rows.Count > 1 Then cp.AddGrid(fgDepenses)
         If chkPrintRemisesBanque.Checked Then cp.AddText(String.Format("{0} {1:c}", My.Resources.TxtRecapReglementsEspeces, csInfo.RemiseBanqueEspeces))
         If chkPrintVentilationCateg.Checked Then cp.AddGrid(fgVentilationCateg)
         If chkPrintVentilationFourn.Checked Then cp.AddGrid(fgVentilationFourn)
      End If
      ' The main journal is printed whether or not the recap box is checked.
      If chkPrintMainCourante.Checked Then cp.AddGrid(fgListArt)
      ' The station option DispPrintPrev forces a preview even when the caller did not ask for
      ' one.
      cp.LaunchPrintDoc(title, preview OrElse MyPoste.DispPrintPrev, 1)
      tr.TraceFunctionExit()
   End Sub

   ''' <summary>Réimpression du ticket de la vente affichée (normal, facture ou cadeau).</summary>
   Private Sub PrintTicket()
      ' Reprinting needs a sale selected in the detail tab.
      If currentVTInfo Is Nothing Then Return
      Dim opt As TicketType
      Using frm As New frmPrintTicketOpt
         If frm.ShowDialog() <> DialogResult.OK Then Return
         opt = frm.GetOpt
      End Using
      ' The sale's payments are fetched once, before printing; the payment callback below reads
      ' this list by position.
      Dim regls As List(Of cCaisseInfo.reglement) = csInfo.ticketRegl(currentVTInfo.idTicket)
      Try
         ' cVentePrint pulls article lines through the first callback until it returns False, and
         ' payments through the second until it returns -1. Lines are read by position from
         ' dvCaisseListeArt, so every row the view holds at that moment is printed, in view order.
         Using vp As New cVentePrint(
               Function(line As Integer, ByRef idArt As Long, ByRef catStr As String, ByRef sCatStr As String, ByRef modStr As String,
                        ByRef fournStr As String, ByRef coulStr As String, ByRef tailStr As String, ByRef qte As Double, ByRef pvTTC As Double,
                        ByRef pvHT As Double, ByRef remise As Double, ByRef motifRemise As String, ByRef txTVA As Double) As Boolean
                  If line >= dvCaisseListeArt.Count Then Return False
                  Dim dr As C1.Data.C1DataRow = dvCaisseListeArt(line)
                  idArt = CLng(dr("idArt"))
                  catStr = CStr(If(IsDBNull(dr("cat")), "", dr("cat")))
                  sCatStr = CStr(If(IsDBNull(dr("scat")), "", dr("scat")))
                  modStr = CStr(If(IsDBNull(dr("model")), "", dr("model")))
                  fournStr = CStr(If(IsDBNull(dr("fourn")), "", dr("fourn")))
                  coulStr = CStr(If(IsDBNull(dr("coul")), "", dr("coul")))
                  tailStr = CStr(If(IsDBNull(dr("taille")), "", dr("taille")))
                  qte = CDbl(dr("quantite"))
                  pvTTC = CDbl(dr("PV"))
                  ' TVA is stored as a percentage and becomes a rate: 20 gives 0.2, and a null
                  ' rate counts as 0, so HT then equals TTC.
                  txTVA = CDbl(If(IsDBNull(dr("tva")), 0, dr("tva"))) / 100
                  ' Worked case: a PV of 120 with a rate of 0.2 gives 120 / 1.2 = 100 HT.
                  pvHT = pvTTC / (1 + txTVA)
                  remise = CDbl(If(IsDBNull(dr("remise")), 0, dr("remise")))
                  motifRemise = CStr(If(IsDBNull(dr("motifRemise")), "", dr("motifRemise")))
                  Return True
               End Function,
               Function(tp As cTicketPrinter, line As Integer, ByRef mode As String, ByRef montant As Double) As Integer
                  If line >= regls.Count Then Return -1
                  ' A payment with an empty description prints under the generic name of its
                  ' payment type instead.
                  mode = If(String.IsNullOrEmpty(regls(line).desc), slBase.Utils.GetTypeReglStr(regls(line).type), regls(line).desc)
                  montant = regls(line).montant
                  Return 0
               End Function)
            vp.dateStr = dateCurrentCaisse
            vp.timeStr = currentVTInfo.heure.ToShortTimeString
            vp.vendeur = currentVTInfo.vendeur
            vp.numTicket = currentVTInfo.idTicket
            ' The total comes from the on-screen price label, not from a sum of the lines.
            vp.total = CDbl(lblPrixVendu.Value)
            vp.obs = currentVTInfo.obs
            vp.lstBonsAchat = currentVTInfo.lstBonsAchat
            vp.ticketOpt = currentVTInfo.options
            ' Deposits, credit notes and gift cards are summed together; for example a credit note
            ' of 15 and a deposit of 10 give 25.
            vp.reglAvAc = Aggregate r In regls Where r.type = TypeRegl.Avoir OrElse r.type = TypeRegl.Acompte OrElse r.type = TypeRegl.CarteCadeau Into Sum(r.montant)
            ' Choosing the normal ticket leaves both flags False.
            vp.cadeau = (opt = TicketType.Cadeau)
            vp.factureModeTicket = (opt = TicketType.Facture)
            vp.Print()
         End Using
      Catch ex As Exception
         ' Any failure while building or printing the ticket ends in a message with the full
         ' exception text; nothing is retried.
         SyvozaMessage.Show(My.Resources.TitleErreurDImpressionTicket, cTools.GetFullExceptionText(ex), My.Resources.TxtEditionTicket)
      End Try
   End Sub

   ''' <summary>
   ''' Récapitulatif de la journée sur l'imprimante ticket: totaux, puis le détail des modes de
   ''' règlement choisis dans frmPrintRecapTicketOpt.
   ''' </summary>
   Private Sub PrintRecapTicket()
      If csInfo Is Nothing Then Return
      Dim printCC, printChq, printAvAc, printEsp As Boolean
      Using frm As New frmPrintRecapTicketOpt
         If frm.ShowDialog() <> DialogResult.OK Then Return
         printCC = frm.printCC : printChq = frm.printChq : printAvAc = frm.printAvAc : printEsp = frm.printEsp
      End Using
      ' These formats are fields and are set before anything is printed: label left-aligned in 24
      ' characters, amount right-aligned in 14 as currency; the second one lays out three columns
      ' of 14, 12 and 12.
      lineFormatRegl1 = "{0,-24}{1,14:c}"
      lineFormatRegl2 = "{0,-14}{1,12:c}{2,12:n2}"
      Using tp As New cTicketPrinter
         ' When the ticket printer cannot be opened, an error is shown and nothing is printed.
         If Not tp.IsOpen Then
            cTicketPrinter.DisplayPrinterError()
            Return
         End If
         tp.PrintLn(String.Format("{0} {1}", My.Resources.TxtRecapitulatifDu, dateCurrentCaisse), TicketLineMode.IsBold)
         tp.PrintLn(gMagSelector.SelectedElemName)
         tp.LineFeed(1)
         tp.PrintArt(My.Resources.TxtRecapChiffreDAffaireC, csInfo.CATTC)
         ' Removing ":c" keeps the same widths but prints counts as plain numbers, without a
         ' currency sign.
         tp.PrintLn(String.Format(lineFormatRegl1.Replace(":c", ""), My.Resources.TxtRecapNombreDeVentes, csInfo.nbrVentes))
         tp.PrintLn(String.Format(lineFormatRegl1.Replace(":c", ""), My.Resources.TxtRecapNombreDArticlesVendus, csInfo.nbrPieces))
         tp.PrintArt(My.Resources.TxtRecapReglementsEspeces, csInfo.esp)
         tp.PrintArt(My.Resources.TxtRecapReglementsCheque, csInfo.chq)
         tp.PrintArt(My.Resources.TxtRecapReglementsCarte, csInfo.cb)
         tp.PrintArt(My.Resources.TxtRecapReglementsAvoirsInclus, csInfo.av)
         tp.PrintArt(My.Resources.TxtDepenses, csInfo.depenses)
         Dim mode As String = ""
         ' fgPaiements is a tree: each level-0 node names a payment mode, with the text before "
         ' (" kept as the mode, and deeper nodes belong to the last mode seen. Rows that are not
         ' nodes are skipped.
         For Each r As Row In fgPaiements.Rows
            If Not r.IsNode Then Continue For
            If r.Node.Level = 0 Then
               mode = cTools.SubstringBeforeFirst(CStr(r(0)), " (")
               Continue For
            End If
            Dim print As Boolean = False
            ' The mode text must equal one of these type names exactly; any other mode prints no
            ' detail.
            Select Case mode
               Case slBase.Utils.GetTypeReglStr(TypeRegl.CB, False) : print = printCC
               Case slBase.Utils.GetTypeReglStr(TypeRegl.Cheque, False) : print = printChq
               Case slBase.Utils.GetTypeReglStr(TypeRegl.Especes, False) : print = printEsp
               Case slBase.Utils.GetTypeReglStr(TypeRegl.Acompte, False), slBase.Utils.GetTypeReglStr(TypeRegl.Avoir, False),
                    slBase.Utils.GetTypeReglStr(TypeRegl.CarteCadeau, False) : print = printAvAc
            End Select
            If print Then
               tp.LineFeed(1)
               PrintRecapTicketDetailRegl(tp, mode, r.Node)
            End If
         Next
         ' EndTicket runs once, after the totals and every chosen detail block.
         tp.EndTicket()
      End Using
   End Sub

#End Region

#Region "Clôture, statistiques, vendeur"

   ''' <summary>
   ''' Clôture la caisse affichée (fond de caisse et remise en banque saisis dans frmClotureInfo),
   ''' ou la rouvre quand elle est clôturée sans clôture fiscale. Une caisse sans vente reçoit
   ''' d'abord sa vente annulée fictive.
   ''' </summary>
   Private Sub ClotureCaisse()
      ' A fiscal closure blocks both closing and reopening.
      If csInfo Is Nothing OrElse csInfo.hasClotureFiscale Then Return
      If csInfo.isClosed Then
         If SyvozaMessage.Show(My.Resources.ConfirmezVousLOpération, My.Resources.TxtOuvrirF2, SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return
         Using dc As New dcCaisseDataContext(gDBConfigMgr.cxString)
            ' First throws if the till row has disappeared, which stops the reopening before
            ' anything is saved.
            Dim c = dc.Caisses.First(Function(x) x.id = csInfo.idCaisse)
            c.closed = False
            dc.SubmitChanges()
         End Using
         ' Reopening the till that was just closed in this dialog resets idCaisseCloture to 0,
         ' meaning no till closed.
         If idCaisseCloture = csInfo.idCaisse Then idCaisseCloture = 0
      Else
         ' For a day with no sales, closing goes on only if FakeVente returns True; otherwise it
         ' stops before the closing dialog.
         If csInfo.nbrVentes = 0 AndAlso Not Utils.FakeVente(csInfo.dateCaisse) Then Return
         Using frm As New frmClotureInfo
            ' The dialog opens prefilled with the current cash float and bank deposit; Cancel
            ' leaves the till open.
            If frm.ShowDialog(csInfo.FondDeCaisse, csInfo.RemiseBanqueEspeces) <> DialogResult.OK Then Return
            ' idCaisseCloture dit à la fenêtre principale quelle caisse vient d'être clôturée.
            If csInfo.CaisseCloseCaisse(CDec(frm.FondDeCaisse), CDec(frm.RemiseEspecesBanque)) Then idCaisseCloture = csInfo.idCaisse
         End Using
      End If
      ' Reached only after a reopening or a closing attempt; every cancelled path returns before
      ' the refresh.
      RefreshChangesInProgress()
   End Sub

   ''' <summary>Valide les statistiques de la journée, ou les efface quand elles le sont déjà.</summary>
   Private Sub ValidStats()
      If csInfo Is Nothing Then Return
      Try
         If csInfo.hasStats Then
            ' Deleting goes through the stored procedure DeleteStatCaisse for this till id, so
            ' validation and deletion alternate on each call.
            SqlUtils.ExecSimpleProc("DeleteStatCaisse", "idCaisse", csInfo.idCaisse)
         Else
            Utils.ValidStatsJour(csInfo.idCaisse)
         End If
      Catch ex As Exception
         ' After an error the message is shown and the refresh below still runs, so the screen
         ' reflects whatever state the database is in.
         SyvozaMessage.Show(My.Resources.ErrorUneErreurSEstProduiteDurantLaValidationDesStatistiques, cTools.GetFullExceptionText(ex), My.Resources.TxtEditionDesCaisses)
      End Try
      RefreshChangesInProgress()
   End Sub

   ''' <summary>Attribue la vente affichée à un autre vendeur.</summary>
   Private Sub ChangeVendeur()
      ' Reassignment needs a displayed sale, the allowChange permission and a sale that is not
      ' cancelled.
      If currentVTInfo Is Nothing OrElse Not allowChange OrElse currentVTInfo.IsCanceled Then Return
      Using frm As New frmSelVendeur
         ' Choosing the same seller again writes nothing.
         If frm.ShowDialog() <> DialogResult.OK OrElse frm.SelectedVendeurId = currentVTInfo.idVendeur Then Return
         Using dc As New dcCaisseDataContext(gDBConfigMgr.cxString)
            Dim t = dc.Tickets.First(Function(x) x.id = currentVTInfo.idTicket)
            t.idVendeur = frm.SelectedVendeurId
            dc.SubmitChanges()
            ' The in-memory sale is updated from the saved ticket, and the name follows the same
            ' "first name last name" form FillArticleList builds.
            currentVTInfo.idVendeur = t.idVendeur
            currentVTInfo.vendeur = t.Vendeur.prenom & " " & t.Vendeur.nom
         End Using
      End Using
      ' Only a ticket whose IsEmpreinteOK is set gets its footprint saved again, after the
      ' database write.
      If currentVTInfo.IsEmpreinteOK Then cFootprint.SaveTicketEmpreinte(currentVTInfo.idTicket, False)
      lblVendeur.Text = currentVTInfo.vendeur
      ' Setting hasChanges makes VenteModifiable False, so delete, change and duty-free actions
      ' are disabled for this sale.
      currentVTInfo.hasChanges = True
      lblTicketChanged.Visible = True
      ChangesInProgress(True)
   End Sub

   ''' <summary>
   ''' Change la remise d'une ligne de la vente affichée (colonne 9 de fgVentes): le montant payé
   ''' de la ligne (colonne 13, total de la ligne) et celui du ticket baissent d'autant.
   ''' </summary>
   Private Sub ChangeRemise()
      ' Row 0 is the header, and a row without a line id in column 14 is not an editable ticket
      ' line.
      If fgVentes.Row < 1 OrElse fgVentes(fgVentes.Row, 14) Is Nothing Then Return
      Dim rw As Row = fgVentes.Rows(fgVentes.Row)
      ' A missing or DBNull discount counts as 0.
      Dim ancienne As Double = CDbl(If(IsDBNull(rw(9)) OrElse rw(9) Is Nothing, 0, rw(9)))
      Dim remise As Double = ancienne
      ' Cancelling the entry or entering the same value changes nothing.
      If Not cTools.EnterCurrency(My.Resources.TxtRemise, remise) OrElse remise = ancienne Then Return
      Using dc As New dcCaisseDataContext(gDBConfigMgr.cxString)
         Dim l = dc.TicketLignes.First(Function(x) x.id = CLng(rw(14)))
         ' The price and the ticket total both drop by the change in discount: going from 5 to 8
         ' lowers each by 3, and going from 8 to 5 raises each by 3.
         l.pVente -= CDec(remise - ancienne)
         l.remise = CDec(remise)
         l.Ticket.montant -= CDec(remise - ancienne)
         dc.SubmitChanges()
      End Using
      If currentVTInfo.IsEmpreinteOK Then cFootprint.SaveTicketEmpreinte(currentVTInfo.idTicket, False)
      rw(9) = remise
      ' The grid price in column 13 is shifted by the same difference, so it stays in line with
      ' the database without reloading.
      rw(13) = CDbl(rw(13)) - (remise - ancienne)
      currentVTInfo.hasChanges = True
      lblTicketChanged.Visible = True
      ChangesInProgress(True)
   End Sub

#End Region

#Region "État des boutons"

   ''' <summary>Les ventes d'une caisse ne changent plus une fois clôturée ou ses statistiques validées.</summary>
   Private ReadOnly Property CaisseModifiable As Boolean
      Get
         ' CaisseModifiable is False when no day is loaded.
         Return csInfo IsNot Nothing AndAlso Not csInfo.hasStats AndAlso Not csInfo.isClosed
      End Get
   End Property

   ''' <summary>
   ''' Besides the till conditions, VenteModifiable also turns False once the displayed sale has
   ''' been edited in this dialog (hasChanges).
   ''' </summary>
   Private ReadOnly Property VenteModifiable As Boolean
      Get
         Return CaisseModifiable AndAlso currentVTInfo IsNot Nothing AndAlso Not currentVTInfo.hasChanges
      End Get
   End Property

   Private Sub EnableDeleteTicket()
      btDeleteTicket.Enabled = VenteModifiable
   End Sub

   Private Sub EnableChangeTicket()
      ' A change also requires the sale's own allowChanges flag and a sale that is not cancelled.
      btChangeTicket.Enabled = VenteModifiable AndAlso currentVTInfo.allowChanges AndAlso Not currentVTInfo.IsCanceled
   End Sub

   Private Sub EnableDetaxeTicket()
      ' The duty-free action exists only when a duty-free manager is configured (gDetaxeMgr not
      ' Nothing).
      btDetaxeTicket.Enabled = VenteModifiable AndAlso gDetaxeMgr IsNot Nothing AndAlso Not currentVTInfo.IsCanceled
   End Sub

   Private Sub EnableCloture()
      ' Unlike CaisseModifiable, this stays enabled on a closed till, since the same button
      ' reopens it; validated statistics or a fiscal closure disable it.
      btCloture.Enabled = csInfo IsNot Nothing AndAlso Not csInfo.hasStats AndAlso Not csInfo.hasClotureFiscale
   End Sub

   Private Sub EnableAddVente()
      ' A sale can be added only to a modifiable till that already has at least one sale in
      ' lstVentes.
      btAddVente.Enabled = CaisseModifiable AndAlso lstVentes IsNot Nothing AndAlso lstVentes.Count > 0
   End Sub

#End Region

End Class
