Imports System.IO
Imports C1.Win.C1FlexGrid
Imports Syvoza.slBase
Imports Syvoza.slBase.defs
Imports Syvoza.slCaisse.ECaisse
Imports Syvoza.slCommun
Imports Syvoza.slCommun.defs
Imports Syvoza.slConnect
Imports Syvoza.slConnect.defs
Imports Syvoza.slFidele
Imports Syvoza.slTools

''' <summary>
''' Colonnes de la grille du ticket (fgTicket). Les numéros littéraux du code en dépendent: 2
''' modèle, 3 code article, 4 désignation, 5 et 7 prix unitaire et montant, 6 quantité, 8 prix de
''' vente, 12 id article, 17 prix d'achat. lastCol donne le nombre de colonnes.
''' </summary>
Public Enum colDef
    image
    numLigne
    modele
    codeB
    designation
    pVenduUnit
    qte
    pVendu
    pVente
    pVenteSolde
    tva
    tauxTVA
    idArt
    CodeTVA
    STicketImp
    prixBruteSaisi
    qteStock
    pAchat
    prCorrig
    cateCli
    discountType
    discountQty
    artType
    pvAvtPromo
    promoStartDate
    promoEndDate
    montantRemise
    montantRemPromo
    artRemplace
    typeRemise
    artNouveau
    remplacantSold
    RemisedReferenceLineNum
    idArtDetaxe
    idCateDetaxe
    critereBloque
    idRemise
    nomCat
    nomSCat
    nomFourn
    couleur
    taille
    obs
    lastCol
    codeBarre = codeB
    prixUnitaire = pVenduUnit
    montant = pVendu
End Enum

''' <summary>
''' Partie de la saisie des ventes qui manquait: création, lignes du ticket (saisie, quantité,
''' retour, remises), total, règlement, sauvegarde (en ligne par procédures stockées, hors ligne
''' dans le journal Data\vt*.dat que SaveLocaDataToDB rejoue) et impression.
''' </summary>
Partial Public Class frmVente

   ''' <summary>
   ''' Each constant is a stored procedure name. Online it names the call that is run. Offline it is
   ''' the tag that begins that call's line in the journal. ReplayJournal keys its procedures by
   ''' these same strings to know which call a journal line holds.
   ''' </summary>
   Private Const kProcTicket As String = "AddTicket"
   ' Aucun nom n'est le début d'un autre: le journal reconnaît chaque ligne à son début.
   Private Const kProcLigne As String = "AddLigneTicket"
   Private Const kProcRegl As String = "AddReglementTicket"
   Private Const kProcStock As String = "UpdateStockFromTicket"
   Private Const kProcFidel As String = "AddVenteFidel"
   Private Const kProcVenteDiff As String = "AddVenteDiff"

   ''' <summary>Règlements de la vente en cours: libellé, montant et mode.</summary>
   Private lstRegl As New List(Of cCaisseInfo.reglement)
   ''' <summary>Avoirs et acomptes utilisés par le règlement composé (colonne idAvAcCc).</summary>
   Private lstAvAcUtil As New List(Of Integer)
   ''' <summary>
   ''' Only ShowDialogChangeVente sets this. When it is not Nothing, SaveVente cancels that ticket
   ''' and links it to the new one. The sale is also kept out of the quick recap.
   ''' </summary>
   Private changeVTInfo As cVenteInfo

   ''' <summary>
   ''' The constructor sets up a blank sale: grid columns, sentinels, the customer display and the
   ''' entry assistants. Each ShowDialog variant then calls InitializeDialog and fills the lines for
   ''' its own kind of sale.
   ''' </summary>
   Public Sub New(ByVal idMag As Integer, ByVal idCaisse As Integer)
      InitializeComponent()
      Me.tr = CBaseTrace.GetTracePtr()
      Me.currentMag = idMag
      Me.idCaisse = idCaisse
      Me.imageMap = New Hashtable
      ' -1 marks "none". IsVenteStandard compares codeBAcompte and codeBCarteCadeau with -1. Only
      ' the deposit and gift-card dialogs replace those two values.
      Me.vendeurId = -1
      Me.codeBAcompte = -1
      Me.codeBCarteCadeau = -1
      Me.ventesHC = New cVenteFileReader
      Me.lstIdBonAchat = New List(Of Integer)
      Me.lstBonsAchat = New List(Of BonAchat)
      Me.initialTicketArtQte = New ArrayList
      Me.initialTicketArtPrice = New ArrayList
      Me.modeVente = True
      Me.typeRemise = PAS_DE_REMISE
      Me.defaultSelectedCol = colDef.codeB
      Me.c_strVerse = Me.lblVerse.Text
      Me.c_strARendre = Me.lblARendre.Text
      ' This gives one grid column per colDef member before lastCol. The loop below and every
      ' colDef index used on fgTicket rely on that count.
      Me.fgTicket.Cols.Count = colDef.lastCol
      ' Seuls le modèle, le code, la quantité et les prix se saisissent; les colonnes de travail sont cachées.
      For c As Integer = 0 To colDef.lastCol - 1
         Me.fgTicket.Cols(c).AllowEditing = (c = colDef.modele OrElse c = colDef.codeB OrElse c = colDef.qte OrElse c = colDef.pVenduUnit OrElse c = colDef.pVendu)
         ' Every column from pVente onward holds working data: prices, rates, ids, discount data
         ' and descriptive fields. SaveVente, GetTicketLine and the loyalty code read these
         ' columns, but the cashier never sees them.
         If c >= colDef.pVente Then Me.fgTicket.Cols(c).Visible = False
      Next
      Me.fgTicket.Cols(colDef.modele).Caption = "Modèle"
      ' KeyPreview lets the form see keys before the focused control does. tbTotal_KeyDown depends
      ' on this: it handles only Return and leaves the other keys to the form.
      Me.KeyPreview = True
      ' theDisplay stays Nothing when no customer display is configured. Every use below tests it
      ' before calling it.
      If gAfficheurOptMgr IsNot Nothing AndAlso gAfficheurOptMgr.UseDisplay Then Me.theDisplay = New cAfficheur
      Me.InitAssistanceSaisieModele()
      ' Aide à la vente (option du poste): ses boutons ajoutent les articles (InsertArticle).
      Me.UcVenteAssist1.Visible = MyPoste.ShowAssistVente
      ' The panel is sized from its own width only when it is shown.
      If MyPoste.ShowAssistVente Then Me.UcVenteAssist1.InitPanel(Me.UcVenteAssist1.Width)
   End Sub

   ''' <summary>Saisie d'un article par le nom de son modèle (colonne modèle), comme dans la saisie des bons.</summary>
   Private Sub InitAssistanceSaisieModele()
      If MyPoste.AssistanceSaisieModeles Then
         Me._assistSaisieModel = New slStock.cAssistSaisieModel(Me.fgTicket, colDef.modele, Me.currentMag, 0)
      Else
         ' Sans l'assistance, la colonne modèle n'est pas une colonne de saisie.
         Me.fgTicket.Cols(colDef.modele).Visible = False
      End If
   End Sub

#Region "ShowDialog"

   ''' <summary>
   ''' The steps run in a fixed order. A closed register stops the sale before anything else. The
   ''' ticket date is taken only once the dialog has initialised, so it is the time the sale window
   ''' opens.
   ''' </summary>
   Private Function OpenVente() As DialogResult
      If Me.IsCloture() Then Return DialogResult.Cancel
      Me.CheckDate()
      If Me.InitializeDialog() = DialogResult.Cancel Then Return DialogResult.Cancel
      Me.dateTicket = Now
      Me.ChangeGridSize()
      Return MyBase.ShowDialog()
   End Function

   Private Function ShowDialogAddVenteCaisse() As DialogResult
      Return Me.OpenVente()
   End Function

   ''' <summary>Vente ajoutée depuis l'édition de caisse, à l'heure et pour le vendeur donnés.</summary>
   Private Function ShowDialogAddVenteDetail(ByVal heure As Date, ByVal idVendeur As Integer, ByVal nomVendeur As String) As DialogResult
      ' Unlike the other entry points, this path skips IsCloture. The ticket keeps the hour passed
      ' in instead of Now. changingTicket also removes the hold-sale option from SortieVente.
      Me.vendeurId = idVendeur
      Me.vendeurStr = nomVendeur
      Me.changingTicket = True
      If Me.InitializeDialog() = DialogResult.Cancel Then Return DialogResult.Cancel
      Me.dateTicket = heure
      Return MyBase.ShowDialog()
   End Function

   ''' <summary>Modification d'une vente enregistrée: ses lignes sont rechargées depuis dvListArt.</summary>
   Private Function ShowDialogChangeVente(ByVal vtInfo As cVenteInfo, ByVal dvListArt As C1.Data.C1DataView, ByVal regl As cCaisseInfo.reglement) As DialogResult
      Me.vendeurId = vtInfo.idVendeur
      Me.vendeurStr = vtInfo.vendeur
      Me.changingTicket = True
      Me.changeVTInfo = vtInfo
      If Me.InitializeDialog() = DialogResult.Cancel Then Return DialogResult.Cancel
      Me.dateTicket = vtInfo.heure
      Me.observations = vtInfo.obs
      Me.initialTypeRegl = regl.type
      Me.initialDateRegl = vtInfo.heure.ToShortDateString
      Me.detaxe = vtInfo.IsDetaxe
      For k As Integer = 0 To dvListArt.Count - 1
         Dim r As C1.Data.C1DataRow = dvListArt(k)
         Dim i As Integer = Me.fgTicket.Rows.Count - 1
         ' The list price is rebuilt from the stored price plus its discount. Example: PV 45 with
         ' remise 5 gives pVente 50. The next lines then restore pVendu 45 and montantRemise 5, so
         ' the saved discount shows again.
         Me.SetLine(i, CLng(r("idArt")), CStr(If(IsDBNull(r("model")), "", r("model"))), CDbl(r("PV")) + CDbl(If(IsDBNull(r("remise")), 0, r("remise"))),
                    CDbl(r("pAchat")), CDbl(r("tva")), CDbl(If(IsDBNull(r("qteStock")), 0, r("qteStock"))))
         Me.fgTicket(i, colDef.qte) = CDbl(r("quantite"))
         Me.fgTicket(i, colDef.pVendu) = CDbl(r("PV"))
         Me.fgTicket(i, colDef.montantRemise) = CDbl(If(IsDBNull(r("remise")), 0, r("remise")))
         Me.fgTicket(i, colDef.typeRemise) = If(IsDBNull(r("motifRemise")), "", r("motifRemise"))
         ' The lookup array is indexed by c - nomCat. This works because nomCat, nomSCat,
         ' nomFourn, couleur and taille are consecutive enum members, in the same order as the
         ' field names.
         For Each c In {colDef.nomCat, colDef.nomSCat, colDef.nomFourn, colDef.couleur, colDef.taille}
            Dim f As String = {"cat", "scat", "fourn", "coul", "taille"}(c - colDef.nomCat)
            Me.fgTicket(i, c) = If(IsDBNull(r(f)), "", r(f))
         Next
         ' The original quantity and price of each line are kept in grid order, one entry per
         ' reloaded row.
         Me.initialTicketArtQte.Add(CDbl(r("quantite")))
         Me.initialTicketArtPrice.Add(CDbl(r("PV")))
         Me.NewEntryRow()
      Next
      Me.gbReglementChange.Visible = True
      Me.rbEsp.Checked = (regl.type = TypeRegl.Especes)
      Me.rbChq.Checked = (regl.type = TypeRegl.Cheque)
      Me.rbCC.Checked = (regl.type = TypeRegl.CarteCredit)
      ' Reloading lines goes through the same helpers as manual entry. The change flag is cleared
      ' afterwards so that an untouched modification does not count as changed.
      Me.articleListHasChanged = False
      Me.RefreshTotal()
      Return MyBase.ShowDialog()
   End Function

   Private Function ShowDialogVenteDiff(ByVal venteDiff As cVenteDiff) As DialogResult
      Me.vendeurId = venteDiff.idVendeur
      Me.vendeurStr = venteDiff.nomVendeur
      Me.idVenteDifferee = venteDiff.idVenteDiff
      ' OrElse means InitializeDialog runs only when the register is not closed.
      If Me.IsCloture() OrElse Me.InitializeDialog() = DialogResult.Cancel Then Return DialogResult.Cancel
      Me.dateTicket = Now
      For Each d As cVenteDiffDetail In venteDiff.artList
         ' After each insert, the new line is the one just above the entry row, at Rows.Count - 2.
         ' Its unit price is overwritten with the deferred price. ModifPrixVenduUnit is called
         ' with askMotif False, so the cashier is not asked for a discount reason.
         Me.InsertArticle(d.idArt, d.qtt)
         Me.fgTicket(Me.fgTicket.Rows.Count - 2, colDef.pVenduUnit) = d.pv
         Me.ModifPrixVenduUnit(Me.fgTicket.Rows.Count - 2, False)
      Next
      Me.fgTicket.Enabled = False
      Return MyBase.ShowDialog()
   End Function

   Private Function ShowDialogDevis(ByVal devis As Devi) As DialogResult
      Me.idDevis = devis.id
      If Me.IsCloture() OrElse Me.InitializeDialog() = DialogResult.Cancel Then Return DialogResult.Cancel
      Me.dateTicket = Now
      ' Un devis est enregistré comme un ticket réglé en mode Devis: ses lignes sont celles du ticket.
      Using dc As New dcCaisseDataContext(gDBConfigMgr.cxString)
         ' A quote's lines are read back as ticket lines of the quote's ticket id.
         For Each l In dc.TicketLignes.Where(Function(x) x.idTicket = devis.id).ToList
            ' Articles that CheckArtCode no longer finds are skipped, so the quote can come back
            ' with fewer lines.
            If Me.InsertArticle(l.idArticle, CDbl(l.quantite)) Then
               ' The stored line total replaces the current price. The unit price and the discount
               ' are derived from it, with no reason asked.
               Me.fgTicket(Me.fgTicket.Rows.Count - 2, colDef.pVendu) = CDbl(l.pVente)
               Me.ModifPrixVendu(Me.fgTicket.Rows.Count - 2, False)
            End If
         Next
      End Using
      Return MyBase.ShowDialog()
   End Function

   ''' <summary>Vente d'une carte cadeau: une seule ligne, du montant donné.</summary>
   Private Function ShowDialogCreateCarteCadeau(ByVal codeB As Long, ByVal montant As Double, ByVal obs As String) As DialogResult
      Me.codeBCarteCadeau = codeB
      Return Me.ShowDialogAvAc(codeB, montant, obs, My.Resources.TxtReglCarteCadeau)
   End Function

   ''' <summary>Versement d'un acompte: une seule ligne, du montant donné.</summary>
   Private Function ShowDialogCreateAccount(ByVal codeB As Long, ByVal montant As Double, ByVal obs As String) As DialogResult
      Me.codeBAcompte = codeB
      Return Me.ShowDialogAvAc(codeB, montant, obs, My.Resources.TxtReglAcompte)
   End Function

   Private Function ShowDialogAvAc(ByVal codeB As Long, ByVal montant As Double, ByVal obs As String, ByVal label As String) As DialogResult
      Me.montantAcompteCarteCadeau = montant
      Me.obsAcompteCarteCadeau = obs
      ' The validity date is only used when the sale is a gift card, passed on by SaveVente to
      ' SaveCarteCadeau.
      Me.dateValiditeAvCadeau = Now.AddYears(1)
      If Me.IsCloture() OrElse Me.InitializeDialog() = DialogResult.Cancel Then Return DialogResult.Cancel
      Me.dateTicket = Now
      Dim i As Integer = Me.fgTicket.Rows.Count - 1
      ' codeB is stored as the article id. qteStock is 0, so SetLine marks the line NoStock
      ' whenever montant is non-zero. The next lines replace the designation and clear that
      ' status.
      Me.SetLine(i, codeB, label, montant, 0, 0, 0)
      Me.fgTicket(i, colDef.designation) = String.Format("{0} {1}", label, obs)
      Me.fgTicket(i, colDef.image) = Nothing
      Me.NewEntryRow()
      Me.RefreshTotal()
      ' The grid is locked so the single deposit or gift-card line cannot be edited or extended.
      Me.fgTicket.Enabled = False
      Return MyBase.ShowDialog()
   End Function

   Private ReadOnly Property IsVenteStandard() As Boolean
      Get
         ' A sale is standard only when it is neither a deposit nor a gift-card sale. Stock
         ' movement, the Vente option bit and the hold-sale offer all depend on this.
         Return Me.codeBAcompte = -1 AndAlso Me.codeBCarteCadeau = -1
      End Get
   End Property

   ''' <summary>Vrai quand la vente en cours a été reprise d'une vente mise en attente (F10).</summary>
   Private ReadOnly Property UsingWaitingSale() As Boolean
      Get
         Return Me.loadingFile
      End Get
   End Property

#End Region

#Region "Lignes"

   Private Function ArtRows() As IEnumerable(Of Integer)
      ' Row 0 is the header and the last row is the empty entry row, so articles occupy rows 1 to
      ' Count - 2. Example: with Count 5 the range is 1, 2, 3. With Count 2 or less it is empty.
      Return Enumerable.Range(1, Math.Max(0, Me.fgTicket.Rows.Count - 2))
   End Function

   Private Function GetRowStatus(ByVal row As Integer) As ArtStatusEnum
      ' Out-of-range rows and rows with no status stored in the image column read as Normal.
      If row < 1 OrElse row >= Me.fgTicket.Rows.Count OrElse Me.fgTicket(row, colDef.image) Is Nothing Then Return ArtStatusEnum.Normal
      Return CType(Me.fgTicket(row, colDef.image), ArtStatusEnum)
   End Function

   Private Sub DisplayError(ByVal msg As String)
      Me.rtbError.Text = msg
      Me.rtbError.Visible = True
      Beep()
   End Sub

   Private Sub ClearError()
      Me.rtbError.Text = ""
      Me.tTip.SetToolTip(Me.rtbError, "")
   End Sub

   ''' <summary>
   ''' Cherche l'article (code article, ou EAN à partir de 13 chiffres): par GetArtInfo en ligne,
   ''' dans la sauvegarde locale hors ligne. Faux, avec le message, quand il est inconnu.
   ''' </summary>
   Private Function CheckArtCode(ByVal code As String) As Boolean
      code = code.Trim
      Dim id As Long
      ' The code must be an integer. Blank text, letters or a value too large for a Long are
      ' rejected before any lookup.
      If code.Length = 0 OrElse Not Long.TryParse(code, id) Then
         Me.DisplayError(My.Resources.ErrorCodeBarreInvalide)
         Return False
      End If
      ' Thirteen digits or more are treated as an EAN. The lookup then gets idArt -1 and the code
      ' as text; shorter codes go in as the article id with an empty EAN.
      Dim isEAN As Boolean = code.Length >= 13
      If gTxMgr.isConnected Then
         Me.prArt.ChangeParamValue("idArt", If(isEAN, -1L, id))
         Me.prArt.ChangeParamValue("codeEAN", If(isEAN, code, ""))
         Me.prArt.Exec()
         ' The procedure returns the article id it found. A value of 0 or less means the article
         ' is unknown. On success, prArt keeps the article's data for AjoutLigne to read.
         Me.currentIdArt = Me.prArt.LngParamValue("idArt")
      Else
         ' Offline, the local backup both returns the id and keeps the found article's fields,
         ' which AjoutLigne reads back afterwards.
         Me.currentIdArt = caisseBackup(If(isEAN, -1L, id), If(isEAN, code, ""))
      End If
      If Me.currentIdArt <= 0 Then
         Me.DisplayError(My.Resources.ErrorCodeBarreInvalide & " : " & code)
         Return False
      End If
      Me.isSpecialCurrentIdArt = False
      Return True
   End Function

   ''' <summary>Refuse un article sans stock sur un poste sans le droit Stock (comme l'édition de caisse).</summary>
   Private Function CheckInitialQte(ByVal row As Integer, ByVal qteStock As Double) As Boolean
      ' Stock below 1 is refused only on stations without the Stock right. The row argument is not
      ' used.
      If qteStock < 1 AndAlso Not gAdminOptMgr.HasRight(PosteAccess.Stock) Then
         Me.DisplayError(My.Resources.TxtStocksInsuffisants)
         Return False
      End If
      Return True
   End Function

   Private Function CheckQte(ByVal row As Integer, ByVal qte As Double) As Boolean
      If qte > 0 AndAlso Me.GetRowStatus(row) <> ArtStatusEnum.ArticleSpecial Then
         ' This checks the stock left after the new quantity, plus one. Example: with stock 3 and
         ' quantity 2, 3 - 2 + 1 = 2 passes. With stock 1 and quantity 2, the result is 0, which
         ' is refused without the Stock right. Returns and special articles are not checked.
         Return Me.CheckInitialQte(row, CDbl(If(Me.fgTicket(row, colDef.qteStock), 0)) - qte + 1)
      End If
      Return True
   End Function

   ''' <summary>Remplit la ligne row avec l'article trouvé par CheckArtCode et ouvre la ligne suivante.</summary>
   Private Sub AjoutLigne(ByVal row As Integer)
      If gTxMgr.isConnected Then
         ' The designation is built as model, sub-category, colour and size joined by spaces. Trim
         ' removes only the spaces at the ends left by empty fields.
         Dim des As String = String.Join(" ", New String() {Me.prArt.StrParamValue("nomMod"), Me.prArt.StrParamValue("nomSCat"),
                                                           Me.prArt.StrParamValue("couleur"), Me.prArt.StrParamValue("taille")}).Trim
         ' When clearance prices are active (colVente is pVenteSolde), the sale price comes from
         ' pvs instead of pv.
         Me.SetLine(row, Me.currentIdArt, des, If(Me.colVente = colDef.pVenteSolde, Me.prArt.DblParamValue("pvs"), Me.prArt.DblParamValue("pv")),
                    Me.prArt.DblParamValue("pam"), Me.prArt.DblParamValue("tva"), Me.prArt.DblParamValue("qteStock"))
         Me.fgTicket(row, colDef.modele) = Me.prArt.StrParamValue("nomMod")
         Me.fgTicket(row, colDef.nomCat) = Me.prArt.StrParamValue("nomCat")
         Me.fgTicket(row, colDef.nomSCat) = Me.prArt.StrParamValue("nomSCat")
         Me.fgTicket(row, colDef.nomFourn) = Me.prArt.StrParamValue("nomFourn")
         Me.fgTicket(row, colDef.couleur) = Me.prArt.StrParamValue("couleur")
         Me.fgTicket(row, colDef.taille) = Me.prArt.StrParamValue("taille")
         Me.fgTicket(row, colDef.pVenteSolde) = Me.prArt.DblParamValue("pvs")
      Else
         ' The offline backup provides no sub-category, colour or size. Those columns stay empty
         ' and are printed empty.
         Me.SetLine(row, Me.currentIdArt, caisseBackup.Designation, If(Me.colVente = colDef.pVenteSolde, caisseBackup.PVS, caisseBackup.PV),
                    caisseBackup.PA, caisseBackup.TVA, caisseBackup.Qte)
         Me.fgTicket(row, colDef.modele) = caisseBackup.Model
         Me.fgTicket(row, colDef.nomCat) = caisseBackup.Categ
         Me.fgTicket(row, colDef.nomFourn) = caisseBackup.Fourn
         Me.fgTicket(row, colDef.pVenteSolde) = caisseBackup.PVS
      End If
      Me.articleListHasChanged = True
      ' A new entry row is opened only when the filled row was the entry row itself.
      If row = Me.fgTicket.Rows.Count - 1 Then Me.NewEntryRow()
      Me.RefreshTotal()
      Me.RefreshArtInfo()
      ' The customer display shows the line's designation and line total.
      If Me.theDisplay IsNot Nothing Then Me.theDisplay.DisplayVente(CStr(Me.fgTicket(row, colDef.designation)), CDbl(Me.fgTicket(row, colDef.pVendu)))
      If AIRTAG Then WriteAIRTAG_MODIF()
   End Sub

   ''' <summary>Écrit une ligne d'article (quantité 1, sans remise).</summary>
   Private Sub SetLine(ByVal row As Integer, ByVal idArt As Long, ByVal designation As String, ByVal pv As Double,
                       ByVal pa As Double, ByVal tauxTVA As Double, ByVal qteStock As Double)
      ' The line number is the grid row, which DeleteLine renumbers after a removal.
      Me.fgTicket(row, colDef.numLigne) = row
      Me.fgTicket(row, colDef.codeB) = idArt.ToString
      Me.fgTicket(row, colDef.idArt) = idArt
      Me.fgTicket(row, colDef.designation) = designation
      Me.fgTicket(row, colDef.pVente) = pv
      Me.fgTicket(row, colDef.pVenduUnit) = pv
      Me.fgTicket(row, colDef.qte) = 1.0
      Me.fgTicket(row, colDef.pVendu) = pv
      Me.fgTicket(row, colDef.pAchat) = pa
      Me.fgTicket(row, colDef.tauxTVA) = tauxTVA
      Me.fgTicket(row, colDef.qteStock) = qteStock
      Me.fgTicket(row, colDef.montantRemise) = 0.0
      Me.fgTicket(row, colDef.idRemise) = PAS_DE_REMISE
      Me.fgTicket(row, colDef.typeRemise) = ""
      ' A priced line with stock below 1 gets the NoStock status. A zero-price line never does.
      If qteStock < 1 AndAlso pv <> 0 Then Me.fgTicket(row, colDef.image) = ArtStatusEnum.NoStock
   End Sub

   Private Sub NewEntryRow()
      ' The entry row is the new last row. Selecting it in defaultSelectedCol puts the cursor back
      ' where the next code is typed.
      Me.fgTicket.Rows.Count += 1
      Me.fgTicket(Me.fgTicket.Rows.Count - 1, colDef.numLigne) = Me.fgTicket.Rows.Count - 1
      Me.fgTicket.Select(Me.fgTicket.Rows.Count - 1, Me.defaultSelectedCol)
   End Sub

   ''' <summary>Ajoute un article par son id (bouton de l'assistant, vente différée, devis).</summary>
   Private Function InsertArticle(ByVal idArt As Long, ByVal qte As Double) As Boolean
      Dim i As Integer = Me.fgTicket.Rows.Count - 1
      ' An unknown id returns False without touching the grid. Unlike the assistant's button path,
      ' this path does not call CheckInitialQte.
      If Not Me.CheckArtCode(idArt.ToString) Then Return False
      Me.AjoutLigne(i)
      ' AjoutLigne always writes quantity 1. Any other quantity is applied after the line exists,
      ' and ModifQte recomputes the line from it.
      If qte <> 1 Then
         Me.fgTicket(i, colDef.qte) = qte
         Me.ModifQte(i)
      End If
      Return True
   End Function

   Private Sub ModifQte(ByVal row As Integer)
      Dim pu As Double = CDbl(If(Me.fgTicket(row, colDef.pVenduUnit), 0))
      ' The unit price is multiplied by the new quantity. The discount is the list value minus
      ' that total. Example: pVente 20, pVenduUnit 18 and qte 3 give pVendu 54 and montantRemise
      ' 6. A return with qte -3 gives pVendu -54 and montantRemise -6.
      Me.fgTicket(row, colDef.pVendu) = CV.CMoney(pu * CDbl(Me.fgTicket(row, colDef.qte)))
      Me.fgTicket(row, colDef.montantRemise) = CV.CMoney(CDbl(Me.fgTicket(row, colDef.pVente)) * CDbl(Me.fgTicket(row, colDef.qte)) - CDbl(Me.fgTicket(row, colDef.pVendu)))
      Me.articleListHasChanged = True
      Me.RefreshTotal()
   End Sub

   ''' <summary>Prix total de la ligne saisi: le prix unitaire et la remise en découlent.</summary>
   Private Sub ModifPrixVendu(ByVal row As Integer, Optional ByVal askMotif As Boolean = True)
      Dim qte As Double = CDbl(Me.fgTicket(row, colDef.qte))
      Dim total As Double = CV.CMoney(CDbl(Me.fgTicket(row, colDef.pVendu)))
      Me.fgTicket(row, colDef.pVendu) = total
      ' A zero quantity gives a unit price of 0 instead of dividing by zero.
      Me.fgTicket(row, colDef.pVenduUnit) = If(qte = 0, 0, total / qte)
      ' Example: pVente 20, qte 2 and a typed total of 35 give pVenduUnit 17.5 and a discount of
      ' 40 - 35 = 5.
      Me.SetRemiseLigne(row, CDbl(Me.fgTicket(row, colDef.pVente)) * qte - total, askMotif)
   End Sub

   Private Sub ModifPrixVenduUnit(ByVal row As Integer, Optional ByVal askMotif As Boolean = True)
      Dim qte As Double = CDbl(Me.fgTicket(row, colDef.qte))
      ' Here the typed unit price drives the line. Example: pVenduUnit 17.5 and qte 2 give a total
      ' of 35 and the same discount of 5.
      Dim total As Double = CV.CMoney(CDbl(Me.fgTicket(row, colDef.pVenduUnit)) * qte)
      Me.fgTicket(row, colDef.pVendu) = total
      Me.SetRemiseLigne(row, CDbl(Me.fgTicket(row, colDef.pVente)) * qte - total, askMotif)
   End Sub

   ''' <summary>Une remise ou une majoration de prix demande son motif (sauf askMotif faux: prix repris d'une vente).</summary>
   Private Sub SetRemiseLigne(ByVal row As Integer, ByVal remise As Double, ByVal askMotif As Boolean)
      remise = CV.CMoney(remise)
      Me.fgTicket(row, colDef.montantRemise) = remise
      ' A negative value is a price increase and also gets a reason. A return line with a non-zero
      ' difference keeps the reason it already had.
      If remise <> 0 AndAlso Me.GetRowStatus(row) <> ArtStatusEnum.Retour Then
         Dim motif As String = My.Resources.TxtRemiseDivers
         ' When no reason is asked, REMISE_DIVERS is used with its default label. If the chooser
         ' returns ERREUR_REMISE, the line also falls back to REMISE_DIVERS.
         Dim id As Integer = If(askMotif, Me.GetTypeRemise(motif), REMISE_DIVERS)
         If id = ERREUR_REMISE Then id = REMISE_DIVERS : motif = My.Resources.TxtRemiseDivers
         Me.fgTicket(row, colDef.idRemise) = id
         Me.fgTicket(row, colDef.typeRemise) = motif
      ElseIf remise = 0 Then
         Me.fgTicket(row, colDef.idRemise) = PAS_DE_REMISE
         Me.fgTicket(row, colDef.typeRemise) = ""
      End If
      Me.articleListHasChanged = True
      Me.RefreshTotal()
   End Sub

   Private Sub DeleteLine(ByVal row As Integer)
      ' The header and the entry row cannot be deleted.
      If row < 1 OrElse row >= Me.fgTicket.Rows.Count - 1 Then Return
      If SyvozaMessage.Show(My.Resources.TxtVoulezVousReellementSupprimerLaLigneSelectionnee, My.Resources.TitleSaisieDesVentes,
                            SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return
      Me.fgTicket.Rows.Remove(row)
      ' Every row after the deletion moves up, so all rows are renumbered, the entry row included.
      For i As Integer = 1 To Me.fgTicket.Rows.Count - 1
         Me.fgTicket(i, colDef.numLigne) = i
      Next
      Me.articleListHasChanged = True
      Me.RefreshTotal()
      If AIRTAG Then WriteAIRTAG_MODIF()
      Me.fgTicket.Select(Me.fgTicket.Rows.Count - 1, Me.defaultSelectedCol)
   End Sub

   Private Sub GestionQuantite()
      Dim row As Integer = Me.fgTicket.RowSel
      If row < 1 OrElse row >= Me.fgTicket.Rows.Count - 1 OrElse Me.GetRowStatus(row) = ArtStatusEnum.ArticleSpecial Then Return
      ' The quantity is typed as a positive value between 0.001 and 9999. A return line gets its
      ' minus sign back after entry.
      Dim q As Double = Math.Abs(CDbl(Me.fgTicket(row, colDef.qte)))
      If Not cTools.EnterDecimalNumber(My.Resources.TxtQuantite, q, 0.001, 9999) Then Return
      If Me.GetRowStatus(row) = ArtStatusEnum.Retour Then q = -q
      If Not Me.CheckQte(row, q) Then Return
      Me.fgTicket(row, colDef.qte) = q
      Me.ModifQte(row)
   End Sub

   ''' <summary>Retour d'article: la ligne sélectionnée passe en quantité négative (et inversement).</summary>
   Private Sub GestionRetour()
      Dim row As Integer = Me.fgTicket.RowSel
      If row < 1 OrElse row >= Me.fgTicket.Rows.Count - 1 Then Return
      Dim retour As Boolean = Me.GetRowStatus(row) <> ArtStatusEnum.Retour
      Me.fgTicket(row, colDef.image) = If(retour, ArtStatusEnum.Retour, ArtStatusEnum.Normal)
      ' The absolute quantity is kept and only its sign follows the new status. ModifQte then
      ' makes the total and the discount negative too.
      Me.fgTicket(row, colDef.qte) = If(retour, -1, 1) * Math.Abs(CDbl(Me.fgTicket(row, colDef.qte)))
      Me.ModifQte(row)
   End Sub

   Private Sub ChangeRemiseLigne(ByVal row As Integer)
      If row < 1 OrElse row >= Me.fgTicket.Rows.Count - 1 Then Return
      ' A line whose blocked-criterion flag is set refuses any manual discount. A line without the
      ' flag is allowed.
      If CBool(If(Me.fgTicket(row, colDef.critereBloque), False)) Then
         Me.DisplayError(My.Resources.CritèreBloquéEnRemise)
         Return
      End If
      Dim pct As Double = 0
      If Not Me.EnterPercent(My.Resources.TxtRemise, pct) Then Return
      If Not Me.CheckMaxRemise(pct) Then Return
      ' The percentage is a fraction of the gross price. Example: pVente 50, qte 2 and 0.1 give
      ' pVendu 90. ModifPrixVendu then records a discount of 10 and asks its reason.
      Dim brut As Double = CDbl(Me.fgTicket(row, colDef.pVente)) * CDbl(Me.fgTicket(row, colDef.qte))
      Me.fgTicket(row, colDef.pVendu) = CV.CMoney(brut * (1 - pct))
      Me.ModifPrixVendu(row)
   End Sub

   ''' <summary>Plafond de remise du poste (cMaxRemise), levé par son mot de passe.</summary>
   Private Function CheckMaxRemise(ByVal pct As Double) As Boolean
      ' The limit is built once from the global options and reused for the rest of the sale.
      If Me.maxRemise Is Nothing Then Me.maxRemise = New cMaxRemise(gGlobalOptions.OptMaxRemise)
      If Not Me.maxRemise.UseMaxRemise OrElse pct <= Me.maxRemise.MaxRemise Then Return True
      ' Above the limit, only the limit's password lets the discount through. Cancelling the
      ' prompt or a wrong password refuses it.
      Dim pwd As String = cTools.GetInput(String.Format("Remise supérieure à {0:p}: mot de passe", Me.maxRemise.MaxRemise), 20)
      If pwd IsNot Nothing AndAlso pwd = Me.maxRemise.Password Then Return True
      Me.DisplayError(My.Resources.ErrorVosDroitsDAccesSontInsuffisantsPourCetteOperation)
      Return False
   End Function

   ''' <summary>Remise en pourcentage sur le total: elle est répartie sur toutes les lignes.</summary>
   Private Function RemiseTotal() As Boolean
      Dim pct As Double = 0
      If Not Me.EnterPercent(My.Resources.TxtRemise, pct) OrElse Not Me.CheckMaxRemise(pct) Then Return False
      ' The target is the gross total less the percentage. Because ChangePrixTotal spreads it over
      ' the lines, earlier line discounts are replaced by this global one.
      Me.tbTotal.Value = CV.CMoney(Me.GetTotalBrut() * (1 - pct))
      Me.ChangePrixTotal(True)
      Return True
   End Function

   Private Function GetTotalBrut() As Double
      ' The gross total is list price times quantity over all article rows. Return rows subtract
      ' from it.
      Return Aggregate r In Me.ArtRows() Into Sum(CDbl(Me.fgTicket(r, colDef.pVente)) * CDbl(Me.fgTicket(r, colDef.qte)))
   End Function

   ''' <summary>
   ''' Le total saisi devient le prix du ticket: l'écart avec la somme des lignes est réparti sur
   ''' les lignes au prorata, le reste d'arrondi allant sur la dernière. confirm demande le motif.
   ''' </summary>
   Private Sub ChangePrixTotal(ByVal confirm As Boolean)
      ' Only lines with a positive total share the change. Zero-price lines and returns keep their
      ' amounts.
      Dim rows = Me.ArtRows().Where(Function(r) CDbl(Me.fgTicket(r, colDef.pVendu)) > 0).ToList
      Dim somme As Double = Aggregate r In rows Into Sum(CDbl(Me.fgTicket(r, colDef.pVendu)))
      ' The amount to spread is the typed total minus the lines that do not share it. Example: a
      ' typed total 36 with a -10 return gives a target of 46 for the positive lines.
      Dim cible As Double = CV.CMoney(CDbl(Me.tbTotal.Value)) - (Aggregate r In Me.ArtRows().Except(rows) Into Sum(CDbl(Me.fgTicket(r, colDef.pVendu))))
      ' There is nothing to spread when no line is positive or the target already equals their
      ' sum. RefreshTotal then puts back the real total in place of the typed value.
      If rows.Count = 0 OrElse somme = 0 OrElse CV.CMoney(cible) = CV.CMoney(somme) Then Me.RefreshTotal() : Return
      ' The reason is asked only once per sale. A global discount type already chosen, for example
      ' by a purchase voucher, is reused.
      If confirm AndAlso Me.typeRemise = PAS_DE_REMISE Then
         Dim s As String = ""
         Me.typeRemise = Me.GetTypeRemise(s)
         ' Cancelling the reason clears the global discount type and restores the real total, so
         ' no line changes.
         If Me.typeRemise = ERREUR_REMISE Then Me.ResetTypeRemiseGlobal() : Me.RefreshTotal() : Return
         Me.typeRemiseStr = s
      End If
      Dim reste As Double = cible
      For k As Integer = 0 To rows.Count - 1
         Dim r As Integer = rows(k)
         Dim v As Double = If(k = rows.Count - 1, reste, CV.CMoney(CDbl(Me.fgTicket(r, colDef.pVendu)) * cible / somme))
         reste -= v
         Me.fgTicket(r, colDef.pVendu) = v
         Me.fgTicket(r, colDef.pVenduUnit) = v / CDbl(Me.fgTicket(r, colDef.qte))
         Me.fgTicket(r, colDef.montantRemise) = CV.CMoney(CDbl(Me.fgTicket(r, colDef.pVente)) * CDbl(Me.fgTicket(r, colDef.qte)) - v)
         Me.fgTicket(r, colDef.idRemise) = Me.typeRemise
         Me.fgTicket(r, colDef.typeRemise) = Me.typeRemiseStr
      Next
      Me.articleListHasChanged = True
      Me.RefreshTotal()
   End Sub

   Private Sub ResetTypeRemiseGlobal()
      Me.typeRemise = PAS_DE_REMISE
      Me.typeRemiseStr = ""
   End Sub

   ''' <summary>Total, quantités et nombre d'articles recalculés depuis les lignes.</summary>
   Private Sub RefreshTotal()
      ' Quantities are summed with their sign, so returns lower the article count.
      Me.totQte = Aggregate r In Me.ArtRows() Into Sum(CDbl(Me.fgTicket(r, colDef.qte)))
      Me.tbTotal.Value = CV.CMoney(Aggregate r In Me.ArtRows() Into Sum(CDbl(Me.fgTicket(r, colDef.pVendu))))
      ' A total can be typed only when there is at least one article, the sale is standard, and it
      ' is not a deferred sale being paid.
      Me.tbTotal.Enabled = Me.fgTicket.Rows.Count > 2 AndAlso Me.IsVenteStandard AndAlso Me.idVenteDifferee = 0
      Me.lblNbrArt.Text = Me.totQte.ToString
   End Sub

   Private Sub RefreshArtInfo()
      ' This uses the current row (Row), not the selection, so the panel follows the cursor.
      ' Outside article rows it is cleared.
      Dim r As Integer = Me.fgTicket.Row
      If r < 1 OrElse r >= Me.fgTicket.Rows.Count - 1 Then
         Me.rtbArtInfo.Text = ""
         Return
      End If
      Me.rtbArtInfo.Text = String.Format("{0}{1}{2}{1}{3}{1}{4} {5}", Me.fgTicket(r, colDef.designation), vbCrLf, Me.fgTicket(r, colDef.nomFourn),
                                         Me.fgTicket(r, colDef.nomCat), My.Resources.TxtStockShort, Me.fgTicket(r, colDef.qteStock))
      ' The express-order button appears for articles with stock below 1, and only online.
      Me.btExpressOrder.Visible = gTxMgr.isConnected AndAlso CDbl(If(Me.fgTicket(r, colDef.qteStock), 0)) < 1
   End Sub

   ''' <summary>Observations du ticket (F7).</summary>
   Private Sub EntreeObservations()
      Dim s As String = cTools.GetMultilineInput(My.Resources.TxtObsTicket, Me.observations)
      If s IsNot Nothing Then Me.observations = s
   End Sub

   ''' <summary>Complément d'un article (F7 sur les postes Telbe-Ro): observation de la ligne sélectionnée.</summary>
   Private Sub EntreeComplementArticle()
      Dim row As Integer = Me.fgTicket.RowSel
      If row < 1 OrElse row >= Me.fgTicket.Rows.Count - 1 Then Return
      Dim s As String = cTools.GetInput(My.Resources.ObsArticle, 50, CStr(If(Me.fgTicket(row, colDef.obs), "")))
      If s IsNot Nothing Then Me.fgTicket(row, colDef.obs) = s
   End Sub

   ''' <summary>
   ''' Article hors stock (F11): chèque cadeau ou service, choisi dans la liste des articles spéciaux.
   ''' Un service demande son détail (frmEnterService, l'article de la ligne précédente proposé comme
   ''' article confié), gardé sur la ligne pour la ligne Service enregistrée avec la vente.
   ''' </summary>
   Private Sub SelectArtSpecial()
      ' Special articles are offered only while entering lines, with the button enabled and at
      ' least one defined.
      If Not Me.modeVente OrElse Not Me.btArtHorsStocks.Enabled OrElse gArtSpecialDataMgr.Articles.Count = 0 Then Return
      Dim artSpe As ArticleSpecial
      Using frm As New frmList
         If frm.ShowDialog(My.Resources.TxtArtHorsStocks, gArtSpecialDataMgr.Articles, "libelle", "id") <> DialogResult.OK Then Return
         ' The chosen value is the id column of the list, so First always finds the article just
         ' picked.
         artSpe = gArtSpecialDataMgr.Articles.First(Function(a) a.id = CLng(frm.ResultValue))
      End Using
      Dim i As Integer = Me.fgTicket.Rows.Count - 1
      Dim art As New cService With {.lbl = artSpe.libelle, .pv = CDbl(artSpe.PV)}
      If artSpe.type = TypeArticleSpecial.Service Then
         Using frm As New frmEnterService
            ' The article on the line above is offered as the article left with the shop. With no
            ' line above, -1 is passed.
            If frm.ShowDialog(art, Me.nomClient, If(i > 1, CLng(Me.fgTicket(i - 1, colDef.idArt)), -1)) <> DialogResult.OK Then Return
         End Using
         If Not String.IsNullOrEmpty(art.nomClient) Then Me.nomClient = art.nomClient
         ' The service details ride on the grid row's UserData. SaveServices and SaveVente find
         ' service lines by that object.
         Me.fgTicket.Rows(i).UserData = art
      End If
      ' The VAT is multiplied by 100 to match the percentage stored in tauxTVA. GetTicketLine
      ' divides it back. Stock 0 would make SetLine mark the line NoStock.
      Me.SetLine(i, artSpe.id, art.lbl, art.pv, CDbl(artSpe.PA), gTVAMgr.GetValue(artSpe.idTVA) * 100, 0)
      ' The special status overrides that NoStock mark. It also exempts the line from stock checks
      ' and quantity entry.
      Me.fgTicket(i, colDef.image) = ArtStatusEnum.ArticleSpecial
      Me.fgTicket(i, colDef.obs) = art.obs
      Me.articleListHasChanged = True
      Me.NewEntryRow()
      Me.RefreshTotal()
   End Sub

   ''' <summary>Une ligne Service (consultation et clôture des services) par ligne de service du ticket enregistré.</summary>
   Private Sub SaveServices()
      Using dc As New dcCaisseDataContext(gTxMgr.cx)
         dc.Transaction = gTxMgr.CurrentTransaction
         ' The ticket's line ids are read in insert order. SaveVente inserts one line per article
         ' row in grid order, so row r matches idLignes(r - 1).
         Dim idLignes = (From l In dc.TicketLignes Where l.idTicket = Me.IdTicket Order By l.id Select l.id).ToList
         For Each r In Me.ArtRows()
            Dim s As cService = TryCast(Me.fgTicket.Rows(r).UserData, cService)
            If s IsNot Nothing Then
               dc.Services.InsertOnSubmit(New Service With {.idArtSpe = CLng(Me.fgTicket(r, colDef.idArt)), .idTicketLigne = idLignes(r - 1),
                                                            .idArtService = s.idArtService, .observation = s.obs, .nomClient = s.nomClient, .dateLivr = s.dateLivr})
            End If
         Next
         ' This submits inside the sale's transaction, so a later failure in SaveVente rolls the
         ' services back too.
         dc.SubmitChanges()
      End Using
   End Sub

   ''' <summary>Ctrl+F12: passage des prix en prix soldés (et retour).</summary>
   Private Sub PassageEnPVS()
      ' Each call switches between list prices and clearance prices, so a second Ctrl+F12 restores
      ' list prices.
      Me.colVente = If(Me.colVente = colDef.pVente, colDef.pVenteSolde, colDef.pVente)
      For Each r In Me.ArtRows()
         ' A line with no price in the chosen column keeps its current price. The discount
         ' ModifQte computes stays relative to pVente, so clearance lines show the markdown as a
         ' discount.
         If Me.fgTicket(r, Me.colVente) IsNot Nothing AndAlso CDbl(Me.fgTicket(r, Me.colVente)) <> 0 Then
            Me.fgTicket(r, colDef.pVenduUnit) = Me.fgTicket(r, Me.colVente)
            Me.ModifQte(r)
         End If
      Next
      Me.isSoldePrivee = (Me.colVente = colDef.pVenteSolde)
   End Sub

#End Region

#Region "Fidélité et bons d'achat"

   ''' <summary>F9: recherche du client fidèle; les remises qu'il obtient reviennent sur les lignes.</summary>
   Private Sub GetFidel()
      If Me.fidelMgr Is Nothing Then Me.fidelMgr = New cFidelMgr
      Me.artListFidel = New SortedList
      ' The list is keyed by grid row so ApplyFidelite can write each result back to its line.
      ' Quantities are converted to Integer, and the gross amount is pVente times quantity.
      For Each r In Me.ArtRows()
         Me.artListFidel.Add(r, New ligneVente(CLng(Me.fgTicket(r, colDef.idArt)), CStr(Me.fgTicket(r, colDef.designation)),
                                                CInt(Me.fgTicket(r, colDef.qte)), CDbl(Me.fgTicket(r, colDef.pVente)) * CDbl(Me.fgTicket(r, colDef.qte)),
                                                CDbl(Me.fgTicket(r, colDef.pVendu)), CInt(If(Me.fgTicket(r, colDef.idRemise), PAS_DE_REMISE)),
                                                CStr(If(Me.fgTicket(r, colDef.typeRemise), ""))))
      Next
      Me.fidelMgr.SetData(Me.artListFidel)
      ' Nothing changes when no customer is found. The card's formula is applied at once only when
      ' the loyalty manager asks for it.
      If Me.fidelMgr.RechFidel() Then
         Me.lblInfoClient.Text = Me.fidelMgr.CurrentFidelName
         Me.nomClient = Me.fidelMgr.CurrentFidelName
         If Me.fidelMgr.ApplyFormuleImmediatly Then Me.ApplyFidelite()
      End If
   End Sub

   ''' <summary>Reporte sur les lignes les remises fidélité retenues par la carte du client.</summary>
   Private Sub ApplyFidelite()
      If Me.fidelMgr Is Nothing OrElse Me.artListFidel Is Nothing Then Return
      Dim total As Double = 0
      For Each r As Integer In Me.artListFidel.Keys
         Dim l As ligneVente = CType(Me.artListFidel(r), ligneVente)
         ' Only lines the formula used with a non-zero discount are written. The row must also
         ' still be an article row, since lines may have been deleted meanwhile.
         If l.utilise AndAlso l.remise <> 0 AndAlso r < Me.fgTicket.Rows.Count - 1 Then
            Me.fgTicket(r, colDef.pVendu) = CV.CMoney(l.pVendu)
            Me.fgTicket(r, colDef.pVenduUnit) = l.pVendu / CDbl(Me.fgTicket(r, colDef.qte))
            Me.fgTicket(r, colDef.montantRemise) = CV.CMoney(l.pVente - l.pVendu)
            Me.fgTicket(r, colDef.idRemise) = REMISE_FIDELITE
            Me.fgTicket(r, colDef.typeRemise) = My.Resources.TxtFidelite
            total += l.remise
            ' The used flag is cleared so a second call does not apply the same discount twice.
            l.utilise = False
         End If
      Next
      ' The loyalty discount field accumulates across calls, while the ticket total is recomputed
      ' from the lines.
      Me.tbRemiseFidelite.Value = CDbl(Me.tbRemiseFidelite.Value) + total
      Me.RefreshTotal()
   End Sub

   ''' <summary>Bons d'achat: le code saisi est ajouté en remise sur le ticket (montant ou pourcentage).</summary>
   Private Sub DisplayBonsAchat()
      Dim code As String = cTools.GetInput(My.Resources.EntrezLeCodeBarre, 20)
      If String.IsNullOrEmpty(code) Then Return
      Dim cx = gTxMgr.cx
      If cx.State <> ConnectionState.Open Then cx.Open()
      ' Only vouchers not yet used are found. The code is passed as a parameter, not concatenated
      ' into the query.
      Using cmd As New SqlClient.SqlCommand("SELECT id, codeBon, label, montant, pourcent FROM dbo.BonAchat WHERE codeBon = @code AND utilise = 0", cx)
         cmd.Parameters.AddWithValue("@code", code)
         Using rd = cmd.ExecuteReader()
            ' An unknown code and a voucher already added to this sale both show the invalid-code
            ' error.
            If Not rd.Read() OrElse Me.lstIdBonAchat.Contains(CInt(rd("id"))) Then
               Me.DisplayError(My.Resources.CodeInvalide)
               Return
            End If
            Me.lstIdBonAchat.Add(CInt(rd("id")))
            Me.lstBonsAchat.Add(New BonAchat With {.codeBon = CStr(rd("codeBon")), .label = If(rd.IsDBNull(2), "", CStr(rd("label"))),
                                                   .montant = CDbl(rd("montant")), .pourcent = CDbl(rd("pourcent"))})
         End Using
      End Using
      Me.lblBonAchat.Text = String.Join(vbCrLf, Me.lstBonsAchat.Select(Function(b) b.codeBon & " " & b.label))
      Me.lblBonAchat.Visible = True
      Me.pbBonAchat.Visible = True
      ' Each voucher counts its fixed amount, or its percentage of the gross total when the amount
      ' is 0. Example: gross 80, one 10 voucher and one 0.05 voucher give 10 + 4 = 14.
      Dim remise As Double = Aggregate b In Me.lstBonsAchat Into Sum(If(b.montant <> 0, b.montant, CV.CMoney(Me.GetTotalBrut() * b.pourcent)))
      ' The total is first reset to the line sum, then lowered by the vouchers. It never goes
      ' below 0.
      Me.RefreshTotal()
      Me.tbTotal.Value = Math.Max(0, CDbl(Me.tbTotal.Value) - remise)
      Me.typeRemise = REMISE_DIVERS
      Me.typeRemiseStr = My.Resources.TxtRemiseDivers
      ' The voucher discount is spread over the lines as a miscellaneous global discount, without
      ' asking a reason.
      Me.ChangePrixTotal(False)
   End Sub

#End Region

#Region "Règlement"

   Private Sub AfficheurTotal()
      If Me.theDisplay IsNot Nothing Then Me.theDisplay.DisplayTotal(CDbl(Me.tbTotal.Value))
   End Sub

   Private Sub ShowReglement(ByVal visible As Boolean)
      Me.gbReglement.Visible = visible
      Me.lblReglLib.Visible = visible
   End Sub

   ''' <summary>Passe du panneau de saisie des lignes à celui du règlement.</summary>
   Private Sub SwitchToReglMode()
      Me.modeVente = False
      ' Leaving sale mode locks the grid. Validation and SortieVente use modeVente to tell which
      ' panel is active.
      Me.fgTicket.Enabled = False
      Me.pnButtonsVente.Dock = DockStyle.None
      Me.pnButtonsVente.Visible = False
      Me.pnReglVente.Visible = True
      Me.pnReglVente.Dock = DockStyle.Fill
      Me.lblTot.Text = My.Resources.TxtTotal
   End Sub

   ''' <summary>
   ''' Choix du mode de règlement (frmRegl), puis saisie du montant du mode choisi: espèces avec
   ''' montant versé et rendu, chèque(s), carte, devise, ou règlement composé (frmReglComp).
   ''' </summary>
   Private Sub Reglement()
      Dim total As Double = CDbl(Me.tbTotal.Value)
      Me.lstRegl.Clear()
      Me.gbRendu.Visible = False
      Using frm As New frmRegl
         ' Deferred payment is offered only for standard sales without special articles.
         Dim allowDiff As Boolean = Me.IsVenteStandard AndAlso Not Me.ArtRows().Any(Function(r) Me.GetRowStatus(r) = ArtStatusEnum.ArticleSpecial)
         ' Cancelling here, or in any mode dialog below, returns with the payment list empty and
         ' the form still in sale mode.
         If frm.ShowDialog(allowDiff) <> DialogResult.OK Then Return
         Me.typeRegl = frm.TypeRegl
      End Using
      Select Case Me.typeRegl
         Case TypeRegl.Especes
            ' Cash pays the whole total. The tendered amount starts at the total, so the change
            ' starts at 0.
            Me.AddRegl(TypeRegl.Especes, total, "")
            Me.tbReglEsp.Value = total
            Me.gbRendu.Visible = True
            Me.neVerse.Value = total
            Me.neARendre.Value = 0
         Case TypeRegl.Cheque
            Using frm As New frmCompChq
               If frm.ShowDialog(total) <> DialogResult.OK Then Return
               ' Up to five cheques are read and empty slots are skipped. Each cheque's date is
               ' passed on so a postdated cheque gets its date as label.
               For i As Integer = 1 To 5
                  If frm(i) <> 0 Then Me.AddRegl(TypeRegl.Cheque, frm(i), "", frm.GetDate(i))
               Next
            End Using
            Me.tbReglChq.Value = total
         Case TypeRegl.CarteCredit
            Using frm As New frmCompCC
               If frm.ShowDialog(total, True, "") <> DialogResult.OK Then Return
               ' A card payment whose label is the AIRTAG gift-cheque mode is recorded as
               ' ChequeCadeau, not as a card.
               Me.AddRegl(If(frm.Libelle = kModeReglChequeAirtag, TypeRegl.ChequeCadeau, TypeRegl.CarteCredit), total, frm.Libelle)
            End Using
            Me.tbReglCC.Value = total
         Case TypeRegl.Devise
            Using frm As New frmCompDevise
               If frm.ShowDialog(total, True) <> DialogResult.OK Then Return
               ' The amount tendered and the total in the chosen currency are kept for later use.
               Me.montantVerseEuro = frm.VerseEuro
               Me.montantTotalDevise = frm.TotalDevise
               Me.AddRegl(TypeRegl.Devise, total, frm.NomDevise)
            End Using
         Case TypeRegl.Compose
            ' The composed-payment form is created once and reused, so its grid survives a
            ' cancelled first attempt.
            If Me.frmRegl Is Nothing Then Me.frmRegl = New frmReglComp
            If Me.frmRegl.ShowDialog(total) <> DialogResult.OK Then Return
            Me.lstAvAcUtil.Clear()
            ' Row 0 is the header, and rows without a payment type are skipped.
            For Each r As Row In Me.frmRegl.ListeRegl.Rows
               If r.Index > 0 AndAlso r(reglCompColDef.typeRegl) IsNot Nothing Then
                  Dim t As TypeRegl = CType(r(reglCompColDef.typeRegl), TypeRegl)
                  ' Only card, gift-cheque and currency rows keep their label as description.
                  Dim withDesc As Boolean = (t = TypeRegl.CarteCredit OrElse t = TypeRegl.ChequeCadeau OrElse t = TypeRegl.Devise)
                  Me.AddRegl(t, CDbl(r(reglCompColDef.montant)), If(withDesc, CStr(r(reglCompColDef.libelle)), ""), r(reglCompColDef.dateChq))
                  ' Credit notes and deposits used here are remembered. SaveVente marks them used
                  ' on this ticket.
                  If CInt(If(r(reglCompColDef.idAvAcCc), 0)) > 0 Then Me.lstAvAcUtil.Add(CInt(r(reglCompColDef.idAvAcCc)))
               End If
            Next
            ' The summary fields are rebuilt per type. Example: 20 cash and 30 card give tbReglEsp
            ' 20 and tbReglCC 30. Credit notes and deposits are added together into one field.
            Me.tbReglEsp.Value = Me.SumRegl(TypeRegl.Especes)
            Me.tbReglChq.Value = Me.SumRegl(TypeRegl.Cheque)
            Me.tbReglCC.Value = Me.SumRegl(TypeRegl.CarteCredit)
            Me.tbReglAvAc.Value = Me.SumRegl(TypeRegl.Avoir) + Me.SumRegl(TypeRegl.Acompte)
            Me.lblReglCompose.Text = String.Join(" / ", Me.lstRegl.Select(Function(x) ReglStr(x) & " " & x.montant.ToString("c")))
         Case TypeRegl.Differe, TypeRegl.Devis
            ' Nommés comme les boutons de frmRegl: GetTypeReglStr ne connaît pas ces modes.
            Me.AddRegl(Me.typeRegl, total, If(Me.typeRegl = TypeRegl.Differe, "Différé", "Devis"))
      End Select
      ' With one payment its own name is shown; with several, the generic label.
      Me.NomReglement = If(Me.lstRegl.Count = 1, ReglStr(Me.lstRegl(0)), My.Resources.TxtReglements)
      Me.SwitchToReglMode()
      Me.ShowReglement(True)
      Me.lblReglLib.Text = Me.NomReglement
      ' The focus goes to the tendered amount when change must be given, otherwise straight to the
      ' validate button.
      If Me.gbRendu.Visible Then Me.neVerse.Select() Else Me.btValidate.Select()
   End Sub

   ''' <summary>Total négatif (retours): un avoir est rendu au client pour le montant dû.</summary>
   Private Sub Remboursement()
      Me.lstRegl.Clear()
      Me.typeRegl = TypeRegl.Avoir
      ' The total is negative here, so the single credit-note payment is negative too. SaveVente
      ' then creates a credit note for the opposite, positive amount.
      Me.AddRegl(TypeRegl.Avoir, CDbl(Me.tbTotal.Value), "")
      Me.tbReglAvAc.Value = Me.tbTotal.Value
      Me.NomReglement = My.Resources.TxtArtRetour
      Me.SwitchToReglMode()
      Me.ShowReglement(True)
      Me.btValidate.Select()
   End Sub

   ''' <summary>desc: nom de la carte ou de la devise. Un chèque daté après aujourd'hui est différé: sa date en libellé.</summary>
   Private Sub AddRegl(ByVal type As TypeRegl, ByVal montant As Double, ByVal desc As String, Optional ByVal dateChq As Object = Nothing)
      Dim libelle As String = ""
      ' Only a cheque dated after today gets a label: its date, which marks it as deferred. Other
      ' payments keep an empty label.
      If type = TypeRegl.Cheque AndAlso TypeOf dateChq Is Date AndAlso CDate(dateChq).Date > Today Then libelle = CDate(dateChq).ToShortDateString
      Me.lstRegl.Add(New cCaisseInfo.reglement With {.type = type, .montant = CV.CMoney(montant), .libelle = libelle, .desc = desc})
   End Sub

   Private Shared Function ReglStr(ByVal x As cCaisseInfo.reglement) As String
      ' The description, such as a card or currency name, wins over the generic name of the
      ' payment type.
      Return If(x.desc.Length > 0, x.desc, slBase.Utils.GetTypeReglStr(x.type))
   End Function

   Private Function SumRegl(ByVal type As TypeRegl) As Double
      Return Aggregate x In Me.lstRegl Where x.type = type Into Sum(x.montant)
   End Function

   Private Sub neVerse_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles neVerse.KeyDown
      If e.KeyCode = Keys.Return Then
         Me.neVerse.ValidateText()
         Me.btValidate.Select()
         e.Handled = True
      End If
   End Sub

   ''' <summary>Montant versé en espèces: la monnaie à rendre est affichée, au client aussi.</summary>
   Private Sub neVerse_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles neVerse.Validated
      If IsDBNull(Me.neVerse.Value) Then Return
      ' The change is the amount tendered minus the cash part of the payment. Example: 50 tendered
      ' for 47.30 in cash gives 2.70. A shortfall shows 0 change, and Validation refuses it.
      Dim rendu As Double = CV.CMoney(CDbl(Me.neVerse.Value) - Me.SumRegl(TypeRegl.Especes))
      Me.neARendre.Value = Math.Max(0, rendu)
      Me.lblARendre.Text = Me.c_strARendre
      ' The customer display shows the amount tendered and the change.
      If Me.theDisplay IsNot Nothing Then Me.theDisplay.DisplayVente(Me.c_strVerse & " " & CDbl(Me.neVerse.Value).ToString("c"), Me.c_strARendre, Math.Max(0, rendu))
   End Sub

   Private Sub tbTotal_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles tbTotal.GotFocus
      Me.totalHasFocus = True
      ' The discount type in force when editing starts is kept before a typed total may replace
      ' it.
      Me.ancienTypeRemise = Me.typeRemise
      Me.ancienTypeRemiseStr = Me.typeRemiseStr
      Me.tbTotal.SelectAll()
   End Sub

   Private Sub tbTotal_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles tbTotal.KeyDown
      ' Fin et Echap vont à HandleKeyboard (KeyPreview).
      If e.KeyCode = Keys.Return Then
         Me.tbTotal.ValidateText()
         Me.fgTicket.Select()
         e.Handled = True
      End If
   End Sub

   ''' <summary>
   ''' Le total saisi est réparti sur les lignes comme une remise globale. Quand le focus passe au
   ''' bouton Remise (focus Windows sous .NET, contrôle actif sous Mono), btRemise_Click remise le total.
   ''' </summary>
   Private Sub tbTotal_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles tbTotal.Validated
      ' This records whether the focus moved to the Remise button, which btRemise_Leave clears
      ' again.
      Me.totalHasFocus = Me.btRemise.Focused OrElse Me.ActiveControl Is Me.btRemise
      ' A typed total is spread only in sale mode with at least one article. In payment mode the
      ' value is left alone.
      If Me.modeVente AndAlso Me.fgTicket.Rows.Count > 2 Then Me.ChangePrixTotal(True)
   End Sub

   Private Sub btRemise_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles btRemise.Leave
      Me.totalHasFocus = False
   End Sub

   Private Sub UcVenteAssist1_InsertArticle(ByVal sender As Object, ByVal e As InsertArticleEventArgs) Handles UcVenteAssist1.InsertArticle
      If Not Me.modeVente OrElse Not Me.fgTicket.Enabled Then Return
      Dim i As Integer = Me.fgTicket.Rows.Count - 1
      Dim pv As Double = 0
      ' Id 0 is the miscellaneous article. Its price is typed, it uses the miscellaneous VAT rate,
      ' and it has no stock status.
      If e.IdArt = 0 Then
         ' Article divers: ligne DIVERS (id 0, comme dans l'édition de caisse) au prix saisi.
         If cTools.EnterCurrency(My.Resources.TxtArtDivers, pv) Then
            Me.SetLine(i, 0, "DIVERS", pv, 0, Utils.TVADivers, 0)
            Me.fgTicket(i, colDef.image) = Nothing
            Me.articleListHasChanged = True
            Me.NewEntryRow()
            Me.RefreshTotal()
         End If
      ElseIf Me.CheckArtCode(e.IdArt.ToString) AndAlso Me.CheckInitialQte(i, If(gTxMgr.isConnected, Me.prArt.DblParamValue("qteStock"), caisseBackup.Qte)) Then
         Me.AjoutLigne(i)
      End If
      Me.fgTicket.Select()
   End Sub

#End Region

#Region "Validation, sauvegarde et impression"

   ''' <summary>
   ''' Termine la vente: vérifie le règlement, l'enregistre, imprime le ticket (ou la facture quand
   ''' facture est vrai) et ferme la fenêtre avec Retry pour enchaîner une nouvelle vente.
   ''' </summary>
   Private Sub Validation(ByVal facture As Boolean)
      tr.TraceFunctionEntry(False)
      ' isValidating blocks a second validation while one is running, for example from a repeated
      ' key.
      If Me.isValidating Then tr.TraceFunctionExit() : Return
      If Me.fgTicket.Rows.Count <= 2 Then tr.TraceFunctionExit() : Return
      ' There must be at least one article, and a payment must have been chosen (no longer in sale
      ' mode).
      If Me.modeVente Then tr.TraceFunctionExit() : Return
      Dim total As Double = CDbl(Me.tbTotal.Value)
      If Me.lstRegl.Count = 0 AndAlso total <> 0 Then tr.TraceFunctionExit() : Return
      ' Except for deferred payments and quotes, the payments must add up to the total to the
      ' cent.
      If Me.typeRegl <> TypeRegl.Differe AndAlso Me.typeRegl <> TypeRegl.Devis AndAlso CV.CMoney(Me.lstRegl.Sum(Function(x) x.montant)) <> CV.CMoney(total) Then
         Me.DisplayError(My.Resources.TxtLeMontantVerseEstInsuffisant)
         tr.TraceFunctionExit() : Return
      End If
      ' With change to give, the amount tendered must cover the cash part. The focus goes back to
      ' that field when it does not.
      If Me.gbRendu.Visible Then
         Me.neVerse.ValidateText()
         If CDbl(Me.neVerse.Value) < Me.SumRegl(TypeRegl.Especes) Then
            Me.DisplayError(My.Resources.TxtLeMontantVerseEstInsuffisant)
            Me.neVerse.Select()
            tr.TraceFunctionExit() : Return
         End If
      End If
      ' The closure is checked again, since the register may have been closed while the sale was
      ' open.
      If Me.IsCloture() Then tr.TraceFunctionExit() : Return
      Me.isValidating = True
      Try
         ' A failed save ends validation without printing. The form stays open with its data.
         If Not Me.SaveVente(True) Then Return
         ' The drawer opens for any sale involving cash, including a composed payment with a cash
         ' part.
         If Me.typeRegl = TypeRegl.Especes OrElse Me.SumRegl(TypeRegl.Especes) <> 0 Then Utils.DoOpenDrawer()
         Me.PrintCheques()
         Me.PrintVente(facture)
         ' Retry tells the caller to start another sale. It is set only after saving and printing.
         Me.DialogResult = DialogResult.Retry
      Finally
         Me.isValidating = False
         tr.TraceFunctionExit()
      End Try
   End Sub

   ''' <summary>Options du ticket enregistrées avec la vente (TicketOptions).</summary>
   Private Function GetOptionTicket() As Integer
      ' Only the Detaxe, Acompte and Retour bits of the current options are kept; the other bits
      ' are rebuilt here.
      Dim o As Integer = Me.GetTicketOpt() And (TicketOptions.Detaxe Or TicketOptions.Acompte Or TicketOptions.Retour)
      If Me.codeBCarteCadeau <> -1 Then o = o Or TicketOptions.CarteCadeau
      ' Une vente d'articles (ni acompte, ni carte cadeau, ni devis): le zoom horaire de la caisse la compte.
      If Me.IsVenteStandard AndAlso Me.typeRegl <> TypeRegl.Devis Then o = o Or TicketOptions.Vente
      Return o
   End Function

   Private Function NewTicketProc() As cProcExec
      Dim p As New cProcExec(kProcTicket)
      p.AddParam("idCaisse", Me.idCaisse)
      p.AddParam("heure", Me.dateTicket)
      p.AddParam("idVendeur", Me.vendeurId)
      p.AddParam("montant", CDec(Me.tbTotal.Value))
      ' Missing values are sent as empty strings. The customer name has size 25 and the
      ' observations size 255.
      p.AddParam("nomClient", If(Me.nomClient, ""), 25, ParameterDirection.Input)
      p.AddParam("idFidel", If(Me.fidelMgr Is Nothing, 0, Me.fidelMgr.CurrentFidelId))
      p.AddParam("optionTicket", Me.GetOptionTicket())
      ' Line breaks become ¤ so the observations fit on one line, which is the unit ReplayJournal
      ' reads a call from.
      p.AddParam("obs", If(Me.observations, "").Replace(vbCrLf, "¤"), 255, ParameterDirection.Input)
      ' The id starts at 0 and the procedure returns the new ticket id in it.
      p.AddParam("idTicket", 0, ParameterDirection.InputOutput)
      Return p
   End Function

   Private Shared Function NewLigneProc() As cProcExec
      ' The parameters hold neutral values here. SaveVente and ReplayJournal set each one for
      ' every line before the call.
      Dim p As New cProcExec(kProcLigne)
      p.AddParam("idTicket", 0)
      p.AddParam("idArticle", 0L)
      p.AddParam("quantite", 0@)
      p.AddParam("pVente", 0@)
      p.AddParam("remise", 0@)
      p.AddParam("idTypeRemise", 0)
      p.AddParam("TVA", 0@)
      p.AddParam("pAchat", 0@)
      p.AddParam("obs", "", 50, ParameterDirection.Input)
      Return p
   End Function

   Private Shared Function NewReglProc() As cProcExec
      Dim p As New cProcExec(kProcRegl)
      p.AddParam("idTicket", 0)
      p.AddParam("idTypeRegl", 0)
      p.AddParam("montant", 0@)
      p.AddParam("libelle", "", 50, ParameterDirection.Input)
      p.AddParam("info", "", 50, ParameterDirection.Input)
      Return p
   End Function

   ''' <summary>Comme l'édition de caisse: sans le droit Stock, la procédure refuse un stock négatif (-1 dans checkStockNeg).</summary>
   Private Shared Function NewStockProc() As cProcExec
      Dim p As New cProcExec(kProcStock)
      p.AddParam("idTicket", 0)
      p.AddParam("annulation", 0)
      ' The output flag is added only for stations without the Stock right. SaveVente reads it
      ' back only in that case.
      If Not gAdminOptMgr.HasRight(PosteAccess.Stock) Then p.AddParam("checkStockNeg", 1, ParameterDirection.InputOutput)
      Return p
   End Function

   ''' <summary>Ligne d'une vente différée, avec les paramètres de cVenteDiffOld.SaveToDB.</summary>
   Private Function NewVenteDiffProc() As cProcExec
      Dim p As New cProcExec(kProcVenteDiff)
      p.AddParam("id", 0, ParameterDirection.InputOutput)
      p.AddParam("idMag", Me.currentMag)
      p.AddParam("dateVente", Me.dateTicket)
      p.AddParam("nomVendeur", If(Me.vendeurStr, ""))
      p.AddParam("idVendeur", Me.vendeurId)
      p.AddParam("nomClient", If(Me.nomClient, ""))
      p.AddParam("idArt", 0L)
      p.AddParam("qte", 0)
      p.AddParam("pv", 0D)
      ' The stock is not moved for a deferred sale.
      p.AddParam("skipStock", 1)
      Return p
   End Function

   Private Shared Function NewFidelProc() As cProcExec
      Dim p As New cProcExec(kProcFidel)
      p.AddParam("id", 0)
      p.AddParam("montant", 0@)
      p.AddParam("qte", 0@)
      Return p
   End Function

   ''' <summary>
   ''' Enregistre la vente. En ligne, le ticket, ses lignes, ses règlements, le mouvement de stock et
   ''' la fidélité passent par les procédures stockées dans une transaction. Hors ligne, les mêmes
   ''' appels sont écrits dans le journal du jour (Data\vtAAMMJJ.dat). Quand ventesHC est ouvert
   ''' (SaveLocaDataToDB), ce journal est rejoué: chaque appel est relu et exécuté, l'id du ticket
   ''' créé remplaçant le 0 écrit hors ligne. interactive affiche les erreurs.
   ''' </summary>
   Private Function SaveVente(ByVal interactive As Boolean) As Boolean
      tr.TraceFunctionEntry(False)
      Dim journal As String = Nothing
      Dim started As Boolean = False
      ' Comme l'édition de caisse, une vente du jour sur la caisse passe au récapitulatif rapide.
      Dim recap As Boolean = MyPoste.IsCaisse AndAlso Me.changeVTInfo Is Nothing AndAlso Me.dateTicket.Date = Today
      Try
         ' When the offline reader is open, the whole journal is replayed in one transaction
         ' instead of saving the form's sale. An error rolls all of it back.
         If Me.ventesHC.IsActive Then
            recap = False
            gTxMgr.StartTransaction()
            started = True
            Me.ReplayJournal()
            gTxMgr.CommitTransaction()
            Return True
         End If

         If gTxMgr.isConnected Then
            gTxMgr.StartTransaction()
            started = True
         Else
            ' The journal path is the Data folder with the ticket's date, so all offline sales of
            ' one day append to the same file.
            journal = String.Format("{0}\Data\vt{1:yyMMdd}.dat", Application.StartupPath, Me.dateTicket)
            ' The stored journal is encrypted, so an existing file is decrypted before appending.
            ' The Finally block encrypts it again.
            If File.Exists(journal) Then slBase.Utils.DecryptFile(journal)
            Me.swVente = New StreamWriter(journal, True, System.Text.Encoding.Default)
            ' caisseDataMgr gets the same writer, so its deposit, gift-card, credit-note and AvAc
            ' saves are also written to the journal while offline.
            caisseDataMgr.StreamWriter = Me.swVente
         End If

         ' Paying a deferred sale first removes it from the deferred list, inside the same
         ' transaction.
         If Me.idVenteDifferee <> 0 Then Me.SoldeVenteDiff()
         If Me.typeRegl = TypeRegl.Differe Then
            ' Vente différée: ses lignes attendent leur règlement dans la liste des ventes
            ' différées (frmVentesDiff); le ticket et la sortie du stock viennent avec ce règlement.
            Using p As cProcExec = Me.NewVenteDiffProc()
               For Each r In Me.ArtRows()
                  p.ChangeParamValue("idArt", CLng(Me.fgTicket(r, colDef.idArt)))
                  p.ChangeParamValue("qte", CInt(Me.fgTicket(r, colDef.qte)))
                  p.ChangeParamValue("pv", CDec(Me.fgTicket(r, colDef.pVenduUnit)))
                  Me.RunProc(p)
               Next
               ' Online the id returned by the procedure is kept. Offline it becomes -1, and the
               ' ticket id is only known after the journal is replayed.
               Me.IdTicket = If(Me.swVente Is Nothing, p.IntParamValue("id"), -1)
            End Using
            If started Then gTxMgr.CommitTransaction()
            If File.Exists(Me.vtSaveFile) AndAlso Me.loadingFile Then File.Delete(Me.vtSaveFile)
            Return True
         End If

         Using p As cProcExec = Me.NewTicketProc()
            Me.RunProc(p)
            ' Offline, IdTicket is -1, and that value is written into every following call.
            ' ReplayJournal replaces it with the real id.
            Me.IdTicket = If(Me.swVente Is Nothing, p.IntParamValue("idTicket"), -1)
         End Using
         Using p As cProcExec = NewLigneProc()
            For Each r In Me.ArtRows()
               p.ChangeParamValue("idTicket", Me.IdTicket)
               p.ChangeParamValue("idArticle", CLng(Me.fgTicket(r, colDef.idArt)))
               p.ChangeParamValue("quantite", CDec(Me.fgTicket(r, colDef.qte)))
               p.ChangeParamValue("pVente", CDec(Me.fgTicket(r, colDef.pVendu)))
               p.ChangeParamValue("remise", CDec(If(Me.fgTicket(r, colDef.montantRemise), 0)))
               p.ChangeParamValue("idTypeRemise", CInt(If(Me.fgTicket(r, colDef.idRemise), PAS_DE_REMISE)))
               p.ChangeParamValue("TVA", CDec(If(Me.fgTicket(r, colDef.tauxTVA), 0)))
               p.ChangeParamValue("pAchat", CDec(If(Me.fgTicket(r, colDef.pAchat), 0)))
               p.ChangeParamValue("obs", CStr(If(Me.fgTicket(r, colDef.obs), "")))
               Me.RunProc(p)
            Next
         End Using
         ' Services are stored only online, since they need the ticket line ids that are read back
         ' from the database.
         If Me.swVente Is Nothing AndAlso Me.ArtRows().Any(Function(r) TypeOf Me.fgTicket.Rows(r).UserData Is cService) Then Me.SaveServices()
         Using p As cProcExec = NewReglProc()
            For Each x In Me.lstRegl
               p.ChangeParamValue("idTicket", Me.IdTicket)
               p.ChangeParamValue("idTypeRegl", CInt(x.type))
               p.ChangeParamValue("montant", CDec(x.montant))
               p.ChangeParamValue("libelle", x.libelle)
               p.ChangeParamValue("info", x.desc)
               Me.RunProc(p)
            Next
         End Using
         ' Only standard sales that are not quotes move stock. Deposits, gift cards and quotes do
         ' not.
         If Me.IsVenteStandard AndAlso Me.typeRegl <> TypeRegl.Devis Then
            Using p As cProcExec = NewStockProc()
               p.ChangeParamValue("idTicket", Me.IdTicket)
               Me.RunProc(p)
               ' Online, a station without the Stock right gets -1 when the stock would go
               ' negative. The exception rolls back the whole sale.
               If Me.swVente Is Nothing AndAlso Not gAdminOptMgr.HasRight(PosteAccess.Stock) AndAlso p.IntParamValue("checkStockNeg") = -1 Then
                  Throw New cTools.SyvozaException(My.Resources.TxtStocksInsuffisants)
               End If
            End Using
         End If
         ' Cancelling the replaced ticket is done only online. Offline, the modification is saved
         ' as a new sale only.
         If Me.changeVTInfo IsNot Nothing AndAlso Me.swVente Is Nothing Then
            ' La vente modifiée est annulée, et ses articles rendus au stock, au profit de la nouvelle.
            SqlUtils.ExecSimpleProc("SetTicketAnnul", "idTicket", Me.changeVTInfo.idTicket)
            ' La vente remplacée porte l'id de celle qui la remplace ("Modifiée par").
            Using cmd As New SqlClient.SqlCommand("UPDATE dbo.Ticket SET idPreviousTicket = @idTicket WHERE id = @idRemplace", gTxMgr.cx, gTxMgr.CurrentTransaction)
               cmd.Parameters.AddWithValue("@idTicket", Me.IdTicket)
               cmd.Parameters.AddWithValue("@idRemplace", Me.changeVTInfo.idTicket)
               cmd.ExecuteNonQuery()
            End Using
            ' The old ticket keeps its options with the Annule bit added.
            SqlUtils.ExecSimpleProc("SetTicketOpt", "idTicket", Me.changeVTInfo.idTicket, "opt", Me.changeVTInfo.options Or TicketOptions.Annule)
            Using p As cProcExec = NewStockProc()
               p.ChangeParamValue("idTicket", Me.changeVTInfo.idTicket)
               p.ChangeParamValue("annulation", 1)
               ' annulation 1 puts the old ticket's articles back in stock. This call runs
               ' directly, without going through the journal.
               p.Exec()
            End Using
         End If
         ' Loyalty counts the ticket total and the signed quantity for the customer found, if any.
         If Me.fidelMgr IsNot Nothing AndAlso Me.fidelMgr.CurrentFidelId > 0 Then
            Using p As cProcExec = NewFidelProc()
               p.ChangeParamValue("id", Me.fidelMgr.CurrentFidelId)
               p.ChangeParamValue("montant", CDec(Me.tbTotal.Value))
               p.ChangeParamValue("qte", CDec(Me.totQte))
               Me.RunProc(p)
            End Using
         End If
         ' Each voucher is marked used and linked to the ticket in the same transaction as the
         ' sale.
         For Each idBon In Me.lstIdBonAchat
            Using cmd As New SqlClient.SqlCommand("UPDATE dbo.BonAchat SET utilise = 1 WHERE id = @idBon; INSERT INTO dbo.BonAchatTicket (idBon, idTicket) VALUES (@idBon, @idTicket)", gTxMgr.cx, gTxMgr.CurrentTransaction)
               cmd.Parameters.AddWithValue("@idBon", idBon)
               cmd.Parameters.AddWithValue("@idTicket", Me.IdTicket)
               cmd.ExecuteNonQuery()
            End Using
         Next
         For Each idAvAc In Me.lstAvAcUtil
            caisseDataMgr.UseAvAc(idAvAc, Me.IdTicket)
         Next
         If Me.codeBAcompte <> -1 Then
            caisseDataMgr.SaveAcompte(Me.dateTicket, Me.montantAcompteCarteCadeau, If(Me.nomClient, ""), Me.IdTicket, Me.codeBAcompte, If(Me.obsAcompteCarteCadeau, ""))
         ElseIf Me.codeBCarteCadeau <> -1 Then
            caisseDataMgr.SaveCarteCadeau(Me.dateTicket, Me.montantAcompteCarteCadeau, Me.IdTicket, Me.codeBCarteCadeau, If(Me.obsAcompteCarteCadeau, ""), Me.dateValiditeAvCadeau)
         ElseIf Me.typeRegl = TypeRegl.Avoir AndAlso CDbl(Me.tbTotal.Value) < 0 Then
            ' A refund creates a credit note for the positive amount owed, valid one year. Its
            ' number is kept for printing.
            Me.numAvAc = caisseDataMgr.SaveAvoir(Me.dateTicket, -CDbl(Me.tbTotal.Value), If(Me.nomClient, ""), Me.IdTicket, If(Me.obsAvoir, ""), False, Now.AddYears(1))
         End If
         If recap Then Me.AddToRecap()

         ' Fingerprints are written only after the commit. A failure there does not undo the saved
         ' sale.
         If started Then
            gTxMgr.CommitTransaction()
            started = False
            ' A new sale always gets its fingerprint. A modification gets one only when
            ' fingerprinting is required; the replaced ticket then gets one too.
            If Me.ShouldSaveEmpreinteTicket OrElse Me.changeVTInfo Is Nothing Then cFootprint.SaveTicketEmpreinte(Me.IdTicket, Me.ShouldSaveEmpreinteCaisse)
            If Me.ShouldSaveEmpreinteTicket AndAlso Me.changeVTInfo IsNot Nothing Then cFootprint.SaveTicketEmpreinte(Me.changeVTInfo.idTicket, False)
         End If
         ' The recap file is saved only after success. On an error, the Catch block rolls the
         ' in-memory recap back instead.
         If recap Then gCaisseRecap.SaveDataToFile()
         ' A sale taken from the held-sale file deletes that file once it has been saved.
         If File.Exists(Me.vtSaveFile) AndAlso Me.loadingFile Then File.Delete(Me.vtSaveFile)
         Return True
      Catch ex As Exception
         ' started is cleared after commit, so only an uncommitted transaction is rolled back.
         If started Then gTxMgr.RollbackTransaction()
         If recap Then gCaisseRecap.RollbackData()
         tr.TraceMsg(ex.ToString, TraceLevel.Error)
         If interactive Then SyvozaMessage.Show(My.Resources.TxtUneErreurSEstProduiteDurantLaModificationDeLaVente, cTools.GetFullExceptionText(ex), My.Resources.TitleSaisieDesVentes)
         Return False
      Finally
         ' The journal is always closed, detached from caisseDataMgr and encrypted again, even
         ' after an error.
         If Me.swVente IsNot Nothing Then
            Me.swVente.Close()
            Me.swVente = Nothing
            caisseDataMgr.StreamWriter = Nothing
            slBase.Utils.EncryptFile(journal)
         End If
         tr.TraceFunctionExit()
      End Try
   End Function

   ''' <summary>La vente au récapitulatif rapide (gCaisseRecap): montant, articles ou acompte versé / carte cadeau achetée, règlements.</summary>
   Private Sub AddToRecap()
      Dim total As Double = CDbl(Me.tbTotal.Value)
      ' Every sale adds its total. Then exactly one of three counts follows: deposit, gift card,
      ' or the signed quantity of each article line.
      gCaisseRecap.AddVente(total)
      If Me.codeBAcompte <> -1 Then
         gCaisseRecap.AddAcompteVerse(total)
      ElseIf Me.codeBCarteCadeau <> -1 Then
         gCaisseRecap.AddCarteCadeauAchetee(total)
      Else
         For Each r In Me.ArtRows()
            gCaisseRecap.AddArticle(CDbl(Me.fgTicket(r, colDef.qte)))
         Next
      End If
      ' Un règlement différé ou un devis n'encaisse rien.
      For Each x In Me.lstRegl.Where(Function(y) y.type <> TypeRegl.Differe AndAlso y.type <> TypeRegl.Devis)
         gCaisseRecap.AddRegl(x.type, x.montant, x.desc)
      Next
   End Sub

   ''' <summary>En ligne l'appel est exécuté; hors ligne il est écrit dans le journal.</summary>
   Private Sub RunProc(ByVal p As cProcExec)
      ' A failed call online stops the save with an exception, so SaveVente rolls back everything.
      If Me.swVente Is Nothing Then
         If Not p.Exec() Then Throw New cTools.SyvozaException(My.Resources.ErrorErreurDecritureDuFichierDeSynchronisation)
      Else
         p.WriteProcValues(Me.swVente)
      End If
   End Sub

   ''' <summary>
   ''' La vente différée réglée quitte la liste: ses lignes (celles de sa date, que frmVentesDiff
   ''' regroupe en une vente) sont retirées du fichier local quand la liste en vient, sinon de la
   ''' base, dans la transaction de la vente.
   ''' </summary>
   Private Sub SoldeVenteDiff()
      ' The deferred list lives in a local encrypted file when that file exists, otherwise in the
      ' database, read inside the sale's transaction.
      Dim vdFile As String = Application.StartupPath & "\Data\VentesDiff.xml"
      Using ds As New C1.Data.C1DataSet With {.DataLibrary = "slDataLibrary", .DataSetDef = "_DSVenteDiff", .SchemaClassName = "Syvoza.slDataLibrary.DataClass"}
         Using dv As New C1.Data.C1DataView With {.DataSet = ds, .TableViewName = "_VenteDiff", .Sort = "id"}
            ds.Schema.Connections(0).DbConnection = gTxMgr.cx
            ds.Schema.Connections(0).DbTransaction = gTxMgr.CurrentTransaction
            If File.Exists(vdFile) Then slCommun.Utils.ReadCryptedXML(ds, vdFile) Else ds.Fill()
            ' The view is sorted by id so Find can locate the deferred sale. An unknown id leaves
            ' the list untouched.
            Dim k As Integer = dv.Find(Me.idVenteDifferee)
            If k < 0 Then Return
            Dim d As String = CStr(dv(k)("dateVente"))
            ' Every line with the same date string is one deferred sale. Deleting backwards keeps
            ' the remaining indexes valid.
            For i As Integer = dv.Count - 1 To 0 Step -1
               If CStr(dv(i)("dateVente")) = d Then dv(i).Delete()
            Next
            ' The list is written back where it was read from.
            If File.Exists(vdFile) Then slCommun.Utils.WriteCryptedXML(ds, vdFile) Else ds.Update()
         End Using
      End Using
   End Sub

   ''' <summary>Rejoue le journal ouvert par ventesHC, dans la transaction de SaveVente.</summary>
   Private Sub ReplayJournal()
      ' One procedure object is built per kind of journal line and reused for each line of that
      ' kind, so only the values read from the journal change.
      Dim procs As New Dictionary(Of String, cProcExec)
      procs(kProcTicket) = Me.NewTicketProc()
      procs(kProcLigne) = NewLigneProc()
      procs(kProcRegl) = NewReglProc()
      procs(kProcStock) = NewStockProc()
      procs(kProcFidel) = NewFidelProc()
      procs(kProcVenteDiff) = Me.NewVenteDiffProc()
      ' The AvAc procedures come from caisseDataMgr. Their parameters must match what it wrote so
      ' ReadProcValues maps each value to the right name.
      Dim pAvAc As New cProcExec("AddAvAc")
      ' Mêmes paramètres, dans le même ordre, que cCaisseDataMgr.SaveAvAc hors ligne.
      pAvAc.AddParam("idMag", 0)
      pAvAc.AddParam("montant", 0.0)
      pAvAc.AddParam("client", "", 25, ParameterDirection.Input)
      pAvAc.AddParam("dateAvAc", Now)
      pAvAc.AddParam("idTicket", 0)
      pAvAc.AddParam("idArt", 0L)
      pAvAc.AddParam("obs", "", 255, ParameterDirection.Input)
      pAvAc.AddParam("isCadeau", False)
      pAvAc.AddParam("dateValidite", Now)
      procs("AddAvAc") = pAvAc
      Dim pUse As New cProcExec("UseAvAc")
      pUse.AddParam("id", 0)
      pUse.AddParam("idTicketUtil", 0)
      procs("UseAvAc") = pUse
      ' lastId is the ticket created by the latest AddTicket line. lastDiffId and lastDiffDate
      ' follow the latest deferred sale in the same way.
      Dim lastId As Integer = 0
      Dim lastDiffId As Integer = 0, lastDiffDate As Date
      Try
         Me.ventesHC.FirstLine()
         While Not Me.ventesHC.IsFinished
            ' The line's kind is found by asking the reader whether the line begins with each
            ' name. A line matching no name throws, which rolls the replay back.
            Dim name As String = procs.Keys.First(Function(k) Me.ventesHC(k))
            Dim p As cProcExec = procs(name)
            p.ReadProcValues(Me.ventesHC.CurrentLine)
            If name = kProcTicket Then
               ' The ticket is attached to this register, whatever the journal line holds.
               p.ChangeParamValue("idCaisse", Me.idCaisse)
            ElseIf name = kProcVenteDiff Then
               ' Comme cVenteDiffOld.SaveToDB: les lignes de même date reprennent l'id de la vente créée par la première.
               If p.DateParamValue("dateVente") = lastDiffDate Then p.ChangeParamValue("id", lastDiffId)
            ElseIf name = "UseAvAc" Then
               ' A used credit note or deposit is linked to the latest replayed ticket.
               If lastId <> 0 Then p.ChangeParamValue("idTicketUtil", lastId)
            ElseIf name <> kProcFidel AndAlso lastId <> 0 Then
               ' Each other call is linked to the ticket replayed last. Loyalty lines are skipped
               ' because their id is the customer. Example: AddTicket returns 512, so the next
               ' lines, written with -1, are sent with 512.
               p.ChangeParamValue("idTicket", lastId)
            End If
            ' Any failed call aborts the replay, and SaveVente rolls back the whole journal.
            If Not p.Exec() Then Throw New cTools.SyvozaException(My.Resources.ErrorErreurDecritureDuFichierDeSynchronisation)
            If name = kProcTicket Then lastId = p.IntParamValue("idTicket") : Me.IdTicket = lastId
            If name = kProcVenteDiff Then lastDiffId = p.IntParamValue("id") : lastDiffDate = p.DateParamValue("dateVente")
            Me.ventesHC.NextLine()
         End While
      Finally
         ' All the reused procedures are released, even after an error.
         For Each p In procs.Values
            p.Dispose()
         Next
      End Try
   End Sub

   ''' <summary>Impression du ticket (ou de la facture) par cVentePrint, qui lit les lignes et les règlements par les délégués ci-dessous.</summary>
   Private Sub PrintVente(ByVal facture As Boolean)
      ' A quote prints only as an invoice document, never as a plain ticket.
      If Me.typeRegl = TypeRegl.Devis AndAlso Not facture Then Return
      Try
         ' cVentePrint asks for each line, each payment and the change through these three
         ' delegates instead of reading the grid.
         Using vp As New cVentePrint(AddressOf Me.GetTicketLine, AddressOf Me.GetTicketRegl, AddressOf Me.PrintRenduTicket)
            vp.dateStr = Me.dateTicket.ToShortDateString
            vp.timeStr = Me.dateTicket.ToShortTimeString
            vp.vendeur = Me.vendeurStr
            vp.numTicket = Me.IdTicket
            vp.total = CDbl(Me.tbTotal.Value)
            ' The discount printed is the sum of the line discounts, whatever their origin.
            vp.gRemise = Aggregate r In Me.ArtRows() Into Sum(CDbl(If(Me.fgTicket(r, colDef.montantRemise), 0)))
            vp.remiseBelge = Me.remiseBelge
            ' Credit notes, deposits and gift cheques are summed into one printed amount.
            vp.reglAvAc = Me.SumRegl(TypeRegl.Avoir) + Me.SumRegl(TypeRegl.Acompte) + Me.SumRegl(TypeRegl.ChequeCadeau)
            vp.obs = Me.observations
            vp.fidelMgr = Me.fidelMgr
            vp.lstBonsAchat = Me.lstBonsAchat
            vp.reglDiff = (Me.typeRegl = TypeRegl.Differe)
            vp.ticketOpt = Me.GetTicketOpt()
            vp.cadeau = Me.ticketCadeau
            If facture Then
               Using fi As New frmFactureInfo
                  If fi.ShowDialog(If(Me.fidelMgr Is Nothing, 0, Me.fidelMgr.CurrentFidelId)) <> DialogResult.OK Then Return
                  vp.factNom = fi.Nom
                  vp.factPrenom = fi.Prenom
                  vp.factAdr = fi.Adresse
                  vp.factMail = fi.Email
                  vp.factObs = fi.Obs
                  vp.factNum = Me.IdTicket.ToString
                  ' An A4 or mailed invoice is produced by ProcessA4 from the grid, and the ticket
                  ' printout is skipped.
                  If fi.A4 OrElse fi.Mail Then
                     vp.typePieceA4 = If(Me.typeRegl = TypeRegl.Devis, "Devis", "Facture")
                     vp.ProcessA4(Me.fgTicket, colDef.pVendu, colDef.tauxTVA, Me.currentMag, fi.FactureA4Mode)
                     Return
                  End If
               End Using
               ' Otherwise the invoice is printed on the ticket printer with the customer details.
               vp.factureModeTicket = True
            End If
            vp.Print()
         End Using
      Catch ex As Exception
         ' Print errors are only shown: the sale is already saved and is not undone.
         SyvozaMessage.Show(My.Resources.TitleErreurDImpressionTicket, cTools.GetFullExceptionText(ex), My.Resources.TitleSaisieDesVentes)
      End Try
   End Sub

   ''' <summary>Ligne line du ticket (0 pour la première) pour cVentePrint; faux après la dernière.</summary>
   Private Function GetTicketLine(ByVal line As Integer, ByRef idArt As Long, ByRef catStr As String, ByRef sCatStr As String,
                                  ByRef modStr As String, ByRef fournStr As String, ByRef coulStr As String, ByRef tailStr As String,
                                  ByRef qte As Double, ByRef pvTTC As Double, ByRef pvHT As Double, ByRef remise As Double,
                                  ByRef motifRemise As String, ByRef txTVA As Double) As Boolean
      Dim r As Integer = line + 1
      If r > Me.fgTicket.Rows.Count - 2 Then Return False
      idArt = CLng(Me.fgTicket(r, colDef.idArt))
      catStr = CStr(If(Me.fgTicket(r, colDef.nomCat), ""))
      sCatStr = CStr(If(Me.fgTicket(r, colDef.nomSCat), ""))
      ' Without a model, the designation is printed instead.
      modStr = CStr(If(Me.fgTicket(r, colDef.modele), Me.fgTicket(r, colDef.designation)))
      fournStr = CStr(If(Me.fgTicket(r, colDef.nomFourn), ""))
      coulStr = CStr(If(Me.fgTicket(r, colDef.couleur), ""))
      tailStr = CStr(If(Me.fgTicket(r, colDef.taille), ""))
      qte = CDbl(Me.fgTicket(r, colDef.qte))
      pvTTC = CDbl(Me.fgTicket(r, colDef.pVendu))
      txTVA = CDbl(If(Me.fgTicket(r, colDef.tauxTVA), 0)) / 100
      ' The net price is derived from the price including VAT. Example: 12 at a rate of 20 gives
      ' 12 / 1.2 = 10.
      pvHT = pvTTC / (1 + txTVA)
      remise = CDbl(If(Me.fgTicket(r, colDef.montantRemise), 0))
      motifRemise = CStr(If(Me.fgTicket(r, colDef.typeRemise), ""))
      Return True
   End Function

   ''' <summary>Règlement line pour cVentePrint; -1 après le dernier.</summary>
   Private Function GetTicketRegl(ByVal tp As cTicketPrinter, ByVal line As Integer, ByRef mode As String, ByRef montant As Double) As Integer
      ' Returning -1 after the last payment ends the loop; 0 means a payment was returned.
      If line >= Me.lstRegl.Count Then Return -1
      mode = ReglStr(Me.lstRegl(line))
      montant = Me.lstRegl(line).montant
      Return 0
   End Function

   Private Sub PrintRenduTicket(ByVal tp As cTicketPrinter)
      ' The tendered amount and the change are printed only for cash with change to give.
      If Me.gbRendu.Visible AndAlso CDbl(Me.neARendre.Value) <> 0 Then
         tp.PrintArt(Me.c_strVerse, CDbl(Me.neVerse.Value))
         tp.PrintArt(Me.c_strARendre, CDbl(Me.neARendre.Value))
      End If
   End Sub

   ''' <summary>Pause de l'imprimante entre deux chèques: message et attente de l'opérateur.</summary>
   Private Sub PauseTicket(ByVal msg As String)
      SyvozaMessage.Show(msg, My.Resources.TitleSaisieDesVentes, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Information)
   End Sub

#End Region

#Region "Sortie et vente en attente"

   ''' <summary>
   ''' Quitter la saisie: un ticket vide sort directement; sinon frmSortieVente propose d'abandonner
   ''' la vente (OK) ou de la mettre en attente dans le fichier du vendeur (Yes). Vrai quand la
   ''' fenêtre peut se fermer.
   ''' </summary>
   Private Function SortieVente() As Boolean
      ' An empty ticket in sale mode closes without asking.
      If Me.fgTicket.Rows.Count > 2 AndAlso Me.modeVente Then
         Using frm As New frmSortieVente
            ' Holding a sale is offered only for a new standard sale that is not a deferred one.
            Select Case frm.ShowDialog(Me.IsVenteStandard AndAlso Not Me.changingTicket AndAlso Me.idVenteDifferee = 0)
               Case DialogResult.Yes
                  Me.SaveTempVente()
               Case DialogResult.OK
               ' OK abandons the sale. Any other answer keeps the window open.
               Case Else
                  Return False
            End Select
         End Using
      ElseIf Not Me.modeVente Then
         ' In payment mode, leaving first goes through GestionHome and the window stays open.
         Me.GestionHome()
         Return False
      End If
      If AIRTAG AndAlso Me.fgTicket.Rows.Count > 2 Then WriteAIRTAG_MODIF()
      ' Abort tells the caller that no sale was completed.
      Me.DialogResult = DialogResult.Abort
      Return True
   End Function

   ''' <summary>Vente mise en attente: code article, quantité et prix de chaque ligne.</summary>
   Private Sub SaveTempVente()
      ' Each article row is written as idArt;qte;pVenduUnit, overwriting any sale the seller
      ' already held. The numbers are written and read back in the current culture.
      Using sw As New StreamWriter(Me.vtSaveFile, False, System.Text.Encoding.Default)
         For Each r In Me.ArtRows()
            sw.WriteLine(String.Join(";", New String() {CStr(Me.fgTicket(r, colDef.idArt)), CStr(Me.fgTicket(r, colDef.qte)), CStr(Me.fgTicket(r, colDef.pVenduUnit))}))
         Next
      End Using
   End Sub

   ''' <summary>F10: reprend la vente mise en attente par ce vendeur.</summary>
   Private Sub LoadTempVente()
      If Not File.Exists(Me.vtSaveFile) Then
         Me.DisplayError(My.Resources.TxtAucuneVente)
         Return
      End If
      For Each l As String In File.ReadAllLines(Me.vtSaveFile, System.Text.Encoding.Default)
         Dim f() As String = l.Split(";"c)
         ' Lines without exactly three fields, or whose article is no longer found, are skipped.
         If f.Length = 3 AndAlso Me.InsertArticle(CLng(f(0)), CDbl(f(1))) Then
            Dim r As Integer = Me.fgTicket.Rows.Count - 2
            ' A held price that differs from the current one is restored without asking for a
            ' reason. The difference from pVente becomes the line discount.
            If CDbl(f(2)) <> CDbl(Me.fgTicket(r, colDef.pVenduUnit)) Then
               Me.fgTicket(r, colDef.pVenduUnit) = CDbl(f(2))
               Me.ModifPrixVenduUnit(r, False)
            End If
         End If
      Next
      ' loadingFile marks the sale as taken from the held file, so SaveVente deletes that file
      ' after saving. The load button is disabled so the sale cannot be loaded twice.
      Me.loadingFile = True
      Me.btLoad.Enabled = False
   End Sub

#End Region

#Region "AIRTAG"

   ''' <summary>Annulation ou reprise d'une vente passée, signalée au module AIRTAG.</summary>
   Public Shared Sub WriteAIRTAG_ANNUL(ByVal idTicket As Integer, ByVal dateCaisse As String, ByVal magName As String, ByVal montant As Double, ByVal isCanceled As Boolean)
      If Not AIRTAG Then Return
      ' The notice is one line: cash date, shop name, ticket id, amount and the event keyword,
      ' each followed by a semicolon.
      Dim str As String = String.Format("{0};{1};{2};{3};{4};", dateCaisse, magName, idTicket, montant, If(isCanceled, "REPRISE_VENTE", "ANNULATION_VENTE"))
      ' The file is overwritten, so it only ever holds the latest event.
      My.Computer.FileSystem.WriteAllText(kAirtagAnnulationRepriseVente, str, False, System.Text.Encoding.Default)
   End Sub

   ''' <summary>
   ''' Paiement par carte cadeau AIRTAG: la demande est écrite, puis la réponse du module est
   ''' attendue (30 s au plus) dans le fichier résultat. v reçoit le montant accepté.
   ''' </summary>
   Public Shared Function WriteAIRTAG_AttenteCarte(ByRef v As Double) As Boolean
      ' An old result is deleted first, so only the answer to this request is read.
      If File.Exists(kAirtagResultFile) Then File.Delete(kAirtagResultFile)
      My.Computer.FileSystem.WriteAllText(kAirtagAttenteCarteCadeauFile, String.Format("{0:s};{1};{2};ATTENTE_CARTE;{3};", Now, MyPoste.MagName, MyPoste.CaisseNumber, v), False, System.Text.Encoding.Default)
      ' The file is polled every 200 ms for at most 30 seconds. DoEvents keeps the window
      ' responsive while waiting.
      Dim limite As Date = Now.AddSeconds(30)
      While Now < limite
         If File.Exists(kAirtagResultFile) Then
            Dim f() As String = File.ReadAllText(kAirtagResultFile, System.Text.Encoding.Default).Split(";"c)
            Dim montant As Double
            ' The fifth field must be a positive amount. The accepted value is capped at the
            ' amount asked. Example: asking 50 with an answer of 30 gives 30; an answer of 80
            ' gives 50.
            If f.Length > 4 AndAlso Double.TryParse(f(4), montant) AndAlso montant > 0 Then
               v = Math.Min(v, montant)
               Return True
            End If
            ' A result that is not usable gives False at once, without waiting for the rest of the
            ' 30 seconds.
            Return False
         End If
         Application.DoEvents()
         Threading.Thread.Sleep(200)
      End While
      Return False
   End Function

#End Region

End Class
