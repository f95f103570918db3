Option Explicit On
Option Strict On

Public Enum AccessLevel As Integer
    L0 = 0
    L1
    L2
    L3
    L4
    None
End Enum

Public Enum DestType As Integer
    None = 0
    Fourn
    Mag
    Client
End Enum

<Flags()>
Public Enum FournMagOpt As Integer
    Aucun = 0
    BloquerCommandeInterne = 1 << 0
    ' mettre à la puissance pour chaque nouvelle option : 1,2,4,8,16...
End Enum

Public Enum EtiqPrintOpt
    Produit
    FidelNouveau
    FidelRech
    ArtSpe
End Enum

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
End Enum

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
End Enum

Public Enum FilterTableType As Integer
    None = 0
    Magasin
    Critere
    DateFilter
    Client
    CliMag
End Enum

Public Enum ModeVisualisation
    Consultation = 1
    Modification
    Saisie
End Enum

Public Enum ModeBon As Integer
    Fournisseur = 0
    Interne
    Client
End Enum

Public Enum TypeFact As Integer
    None = 0
    Facture
    Avoir
    FactureInterne
    AvoirInterne

    FactureClient
    AvoirClient
End Enum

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
End Enum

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
    Gen_Commande = Commande Or CommandeClient Or CommandeRetro
    Gen_LivraisonDeCommande = LivraisonDeCommande Or LivraisonDeCommandeClient Or LivraisonDeCommandeRetro
    Gen_BonClient = LivraisonClient Or RetourClient Or CommandeClient Or FactureClient Or AvoirClient Or LivraisonDeCommandeClient
    Gen_Retro2Mag = Retro Or LivraisonDeCommandeRetro
End Enum

Public Enum TypeFormatEtiq As Integer
    Editeur = 0
    Fichier = 1
End Enum

Public Enum TypeMail As Byte
    Divers = 0
    Client = 1
    Magasin = 2
    Interne = 3
    Fidelite = 4
    Liste = 5
    DERNIER
End Enum

Public Enum ModeModifArticlePA As Integer
    Libre = 0
    ParCoul = 1
End Enum

''' <summary>
''' valeur utilisé pour le numero d'entree dans la table systeme compteurs, clé '#MODEREV#"
''' </summary>
Public Enum ModeRevente
    PA = -2
    PV = -1
    None
    PR
End Enum

<Flags()>
Public Enum TicketOptions
    None = 0

    Detaxe = 1 << 0
    Annule = 1 << 1
    Acompte = 1 << 2
    Retour = 1 << 3
End Enum

Public Enum TypeArrondi As Integer
    None
    Dixieme 'au dixieme de Franc
    Demi 'a la demi euro
    Euro '0,0 0,5
    Unite '0
    EuroZeroCinq
End Enum

Public Enum SensArrondi As Integer
    Proche = 0
    Inferieur
    Superieur
End Enum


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
    Standard
    Acceptation
    Refus
End Enum

Public Enum EtatFactureClient
    NonRegle
    Portefeuille
    Regle
End Enum

''' <summary>
''' option véhiculee avec les articles spéciaux
''' </summary>
Public Enum TypeArticleSpecial
    None
    ChequeCadeau
    Service
End Enum

''' <summary>
''' structure des types de retrocession entre magasins
''' </summary>
Public Enum TypeRetro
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
End Enum

Public Enum TypeOperation As Integer
    BC = 0
    BL
    Fact
    Divers
    Inventaire
    SynchroCaisse
    Purge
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
    PlusieursCheques = 9
    Aucun
    ChequeCadeau
End Enum

Public Enum TypeTVA As Byte
    National = 0
    Export = 1
End Enum

''' <summary>
''' TYPE DE BON POUR NUMEROTEUR
''' </summary>
Public Enum TypeNumerotationBon
    Retour = 0
    Retrocession = 1
    CreationStock = 2
    LivraisonClient = 4
    CommandeClient = 5
    CommandeInterne = 7
    Facture = 8
End Enum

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
End Enum
