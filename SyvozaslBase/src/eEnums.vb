Option Explicit On
Option Strict On

''' <summary>
''' L0 to L4 take 0 to 4 by implicit numbering. The role names below are aliases of these: Admin and
''' Caisse both hold 1, DataAdmin and levConstruct both hold 0. A stored number cannot tell which
''' alias was meant, and ToString on a shared value may return any of its names.
''' </summary>
Public Enum AccessLevel As Integer
    L0 = 0
    L1
    L2
    L3
    L4
    ''' <summary>
    ''' None has no initializer and follows L4, so it takes 5. Numerically it therefore ranks above
    ''' every level rather than below L0, which matters for any ordered comparison on this type.
    ''' </summary>
    None
    Admin = L1
    Caisse = L1
    DataAdmin = L0
    levConstruct = L0
    RESPBOUT = L2
    RESPMAG = L4
End Enum

''' <summary>Directeur: le niveau Admin (L1).</summary>
Public Enum AccessRightsLevel As Integer
    ''' <summary>
    ''' Directeur holds 1, the same number as AccessLevel.L1, Admin and Caisse, but it belongs to a
    ''' separate type, so the two line up only through their underlying Integer.
    ''' </summary>
    Directeur = AccessLevel.L1
End Enum

''' <summary>
''' None, Fourn, Mag and Client take 0 to 3, and every later member aliases one of these four, so
''' the type has only four distinct values. For example, daClient equals Fourn (1) while daPuVers
''' and CCPeriode equal Client (3).
''' </summary>
Public Enum DestType As Integer
    None = 0
    Fourn
    Mag
    Client
    CCPeriode = Client
    cltCpt = Mag
    daPuVers = Client
    DEST_GROS = Mag
    daClient = Fourn
    daInterne = Mag
    daNone = None
    Fournisseur = Fourn
    Magasin = Mag
End Enum

<Flags()>
Public Enum FournMagOpt As Integer
    Aucun = 0
    ''' <summary>
    ''' Aucun is the empty set. Each new option needs the next unused single bit, here 1 &lt;&lt; 1
    ''' = 2, so options can be combined with Or and tested with And.
    ''' </summary>
    BloquerCommandeInterne = 1 << 0
    ' mettre à la puissance pour chaque nouvelle option : 1,2,4,8,16...
End Enum

''' <summary>
''' Produit to ArtSpe take 0 to 3 and OneTime jumps to 5, leaving 4 unnamed. None aliases Produit,
''' so a variable left at its default 0 reads as both None and Produit.
''' </summary>
Public Enum EtiqPrintOpt
    Produit
    FidelNouveau
    FidelRech
    ArtSpe
    OneTime = 5
    None = Produit
    ArticleHorsStock = ArtSpe
    Fidel = FidelRech
    FidelDirect = FidelNouveau
End Enum

''' <summary>
''' Each right occupies its own bit, from VisuMarges (1) up to VisuPAMMag (1 &lt;&lt; 17 = 131072).
''' A user's rights are an Or of these, and a right is held when (rights And flag) = flag.
''' </summary>
<Flags()>
Public Enum UserAccess As Integer
    Aucun = 0
    VisuMarges = 1 << 0
    CreaArt = 1 << 1
    BonSortieStock = 1 << 2
    GestionCaisse = 1 << 3
    GestionStats = 1 << 4
    Administration = 1 << 5
    EtiquettesOld = 1 << 6
    BonCreationStock = 1 << 7
    VisuBonsOld = 1 << 8
    SortieStockInterne = 1 << 9
    VisuCaissesNonCloturees = 1 << 10
    AnnulationVente = 1 << 11
    ImpressionCaisse = 1 << 12
    ChangementOptions = 1 << 13
    CreationModele = 1 << 14
    VentesDiff = 1 << 15
    ModificationAjoutVente = 1 << 16
    VisuPAMMag = 1 << 17
    ' mettre à la puissance pour chaque nouvelle option
    acGestionVentes = GestionCaisse
    acRightMagasin = VisuCaissesNonCloturees
    ADMCaisse = GestionCaisse
    Admin = Administration
    Advanced = Administration
    CommandeInterneCreate = SortieStockInterne
    Config = ChangementOptions
    CreationArticles = CreaArt
    DROITPA = VisuMarges
    DROITPAM = VisuPAMMag
    EditCaisse = GestionCaisse
    enAchat = BonCreationStock
    enLivrDef = BonSortieStock
    enLocation = BonSortieStock
    ExportCaisse = ImpressionCaisse
    FindArt = BonCreationStock
    GestionVendeurs = GestionCaisse
    Grille = CreationModele
    Imprimante = ImpressionCaisse
    Inventaire = BonCreationStock
    lecture = GestionStats
    LigneImmuable = ModificationAjoutVente
    Livraison = BonCreationStock
    Modification = ModificationAjoutVente
    ModifModel = CreationModele
    ''' <summary>
    ''' None equals Aucun (0). HasFlag against 0 returns true for every value, so the empty set is
    ''' detected by an equality test instead.
    ''' </summary>
    None = Aucun
    RecapCloture = VisuCaissesNonCloturees
    Reception = BonCreationStock
    Saisie = BonCreationStock
    SaisieBCL = BonSortieStock
    SeeDeletedPanier = AnnulationVente
    SortieStockDiff = BonSortieStock
    Stocks = BonCreationStock
    uaCreationCategorie = CreationModele
    uaCreationModelesBon = CreationModele
    VenteDiffere = VentesDiff
End Enum

''' <summary>
''' PeriodeSolde through HideFourn fill bits 0 to 8 (1 to 256) in sequence, one setting per bit.
''' </summary>
<Flags()>
Public Enum PosteAccess As Integer
    None = 0
    PeriodeSolde = 1 << 0
    ' Peut on definir une periode de solde
    AllowQteNeg = 1 << 1
    ' autorise les ventes en quantite negative
    AllowArtDivers = 1 << 2
    ' autorise la saisie d'articles divers
    HasPointeuse = 1 << 3
    ' le caisse dispose d'une pointeuse ?
    AllowVisuPA = 1 << 4
    ' autorise l'accès au Prix d'achat des produits en caisse
    AllowChangePV = 1 << 5
    ' autorise l'accès à la modification du prix de vente en caisse
    AllowComQteNeg = 1 << 6
    BlockCaisseDetail = 1 << 7
    ' bloquer le détail des comptes lorsque fermeture de caisse
    HideFourn = 1 << 8
    ' 	masquer les fournisseurs dans les produits sur ce pdv ?
    AccesBon_Valorise = AllowQteNeg
    AccesBonComValorises = AllowComQteNeg
    BonReceptionStock = AllowQteNeg
    ''' <summary>
    ''' BonVenteStock takes bit 12 (4096), DisableRegPaiementCheque bit 14 (16384), ModifPR bit 16
    ''' (65536) and peBonRetourDEPOTOrDEPOTRETOUR bit 17 (131072). Bits 9, 10, 11, 13 and 15 carry
    ''' no name.
    ''' </summary>
    BonVenteStock = 1 << 12
    Caisse = AllowArtDivers
    DisableRegPaiementCheque = 1 << 14
    InfoStock = PeriodeSolde
    ModifPR = 1 << 16
    peBonRetourDEPOTOrDEPOTRETOUR = 1 << 17
    peBonsSortie = AllowQteNeg
    slAdmin = PeriodeSolde
    Stock = AllowQteNeg
    TicketR = AllowQteNeg
    UserMag = AllowArtDivers
    VisualiseSolde = PeriodeSolde
    wManageFournPrices = AllowChangePV
    AccDroitPointageVendeur = HasPointeuse
    AdminModifPV = AllowChangePV
    AutorisationStocks0 = AllowQteNeg
    AutorisationStocks0PourLesCommandesInternes = AllowComQteNeg
    AutoriserQttNeg = AllowQteNeg
    ''' <summary>
    ''' DontHaveClients and FOURN share bit 8 with HideFourn, and DontUseCaisse shares bit 7 with
    ''' BlockCaisseDetail, so these names cannot be set independently of one another.
    ''' </summary>
    DontHaveClients = HideFourn
    DontUseCaisse = BlockCaisseDetail
    ENTREE = AllowVisuPA
    FOURN = HideFourn
    ModificationDesPrixDeVente = AllowChangePV
    ModifierPrixVente = AllowChangePV
    ModifyPerHandMadeProduct = AllowArtDivers
    ModifyPerHasPointeuse = HasPointeuse
    ModifyPerHasPurchasePrice = AllowVisuPA
    ModifyPerHasVentePrice = AllowChangePV
    ModifyPerStartDate = PeriodeSolde
    ModifyPerStock0 = AllowQteNeg
    ModifyPerStock0CommandeIntern = AllowComQteNeg
    PeriodeDeSolde = PeriodeSolde
    peSaisieDIVERS = AllowArtDivers
    PVARTICLE = AllowChangePV
    PXACH = AllowVisuPA
    UtilisationDUnePointeuse = HasPointeuse
End Enum

''' <summary>
''' None is 0, then Magasin 1, Critere 2, DateFilter 3, Client 4 and CliMag 5. The FLT, fct and
''' other names are aliases; for example, FLTCLIMAG and ClientMag2 both equal CliMag (5).
''' </summary>
Public Enum FilterTableType As Integer
    None = 0
    Magasin
    Critere
    DateFilter
    Client
    CliMag
    Magasinier = Magasin
    ClientMag2 = CliMag
    fctClient = Client
    fctCliMag = CliMag
    fctMagasin = Magasin
    FLTCLI = Client
    FLTCLIMAG = CliMag
    FLTCRIT = Critere
    FLTDATE = DateFilter
    FLTMAG = Magasin
    Mag = Magasin
End Enum

''' <summary>
''' Numbering starts at 1 with Consultation and runs to VisualisationUnique (8), so no member holds
''' 0. A field of this type left at its default holds 0, which matches no name and prints as "0".
''' </summary>
Public Enum ModeVisualisation
    Consultation = 1
    Modification
    Saisie
    Normal
    Stock
    TypeDeBon
    VisualisationMulti
    VisualisationUnique
    Creation = Saisie
    Edition = Modification
    Lecture = Consultation
    ModeConsultation = Consultation
    ModeEdition = Modification
    Modify = Modification
    ''' <summary>
    ''' ReadOnly is a Visual Basic keyword, so this name must be written in brackets. ReadOnly_
    ''' below gives the same value (Consultation, 1) without brackets.
    ''' </summary>
    [ReadOnly] = Consultation
    ReadOnly_ = Consultation
    Visualisation = Consultation
End Enum

''' <summary>
''' Fournisseur, Interne and Client take 0 to 2, Consultation restarts at 4 and Entree at 7, leaving
''' 3 and 6 unnamed. Implicit members continue from the last member written: eMoOutDepot is 5, and
''' Facture through Standard run from 8 to 12.
''' </summary>
Public Enum ModeBon As Integer
    Fournisseur = 0
    Interne
    Client
    Bon = Interne
    Consultation = 4
    eMoOutDepot
    enByDepot = Interne
    Entree = 7
    Facture
    Inventaire
    ''' <summary>
    ''' Rech (10) and Recherche (11) are distinct values, not aliases, so a test for one does not
    ''' match the other.
    ''' </summary>
    Rech
    Recherche
    Standard
    Commande = Fournisseur
    enClient = Client
    enPrincipal = Fournisseur
    LivraisonFournisseur = Fournisseur
