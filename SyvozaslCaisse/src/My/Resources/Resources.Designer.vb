Option Strict On
Option Explicit On

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Syvoza.slCaisse.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend ReadOnly Property _NomDeviseParDefaut() As String
            Get
                Return ResourceManager.GetString("_NomDeviseParDefaut", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property _SyvozaCaisse() As String
            Get
                Return ResourceManager.GetString("_SyvozaCaisse", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property about_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("about_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ArrondiDécimales0CSur1C() As String
            Get
                Return ResourceManager.GetString("ArrondiDécimales0CSur1C", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Article_Hors_Stock_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Article_Hors_Stock_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Article_Hors_Stock_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Article_Hors_Stock_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property AttentionLesBonsDeMairieNePeuventPasÊtreUtilisésEnModeHorsConnexion() As String
            Get
                Return ResourceManager.GetString("AttentionLesBonsDeMairieNePeuventPasÊtreUtilisésEnModeHorsConnexion", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property baskey_full() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("baskey_full", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BonAchat_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BonAchat_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Caisse_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Caisse_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Caisse_Cancel_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Caisse_Cancel_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Caisse_TB_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Caisse_TB_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CaisseAcompte_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CaisseAcompte_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CaisseAvoir_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CaisseAvoir_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CaisseChequeDiff_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CaisseChequeDiff_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CaisseClôturéeFiscalement() As String
            Get
                Return ResourceManager.GetString("CaisseClôturéeFiscalement", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Cancel_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cancel_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property categ_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("categ_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CeLibelléDArticleExisteDéjàLesModificationsNOntPasÉtéEnregistrées() As String
            Get
                Return ResourceManager.GetString("CeLibelléDArticleExisteDéjàLesModificationsNOntPasÉtéEnregistrées", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CetteCaisseNeContientAucuneVenteVoulezVousPréparerSaClôture() As String
            Get
                Return ResourceManager.GetString("CetteCaisseNeContientAucuneVenteVoulezVousPréparerSaClôture", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property cheque_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cheque_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property cheque_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cheque_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CodeInvalide() As String
            Get
                Return ResourceManager.GetString("CodeInvalide", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property col_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("col_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CommentaireJournée() As String
            Get
                Return ResourceManager.GetString("CommentaireJournée", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ConfirmezVousLOpération() As String
            Get
                Return ResourceManager.GetString("ConfirmezVousLOpération", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ContactezSyvozaPourPlusDInformations() As String
            Get
                Return ResourceManager.GetString("ContactezSyvozaPourPlusDInformations", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property credit_card_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("credit_card_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CritèreBloquéEnRemise() As String
            Get
                Return ResourceManager.GetString("CritèreBloquéEnRemise", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Devis0() As String
            Get
                Return ResourceManager.GetString("Devis0", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Devis_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Devis_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property DevisN0() As String
            Get
                Return ResourceManager.GetString("DevisN0", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Dollar() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Dollar", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Dollar_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Dollar_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property DontTVA0P() As String
            Get
                Return ResourceManager.GetString("DontTVA0P", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Du0DdMMYyyyAu1DdMMYyyy() As String
            Get
                Return ResourceManager.GetString("Du0DdMMYyyyAu1DdMMYyyy", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DébutDeJournée0C() As String
            Get
                Return ResourceManager.GetString("DébutDeJournée0C", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property EditionDeCaisse() As String
            Get
                Return ResourceManager.GetString("EditionDeCaisse", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property EntrezLeCodeBarre() As String
            Get
                Return ResourceManager.GetString("EntrezLeCodeBarre", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property EntrezLeCodeDuVendeurDIVERS() As String
            Get
                Return ResourceManager.GetString("EntrezLeCodeDuVendeurDIVERS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property EntrezVotreCode() As String
            Get
                Return ResourceManager.GetString("EntrezVotreCode", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Erreur() As String
            Get
                Return ResourceManager.GetString("Erreur", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErreurDeCréationDuBonDeCommandeInterne() As String
            Get
                Return ResourceManager.GetString("ErreurDeCréationDuBonDeCommandeInterne", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErreurDeModificationDeLArticle() As String
            Get
                Return ResourceManager.GetString("ErreurDeModificationDeLArticle", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErreurDeSaisieLaValeurDoitÊtreCompriseEntre0Et100() As String
            Get
                Return ResourceManager.GetString("ErreurDeSaisieLaValeurDoitÊtreCompriseEntre0Et100", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErreurDeSynchronisationDesInformationsDePointeuse0() As String
            Get
                Return ResourceManager.GetString("ErreurDeSynchronisationDesInformationsDePointeuse0", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErreurLorsDeLaLectureDuFichierDePassages() As String
            Get
                Return ResourceManager.GetString("ErreurLorsDeLaLectureDuFichierDePassages", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErreurLorsDeLaPréparationDeClôtureDUneCaisseSansVentes() As String
            Get
                Return ResourceManager.GetString("ErreurLorsDeLaPréparationDeClôtureDUneCaisseSansVentes", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrorCodeBarreInvalide() As String
            Get
                Return ResourceManager.GetString("ErrorCodeBarreInvalide", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrorCodeIncorrect() As String
            Get
                Return ResourceManager.GetString("ErrorCodeIncorrect", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrorErreurDeConnexionALImprimanteCheque() As String
            Get
                Return ResourceManager.GetString("ErrorErreurDeConnexionALImprimanteCheque", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrorErreurDecritureDuFichierDeSynchronisation() As String
            Get
                Return ResourceManager.GetString("ErrorErreurDecritureDuFichierDeSynchronisation", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrorErreurDeSynchronisationDesDepensesFichier0() As String
            Get
                Return ResourceManager.GetString("ErrorErreurDeSynchronisationDesDepensesFichier0", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrorFichierDeSynchronisationIntrouvable() As String
            Get
                Return ResourceManager.GetString("ErrorFichierDeSynchronisationIntrouvable", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrorReglementNonTraite() As String
            Get
                Return ResourceManager.GetString("ErrorReglementNonTraite", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrorTypeDePaiementNonGere() As String
            Get
                Return ResourceManager.GetString("ErrorTypeDePaiementNonGere", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrorUneErreurSEstProduiteDurantLaModificationDeLaLigne() As String
            Get
                Return ResourceManager.GetString("ErrorUneErreurSEstProduiteDurantLaModificationDeLaLigne", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrorUneErreurSEstProduiteDurantLaValidationDesStatistiques() As String
            Get
                Return ResourceManager.GetString("ErrorUneErreurSEstProduiteDurantLaValidationDesStatistiques", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrorVendeurInconnu() As String
            Get
                Return ResourceManager.GetString("ErrorVendeurInconnu", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrorVerifiezQueLImprimanteEstBrancheeSurLePortEtQuElleEstAllumee() As String
            Get
                Return ResourceManager.GetString("ErrorVerifiezQueLImprimanteEstBrancheeSurLePortEtQuElleEstAllumee", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrorVosDroitsDAccesSontInsuffisantsPourCetteOperation() As String
            Get
                Return ResourceManager.GetString("ErrorVosDroitsDAccesSontInsuffisantsPourCetteOperation", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrorVousDevezEntrerUnTexteDObservation() As String
            Get
                Return ResourceManager.GetString("ErrorVousDevezEntrerUnTexteDObservation", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrorVousNePouvezPasSelectionnerUnAvoirOuUnAcompteQuiNOntPasEncoreEteSauvegardesDansLaBase() As String
            Get
                Return ResourceManager.GetString("ErrorVousNePouvezPasSelectionnerUnAvoirOuUnAcompteQuiNOntPasEncoreEteSauvegardesDansLaBase", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Fichier0ErreurDeLecture1() As String
            Get
                Return ResourceManager.GetString("Fichier0ErreurDeLecture1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Fidel_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Fidel_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property find_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("find_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FondCaisseDébutJournée0C() As String
            Get
                Return ResourceManager.GetString("FondCaisseDébutJournée0C", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FormatDeCodeInvalide() As String
            Get
                Return ResourceManager.GetString("FormatDeCodeInvalide", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FormatingDateAnnee4Chars() As String
            Get
                Return ResourceManager.GetString("FormatingDateAnnee4Chars", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property GestionDesPassages() As String
            Get
                Return ResourceManager.GetString("GestionDesPassages", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Green_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Green_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property grid_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("grid_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ImpressionDesChèquesImpossibleAvecUneImprimanteFiscale() As String
            Get
                Return ResourceManager.GetString("ImpressionDesChèquesImpossibleAvecUneImprimanteFiscale", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InitialisationTVALocale() As String
            Get
                Return ResourceManager.GetString("InitialisationTVALocale", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property invoice_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("invoice_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property KeyboardKeyEnd() As String
            Get
                Return ResourceManager.GetString("KeyboardKeyEnd", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property KeyboardKeyHome() As String
            Get
                Return ResourceManager.GetString("KeyboardKeyHome", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LaCaisseDu0DNExistePasLesInformationsDePassageNOntPasÉtéCréées() As String
            Get
                Return ResourceManager.GetString("LaCaisseDu0DNExistePasLesInformationsDePassageNOntPasÉtéCréées", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LaProcédureEstInterrompue() As String
            Get
                Return ResourceManager.GetString("LaProcédureEstInterrompue", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LaRepriseDeLaVenteEstImpossible() As String
            Get
                Return ResourceManager.GetString("LaRepriseDeLaVenteEstImpossible", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LeCodeVendeurNAPasÉtéSaisieDansLesInformationsDuVendeur() As String
            Get
                Return ResourceManager.GetString("LeCodeVendeurNAPasÉtéSaisieDansLesInformationsDuVendeur", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LeFichier0ContientDesInformationsDUneAutreDateQueLe1D() As String
            Get
                Return ResourceManager.GetString("LeFichier0ContientDesInformationsDUneAutreDateQueLe1D", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LeFichierDePassage0NAPasPuÊtreTéléchargé() As String
            Get
                Return ResourceManager.GetString("LeFichierDePassage0NAPasPuÊtreTéléchargé", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LeFichierDePassage0NExistePas() As String
            Get
                Return ResourceManager.GetString("LeFichierDePassage0NExistePas", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property left_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("left_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property LeLibelléEstObligatoire() As String
            Get
                Return ResourceManager.GetString("LeLibelléEstObligatoire", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LeMailDeCeClientEstRenseigné0() As String
            Get
                Return ResourceManager.GetString("LeMailDeCeClientEstRenseigné0", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LeMontantDUnRetourNePeutÊtre0() As String
            Get
                Return ResourceManager.GetString("LeMontantDUnRetourNePeutÊtre0", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LeSystèmeDEmpreintesEstEnPlaceDepuisLe0D() As String
            Get
                Return ResourceManager.GetString("LeSystèmeDEmpreintesEstEnPlaceDepuisLe0D", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ListeDesAvoirsEtBonsDeMairie() As String
            Get
                Return ResourceManager.GetString("ListeDesAvoirsEtBonsDeMairie", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ListeDesCartesCadeauUtilisées() As String
            Get
                Return ResourceManager.GetString("ListeDesCartesCadeauUtilisées", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModifDeN() As String
            Get
                Return ResourceManager.GetString("ModifDeN", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModificationDétaxe() As String
            Get
                Return ResourceManager.GetString("ModificationDétaxe", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModificationVente() As String
            Get
                Return ResourceManager.GetString("ModificationVente", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModifiéeParN() As String
            Get
                Return ResourceManager.GetString("ModifiéeParN", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property money_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("money_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property money_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("money_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property NoStock_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NoStock_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property NouveauTaux() As String
            Get
                Return ResourceManager.GetString("NouveauTaux", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ObsArticle() As String
            Get
                Return ResourceManager.GetString("ObsArticle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Observation_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Observation_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Open_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Open_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property OpérationEnCours() As String
            Get
                Return ResourceManager.GetString("OpérationEnCours", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Pen_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Pen_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property percent_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("percent_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property PlageDeDate0Au1() As String
            Get
                Return ResourceManager.GetString("PlageDeDate0Au1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Quantite_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Quantite_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Question() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Question", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ReglComp_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ReglComp_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property RemiseIncluse0C() As String
            Get
                Return ResourceManager.GetString("RemiseIncluse0C", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RepriseDeVente() As String
            Get
                Return ResourceManager.GetString("RepriseDeVente", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Retour_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Retour_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Retour_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Retour_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property RetourRegl_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RetourRegl_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property right_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("right_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property SiVousAnnulezLaVenteLeServiceNeSeraPlusVisibleDansLaListeDesServices() As String
            Get
                Return ResourceManager.GetString("SiVousAnnulezLaVenteLeServiceNeSeraPlusVisibleDansLaListeDesServices", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SoldeSurCarte0C() As String
            Get
                Return ResourceManager.GetString("SoldeSurCarte0C", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SortieCaisse_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SortieCaisse_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property StockDetail_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("StockDetail_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property SélectionDuVendeur() As String
            Get
                Return ResourceManager.GetString("SélectionDuVendeur", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TaxFree_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TaxFree_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TaxFree_oui_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TaxFree_oui_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TicketCadeau_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TicketCadeau_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TicketCadeau_oui_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TicketCadeau_oui_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property TitleDECONNECTEDUCENTRAL() As String
            Get
                Return ResourceManager.GetString("TitleDECONNECTEDUCENTRAL", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TitleDetailChequesDifferes() As String
            Get
                Return ResourceManager.GetString("TitleDetailChequesDifferes", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TitleErreurDAcces() As String
            Get
                Return ResourceManager.GetString("TitleErreurDAcces", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TitleErreurDeLancement() As String
            Get
                Return ResourceManager.GetString("TitleErreurDeLancement", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TitleErreurDeSaisie() As String
            Get
                Return ResourceManager.GetString("TitleErreurDeSaisie", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TitleErreurDeSynchronisation() As String
            Get
                Return ResourceManager.GetString("TitleErreurDeSynchronisation", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TitleErreurDImpressionCheque() As String
            Get
                Return ResourceManager.GetString("TitleErreurDImpressionCheque", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TitleErreurDImpressionTicket() As String
            Get
                Return ResourceManager.GetString("TitleErreurDImpressionTicket", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TitleErreurInterne() As String
            Get
                Return ResourceManager.GetString("TitleErreurInterne", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TitleErreurNonGeree() As String
            Get
                Return ResourceManager.GetString("TitleErreurNonGeree", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TitleGestionDesVendeurs() As String
            Get
                Return ResourceManager.GetString("TitleGestionDesVendeurs", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TitleListeDesAcomptes() As String
            Get
                Return ResourceManager.GetString("TitleListeDesAcomptes", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TitleListeDesAvoirs() As String
            Get
                Return ResourceManager.GetString("TitleListeDesAvoirs", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TitleSaisieDesVentes() As String
            Get
                Return ResourceManager.GetString("TitleSaisieDesVentes", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TitleSelectionVendeur() As String
            Get
                Return ResourceManager.GetString("TitleSelectionVendeur", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TitleTableauDeBordDesCaisses01() As String
            Get
                Return ResourceManager.GetString("TitleTableauDeBordDesCaisses01", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TitleTransferVendeur() As String
            Get
                Return ResourceManager.GetString("TitleTransferVendeur", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TotalF8() As String
            Get
                Return ResourceManager.GetString("TotalF8", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Txt_Commande_de_produis_manquants() As String
            Get
                Return ResourceManager.GetString("Txt_Commande_de_produis_manquants", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtAcomptesDeTousLesMagasins() As String
            Get
                Return ResourceManager.GetString("TxtAcomptesDeTousLesMagasins", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtAnnulationRepriseDeVente() As String
            Get
                Return ResourceManager.GetString("TxtAnnulationRepriseDeVente", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtAnnulationVente() As String
            Get
                Return ResourceManager.GetString("TxtAnnulationVente", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtAnnule() As String
            Get
                Return ResourceManager.GetString("TxtAnnule", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtAnnulerVente() As String
            Get
                Return ResourceManager.GetString("TxtAnnulerVente", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtArtDivers() As String
            Get
                Return ResourceManager.GetString("TxtArtDivers", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtArtHorsStocks() As String
            Get
                Return ResourceManager.GetString("TxtArtHorsStocks", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtArtRetour() As String
            Get
                Return ResourceManager.GetString("TxtArtRetour", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtAucuneCaisseNAEteTrouveeDansLesJoursPrecedantsLaDateCourante() As String
            Get
                Return ResourceManager.GetString("TxtAucuneCaisseNAEteTrouveeDansLesJoursPrecedantsLaDateCourante", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtAucuneCaisseNAEteTrouveeDansLesJoursSuivantsLaDateCourante() As String
            Get
                Return ResourceManager.GetString("TxtAucuneCaisseNAEteTrouveeDansLesJoursSuivantsLaDateCourante", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtAucuneVente() As String
            Get
                Return ResourceManager.GetString("TxtAucuneVente", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtAvoirAcompteCarteCadeau() As String
            Get
                Return ResourceManager.GetString("TxtAvoirAcompteCarteCadeau", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtAvoirsDeTousLesMagasins() As String
            Get
                Return ResourceManager.GetString("TxtAvoirsDeTousLesMagasins", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtCaisseCloturee() As String
            Get
                Return ResourceManager.GetString("TxtCaisseCloturee", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtCeVendeurVaAutomatiquementEtreMarqueCommePresentSur() As String
            Get
                Return ResourceManager.GetString("TxtCeVendeurVaAutomatiquementEtreMarqueCommePresentSur", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtClient() As String
            Get
                Return ResourceManager.GetString("TxtClient", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtCloturerF2() As String
            Get
                Return ResourceManager.GetString("TxtCloturerF2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtCodeBarre() As String
            Get
                Return ResourceManager.GetString("TxtCodeBarre", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtConfirmation() As String
            Get
                Return ResourceManager.GetString("TxtConfirmation", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtDate() As String
            Get
                Return ResourceManager.GetString("TxtDate", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtDateDuJourDifferente() As String
            Get
                Return ResourceManager.GetString("TxtDateDuJourDifferente", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtDateDuJourDifferente2() As String
            Get
                Return ResourceManager.GetString("TxtDateDuJourDifferente2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtDateSortie() As String
            Get
                Return ResourceManager.GetString("TxtDateSortie", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtDateVente() As String
            Get
                Return ResourceManager.GetString("TxtDateVente", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtDepenses() As String
            Get
                Return ResourceManager.GetString("TxtDepenses", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtDesignation() As String
            Get
                Return ResourceManager.GetString("TxtDesignation", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtDetaxe() As String
            Get
                Return ResourceManager.GetString("TxtDetaxe", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtEditionDesCaisses() As String
            Get
                Return ResourceManager.GetString("TxtEditionDesCaisses", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtEditionTicket() As String
            Get
                Return ResourceManager.GetString("TxtEditionTicket", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtEffacerLesStatsF4() As String
            Get
                Return ResourceManager.GetString("TxtEffacerLesStatsF4", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtFacture() As String
            Get
                Return ResourceManager.GetString("TxtFacture", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtFidelite() As String
            Get
                Return ResourceManager.GetString("TxtFidelite", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtFormatCaisseClotureeA0HHMm() As String
            Get
                Return ResourceManager.GetString("TxtFormatCaisseClotureeA0HHMm", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtFormatCetteVenteAGenereUnAcompteQuiAEteUtiliseLe0() As String
            Get
                Return ResourceManager.GetString("TxtFormatCetteVenteAGenereUnAcompteQuiAEteUtiliseLe0", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtFormatCetteVenteAGenereUnAvoirQuiAEteUtiliseLe0() As String
            Get
                Return ResourceManager.GetString("TxtFormatCetteVenteAGenereUnAvoirQuiAEteUtiliseLe0", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtFormatCetteVenteAGenereUneCarteCadeauQuiAEteUtiliseeLe0() As String
            Get
                Return ResourceManager.GetString("TxtFormatCetteVenteAGenereUneCarteCadeauQuiAEteUtiliseeLe0", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtFormatVoulezVousReellementSupprimerLes0LignesSelectionnees() As String
            Get
                Return ResourceManager.GetString("TxtFormatVoulezVousReellementSupprimerLes0LignesSelectionnees", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtLaCaisseDuJourAEteClotureeVousNePouvezPlusEffectuer() As String
            Get
                Return ResourceManager.GetString("TxtLaCaisseDuJourAEteClotureeVousNePouvezPlusEffectuer", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtLaModificationDeCetteVenteNEstPasAutoriseeLeStockPasseraitEnNegatifPourUnDesArticles() As String
            Get
                Return ResourceManager.GetString("TxtLaModificationDeCetteVenteNEstPasAutoriseeLeStockPasseraitEnNegatifPourUnDesArticles", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtLaModificationDUneVenteAnnuleeNEstPasAutorisee() As String
            Get
                Return ResourceManager.GetString("TxtLaModificationDUneVenteAnnuleeNEstPasAutorisee", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtLApplicationDoitEtreLanceeEnModeConnecteAuMoinsUneFoisAvantDePouvoirTravaillerEnModeDeconnecte() As String
            Get
                Return ResourceManager.GetString("TxtLApplicationDoitEtreLanceeEnModeConnecteAuMoinsUneFoisAvantDePouvoirTravaillerEnModeDeconnecte", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtLaVenteNePeutEtreAnnuleeSansAnnulerDAbordLaVenteQuiUtiliseCetAvoir() As String
            Get
                Return ResourceManager.GetString("TxtLaVenteNePeutEtreAnnuleeSansAnnulerDAbordLaVenteQuiUtiliseCetAvoir", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtLaVenteNePeutEtreAnnuleeSansAnnulerDAbordLaVenteQuiUtiliseCetteAcompte() As String
            Get
                Return ResourceManager.GetString("TxtLaVenteNePeutEtreAnnuleeSansAnnulerDAbordLaVenteQuiUtiliseCetteAcompte", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtLeMontantEncaisseNePeutEtreSuperieurAuMontantPaye() As String
            Get
                Return ResourceManager.GetString("TxtLeMontantEncaisseNePeutEtreSuperieurAuMontantPaye", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtLeMontantNePeutEtreSuperieurAuMontantRestant() As String
            Get
                Return ResourceManager.GetString("TxtLeMontantNePeutEtreSuperieurAuMontantRestant", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtLeMontantVerseEstInsuffisant() As String
            Get
                Return ResourceManager.GetString("TxtLeMontantVerseEstInsuffisant", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtLeNomEstObligatoire() As String
            Get
                Return ResourceManager.GetString("TxtLeNomEstObligatoire", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtLeTotalDesMontantsEntresEstSuperieurAuMontantRestant() As String
            Get
                Return ResourceManager.GetString("TxtLeTotalDesMontantsEntresEstSuperieurAuMontantRestant", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtLeTransfertDUnVendeurSEffectueDansLeNouveauMagasinEn() As String
            Get
                Return ResourceManager.GetString("TxtLeTransfertDUnVendeurSEffectueDansLeNouveauMagasinEn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtLeVendeurQueVousAvezSelectionneNEstPasMarqueCommePresent() As String
            Get
                Return ResourceManager.GetString("TxtLeVendeurQueVousAvezSelectionneNEstPasMarqueCommePresent", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtListeDesAcomptesUtilises() As String
            Get
                Return ResourceManager.GetString("TxtListeDesAcomptesUtilises", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtListeDesAvoirsUtilises() As String
            Get
                Return ResourceManager.GetString("TxtListeDesAvoirsUtilises", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtListeDesCartes() As String
            Get
                Return ResourceManager.GetString("TxtListeDesCartes", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtListeDesCheques() As String
            Get
                Return ResourceManager.GetString("TxtListeDesCheques", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtListeDesChequesDifferes() As String
            Get
                Return ResourceManager.GetString("TxtListeDesChequesDifferes", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtListeDesDevises() As String
            Get
                Return ResourceManager.GetString("TxtListeDesDevises", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtListeDesEspeces() As String
            Get
                Return ResourceManager.GetString("TxtListeDesEspeces", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtMagasin() As String
            Get
                Return ResourceManager.GetString("TxtMagasin", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtModificationDeCode() As String
            Get
                Return ResourceManager.GetString("TxtModificationDeCode", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtModificationReglement() As String
            Get
                Return ResourceManager.GetString("TxtModificationReglement", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtMontant() As String
            Get
                Return ResourceManager.GetString("TxtMontant", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtMontantVente() As String
            Get
                Return ResourceManager.GetString("TxtMontantVente", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtMotif() As String
            Get
                Return ResourceManager.GetString("TxtMotif", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtMotifDeRemise() As String
            Get
                Return ResourceManager.GetString("TxtMotifDeRemise", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtNom() As String
            Get
                Return ResourceManager.GetString("TxtNom", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtNombreDEcheances() As String
            Get
                Return ResourceManager.GetString("TxtNombreDEcheances", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtObsTicket() As String
            Get
                Return ResourceManager.GetString("TxtObsTicket", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtOuvrirF2() As String
            Get
                Return ResourceManager.GetString("TxtOuvrirF2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtPauseImpressionCheque() As String
            Get
                Return ResourceManager.GetString("TxtPauseImpressionCheque", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtPrenom() As String
            Get
                Return ResourceManager.GetString("TxtPrenom", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtPrixUnitaire() As String
            Get
                Return ResourceManager.GetString("TxtPrixUnitaire", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtPrixUnitaireRaccourcis() As String
            Get
                Return ResourceManager.GetString("TxtPrixUnitaireRaccourcis", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtQte() As String
            Get
                Return ResourceManager.GetString("TxtQte", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtQuantite() As String
            Get
                Return ResourceManager.GetString("TxtQuantite", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtRecapAcomptesVersesInclus() As String
            Get
                Return ResourceManager.GetString("TxtRecapAcomptesVersesInclus", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtRecapCartesCadeauAcheteesInclus() As String
            Get
                Return ResourceManager.GetString("TxtRecapCartesCadeauAcheteesInclus", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtRecapChiffreDAffaireC() As String
            Get
                Return ResourceManager.GetString("TxtRecapChiffreDAffaireC", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtRecapitulatifDu() As String
            Get
                Return ResourceManager.GetString("TxtRecapitulatifDu", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtRecapitulatifPrecedentNonDisponible() As String
            Get
                Return ResourceManager.GetString("TxtRecapitulatifPrecedentNonDisponible", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtRecapNombreDArticlesRetournes() As String
            Get
                Return ResourceManager.GetString("TxtRecapNombreDArticlesRetournes", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtRecapNombreDArticlesVendus() As String
            Get
                Return ResourceManager.GetString("TxtRecapNombreDArticlesVendus", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtRecapNombreDeVentes() As String
            Get
                Return ResourceManager.GetString("TxtRecapNombreDeVentes", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtRecapObjectif() As String
            Get
                Return ResourceManager.GetString("TxtRecapObjectif", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtRecapReglementsAcomptesInclus() As String
            Get
                Return ResourceManager.GetString("TxtRecapReglementsAcomptesInclus", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtRecapReglementsAvoirsInclus() As String
            Get
                Return ResourceManager.GetString("TxtRecapReglementsAvoirsInclus", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtRecapReglementsCarte() As String
            Get
                Return ResourceManager.GetString("TxtRecapReglementsCarte", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtRecapReglementsCarteCadeauInclus() As String
            Get
                Return ResourceManager.GetString("TxtRecapReglementsCarteCadeauInclus", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtRecapReglementsCheque() As String
            Get
                Return ResourceManager.GetString("TxtRecapReglementsCheque", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtRecapReglementsChequeDiff() As String
            Get
                Return ResourceManager.GetString("TxtRecapReglementsChequeDiff", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtRecapReglementsEspeces() As String
            Get
                Return ResourceManager.GetString("TxtRecapReglementsEspeces", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtRecapReglementsEuro() As String
            Get
                Return ResourceManager.GetString("TxtRecapReglementsEuro", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtRecapTitreCaisse() As String
            Get
                Return ResourceManager.GetString("TxtRecapTitreCaisse", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtRecupTicket() As String
            Get
                Return ResourceManager.GetString("TxtRecupTicket", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtReglAcompte() As String
            Get
                Return ResourceManager.GetString("TxtReglAcompte", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtReglCarteCadeau() As String
            Get
                Return ResourceManager.GetString("TxtReglCarteCadeau", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtReglCheque() As String
            Get
                Return ResourceManager.GetString("TxtReglCheque", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtReglChqDiff() As String
            Get
                Return ResourceManager.GetString("TxtReglChqDiff", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtReglement() As String
            Get
                Return ResourceManager.GetString("TxtReglement", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtReglements() As String
            Get
                Return ResourceManager.GetString("TxtReglements", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtRemise() As String
            Get
                Return ResourceManager.GetString("TxtRemise", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtRemiseDivers() As String
            Get
                Return ResourceManager.GetString("TxtRemiseDivers", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtReprendreVente() As String
            Get
                Return ResourceManager.GetString("TxtReprendreVente", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtRepriseVente() As String
            Get
                Return ResourceManager.GetString("TxtRepriseVente", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtSelection() As String
            Get
                Return ResourceManager.GetString("TxtSelection", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtSelectionDuMagasin() As String
            Get
                Return ResourceManager.GetString("TxtSelectionDuMagasin", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtSelectionnezUneDatePourRechercherUneAutreCaisse() As String
            Get
                Return ResourceManager.GetString("TxtSelectionnezUneDatePourRechercherUneAutreCaisse", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtSiVousDesactivezUnVendeurIlDisparaitraDeLaListeDesVendeurs() As String
            Get
                Return ResourceManager.GetString("TxtSiVousDesactivezUnVendeurIlDisparaitraDeLaListeDesVendeurs", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtStocks() As String
            Get
                Return ResourceManager.GetString("TxtStocks", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtStockShort() As String
            Get
                Return ResourceManager.GetString("TxtStockShort", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtStocksInsuffisants() As String
            Get
                Return ResourceManager.GetString("TxtStocksInsuffisants", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtSupprimer() As String
            Get
                Return ResourceManager.GetString("TxtSupprimer", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtTicketACOMPTE() As String
            Get
                Return ResourceManager.GetString("TxtTicketACOMPTE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtTicketCadeau() As String
            Get
                Return ResourceManager.GetString("TxtTicketCadeau", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtTicketFactureASCII() As String
            Get
                Return ResourceManager.GetString("TxtTicketFactureASCII", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtTicketFormatDeviseASCII() As String
            Get
                Return ResourceManager.GetString("TxtTicketFormatDeviseASCII", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtTicketREGLEMENT() As String
            Get
                Return ResourceManager.GetString("TxtTicketREGLEMENT", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtTicketRemiseIncl() As String
            Get
                Return ResourceManager.GetString("TxtTicketRemiseIncl", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtTicketResteAPayer() As String
            Get
                Return ResourceManager.GetString("TxtTicketResteAPayer", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtTicketResteAPayerASCII() As String
            Get
                Return ResourceManager.GetString("TxtTicketResteAPayerASCII", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtTicketTitre() As String
            Get
                Return ResourceManager.GetString("TxtTicketTitre", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtTicketTitreASCII() As String
            Get
                Return ResourceManager.GetString("TxtTicketTitreASCII", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtTicketTitreCadeau() As String
            Get
                Return ResourceManager.GetString("TxtTicketTitreCadeau", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtTicketTitreCadeauASCII() As String
            Get
                Return ResourceManager.GetString("TxtTicketTitreCadeauASCII", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtTicketTitreFacture() As String
            Get
                Return ResourceManager.GetString("TxtTicketTitreFacture", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtTicketTotalEnFrancs() As String
            Get
                Return ResourceManager.GetString("TxtTicketTotalEnFrancs", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtTicketTVAIncluse() As String
            Get
                Return ResourceManager.GetString("TxtTicketTVAIncluse", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtTotal() As String
            Get
                Return ResourceManager.GetString("TxtTotal", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtUnDesVendeursQueVousAvezAjouteExisteDejaDansUnAutre() As String
            Get
                Return ResourceManager.GetString("TxtUnDesVendeursQueVousAvezAjouteExisteDejaDansUnAutre", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtUneErreurSEstProduiteDurantLaModificationDeLaVente() As String
            Get
                Return ResourceManager.GetString("TxtUneErreurSEstProduiteDurantLaModificationDeLaVente", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtValidation() As String
            Get
                Return ResourceManager.GetString("TxtValidation", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtValiderLesStatsF4() As String
            Get
                Return ResourceManager.GetString("TxtValiderLesStatsF4", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtVendeur() As String
            Get
                Return ResourceManager.GetString("TxtVendeur", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtVendeurActif() As String
            Get
                Return ResourceManager.GetString("TxtVendeurActif", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtVendeurDivers() As String
            Get
                Return ResourceManager.GetString("TxtVendeurDivers", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtVendeurs() As String
            Get
                Return ResourceManager.GetString("TxtVendeurs", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtVeuillezRedemarrerLApplication() As String
            Get
                Return ResourceManager.GetString("TxtVeuillezRedemarrerLApplication", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtVoulezVousAppliquerLaModificationALaCarteDeFidelite() As String
            Get
                Return ResourceManager.GetString("TxtVoulezVousAppliquerLaModificationALaCarteDeFidelite", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtVoulezVousAppliquerLaModificationAuxStocks() As String
            Get
                Return ResourceManager.GetString("TxtVoulezVousAppliquerLaModificationAuxStocks", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtVoulezVousReellementSupprimerLaLigneSelectionnee() As String
            Get
                Return ResourceManager.GetString("TxtVoulezVousReellementSupprimerLaLigneSelectionnee", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtVousDevezEntrerDesMontantsValides() As String
            Get
                Return ResourceManager.GetString("TxtVousDevezEntrerDesMontantsValides", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtVousDevezEntrerLeMontantDeLaDepense() As String
            Get
                Return ResourceManager.GetString("TxtVousDevezEntrerLeMontantDeLaDepense", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtVousDevezEntrerUnMotifPourChaqueDepense() As String
            Get
                Return ResourceManager.GetString("TxtVousDevezEntrerUnMotifPourChaqueDepense", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TypeDeFichierDePassageNonPrisEnCharge() As String
            Get
                Return ResourceManager.GetString("TypeDeFichierDePassageNonPrisEnCharge", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UnDesBonsDAchatsAssociéÀCetteVenteAÉtéUtiliséDansUneAutreVente() As String
            Get
                Return ResourceManager.GetString("UnDesBonsDAchatsAssociéÀCetteVenteAÉtéUtiliséDansUneAutreVente", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UneDétaxeEstAssociéeÀCetteVente() As String
            Get
                Return ResourceManager.GetString("UneDétaxeEstAssociéeÀCetteVente", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UneVenteAnnuléeFictiveSeraCréée() As String
            Get
                Return ResourceManager.GetString("UneVenteAnnuléeFictiveSeraCréée", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UnServiceNonClôturéEstAssociéÀCetteVente() As String
            Get
                Return ResourceManager.GetString("UnServiceNonClôturéEstAssociéÀCetteVente", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Validation_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Validation_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property vendeur_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("vendeur_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property vendeurs_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("vendeurs_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property VenteParVente_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("VenteParVente_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property VousDevezAnnulerCetteDétaxeEnCaisse() As String
            Get
                Return ResourceManager.GetString("VousDevezAnnulerCetteDétaxeEnCaisse", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VousDevezAnnulerCetteDétaxeEnCaisseAvantDePouvoirModifierLeTicket() As String
            Get
                Return ResourceManager.GetString("VousDevezAnnulerCetteDétaxeEnCaisseAvantDePouvoirModifierLeTicket", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VousDevezChoisirUnModeDEditionValide() As String
            Get
                Return ResourceManager.GetString("VousDevezChoisirUnModeDEditionValide", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VousDevezEntrerUneAdresseMailValide() As String
            Get
                Return ResourceManager.GetString("VousDevezEntrerUneAdresseMailValide", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VousDevezIndiquerUnModeDÉditionValide() As String
            Get
                Return ResourceManager.GetString("VousDevezIndiquerUnModeDÉditionValide", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VousDevezLeRenseignerAvantDePouvoirSaisirUneVente() As String
            Get
                Return ResourceManager.GetString("VousDevezLeRenseignerAvantDePouvoirSaisirUneVente", resourceCulture)
            End Get
        End Property
        
    End Module
End Namespace
