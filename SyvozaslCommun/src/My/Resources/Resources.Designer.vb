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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Syvoza.slCommun.Resources", GetType(Resources).Assembly)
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
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Barcode_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Barcode_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CaisseRightAutorisationDeLArticleDivers() As String
            Get
                Return ResourceManager.GetString("CaisseRightAutorisationDeLArticleDivers", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CaisseRightAutorisationStocks0() As String
            Get
                Return ResourceManager.GetString("CaisseRightAutorisationStocks0", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CaisseRightAutorisationStocks0PourLesCommandesInternes() As String
            Get
                Return ResourceManager.GetString("CaisseRightAutorisationStocks0PourLesCommandesInternes", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CaisseRightModificationDesPrixDeVente() As String
            Get
                Return ResourceManager.GetString("CaisseRightModificationDesPrixDeVente", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CaisseRightPeriodeDeSolde() As String
            Get
                Return ResourceManager.GetString("CaisseRightPeriodeDeSolde", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CaisseRightUtilisationDUnePointeuse() As String
            Get
                Return ResourceManager.GetString("CaisseRightUtilisationDUnePointeuse", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CaisseRightVisualisationDesPrixDAchat() As String
            Get
                Return ResourceManager.GetString("CaisseRightVisualisationDesPrixDAchat", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Calc() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Calc", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property DetailRightAutorisationStocks0() As String
            Get
                Return ResourceManager.GetString("DetailRightAutorisationStocks0", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DetailRightAutorisationStocks0PourLesCommandesInternes() As String
            Get
                Return ResourceManager.GetString("DetailRightAutorisationStocks0PourLesCommandesInternes", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DetailRightBloquageDuDetailDesCaisses() As String
            Get
                Return ResourceManager.GetString("DetailRightBloquageDuDetailDesCaisses", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DetailRightMasquageDesFournisseurs() As String
            Get
                Return ResourceManager.GetString("DetailRightMasquageDesFournisseurs", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErreurFataleDeConnexionUtilisateurAdminNonTrouve() As String
            Get
                Return ResourceManager.GetString("ErreurFataleDeConnexionUtilisateurAdminNonTrouve", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrorLeMontantDoitEtrePositif() As String
            Get
                Return ResourceManager.GetString("ErrorLeMontantDoitEtrePositif", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrorLePortDeCommunicationDoitContenirLeNomDuPortSerieOu() As String
            Get
                Return ResourceManager.GetString("ErrorLePortDeCommunicationDoitContenirLeNomDuPortSerieOu", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrorLePortDeCommunicationDoitContenirLeNomDuPortSerieSur() As String
            Get
                Return ResourceManager.GetString("ErrorLePortDeCommunicationDoitContenirLeNomDuPortSerieSur", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrorVousDevezAuMoinsSelectionnerUnPostePourLEnvoiDuMessage() As String
            Get
                Return ResourceManager.GetString("ErrorVousDevezAuMoinsSelectionnerUnPostePourLEnvoiDuMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrorVousDevezEntrerUnSujet() As String
            Get
                Return ResourceManager.GetString("ErrorVousDevezEntrerUnSujet", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrorVousDevezEntrerUnTexteDeMessage() As String
            Get
                Return ResourceManager.GetString("ErrorVousDevezEntrerUnTexteDeMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FormatDateHeure() As String
            Get
                Return ResourceManager.GetString("FormatDateHeure", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FormatDateHeureAnnee2Chiffres() As String
            Get
                Return ResourceManager.GetString("FormatDateHeureAnnee2Chiffres", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FormatDateJour() As String
            Get
                Return ResourceManager.GetString("FormatDateJour", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FormatingPrixDeRevente0() As String
            Get
                Return ResourceManager.GetString("FormatingPrixDeRevente0", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FormatingPrixDeRevente01() As String
            Get
                Return ResourceManager.GetString("FormatingPrixDeRevente01", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LePosteDeTravailEstIntrouvableIlAProbablementEteEffaceParLAdministrateurSelectionnezUnNouveauPoste() As String
            Get
                Return ResourceManager.GetString("LePosteDeTravailEstIntrouvableIlAProbablementEteEffaceParLAdministrateurSelectionnezUnNouveauPoste", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Level1_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Level1_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Level2_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Level2_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Level3_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Level3_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Level4_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Level4_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mail_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mail_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mail_write_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mail_write_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property MailNew_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MailNew_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property NomDeviseCourt() As String
            Get
                Return ResourceManager.GetString("NomDeviseCourt", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NomDeviseParDefaut() As String
            Get
                Return ResourceManager.GetString("NomDeviseParDefaut", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NomDeviseUneLettre() As String
            Get
                Return ResourceManager.GetString("NomDeviseUneLettre", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property offline_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("offline_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property online_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("online_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pict_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pict_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Print() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Print", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property print_preview_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("print_preview_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property PrixDeReventeConfigurePourLeDestinataire() As String
            Get
                Return ResourceManager.GetString("PrixDeReventeConfigurePourLeDestinataire", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sync0_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sync0_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sync1_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sync1_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sync2_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sync2_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sync3_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sync3_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TaskBarClose() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TaskBarClose", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TaskBarSkin() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TaskBarSkin", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property TitleMessage() As String
            Get
                Return ResourceManager.GetString("TitleMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TitleMiseAJour() As String
            Get
                Return ResourceManager.GetString("TitleMiseAJour", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TitleRaccourcisDisponibles() As String
            Get
                Return ResourceManager.GetString("TitleRaccourcisDisponibles", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Txt0VilleCheque1DateCheque() As String
            Get
                Return ResourceManager.GetString("Txt0VilleCheque1DateCheque", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtAQuelleHeure() As String
            Get
                Return ResourceManager.GetString("TxtAQuelleHeure", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtAQui() As String
            Get
                Return ResourceManager.GetString("TxtAQui", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtArrondiA0Ou5Euros() As String
            Get
                Return ResourceManager.GetString("TxtArrondiA0Ou5Euros", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtArrondiALEuro() As String
            Get
                Return ResourceManager.GetString("TxtArrondiALEuro", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtArrondiAu10emDEuro() As String
            Get
                Return ResourceManager.GetString("TxtArrondiAu10emDEuro", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtArrondiAu12Euro() As String
            Get
                Return ResourceManager.GetString("TxtArrondiAu12Euro", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtArrondiAucunArrondi() As String
            Get
                Return ResourceManager.GetString("TxtArrondiAucunArrondi", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtArrondiInferieur() As String
            Get
                Return ResourceManager.GetString("TxtArrondiInferieur", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtArrondiLePlusProche() As String
            Get
                Return ResourceManager.GetString("TxtArrondiLePlusProche", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtArrondiSuperieur() As String
            Get
                Return ResourceManager.GetString("TxtArrondiSuperieur", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtArrondiUniteDEuroFixe() As String
            Get
                Return ResourceManager.GetString("TxtArrondiUniteDEuroFixe", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtAttention() As String
            Get
                Return ResourceManager.GetString("TxtAttention", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtAutorisationDeModificationDesPrixDeVente() As String
            Get
                Return ResourceManager.GetString("TxtAutorisationDeModificationDesPrixDeVente", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtAutorisationDeVisualisationDesPrixDAchat() As String
            Get
                Return ResourceManager.GetString("TxtAutorisationDeVisualisationDesPrixDAchat", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtAutorisationDUtilisationDeLArticleDIVERSCode0() As String
            Get
                Return ResourceManager.GetString("TxtAutorisationDUtilisationDeLArticleDIVERSCode0", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtAvecMargeSurLePADeLExpediteur() As String
            Get
                Return ResourceManager.GetString("TxtAvecMargeSurLePADeLExpediteur", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtCat10SCat2() As String
            Get
                Return ResourceManager.GetString("TxtCat10SCat2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtClassiquePADeLExpediteur() As String
            Get
                Return ResourceManager.GetString("TxtClassiquePADeLExpediteur", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtConfirmezVousLeTelechargementEtLaReinstallationDeLa() As String
            Get
                Return ResourceManager.GetString("TxtConfirmezVousLeTelechargementEtLaReinstallationDeLa", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtConfirmezVousLeTelechargementEtLInstallationDeCette() As String
            Get
                Return ResourceManager.GetString("TxtConfirmezVousLeTelechargementEtLInstallationDeCette", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtConnecteAuCentral() As String
            Get
                Return ResourceManager.GetString("TxtConnecteAuCentral", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtConnexion() As String
            Get
                Return ResourceManager.GetString("TxtConnexion", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtDateMessageDu() As String
            Get
                Return ResourceManager.GetString("TxtDateMessageDu", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtDatesAnneeEnCours() As String
            Get
                Return ResourceManager.GetString("TxtDatesAnneeEnCours", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtDatesAujourdHui() As String
            Get
                Return ResourceManager.GetString("TxtDatesAujourdHui", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtDatesMoisEnCours() As String
            Get
                Return ResourceManager.GetString("TxtDatesMoisEnCours", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtDatesSemaineEnCours() As String
            Get
                Return ResourceManager.GetString("TxtDatesSemaineEnCours", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtDe() As String
            Get
                Return ResourceManager.GetString("TxtDe", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtDeconnecteDuCentral() As String
            Get
                Return ResourceManager.GetString("TxtDeconnecteDuCentral", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtDesTransfertsSontEnCoursVoulezVousQuitter() As String
            Get
                Return ResourceManager.GetString("TxtDesTransfertsSontEnCoursVoulezVousQuitter", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtEffacement() As String
            Get
                Return ResourceManager.GetString("TxtEffacement", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtEnMoinsDuPrixDeVenteDuDestinataire() As String
            Get
                Return ResourceManager.GetString("TxtEnMoinsDuPrixDeVenteDuDestinataire", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtEnvoyeLe() As String
            Get
                Return ResourceManager.GetString("TxtEnvoyeLe", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtErreurDeConnexion() As String
            Get
                Return ResourceManager.GetString("TxtErreurDeConnexion", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtErreurDeConnexionALImprimanteTicket() As String
            Get
                Return ResourceManager.GetString("TxtErreurDeConnexionALImprimanteTicket", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtErreurDeSaisie() As String
            Get
                Return ResourceManager.GetString("TxtErreurDeSaisie", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtErreurDeSaisieLaValeurDoitEtreCompriseEntre0Et1() As String
            Get
                Return ResourceManager.GetString("TxtErreurDeSaisieLaValeurDoitEtreCompriseEntre0Et1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtErreurDeSaisieLaValeurDoitEtreSuperieureA0() As String
            Get
                Return ResourceManager.GetString("TxtErreurDeSaisieLaValeurDoitEtreSuperieureA0", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtErreurDImpression() As String
            Get
                Return ResourceManager.GetString("TxtErreurDImpression", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtErreurDImpressionSurLePort10VerifiezQueLImprimanteEstBienConnecteeSurCePort02() As String
            Get
                Return ResourceManager.GetString("TxtErreurDImpressionSurLePort10VerifiezQueLImprimanteEstBienConnecteeSurCePort02", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtError() As String
            Get
                Return ResourceManager.GetString("TxtError", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtErrorImpossibleDEnvoyerLOrdreDOuvertureDeTiroirCaisseALImprimanteTicket() As String
            Get
                Return ResourceManager.GetString("TxtErrorImpossibleDEnvoyerLOrdreDOuvertureDeTiroirCaisseALImprimanteTicket", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtErrorNumeroDeMessageAfficheurInvalide() As String
            Get
                Return ResourceManager.GetString("TxtErrorNumeroDeMessageAfficheurInvalide", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtFermer() As String
            Get
                Return ResourceManager.GetString("TxtFermer", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtFinDePeriode() As String
            Get
                Return ResourceManager.GetString("TxtFinDePeriode", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtFormatddMMM() As String
            Get
                Return ResourceManager.GetString("TxtFormatddMMM", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtFormatLaVersion0EstDisponibleEnTelechargement() As String
            Get
                Return ResourceManager.GetString("TxtFormatLaVersion0EstDisponibleEnTelechargement", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtFormatLaVersionDeVotreApplicationSembleEtreAJour0() As String
            Get
                Return ResourceManager.GetString("TxtFormatLaVersionDeVotreApplicationSembleEtreAJour0", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtLaDateDeFinEstAnterieureALaDateDeDebut() As String
            Get
                Return ResourceManager.GetString("TxtLaDateDeFinEstAnterieureALaDateDeDebut", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtLApplicationSeTermineraDesQueLaSynchronisationSeraTerminee() As String
            Get
                Return ResourceManager.GetString("TxtLApplicationSeTermineraDesQueLaSynchronisationSeraTerminee", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtLaSaisieDesValeursEstObligatoire() As String
            Get
                Return ResourceManager.GetString("TxtLaSaisieDesValeursEstObligatoire", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtLastDayOfYear() As String
            Get
                Return ResourceManager.GetString("TxtLastDayOfYear", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtLaValeurDeDepartDoitEtreInferieureOuEgaleALaValeurDeFin() As String
            Get
                Return ResourceManager.GetString("TxtLaValeurDeDepartDoitEtreInferieureOuEgaleALaValeurDeFin", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtMagasin() As String
            Get
                Return ResourceManager.GetString("TxtMagasin", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtNiveauUtilisateur0() As String
            Get
                Return ResourceManager.GetString("TxtNiveauUtilisateur0", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtNouvellePreselection() As String
            Get
                Return ResourceManager.GetString("TxtNouvellePreselection", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtPeriodeDeSolde() As String
            Get
                Return ResourceManager.GetString("TxtPeriodeDeSolde", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtPlageDeDate() As String
            Get
                Return ResourceManager.GetString("TxtPlageDeDate", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtPortsDeCOMDisponibles() As String
            Get
                Return ResourceManager.GetString("TxtPortsDeCOMDisponibles", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtPourcentage() As String
            Get
                Return ResourceManager.GetString("TxtPourcentage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtPrixDeRevente() As String
            Get
                Return ResourceManager.GetString("TxtPrixDeRevente", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtQuantitesNegativesEnStockAutorisees() As String
            Get
                Return ResourceManager.GetString("TxtQuantitesNegativesEnStockAutorisees", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtSansModifDuPAMDuDestinataire() As String
            Get
                Return ResourceManager.GetString("TxtSansModifDuPAMDuDestinataire", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtSelectionDesMagasins() As String
            Get
                Return ResourceManager.GetString("TxtSelectionDesMagasins", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtSelectionDuMagasin() As String
            Get
                Return ResourceManager.GetString("TxtSelectionDuMagasin", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtSyvozaMiseAJour() As String
            Get
                Return ResourceManager.GetString("TxtSyvozaMiseAJour", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtSousTotal() As String
            Get
                Return ResourceManager.GetString("TxtSousTotal", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtSynchronisationDesDonneesEnCours() As String
            Get
                Return ResourceManager.GetString("TxtSynchronisationDesDonneesEnCours", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtTOTAL() As String
            Get
                Return ResourceManager.GetString("TxtTOTAL", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtTotalHT() As String
            Get
                Return ResourceManager.GetString("TxtTotalHT", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtTotalLowercase() As String
            Get
                Return ResourceManager.GetString("TxtTotalLowercase", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtTotalTTC() As String
            Get
                Return ResourceManager.GetString("TxtTotalTTC", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtTousMagasins() As String
            Get
                Return ResourceManager.GetString("TxtTousMagasins", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtUpdateCliquezSurAnnulerPourNePasProcederALaMiseAJour() As String
            Get
                Return ResourceManager.GetString("TxtUpdateCliquezSurAnnulerPourNePasProcederALaMiseAJour", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtUpdateCliquezSurNonPourRecommencerLeTransfer() As String
            Get
                Return ResourceManager.GetString("TxtUpdateCliquezSurNonPourRecommencerLeTransfer", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtUpdateCliquezSurOuiPourContinuerLeTransfer() As String
            Get
                Return ResourceManager.GetString("TxtUpdateCliquezSurOuiPourContinuerLeTransfer", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtUpdateLeTransferDUneMiseAJourDeLApplicationAEteInterrompuVoulezVousContinuerLeTransfer() As String
            Get
                Return ResourceManager.GetString("TxtUpdateLeTransferDUneMiseAJourDeLApplicationAEteInterrompuVoulezVousContinuerLeTransfer", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtUpdateUneMiseAJourDeLApplicationEstDisponibleCliquezSurOKPourLaTelechargerEtLInstaller() As String
            Get
                Return ResourceManager.GetString("TxtUpdateUneMiseAJourDeLApplicationEstDisponibleCliquezSurOKPourLaTelechargerEtLInstaller", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtUtilisationDUnePointeuse() As String
            Get
                Return ResourceManager.GetString("TxtUtilisationDUnePointeuse", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtVerifiezQueLImprimanteEstBrancheeSurLePort0EtQuElleEstAllumee() As String
            Get
                Return ResourceManager.GetString("TxtVerifiezQueLImprimanteEstBrancheeSurLePort0EtQuElleEstAllumee", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtVerifiezQuElleEstBienConnecteeAuTiroirCaisse() As String
            Get
                Return ResourceManager.GetString("TxtVerifiezQuElleEstBienConnecteeAuTiroirCaisse", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtVoulezVousImprimerCeMessage() As String
            Get
                Return ResourceManager.GetString("TxtVoulezVousImprimerCeMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtVoulezVousVraimentEffacerLaPreselection0() As String
            Get
                Return ResourceManager.GetString("TxtVoulezVousVraimentEffacerLaPreselection0", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtVousAvez0MessageSEnAttenteCliquezIciPourLeSLireMaintenant() As String
            Get
                Return ResourceManager.GetString("TxtVousAvez0MessageSEnAttenteCliquezIciPourLeSLireMaintenant", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TxtVousAvezDesImagesEnAttenteDeTransferCliquezIciPourLesTelechargerMaintenant() As String
            Get
                Return ResourceManager.GetString("TxtVousAvezDesImagesEnAttenteDeTransferCliquezIciPourLesTelechargerMaintenant", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