End Enum

''' <summary>
''' After None (0) the kinds come in pairs, each invoice on an odd value and its credit note on the
''' next even one: Facture 1 and Avoir 2, FactureInterne 3 and AvoirInterne 4, FactureClient 5 and
''' AvoirClient 6.
''' </summary>
Public Enum TypeFact As Integer
    None = 0
    Facture
    Avoir
    FactureInterne
    AvoirInterne

    FactureClient
    AvoirClient
    saNone = None
End Enum

''' <summary>
''' After None (0) the ten kinds run from Livraison 1 to Temporaire 10. Every later member is an
''' alias except BHFact and BLFact, so the type holds thirteen distinct values, 0 to 12.
''' </summary>
Public Enum TypeBonLivraison
    None = 0
    Livraison
    Retour
    Retrocession
    SortieStock
    CreationStock
    CreationStockParRef
    LivraisonClient
    RetourClient
    Libre
    Temporaire
    Avoir = CreationStockParRef
    BHFact = 12
    BLCB = CreationStockParRef
    BLCI = Temporaire
    ''' <summary>
    ''' BLFact has no initializer, so it takes the value of the member just before it plus one. BLCI
    ''' is Temporaire (10), which gives 11 and fills the gap below BHFact (12). Moving BLFact or
    ''' changing BLCI would change its number.
    ''' </summary>
    BLFact
    BLI = Retrocession
    BLInterne = Retrocession
    BLQ = CreationStock
    BLX = SortieStock
    BonSortieStockDiff = SortieStock
    BPF = Retour
    ClientDirect = LivraisonClient
    CommissionaireVersAcheteurFinal = RetourClient
    enBE = CreationStock
    enBL = Retrocession
    enFR = RetourClient
    enLD = SortieStock
    enLDC = Temporaire
    enLF = LivraisonClient
    enLocationEnCours = CreationStockParRef
    enLR = Livraison
    enLRF = Retour
    FournisseurClient = Livraison
    FournisseurClientReprise = Retour
    LivraisonDeCommande = Temporaire
    LivraisonDevis = Retour
    PREInterne = SortieStock
    PREInterneManu = CreationStockParRef
    Reception = Retrocession
    RestockInterne = CreationStockParRef
    saBonLivCaisse = LivraisonClient
    saBonRetourUC = RetourClient
    saDepart = SortieStock
    saLivAVide = Retour
    saLivInterne = Retrocession
    saLivVente = Livraison
    saRetourMarchandise = CreationStockParRef
    saTransfertInterne = CreationStock
    Stock = CreationStock
    TransfertClient = SortieStock
    TransfertMagasin = Retrocession
    Vente = Livraison
    BL = Livraison
    BonCreationDeStock = CreationStockParRef
    BonCreationStock = CreationStock
    bonLiv = Livraison
    BonLivClient = LivraisonClient
    BonLivraison = Livraison
    BonLivraisonClient = LivraisonClient
    bonRetour = Retour
    BonRetourClient = RetourClient
    BonRetoureClient = RetourClient
    BonRetro = Retrocession
    BonRetrocession = Retrocession
    BonSortieStock = SortieStock
    Inconnu = None
    Retro = Retrocession
    saNone = None
    SortieDeStock = SortieStock
