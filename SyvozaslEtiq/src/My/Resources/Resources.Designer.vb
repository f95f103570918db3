Option Strict On
Option Explicit On

Namespace My.Resources
    
    '''<summary>
    '''  Une classe de ressource fortement typée destinée, entre autres, à la consultation des chaînes localisées.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Retourne l'instance ResourceManager mise en cache utilisée par cette classe.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Syvoza.slEtiq.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Remplace la propriété CurrentUICulture du thread actuel pour toutes
        '''  les recherches de ressources à l'aide de cette classe de ressource fortement typée.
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
        '''  Recherche une chaîne localisée semblable à "Erreur d'impression sur le port #1
        '''Vérifiez que l'imprimante est allumée
        '''L'imprimante ne doit pas être connectée sur un port USB
        '''Vérifiez que vous avez bien indiqué une carte et que cette carte a été détectée".
        '''</summary>
        Friend ReadOnly Property ErrorErreurDImpressionSurLePort10VerifiezQueLImprimanteEst() As String
            Get
                Return ResourceManager.GetString("ErrorErreurDImpressionSurLePort10VerifiezQueLImprimanteEst", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "L'ajout d'articles n'est autorisé que pour un magasin à la fois".
        '''</summary>
        Friend ReadOnly Property ErrorLAjoutDArticlesNEstAutoriseQuePourUnMagasinALaFois() As String
            Get
                Return ResourceManager.GetString("ErrorLAjoutDArticlesNEstAutoriseQuePourUnMagasinALaFois", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "La quantité doit être positive !".
        '''</summary>
        Friend ReadOnly Property ErrorLaQuantiteDoitEtrePositive() As String
            Get
                Return ResourceManager.GetString("ErrorLaQuantiteDoitEtrePositive", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Le fichier de description d'étiquette est introuvable (#1 = #0)".
        '''</summary>
        Friend ReadOnly Property ErrorLeFichierDeDescriptionDEtiquetteEstIntrouvable0() As String
            Get
                Return ResourceManager.GetString("ErrorLeFichierDeDescriptionDEtiquetteEstIntrouvable0", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Le format d'étiquette par défaut est introuvable (#1 = #0)".
        '''</summary>
        Friend ReadOnly Property ErrorLeFormatDEtiquetteParDefautEstIntrouvable0() As String
            Get
                Return ResourceManager.GetString("ErrorLeFormatDEtiquetteParDefautEstIntrouvable0", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Le format d'étiquette est introuvable, veuillez en sélectionner un avant d'imprimer.".
        '''</summary>
        Friend ReadOnly Property ErrorLeFormatDEtiquetteParDefautEstIntrouvableVeuillezEn() As String
            Get
                Return ResourceManager.GetString("ErrorLeFormatDEtiquetteParDefautEstIntrouvableVeuillezEn", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Le format d'étiquettes est introuvable, essayez de relancer l'editeur".
        '''</summary>
        Friend ReadOnly Property ErrorLeFormatDEtiquettesEstIntrouvableEssayezDeRelancerL() As String
            Get
                Return ResourceManager.GetString("ErrorLeFormatDEtiquettesEstIntrouvableEssayezDeRelancerL", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Le numéro d'article doit être positif".
        '''</summary>
        Friend ReadOnly Property ErrorLeNumeroDArticleDoitEtrePositif() As String
            Get
                Return ResourceManager.GetString("ErrorLeNumeroDArticleDoitEtrePositif", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Le numéro d'article final doit être supérieur au numéro d'article !".
        '''</summary>
        Friend ReadOnly Property ErrorLeNumeroDArticleFinalDoitEtreSuperieurAuNumeroDArticle() As String
            Get
                Return ResourceManager.GetString("ErrorLeNumeroDArticleFinalDoitEtreSuperieurAuNumeroDArticle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Les numéro d'article doivent être positifs".
        '''</summary>
        Friend ReadOnly Property ErrorLesNumerosDArticlesDoiventEtrePositifs() As String
            Get
                Return ResourceManager.GetString("ErrorLesNumerosDArticlesDoiventEtrePositifs", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Veuillez d'abord sélectionner un format d'étiquette à utiliser".
        '''</summary>
        Friend ReadOnly Property ErrorVeuillezDAbordSelectionnerUnFormatDEtiquetteAUtiliser() As String
            Get
                Return ResourceManager.GetString("ErrorVeuillezDAbordSelectionnerUnFormatDEtiquetteAUtiliser", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Veuillez d'abord sélectionner un format d'étiquette à utiliser pour les cartes".
        '''</summary>
        Friend ReadOnly Property ErrorVeuillezDAbordSelectionnerUnFormatDEtiquetteAUtiliserPourLesCartes() As String
            Get
                Return ResourceManager.GetString("ErrorVeuillezDAbordSelectionnerUnFormatDEtiquetteAUtiliserPourLesCartes", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Veuillez en selectionner un autre !".
        '''</summary>
        Friend ReadOnly Property ErrorVeuillezEnSelectionnerUnAutre() As String
            Get
                Return ResourceManager.GetString("ErrorVeuillezEnSelectionnerUnAutre", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Vous devez entrer deux numéros d'article valides".
        '''</summary>
        Friend ReadOnly Property ErrorVousDevezEntrerDeuxNumerosDArticleValides() As String
            Get
                Return ResourceManager.GetString("ErrorVousDevezEntrerDeuxNumerosDArticleValides", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Vous devez entrer une valeur valide de quantité".
        '''</summary>
        Friend ReadOnly Property ErrorVousDevezEntrerUneValeurValideDeQuantite() As String
            Get
                Return ResourceManager.GetString("ErrorVousDevezEntrerUneValeurValideDeQuantite", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Vous devez entrer un numéro d'article valide".
        '''</summary>
        Friend ReadOnly Property ErrorVousDevezEntrerUnNumeroDArticleValide() As String
            Get
                Return ResourceManager.GetString("ErrorVousDevezEntrerUnNumeroDArticleValide", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property EtiqList_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("EtiqList_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property EtiqOpt_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("EtiqOpt_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Ajout d'étiquettes".
        '''</summary>
        Friend ReadOnly Property TitleAjoutDEtiquettes() As String
            Get
                Return ResourceManager.GetString("TitleAjoutDEtiquettes", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Confirmation d'effacement".
        '''</summary>
        Friend ReadOnly Property TitleConfirmationDEffacement() As String
            Get
                Return ResourceManager.GetString("TitleConfirmationDEffacement", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Erreur de saisie".
        '''</summary>
        Friend ReadOnly Property TitleErreurDeSaisie() As String
            Get
                Return ResourceManager.GetString("TitleErreurDeSaisie", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Erreur d'impression".
        '''</summary>
        Friend ReadOnly Property TitleErreurDImpression() As String
            Get
                Return ResourceManager.GetString("TitleErreurDImpression", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Etiquettes".
        '''</summary>
        Friend ReadOnly Property TitleEtiquettes() As String
            Get
                Return ResourceManager.GetString("TitleEtiquettes", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Impression".
        '''</summary>
        Friend ReadOnly Property TitleImpression() As String
            Get
                Return ResourceManager.GetString("TitleImpression", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Impression d'étiquettes".
        '''</summary>
        Friend ReadOnly Property TitleImpressionEtiquettes() As String
            Get
                Return ResourceManager.GetString("TitleImpressionEtiquettes", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Prévisualisation d'impression d'étiquettes".
        '''</summary>
        Friend ReadOnly Property TitlePrevisualisationEtiquettes() As String
            Get
                Return ResourceManager.GetString("TitlePrevisualisationEtiquettes", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Adresse".
        '''</summary>
        Friend ReadOnly Property TxtAdresse() As String
            Get
                Return ResourceManager.GetString("TxtAdresse", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Adresse (2)".
        '''</summary>
        Friend ReadOnly Property TxtAdresse2() As String
            Get
                Return ResourceManager.GetString("TxtAdresse2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Aucune carte de fidélité à imprimer".
        '''</summary>
        Friend ReadOnly Property TxtAucuneCarteDeFideliteAImprimer() As String
            Get
                Return ResourceManager.GetString("TxtAucuneCarteDeFideliteAImprimer", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Aucune étiquette à imprimer".
        '''</summary>
        Friend ReadOnly Property TxtAucuneEtiquetteAImprimer() As String
            Get
                Return ResourceManager.GetString("TxtAucuneEtiquetteAImprimer", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Aucune étiquette n'a été définie. Voulez-vous lancer l'éditeur d'étiquettes ?".
        '''</summary>
        Friend ReadOnly Property TxtAucuneEtiquetteNAEteDefinieVoulezVousLancerLEditeur() As String
            Get
                Return ResourceManager.GetString("TxtAucuneEtiquetteNAEteDefinieVoulezVousLancerLEditeur", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Categorie".
        '''</summary>
        Friend ReadOnly Property TxtCategorie() As String
            Get
                Return ResourceManager.GetString("TxtCategorie", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "CF".
        '''</summary>
        Friend ReadOnly Property TxtCF() As String
            Get
                Return ResourceManager.GetString("TxtCF", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Code".
        '''</summary>
        Friend ReadOnly Property TxtCode() As String
            Get
                Return ResourceManager.GetString("TxtCode", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Code EAN".
        '''</summary>
        Friend ReadOnly Property TxtCodeEAN() As String
            Get
                Return ResourceManager.GetString("TxtCodeEAN", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Couleur".
        '''</summary>
        Friend ReadOnly Property TxtCouleur() As String
            Get
                Return ResourceManager.GetString("TxtCouleur", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "CP".
        '''</summary>
        Friend ReadOnly Property TxtCP() As String
            Get
                Return ResourceManager.GetString("TxtCP", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Criteres".
        '''</summary>
        Friend ReadOnly Property TxtCriteres() As String
            Get
                Return ResourceManager.GetString("TxtCriteres", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Date".
        '''</summary>
        Friend ReadOnly Property TxtDate() As String
            Get
                Return ResourceManager.GetString("TxtDate", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Date de création".
        '''</summary>
        Friend ReadOnly Property TxtDateCreation() As String
            Get
                Return ResourceManager.GetString("TxtDateCreation", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Entrez le texte".
        '''</summary>
        Friend ReadOnly Property TxtEntrezLeTexte() As String
            Get
                Return ResourceManager.GetString("TxtEntrezLeTexte", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Format: Confirmez-vous le lancement de l'impression de #0 étiquettes ?".
        '''</summary>
        Friend ReadOnly Property TxtFormatConfirmezVousLeLancementDeLImpressionDe0Etiquettes() As String
            Get
                Return ResourceManager.GetString("TxtFormatConfirmezVousLeLancementDeLImpressionDe0Etiquettes", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Format : Le nombre maximum de colonnes de la planche est de #0 étiquettes. (sur le papier actuel)".
        '''</summary>
        Friend ReadOnly Property TxtFormatLeNombreMaximumDeColonnesDeLaPlancheEstDe0Etiquettes() As String
            Get
                Return ResourceManager.GetString("TxtFormatLeNombreMaximumDeColonnesDeLaPlancheEstDe0Etiquettes", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Format: Le nombre maximum de lignes de la planche est de #0 étiquettes. (sur le papier actuel)".
        '''</summary>
        Friend ReadOnly Property TxtFormatLeNombreMaximumDeLigneDeLaPlancheEstDe0Etiquettes() As String
            Get
                Return ResourceManager.GetString("TxtFormatLeNombreMaximumDeLigneDeLaPlancheEstDe0Etiquettes", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Format : Max #0".
        '''</summary>
        Friend ReadOnly Property TxtFormatMax0() As String
            Get
                Return ResourceManager.GetString("TxtFormatMax0", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Format: Vous allez imprimer #0 étiquettes.".
        '''</summary>
        Friend ReadOnly Property TxtFormatVousAllezImprimer0Etiquettes() As String
            Get
                Return ResourceManager.GetString("TxtFormatVousAllezImprimer0Etiquettes", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Fournisseur".
        '''</summary>
        Friend ReadOnly Property TxtFournisseur() As String
            Get
                Return ResourceManager.GetString("TxtFournisseur", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "L'impression se fera sur le port COM #1  à la vitesse #0k bauds.".
        '''</summary>
        Friend ReadOnly Property TxtImpressionSurPortDeCom() As String
            Get
                Return ResourceManager.GetString("TxtImpressionSurPortDeCom", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Intitule".
        '''</summary>
        Friend ReadOnly Property TxtIntitule() As String
            Get
                Return ResourceManager.GetString("TxtIntitule", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Longueur".
        '''</summary>
        Friend ReadOnly Property TxtLongueur() As String
            Get
                Return ResourceManager.GetString("TxtLongueur", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Mag".
        '''</summary>
        Friend ReadOnly Property TxtMag() As String
            Get
                Return ResourceManager.GetString("TxtMag", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Magasin".
        '''</summary>
        Friend ReadOnly Property TxtMagasin() As String
            Get
                Return ResourceManager.GetString("TxtMagasin", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Modèle".
        '''</summary>
        Friend ReadOnly Property TxtModele() As String
            Get
                Return ResourceManager.GetString("TxtModele", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Nom".
        '''</summary>
        Friend ReadOnly Property TxtNom() As String
            Get
                Return ResourceManager.GetString("TxtNom", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Nom complet".
        '''</summary>
        Friend ReadOnly Property TxtNomComplet() As String
            Get
                Return ResourceManager.GetString("TxtNomComplet", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "N°".
        '''</summary>
        Friend ReadOnly Property TxtNum() As String
            Get
                Return ResourceManager.GetString("TxtNum", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Code".
        '''</summary>
        Friend ReadOnly Property TxtNumero() As String
            Get
                Return ResourceManager.GetString("TxtNumero", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Observations".
        '''</summary>
        Friend ReadOnly Property TxtObservations() As String
            Get
                Return ResourceManager.GetString("TxtObservations", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "PA".
        '''</summary>
        Friend ReadOnly Property TxtPA() As String
            Get
                Return ResourceManager.GetString("TxtPA", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "P Achat".
        '''</summary>
        Friend ReadOnly Property TxtPAchat() As String
            Get
                Return ResourceManager.GetString("TxtPAchat", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Pays".
        '''</summary>
        Friend ReadOnly Property TxtPays() As String
            Get
                Return ResourceManager.GetString("TxtPays", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Prénom".
        '''</summary>
        Friend ReadOnly Property TxtPrenom() As String
            Get
                Return ResourceManager.GetString("TxtPrenom", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "PV".
        '''</summary>
        Friend ReadOnly Property TxtPV() As String
            Get
                Return ResourceManager.GetString("TxtPV", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "P Vente".
        '''</summary>
        Friend ReadOnly Property TxtPVente() As String
            Get
                Return ResourceManager.GetString("TxtPVente", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "PV MIN".
        '''</summary>
        Friend ReadOnly Property TxtPVMin() As String
            Get
                Return ResourceManager.GetString("TxtPVMin", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "PV Solde".
        '''</summary>
        Friend ReadOnly Property TxtPVSolde() As String
            Get
                Return ResourceManager.GetString("TxtPVSolde", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Quantité".
        '''</summary>
        Friend ReadOnly Property TxtQuantite() As String
            Get
                Return ResourceManager.GetString("TxtQuantite", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Sel".
        '''</summary>
        Friend ReadOnly Property TxtSel() As String
            Get
                Return ResourceManager.GetString("TxtSel", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "SC".
        '''</summary>
        Friend ReadOnly Property TxtSousCateg() As String
            Get
                Return ResourceManager.GetString("TxtSousCateg", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "SousCat".
        '''</summary>
        Friend ReadOnly Property TxtSousCategorie() As String
            Get
                Return ResourceManager.GetString("TxtSousCategorie", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Taille".
        '''</summary>
        Friend ReadOnly Property TxtTaille() As String
            Get
                Return ResourceManager.GetString("TxtTaille", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "TM".
        '''</summary>
        Friend ReadOnly Property TxtTM() As String
            Get
                Return ResourceManager.GetString("TxtTM", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Ville".
        '''</summary>
        Friend ReadOnly Property TxtVille() As String
            Get
                Return ResourceManager.GetString("TxtVille", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Voulez-vous vider la liste des cartes de fidélité à imprimer ?".
        '''</summary>
        Friend ReadOnly Property TxtVoulezVousViderLaListeDesCartesDeFideliteAImprimer() As String
            Get
                Return ResourceManager.GetString("TxtVoulezVousViderLaListeDesCartesDeFideliteAImprimer", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Voulez-vous vider la liste des étiquettes à imprimer pour les articles".
        '''</summary>
        Friend ReadOnly Property TxtVoulezVousViderLaListeDesEtiquettesAImprimerPourLes() As String
            Get
                Return ResourceManager.GetString("TxtVoulezVousViderLaListeDesEtiquettesAImprimerPourLes", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à "Voulez-vous vraiment effacer le contrôle sélectionné ?".
        '''</summary>
        Friend ReadOnly Property TxtVoulezVousVraimentEffacerLeControleSelectionne() As String
            Get
                Return ResourceManager.GetString("TxtVoulezVousVraimentEffacerLeControleSelectionne", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
