Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  Une classe de ressource fortement typée destinée, entre autres, à la consultation des chaînes localisées.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Retourne l'instance ResourceManager mise en cache utilisée par cette classe.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Syvoza.slFidele.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Remplace la propriété CurrentUICulture du thread actuel pour toutes
        '''  les recherches de ressources à l'aide de cette classe de ressource fortement typée.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        '''<summary>
        '''  Recherche une chaîne localisée semblable à Cette adresse email est invalide.
        '''</summary>
        Friend ReadOnly Property ErrorAdresseEmailInvalide() As String
            Get
                Return ResourceManager.GetString("ErrorAdresseEmailInvalide", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une chaîne localisée semblable à Aucun client n&apos;a été trouvé avec un Nom commençant par &quot;{0}&quot;.
        '''</summary>
        Friend ReadOnly Property ErrorAucunClientNAEteTrouveAvecUnNomCommencantPar() As String
            Get
                Return ResourceManager.GetString("ErrorAucunClientNAEteTrouveAvecUnNomCommencantPar", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une chaîne localisée semblable à Aucune carte de fidélité ne correspond à ce numéro.
        '''</summary>
        Friend ReadOnly Property ErrorAucuneCarteDeFideliteNeCorrespondACeNumero() As String
            Get
                Return ResourceManager.GetString("ErrorAucuneCarteDeFideliteNeCorrespondACeNumero", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une chaîne localisée semblable à Ce client existe déjà dans la base, la carte ne peut pas être créée.
        '''</summary>
        Friend ReadOnly Property ErrorCeClientExisteDejaDansLaBaseLaCarteNePeutPasEtreCreee() As String
            Get
                Return ResourceManager.GetString("ErrorCeClientExisteDejaDansLaBaseLaCarteNePeutPasEtreCreee", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une chaîne localisée semblable à Cette carte de fidélité n&apos;est pas utilisable dans ce magasin.
        '''</summary>
        Friend ReadOnly Property ErrorCetteCarteDeFideliteNEstPasUtilisableDansCeMagasin() As String
            Get
                Return ResourceManager.GetString("ErrorCetteCarteDeFideliteNEstPasUtilisableDansCeMagasin", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une chaîne localisée semblable à Erreur de création du client : {0}.
        '''</summary>
        Friend ReadOnly Property ErrorErreurDeCreationDuClient0() As String
            Get
                Return ResourceManager.GetString("ErrorErreurDeCreationDuClient0", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une chaîne localisée semblable à Erreur de modification du client : {0}.
        '''</summary>
        Friend ReadOnly Property ErrorErreurDeModificationDuClient0() As String
            Get
                Return ResourceManager.GetString("ErrorErreurDeModificationDuClient0", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une chaîne localisée semblable à Formule fidèle immédiate sur le CA incorrecte.
        '''</summary>
        Friend ReadOnly Property ErrorFormuleDeFideliteImmediateSurLeCAIncorrecte() As String
            Get
                Return ResourceManager.GetString("ErrorFormuleDeFideliteImmediateSurLeCAIncorrecte", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une chaîne localisée semblable à Formule fidèle immédiate sur les articles incorrecte.
        '''</summary>
        Friend ReadOnly Property ErrorFormuleDeFideliteImmediateSurLesArticlesIncorrecte() As String
            Get
                Return ResourceManager.GetString("ErrorFormuleDeFideliteImmediateSurLesArticlesIncorrecte", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une chaîne localisée semblable à Il n&apos;est pas possible d&apos;éditer ce client.
        '''</summary>
        Friend ReadOnly Property ErrorImpossibleDEditerCeClient() As String
            Get
                Return ResourceManager.GetString("ErrorImpossibleDEditerCeClient", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une chaîne localisée semblable à La date de naissance est invalide.
        '''</summary>
        Friend ReadOnly Property ErrorLaDateDeNaissanceEstInvalide() As String
            Get
                Return ResourceManager.GetString("ErrorLaDateDeNaissanceEstInvalide", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une chaîne localisée semblable à L&apos;année de naissance doit être sur 4 chiffres.
        '''</summary>
        Friend ReadOnly Property ErrorLAnneeDeNaissanceDoitEtreSur4Chiffres() As String
            Get
                Return ResourceManager.GetString("ErrorLAnneeDeNaissanceDoitEtreSur4Chiffres", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une chaîne localisée semblable à Le nombre entré est invalide.
        '''</summary>
        Friend ReadOnly Property ErrorLeNombreEntreEstInvalide() As String
            Get
                Return ResourceManager.GetString("ErrorLeNombreEntreEstInvalide", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une chaîne localisée semblable à Les champs marqués en gras sont obligatoires.
        '''</summary>
        Friend ReadOnly Property ErrorLesChampsMarquesEnGrasSontObligatoires() As String
            Get
                Return ResourceManager.GetString("ErrorLesChampsMarquesEnGrasSontObligatoires", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une chaîne localisée semblable à Mode de fidélité non supporté : .
        '''</summary>
        Friend ReadOnly Property ErrorModeFideliteNonSupporte() As String
            Get
                Return ResourceManager.GetString("ErrorModeFideliteNonSupporte", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Fidel_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Fidel_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FidelRechEtend_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FidelRechEtend_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Recherche une chaîne localisée semblable à Création carte de fidélité.
        '''</summary>
        Friend ReadOnly Property TitleCreationCarteFidelite() As String
            Get
                Return ResourceManager.GetString("TitleCreationCarteFidelite", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une chaîne localisée semblable à Erreur de saisie.
        '''</summary>
        Friend ReadOnly Property TitleErreurDeSaisie() As String
            Get
                Return ResourceManager.GetString("TitleErreurDeSaisie", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une chaîne localisée semblable à Modification carte de fidélité.
        '''</summary>
        Friend ReadOnly Property TitleModificationCarteFidelite() As String
            Get
                Return ResourceManager.GetString("TitleModificationCarteFidelite", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une chaîne localisée semblable à Articles.
        '''</summary>
        Friend ReadOnly Property TxtArticles() As String
            Get
                Return ResourceManager.GetString("TxtArticles", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une chaîne localisée semblable à Articles, en 1 mois donnent droit à une réduction immédiate de {0}%.
        '''</summary>
        Friend ReadOnly Property TxtArticlesEn1MoisDonnentDroitAUneReductionImmediateDe2P() As String
            Get
                Return ResourceManager.GetString("TxtArticlesEn1MoisDonnentDroitAUneReductionImmediateDe2P", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une chaîne localisée semblable à Carte de fidélité.
        '''</summary>
        Friend ReadOnly Property TxtCarteDeFidelite() As String
            Get
                Return ResourceManager.GetString("TxtCarteDeFidelite", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une chaîne localisée semblable à Carte de fidélité : {0}.
        '''</summary>
        Friend ReadOnly Property TxtCarteDeFideliteN() As String
            Get
                Return ResourceManager.GetString("TxtCarteDeFideliteN", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une chaîne localisée semblable à Chiffre d&apos;achats, en 1 mois donnent droit à une réduction immédiate de {0}%.
        '''</summary>
        Friend ReadOnly Property TxtCDAchatsEn1MoisDonnentDroitAUneReductionImmediateDe2P() As String
            Get
                Return ResourceManager.GetString("TxtCDAchatsEn1MoisDonnentDroitAUneReductionImmediateDe2P", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une chaîne localisée semblable à Chaque magasin doit créer ses propres cartes.
        '''</summary>
        Friend ReadOnly Property TxtChaqueMagasinDoitCreerSesPropresCartes() As String
            Get
                Return ResourceManager.GetString("TxtChaqueMagasinDoitCreerSesPropresCartes", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une chaîne localisée semblable à Confirmez vous l&apos;opération ?.
        '''</summary>
        Friend ReadOnly Property TxtConfirmezVousLOperation() As String
            Get
                Return ResourceManager.GetString("TxtConfirmezVousLOperation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une chaîne localisée semblable à d&apos;achats.
        '''</summary>
        Friend ReadOnly Property TxtDAchats() As String
            Get
                Return ResourceManager.GetString("TxtDAchats", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une chaîne localisée semblable à Echec de la recherche.
        '''</summary>
        Friend ReadOnly Property TxtEchecDeLaRecherche() As String
            Get
                Return ResourceManager.GetString("TxtEchecDeLaRecherche", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une chaîne localisée semblable à Enregistre pour le à...
        '''</summary>
        Friend ReadOnly Property TxtEnregistrePourLeProchainAchat() As String
            Get
                Return ResourceManager.GetString("TxtEnregistrePourLeProchainAchat", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une chaîne localisée semblable à ENREGISTRE POUR LE A...
        '''</summary>
        Friend ReadOnly Property TxtEnregistrePourLeProchainAchatASCII() As String
            Get
                Return ResourceManager.GetString("TxtEnregistrePourLeProchainAchatASCII", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une chaîne localisée semblable à Fidélité.
        '''</summary>
        Friend ReadOnly Property TxtFidelite() As String
            Get
                Return ResourceManager.GetString("TxtFidelite", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une chaîne localisée semblable à Aucune.
        '''</summary>
        Friend ReadOnly Property TxtFormuleFideleAucune() As String
            Get
                Return ResourceManager.GetString("TxtFormuleFideleAucune", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une chaîne localisée semblable à Immédiat sur le CA, {0}% si CA est supérieur à {1}{2}.
        '''</summary>
        Friend ReadOnly Property TxtFormuleFideleImmediatSelonLeCA() As String
            Get
                Return ResourceManager.GetString("TxtFormuleFideleImmediatSelonLeCA", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une chaîne localisée semblable à Immédiat sur les articles, 1 article offert par palier de {0} articles achetés.
        '''</summary>
        Friend ReadOnly Property TxtFormuleFideleImmediatSelonLeNombreDArticles() As String
            Get
                Return ResourceManager.GetString("TxtFormuleFideleImmediatSelonLeNombreDArticles", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une chaîne localisée semblable à Le montant de la remise sur cette vente sera de 0,00{0}.
        '''</summary>
        Friend ReadOnly Property TxtLeMontantDeLaRemiseSurCetteVenteSeraDe0C() As String
            Get
                Return ResourceManager.GetString("TxtLeMontantDeLaRemiseSurCetteVenteSeraDe0C", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une chaîne localisée semblable à Montant : 0{0}.
        '''</summary>
        Friend ReadOnly Property TxtMontantCourant0C() As String
            Get
                Return ResourceManager.GetString("TxtMontantCourant0C", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une chaîne localisée semblable à Nb d&apos;articles : 0.
        '''</summary>
        Friend ReadOnly Property TxtNbrArticlesCourant0() As String
            Get
                Return ResourceManager.GetString("TxtNbrArticlesCourant0", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une chaîne localisée semblable à {0}.
        '''</summary>
        Friend ReadOnly Property TxtNomMonnaieCourt() As String
            Get
                Return ResourceManager.GetString("TxtNomMonnaieCourt", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une chaîne localisée semblable à Pas de formule définie.
        '''</summary>
        Friend ReadOnly Property TxtPasDeFormuleDefinie() As String
            Get
                Return ResourceManager.GetString("TxtPasDeFormuleDefinie", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une chaîne localisée semblable à Remise de {0}{1}{2}.
        '''</summary>
        Friend ReadOnly Property TxtRemise() As String
            Get
                Return ResourceManager.GetString("TxtRemise", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une chaîne localisée semblable à Sélection du client.
        '''</summary>
        Friend ReadOnly Property TxtSelectionClient() As String
            Get
                Return ResourceManager.GetString("TxtSelectionClient", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une chaîne localisée semblable à Votre carte de fidélité.
        '''</summary>
        Friend ReadOnly Property TxtTicketCarteDeFidelite() As String
            Get
                Return ResourceManager.GetString("TxtTicketCarteDeFidelite", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une chaîne localisée semblable à CARTE DE FIDELITE.
        '''</summary>
        Friend ReadOnly Property TxtTicketCARTEDEFIDELITEASCII() As String
            Get
                Return ResourceManager.GetString("TxtTicketCARTEDEFIDELITEASCII", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une chaîne localisée semblable à ... valable jusqu&apos;au .
        '''</summary>
        Friend ReadOnly Property TxtValableJusquAu() As String
            Get
                Return ResourceManager.GetString("TxtValableJusquAu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une chaîne localisée semblable à Vous avez demandé l&apos;effacement du client.
        '''</summary>
        Friend ReadOnly Property TxtVousAvezDemandeLEffacementDeCeClient() As String
            Get
                Return ResourceManager.GetString("TxtVousAvezDemandeLEffacementDeCeClient", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