End Enum

''' <summary>
''' The low 17 bits (1 up to 1 &lt;&lt; 16 = 65536) are single flags for the base kinds, so these
''' can be combined with Or. The Gen_ members below are such combinations.
''' </summary>
<Flags()>
Public Enum TypeBon
    General = 0
    Commande = 1 << 0           ' on demande un état à un autre magasin (Fournisseur, Interne, Client)
    Livraison = 1 << 1          ' bon de livraison d'un fournisseur
    Facture = 1 << 2            ' Facture client ou d'un fournisseur
    Avoir = 1 << 3
    Retour = 1 << 4             ' retour fournisseur pour depreciation
    Retro = 1 << 5              ' retrocession de marchandise à un client
    CreationStock = 1 << 6      ' Creation de stock par rapport a une entree de stock ou par remise de prix
    LivraisonDeCommande = 1 << 7
    SortieStock = 1 << 8        ' representation d 'un vol ou participation à une manif en plus des sorties de stock à but commercial
    LivraisonClient = 1 << 9    ' sortie de stock vers un client
    RetourClient = 1 << 10      ' retour de bons suit à la visualisation du client et de son decompte.
    CommandeClient = 1 << 11    ' saisie de bons suit à la visualisation du client et de son decompte.
    FactureClient = 1 << 12     ' facturation à partir d'un bon de livraison ou du bon client
    AvoirClient = 1 << 13
    CommandeRetro = 1 << 14          ' on demande une réservation à un autre magasin (Client, Interne)
    LivraisonDeCommandeRetro = 1 << 15
    LivraisonDeCommandeClient = 1 << 16
    ''' <summary>
    ''' Gen_Commande is 1 Or 2048 Or 16384 = 18433, so (t And Gen_Commande) &lt;&gt; 0 holds for any
    ''' of the three order kinds. Likewise, Gen_BonClient comes to 81408 and Gen_Retro2Mag to 32800.
    ''' </summary>
    Gen_Commande = Commande Or CommandeClient Or CommandeRetro
    Gen_LivraisonDeCommande = LivraisonDeCommande Or LivraisonDeCommandeClient Or LivraisonDeCommandeRetro
    Gen_BonClient = LivraisonClient Or RetourClient Or CommandeClient Or FactureClient Or AvoirClient Or LivraisonDeCommandeClient
    Gen_Retro2Mag = Retro Or LivraisonDeCommandeRetro
    ''' <summary>
    ''' From here new kinds are counters n &lt;&lt; 17, with n from 1 to 75, not single flags.
    ''' AvoirFournisseur (3 &lt;&lt; 17 = 393216) sets the bit of Achat too, so HasFlag(Achat) is
    ''' true for it. Their low 17 bits are zero, so value And &amp;H1FFFF yields only the base flags
    ''' and value &gt;&gt; 17 yields n.
    ''' </summary>
    Achat = 1 << 17
    AvoirAvecFacture = CreationStock
    AvoirFournisseur = 3 << 17
    ''' <summary>
    ''' Or on these counters produces other members: Achat Or AvoirSansFacture is 131072 Or 524288 =
    ''' 655360, which is BI (5 &lt;&lt; 17). For that reason they are told apart by equality rather
    ''' than by bit tests.
    ''' </summary>
    AvoirSansFacture = 4 << 17
    BI = 5 << 17
    BLInterne = Retro
    Bon = LivraisonClient
    BonArticles = CreationStock
    BonCommandeDorsatecCLI = 9 << 17
    BonDemandeExternes = 10 << 17
    BonDemandeInternes = 11 << 17
    BonExpedition = 12 << 17
    BonInterne = CommandeRetro
    BonLivDorsatecBLC = 14 << 17
    BonLivraisonInterne = 15 << 17
    BonNC = SortieStock
    BonReception = 17 << 17
    BonRetourDorsatecRetourC = 18 << 17
    ''' <summary>
    ''' BonRéception (19 &lt;&lt; 17) and BonReception (17 &lt;&lt; 17 = 2228224) differ only by the
    ''' accent, yet they hold different values.
    ''' </summary>
    BonRéception = 19 << 17
    BonSortie = SortieStock
    BonSortieStockDiff = SortieStock
    BonStockDiff = CreationStock
    BRCC = 23 << 17
    brFournisseur = Retour
    clifct = 25 << 17
    CommandeInterneExp = CommandeRetro
    CommandeInterneMag = CommandeRetro
    ConsignationSortieStock = 28 << 17
    CSE = CommandeRetro
    DestruicBL = SortieStock
    enBC = Livraison
    enEV = 32 << 17
    enTR = Retro
    ENV_FOURN = 34 << 17
    eTTypeBonCI = 35 << 17
    FI = 36 << 17
    InterExp = SortieStock
    Inventaire = CreationStock
    Inventaire_excedent = Livraison
    LivraisonExterne = 40 << 17
    LivraisonInterne = LivraisonDeCommandeRetro
    Perimes = 42 << 17
    PretClient = 43 << 17
    PretConsignationClient = 44 << 17
    ProForma = 45 << 17
    Rendu2 = 46 << 17
    Reprise = 47 << 17
    RetourCommercant = 48 << 17
    RetourInterne = 49 << 17
    RetourPrêt = 50 << 17
    RetroProd = Retro
    Sortie = 52 << 17
    SORTIE_PERTE = 53 << 17
    SortieInterneMagasin = 54 << 17
    SortieInternePourCreation = 55 << 17
    SortieInternePourVente = 56 << 17
    TbCommande = 57 << 17
    TbConsignationAchat = 58 << 17
    TbDemandeDeCommande = 59 << 17
    TbDevis = 60 << 17
    TbLivraison = 61 << 17
    TbReception = 62 << 17
    TbSortieRepresentant = 63 << 17
    toBonFourn = 64 << 17
    toMouvementStock = 65 << 17
    toRetourClient = 66 << 17
    toTransfertDepot = 67 << 17
    toTransfertDepotRetour = 68 << 17
    toTransfertFourn = 69 << 17
    TransfertEntrepot = 70 << 17
    TransfertMagasins = 71 << 17
    TransfertPaye = 72 << 17
    VP = 73 << 17
    VPA = 74 << 17
    ''' <summary>
    ''' VPI, the largest counter at 75 &lt;&lt; 17 = 9830400, fits easily in a 32-bit Integer. The
    ''' counter could reach n = 16383 before 16384 &lt;&lt; 17 = 2^31 overflows.
    ''' </summary>
    VPI = 75 << 17
    BC = Commande
    BCCL = CommandeClient
    BCI = CommandeRetro
    BCInterne = CommandeRetro
    BL = Livraison
    BLC = LivraisonClient
    blFournDesCde = LivraisonDeCommande
    blFournisseur = Livraison
    BonCommande = Commande
    BonCommandeClient = CommandeClient
    BonCommandeFournisseur = Commande
    BonCommandeInterne = CommandeRetro
    BonCreationStock = CreationStock
    BondeCommande = Commande
    BonDeCommandeClient = CommandeClient
    BondeCommandeInterne = CommandeRetro
    BonDeCreationStock = CreationStock
    BonDeLivraisonClient = LivraisonClient
    BondeLivraisonFournisseur = Livraison
    BondeReception = Livraison
    BondeRetour = Retro
    BonDeRetourFourniClient = RetourClient
    BonDeRetourFourniFournisseur = Retour
    BonDeRetrocession = Retro
    BonDeSortieDeStock = SortieStock
    BonLiv = Livraison
    BonLivraison = Livraison
    BonLivraisonClient = LivraisonClient
    BonRetour = Retour
    BonRetourClient = RetourClient
    BonRetourFournisseur = Retour
    BonRetro = Retro
    BonRetrocession = Retro
    BonSortieStock = SortieStock
    BR = Retour
    BRC = RetourClient
    CommandeFournisseur = Commande
    CommandeInterne = CommandeRetro
    CreationDeStock = CreationStock
    FactureAchat = Facture
    ''' <summary>
    ''' Retrocession equals CommandeRetro (1 &lt;&lt; 14 = 16384), while BonRetrocession,
    ''' BonDeRetrocession and BonRetro equal Retro (1 &lt;&lt; 5 = 32). Names built on the same word
    ''' therefore do not share a value.
    ''' </summary>
    Retrocession = CommandeRetro
    TbBAvoir = Avoir
    TbCommandeFourn = Commande
    TbFacture = Facture
    TbLivraisonClient = LivraisonClient
    TbLivraisonFourn = Livraison
    TbRetourClient = RetourClient
    TbRetourFourn = Retour
End Enum

''' <summary>
''' There are only two distinct values, Editeur 0 and Fichier 1. Etiq, editor and InternalDesigner
''' alias 0, and ExternalFile and file alias 1.
''' </summary>
Public Enum TypeFormatEtiq As Integer
    Editeur = 0
    Fichier = 1
    Etiq = Editeur
    editor = Editeur
    ExternalFile = Fichier
    file = Fichier
    InternalDesigner = Editeur
End Enum

''' <summary>
''' Stored as a Byte, so values range from 0 to 255. Divers to Liste are set to 0 to 5 explicitly,
''' then DERNIER takes 6 and Téléphone 7 by implicit numbering.
''' </summary>
Public Enum TypeMail As Byte
    Divers = 0
    Client = 1
    Magasin = 2
    Interne = 3
    Fidelite = 4
    Liste = 5
    DERNIER
    Téléphone
End Enum

''' <summary>
''' Libre 0 and ParCoul 1 are set explicitly, then ArticleAlaCommande 2, ePA_Art 3, MAJVariationPAPV
''' 4 and Modifiable 5 follow implicitly.
''' </summary>
Public Enum ModeModifArticlePA As Integer
    Libre = 0
    ParCoul = 1
    ArticleAlaCommande
    ePA_Art
    MAJVariationPAPV
    Modifiable
End Enum

''' <summary>
''' valeur utilisé pour le numero d'entree dans la table systeme compteurs, clé '#MODEREV#"
''' </summary>
Public Enum ModeRevente
    ''' <summary>
    ''' PA and PV are negative (-2 and -1), so None falls on 0 by implicit numbering and PR on 1.
    ''' The From names are aliases; for example, FromPV is -1.
    ''' </summary>
    PA = -2
    PV = -1
    None
    PR
    FromPA = PA
    FromPR = PR
    FromPV = PV
End Enum

<Flags()>
Public Enum TicketOptions
    None = 0

    Detaxe = 1 << 0
    Annule = 1 << 1
    Acompte = 1 << 2
    Retour = 1 << 3
    ''' <summary>
    ''' CarteCadeau is declared before Vente but takes bit 5 (32), while Vente takes bit 4 (16);
    ''' source order does not affect values. Each option is its own bit, so Vente Or Acompte gives
    ''' 20.
    ''' </summary>
    CarteCadeau = 1 << 5
    Vente = 1 << 4
    Annulation = Annule
End Enum

''' <summary>
''' None to EuroZeroCinq take 0 to 5. CENT, Centaines and Aucun all alias None (0), so a default
''' value reads as None.
''' </summary>
Public Enum TypeArrondi As Integer
    None
    Dixieme 'au dixieme de Franc
    Demi 'a la demi euro
    Euro '0,0 0,5
    Unite '0
    EuroZeroCinq
    BILLET = Demi
    CENT = None
    Centaines = None
    CINQEURO = EuroZeroCinq
    DIXCENT = Dixieme
    DIXEURO = Unite
    Aucun = None
End Enum

''' <summary>
''' Proche is 0, Inferieur 1 and Superieur 2, so a default value is Proche. PLUSBAS and PLUSHAUT
''' alias the two directed modes.
''' </summary>
Public Enum SensArrondi As Integer
    Proche = 0
    Inferieur
    Superieur
    Arrondi = Proche
    PLUSBAS = Inferieur
    PLUSHAUT = Superieur
End Enum


''' <summary>
''' Two independent bits, Impression 1 and GestionCompte 2, so an article can carry both as 3.
''' </summary>
<Flags()>
Public Enum OptionArtSpecial As Integer
    None = 0
    Impression = 1 << 0
    GestionCompte = 1 << 1
End Enum

''' <summary>
''' Determine si la commande saisie est acceptee ou mise en attente ( en mettant des coefficients négatifs )
''' ou refusee - ce refus est du à un article en attente dans la commande
''' </summary>
Public Enum EtatCommande
    ''' <summary>
    ''' Standard is 0, so a new value starts as Standard; Acceptation is 1 and Refus 2.
    ''' </summary>
    Standard
    Acceptation
    Refus
End Enum

''' <summary>
''' NonRegle 0, Portefeuille 1 and Regle 2; a default value is NonRegle.
''' </summary>
Public Enum EtatFactureClient
    NonRegle
    Portefeuille
    Regle
End Enum

''' <summary>
''' option véhiculee avec les articles spéciaux
''' </summary>
Public Enum TypeArticleSpecial
    ''' <summary>
    ''' None is 0, ChequeCadeau 1 and Service 2; carteCadeau and ChèqueCadeau both alias
    ''' ChequeCadeau.
    ''' </summary>
    None
    ChequeCadeau
    Service
    carteCadeau = ChequeCadeau
    ChèqueCadeau = ChequeCadeau
End Enum

''' <summary>
''' structure des types de retrocession entre magasins
''' </summary>
Public Enum TypeRetro
    ''' <summary>
    ''' NonDefini is -1, so implicit numbering gives PrixExpediteur 0 and continues to DernierPA 24.
    ''' A variable left at its default therefore holds PrixExpediteur, not NonDefini, even though
    ''' Aucun, Aucune, pas_retro, trDefaut, noFAMar and enNone all alias -1.
    ''' </summary>
    NonDefini = -1
    PrixExpediteur
    AvecMarge
    SansChangerPAMDestinataire
    PrixReventeDestinataire
    PrixReventeExpediteur1
    PrixReventeExpediteur2
    PrixReventeExpediteur3
    PrixReventeExpediteur4
    PrixReventeExpediteur5
    AgregPAMDPA
    AgregPAMPA
    AgregPAMPAMPA
    AgregPAMpvPAM
    AgregPAMPVPAMPAM
    Automatique
    Bons
    CoefPA
    CoefPV1
    CoefPV2
    CoefPV3
    CoefPV4
    CoefPV5
    ColisageFournisseur
    Depot
    DernierPA
    famar = AvecMarge
    newFAMar = SansChangerPAMDestinataire
    noFAMar = NonDefini
    ''' <summary>
    ''' PrixIdentique restarts at 28, leaving 25 to 27 unnamed, and PrixMarge to RetroParRajout
    ''' follow as 29 to 31. tMargeSurCoutVente restarts at 36, and the members after it run to
    ''' UseCoefMargePA 41.
    ''' </summary>
    PrixIdentique = 28
    PrixMarge
    RETRO_DIRECTE
    RetroParRajout
    ''' <summary>
    ''' The reventeMinus aliases step through the resale prices: reventeMinus5 is
    ''' PrixReventeExpediteur2 (5), reventeMinus10 is 3 (6), reventeMinus15 is 4 (7) and
    ''' reventeMinus20 is 5 (8). PrixReventeExpediteur1 (4) has no reventeMinus name.
    ''' </summary>
    reventeMinus10 = PrixReventeExpediteur3
    reventeMinus15 = PrixReventeExpediteur4
    reventeMinus20 = PrixReventeExpediteur5
    reventeMinus5 = PrixReventeExpediteur2
    tMargeSurCoutVente = 36
    tPR6
    trPA
    tTextInside
    tTextNoEdit
    UseCoefMargePA
    Aucun = NonDefini
    Aucune = NonDefini
    enMargeMag = AvecMarge
    enNone = NonDefini
    enPAMoyen = SansChangerPAMDestinataire
    enPR1le = PrixReventeExpediteur1
    enPR2le = PrixReventeExpediteur2
    enPR3le = PrixReventeExpediteur3
    enPR4le = PrixReventeExpediteur4
    enPR5le = PrixReventeExpediteur5
    Marge = AvecMarge
    pas_retro = NonDefini
    revente = PrixReventeExpediteur1
    tPR1 = PrixReventeExpediteur1
    trDefaut = NonDefini
    trMarge = AvecMarge
    trPAExp = PrixExpediteur
    trPR1 = PrixReventeExpediteur1
    trPR2 = PrixReventeExpediteur2
    trPR3 = PrixReventeExpediteur3
    trPR4 = PrixReventeExpediteur4
    trPR5 = PrixReventeExpediteur5
    UsePAM = SansChangerPAMDestinataire
End Enum

''' <summary>
''' BC through Purge take 0 to 6. saAutomat restarts at 17, followed by saClotureFiscale 18 and
''' saPrint 19, leaving 7 to 16 unnamed.
''' </summary>
Public Enum TypeOperation As Integer
    BC = 0
    BL
    Fact
    Divers
    Inventaire
    SynchroCaisse
    Purge
    Bon = BL
    Creation = BC
    CreationCommande = BC
    enModificationBon = BL
    mComClient = BC
    mLivrClient = BL
    ModifBL = BL
    MODIFIER = BL
    ''' <summary>
    ''' Modify equals BC (0) while MODIFIER equals BL (1), so these two modification names are
    ''' different values.
    ''' </summary>
    Modify = BC
    RecalPA = Divers
    saAutomat = 17
    saClotureFiscale
    saPrint
    suppressionBon = BL
    BonDeCommande = BC
    BonDeLivraison = BL
    Commande = BC
    Livraison = BL
    saBonCde = BC
    saBonLiv = BL
    saFact = Fact
    saInvent = Inventaire
    saoperNone = Divers
    saPurge = Purge
    saSynchro = SynchroCaisse
    Standard = Divers
    stInventaire = Inventaire
    SyncVente = SynchroCaisse
End Enum

''' <summary>
''' type de compte de regl
''' </summary>
Public Enum TypeRegl
    None
    Especes
    Cheque
    CarteCredit
    Acompte
    Devise
    Compose
    Differe ' Regl accumulé durant une semaine
    Avoir
    ''' <summary>
    ''' None to Avoir run 0 to 8 implicitly, PlusieursCheques is set to 9 in line with that
    ''' sequence, and the rest continue to REGLMENT_SURVENTE 18.
    ''' </summary>
    PlusieursCheques = 9
    ''' <summary>
    ''' Aucun has its own value, 10, and is not an alias of None (0). The aliases of None are
    ''' Indefini and REGLEMENT_NON_DEFINI.
    ''' </summary>
    Aucun
    ChequeCadeau
    APayer
    CarteCadeauSoldee
    CashDrawer
    ChequeDiff
    Devis
    eCobroCliente
    REGLMENT_SURVENTE
    Carte = CarteCredit
    CarteCadeau = ChequeCadeau
    CB = CarteCredit
    Chèque = Cheque
    Composé = Compose
    Différé = Differe
    Espece = Especes
    Espèces = Especes
    Indefini = None
    REGLEMENT_CHEQUE = Cheque
    REGLEMENT_NON_DEFINI = None
    REGLMENT_AVOIR = Avoir
    REGLMENT_MIXTE = Compose
End Enum

''' <summary>
''' Stored as a Byte, with National 0 and Export 1; TTC aliases National.
''' </summary>
Public Enum TypeTVA As Byte
    National = 0
    Export = 1
    TTC = National
End Enum

''' <summary>
''' TYPE DE BON POUR NUMEROTEUR
''' </summary>
Public Enum TypeNumerotationBon
    ''' <summary>
    ''' Retour 0, Retrocession 1 and CreationStock 2, then LivraisonClient 4 and CommandeInterne 7
    ''' leave 3 and 6 unnamed. From Facture (8), implicit members run to ReglementClient 17. These
    ''' numbers are separate from TypeBonLivraison, where Retour is 2.
    ''' </summary>
    Retour = 0
    Retrocession = 1
    CreationStock = 2
    LivraisonClient = 4
    CommandeClient = 5
    CommandeInterne = 7
    Facture = 8
    AvoirFournisseur
    BCPerso
    BLFact
    BPFournisseur
    BPInterne
    FactureClient
    Inventaire
    ListeSortieStock
    ReglementClient
    StandardBon = Retrocession
    BCInterne = CommandeInterne
    BLInterne = Retrocession
    ''' <summary>
    ''' BonLivraison aliases Retour (0) and BLInterne aliases Retrocession (1), so each shares a
    ''' numbering entry with its target.
    ''' </summary>
    BonLivraison = Retour
    CommandeInterneExp = CommandeInterne
    CommandeMagasin = CommandeInterne
    InternalOrderHead = CommandeInterne
End Enum

''' <summary>
''' Pages 0 to 100 are numbered explicitly, so inserting a member among them shifts no value; the
''' blank lines only group related pages.
''' </summary>
Public Enum HelpPage As Integer
    Aucun = 0
    Consultation_des_bons_de_commande = 1
    Detail_d_un_bon_de_commande = 2
    Consultation_Caisse = 3
    Consultation_des_bons_de_livraison = 4
    Consultation_des_factures = 5
    Détail_d_un_bon_de_livraison = 6
    Détail_d_une_facture = 7
    Introduction_Types_de_bons = 8
    Saisie_de_bons_atypiques = 9
    Saisie_de_bons_fournisseurs_par_modele = 10
    Saisie_de_bons_de_livraison = 11
    Saisie_de_bons_de_livraison_de_commande = 12
    Saisie_de_bons_de_livraison_par_code_barre = 13
    Saisie_de_factures = 14
    Saisie_de_factures_à_partir_de_bons_de_livraison = 15

    Consultation_des_bons_de_livraison_internes = 16
    Consultation_des_factures_internes = 17
    Détail_des_bons_de_livraison_internes = 18
    Détail_des_factures_internes = 19

    Saisie_d_un_bon_de_création_de_stock = 20
    Saisie_d_un_bon_de_livraison_interne = 21
    Saisie_d_un_bon_de_rétrocession = 22

    Liste_des_acomptes = 23
    Liste_des_avoirs = 24
    Sorties_de_caisse = 25

    Messagerie = 26

    Sélection_de_période = 27

    Configuration_Detail = 28

    Consultation_de_bons = 29

    Tableau_de_bord_des_caisses = 30

    Validation_Caisses = 31

    Validation_mono_magasin = 32

    Echéancier = 33

    Gestion_des_catégories = 34
    Gestion_des_fournisseurs = 35
    Gestion_des_gammes_de_couleur = 36
    Gestion_des_grilles = 37
    Gestion_des_modèles = 38

    Liste_des_opérations = 39

    Création_d_étiquettes = 40

    Comparaison_avec_les_objectifs = 41
    Comparatif_Achat_Vente = 42
    Consultation_des_achats_et_des_ventes = 43
    Evolution_des_ventes = 44
    Historique_des_achats_et_des_ventes = 45
    Hit_parade_des_achats_et_des_ventes = 46
    Répartition_des_achats_et_des_ventes = 47
    Synthèse_des_vendeurs = 48
    Synthèse_des_ventes = 49

    Consultation_des_stocks = 50
    Consultation_des_stocks_en_commande = 51
    Consultation_détaillée_des_stocks = 52
    Répartition_des_stocks = 53
    Configuration_Caisse_Format_du_ticket = 54
    Configuration_Caisse_General = 55
    Configuration_Caisse_Options_d_impression = 56
    Configuration_Caisse_Options_avancées = 57

    Gestion_des_vendeurs = 58
    Gestion_des_vendeurs_Ajout_Modification = 59
    Gestion_des_vendeurs_Transfert = 60
    Gestion_des_ventes_différées = 61
    Saisie_d_un_acompte = 62
    Saisie_de_vente = 63
    ''' <summary>
    ''' This identifier ends with an underscore, and several here contain accented letters; ToString
    ''' returns these spellings exactly as written.
    ''' </summary>
    Sortie_de_caisse_dépense_ = 64

    Configuration_Autorisations_caisses = 65
    Configuration_Autorisations_Detail = 66
    Configuration_Caisses = 67
    Configuration_General = 68
    Configuration_Licence = 69
    Configuration_Ventes = 70

    Gestion_de_la_base_de_données = 71
    Gestion_des_accès = 72
    Gestion_des_postes = 73
    Gestion_du_serveur = 74
    Menus = 75
    Mise_à_jour_de_l_application = 76
    Transfert_d_images = 77

    Entrée_d_un_code_EAN = 78
    Fenêtre_de_présentation_des_graphiques = 79
    Messagerie_Lecture_Message = 80
    Messagerie_Preparation_Message = 81
    Sélection_de_magasins = 82

    Gestion_de_la_base_de_données_Configuration_de_la_base = 83
    Démarrage_de_l_application = 84
    Démarrage_de_l_application_Selection_poste = 85
    Configuration_Detail_Avanc_es = 86
    Configuration_Detail_General = 87
    Configuration_Detail_Synchronisation = 88
    Consultation_des_stocks_en_commande_StockCommande_Detail = 89
    Répartition_des_stocks_en_commande = 90
    Répartition_des_stocks_en_commande_par_magasin = 91
    Configuration_Caisse_Format_de_facture = 92
    Configuration_Caisse_Options_afficheur = 93
    Configuration_Caisse_Options_étendues = 94
    Saisie_de_vente_Consultation_du_stock_pendant_une_vente = 95
    Saisie_de_vente_Saisie_du_mode_de_règlement = 96
    Saisie_de_vente_Saisie_du_mode_de_remboursement = 97
    Saisie_de_vente_Sortie_de_vente = 98
    Echeancier_Cheques_Diff = 99
    Configuration_Caisse_étendue = 100
    ''' <summary>
    ''' cheque has no initializer and follows Configuration_Caisse_étendue (100), so it is 101, and
    ''' db_caissier, detailConso, gestionClient and TicketGenConf take 102 to 105.
    ''' </summary>
    cheque
    db_caissier
    detailConso
    gestionClient
    TicketGenConf
    ''' <summary>
    ''' The rest are aliases of existing pages, some sharing one page: Caisse and DeclaCaisse both
    ''' give Saisie_de_vente (63), and InitialConf and UC_Caisse_Options both give
    ''' Configuration_Caisse_General (55).
    ''' </summary>
    Avoir = Liste_des_avoirs
    BDDConxParams = Gestion_de_la_base_de_données_Configuration_de_la_base
    bon_achat = Consultation_des_bons_de_commande
    Caisse = Saisie_de_vente
    Caisse_Depenses = Sortie_de_caisse_dépense_
    Caisse_Retraits = Sorties_de_caisse
    CaisseDepense = Sortie_de_caisse_dépense_
    CaisseEchDiffere = Echeancier_Cheques_Diff
    Commande_Saisie = Saisie_de_bons_fournisseurs_par_modele
    Conn = Gestion_de_la_base_de_données
    DeclaCaisse = Saisie_de_vente
    DisplayConf = Configuration_Caisse_Options_afficheur
    EditionVendeur = Gestion_des_vendeurs_Ajout_Modification
    eHelpFmtLigneTicket = Configuration_Caisse_Format_du_ticket
    GereModesRegl = Saisie_de_vente_Saisie_du_mode_de_règlement
    gestionVendeurs = Gestion_des_vendeurs
    groutageDetailCheques = Echeancier_Cheques_Diff
    HelpRegl = Saisie_de_vente_Saisie_du_mode_de_règlement
    hlp_GraphDetail = Fenêtre_de_présentation_des_graphiques
    InitialConf = Configuration_Caisse_General
    InvoiceConf = Configuration_Caisse_Format_de_facture
    Modeles = Gestion_des_modèles
    ModUpdateModel = Gestion_des_modèles
    OptionsExtended = Configuration_Caisse_Options_étendues
    OptionsExtendedDlg = Configuration_Caisse_étendue
    OptionsExtendedSpec = Configuration_Caisse_Options_avancées
    PageGestionArticles = Entrée_d_un_code_EAN
    stockCommande = Consultation_des_stocks_en_commande
    stockStock = Consultation_des_stocks
    TbdbCaisses = Tableau_de_bord_des_caisses
    TicketConf = Configuration_Caisse_Format_du_ticket
    TicketOptConf = Configuration_Caisse_Options_d_impression
    UC_Caisse_Options = Configuration_Caisse_General
    Web_messages = Messagerie_Preparation_Message
End Enum
