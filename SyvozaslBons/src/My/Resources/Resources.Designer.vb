Namespace My.Resources

    '''<summary>
    '''  Une classe de ressource fortement typée destinée, entre autres, à la consultation des chaînes localisées.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Syvoza.slBons.Resources", GetType(Resources).Assembly)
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
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property about_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("about_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property AfficherLesObservations() As String
            Get
                Return ResourceManager.GetString("AfficherLesObservations", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AjoutDeCode() As String
            Get
                Return ResourceManager.GetString("AjoutDeCode", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AnnulationFacture() As String
            Get
                Return ResourceManager.GetString("AnnulationFacture", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Article0Modèle1QttCommandée2QttLivrable3() As String
            Get
                Return ResourceManager.GetString("Article0Modèle1QttCommandée2QttLivrable3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ArticlesRéactivés() As String
            Get
                Return ResourceManager.GetString("ArticlesRéactivés", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AucunColisNeCorrespondÀCeFournisseur() As String
            Get
                Return ResourceManager.GetString("AucunColisNeCorrespondÀCeFournisseur", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AucuneDemandeDeModificationSurCeBon() As String
            Get
                Return ResourceManager.GetString("AucuneDemandeDeModificationSurCeBon", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AucunMouvementDEntrepôtNeSeraCréé() As String
            Get
                Return ResourceManager.GetString("AucunMouvementDEntrepôtNeSeraCréé", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Avoir_Mod_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Avoir_Mod_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BC_CodeBarre_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BC_CodeBarre_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BC_Mod_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BC_Mod_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BC_Rech_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BC_Rech_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BCI_Base_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BCI_Base_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BCI_CodeBarre_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BCI_CodeBarre_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BCI_Mod_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BCI_Mod_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BCI_Rech_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BCI_Rech_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BCIGroupéN() As String
            Get
                Return ResourceManager.GetString("BCIGroupéN", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BI_Base_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BI_Base_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BI_CodeBarre_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BI_CodeBarre_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BI_CreaStock_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BI_CreaStock_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BI_CreaStockCB_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BI_CreaStockCB_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BI_Mod_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BI_Mod_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BI_Pointe_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BI_Pointe_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BI_Rech_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BI_Rech_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BI_SortieStock_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BI_SortieStock_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BI_SortieStockCB_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BI_SortieStockCB_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BL_Atyp_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BL_Atyp_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BL_BC_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BL_BC_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BL_BLI_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BL_BLI_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BL_CodeBarre_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BL_CodeBarre_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BL_Mod_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BL_Mod_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BL_Rech_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BL_Rech_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BonN0Montant1C() As String
            Get
                Return ResourceManager.GetString("BonN0Montant1C", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BR_Atyp_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BR_Atyp_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BR_CodeBarre_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BR_CodeBarre_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BR_Mod_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BR_Mod_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BR_Rech_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BR_Rech_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property button_cancel() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("button_cancel", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property button_ok() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("button_ok", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ButtonAjouterALaCommandeF3() As String
            Get
                Return ResourceManager.GetString("ButtonAjouterALaCommandeF3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonAjouterALaFactureF3() As String
            Get
                Return ResourceManager.GetString("ButtonAjouterALaFactureF3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonAjouterALaLivraisonF3() As String
            Get
                Return ResourceManager.GetString("ButtonAjouterALaLivraisonF3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonAjouterAuBonF3() As String
            Get
                Return ResourceManager.GetString("ButtonAjouterAuBonF3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonAtypique() As String
            Get
                Return ResourceManager.GetString("ButtonAtypique", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonBrut() As String
            Get
                Return ResourceManager.GetString("ButtonBrut", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonCateg() As String
            Get
                Return ResourceManager.GetString("ButtonCateg", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonClient() As String
            Get
                Return ResourceManager.GetString("ButtonClient", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonCommande() As String
            Get
                Return ResourceManager.GetString("ButtonCommande", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonCouleur() As String
            Get
                Return ResourceManager.GetString("ButtonCouleur", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonDate() As String
            Get
                Return ResourceManager.GetString("ButtonDate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonDateCom() As String
            Get
                Return ResourceManager.GetString("ButtonDateCom", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonDateLivr() As String
            Get
                Return ResourceManager.GetString("ButtonDateLivr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonDesignation() As String
            Get
                Return ResourceManager.GetString("ButtonDesignation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonDestinataire() As String
            Get
                Return ResourceManager.GetString("ButtonDestinataire", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonEtat() As String
            Get
                Return ResourceManager.GetString("ButtonEtat", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonExp() As String
            Get
                Return ResourceManager.GetString("ButtonExp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonExpediteur() As String
            Get
                Return ResourceManager.GetString("ButtonExpediteur", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonFacture() As String
            Get
                Return ResourceManager.GetString("ButtonFacture", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonFournisseur() As String
            Get
                Return ResourceManager.GetString("ButtonFournisseur", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonLivre() As String
            Get
                Return ResourceManager.GetString("ButtonLivre", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonMarge() As String
            Get
                Return ResourceManager.GetString("ButtonMarge", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonModele() As String
            Get
                Return ResourceManager.GetString("ButtonModele", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonMontant() As String
            Get
                Return ResourceManager.GetString("ButtonMontant", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonMontantBL() As String
            Get
                Return ResourceManager.GetString("ButtonMontantBL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonMontantBR() As String
            Get
                Return ResourceManager.GetString("ButtonMontantBR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonMoyen() As String
            Get
                Return ResourceManager.GetString("ButtonMoyen", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonMtEntree() As String
            Get
                Return ResourceManager.GetString("ButtonMtEntree", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonMtSortie() As String
            Get
                Return ResourceManager.GetString("ButtonMtSortie", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonNet() As String
            Get
                Return ResourceManager.GetString("ButtonNet", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonNumero() As String
            Get
                Return ResourceManager.GetString("ButtonNumero", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonObs() As String
            Get
                Return ResourceManager.GetString("ButtonObs", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonOperation() As String
            Get
                Return ResourceManager.GetString("ButtonOperation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonPAExp() As String
            Get
                Return ResourceManager.GetString("ButtonPAExp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonPointe() As String
            Get
                Return ResourceManager.GetString("ButtonPointe", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonPoste() As String
            Get
                Return ResourceManager.GetString("ButtonPoste", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonPrixAchat() As String
            Get
                Return ResourceManager.GetString("ButtonPrixAchat", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonPrixAchatMoy() As String
            Get
                Return ResourceManager.GetString("ButtonPrixAchatMoy", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonPrixRevente() As String
            Get
                Return ResourceManager.GetString("ButtonPrixRevente", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonPrixTotal() As String
            Get
                Return ResourceManager.GetString("ButtonPrixTotal", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonPrixUnitaire() As String
            Get
                Return ResourceManager.GetString("ButtonPrixUnitaire", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonPrixVente() As String
            Get
                Return ResourceManager.GetString("ButtonPrixVente", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonPURemise() As String
            Get
                Return ResourceManager.GetString("ButtonPURemise", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonPVM() As String
            Get
                Return ResourceManager.GetString("ButtonPVM", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonPVT() As String
            Get
                Return ResourceManager.GetString("ButtonPVT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonQte() As String
            Get
                Return ResourceManager.GetString("ButtonQte", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonQteCom() As String
            Get
                Return ResourceManager.GetString("ButtonQteCom", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonQteInit() As String
            Get
                Return ResourceManager.GetString("ButtonQteInit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonQuantite() As String
            Get
                Return ResourceManager.GetString("ButtonQuantite", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonRemise() As String
            Get
                Return ResourceManager.GetString("ButtonRemise", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonRestant() As String
            Get
                Return ResourceManager.GetString("ButtonRestant", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonSel() As String
            Get
                Return ResourceManager.GetString("ButtonSel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonSsCateg() As String
            Get
                Return ResourceManager.GetString("ButtonSsCateg", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonStats() As String
            Get
                Return ResourceManager.GetString("ButtonStats", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonStockDest() As String
            Get
                Return ResourceManager.GetString("ButtonStockDest", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonStockExp() As String
            Get
                Return ResourceManager.GetString("ButtonStockExp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonStocks() As String
            Get
                Return ResourceManager.GetString("ButtonStocks", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonTotal() As String
            Get
                Return ResourceManager.GetString("ButtonTotal", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonValiderLaFactureF8() As String
            Get
                Return ResourceManager.GetString("ButtonValiderLaFactureF8", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonValiderLeBCF8() As String
            Get
                Return ResourceManager.GetString("ButtonValiderLeBCF8", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonValiderLeBLF8() As String
            Get
                Return ResourceManager.GetString("ButtonValiderLeBLF8", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonValiderLeBonF8() As String
            Get
                Return ResourceManager.GetString("ButtonValiderLeBonF8", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonValiderLeBRF8() As String
            Get
                Return ResourceManager.GetString("ButtonValiderLeBRF8", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonValiderLesBCF8() As String
            Get
                Return ResourceManager.GetString("ButtonValiderLesBCF8", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonValiderLesBLF8() As String
            Get
                Return ResourceManager.GetString("ButtonValiderLesBLF8", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonValiderLesBonsF8() As String
            Get
                Return ResourceManager.GetString("ButtonValiderLesBonsF8", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Caisse_256() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Caisse_256", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CeBonContientPlusieursArticlesDeCeModèleEtDeCetteCouleur() As String
            Get
                Return ResourceManager.GetString("CeBonContientPlusieursArticlesDeCeModèleEtDeCetteCouleur", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CeCodeExisteDéjàDansLeBon() As String
            Get
                Return ResourceManager.GetString("CeCodeExisteDéjàDansLeBon", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CeCodeNeCorrespondPasAuFournisseurDeCeBon() As String
            Get
                Return ResourceManager.GetString("CeCodeNeCorrespondPasAuFournisseurDeCeBon", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CeColisVaContenirPlusDArticlesQuIlYEnADansLeStock() As String
            Get
                Return ResourceManager.GetString("CeColisVaContenirPlusDArticlesQuIlYEnADansLeStock", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CeModeleNeContientAucunArticleEtVousNAvezPasLesDroitsDEditionDesPV() As String
            Get
                Return ResourceManager.GetString("CeModeleNeContientAucunArticleEtVousNAvezPasLesDroitsDEditionDesPV", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CetArticleFaitPartieDUnColisIlNePeutÊtreEffacé() As String
            Get
                Return ResourceManager.GetString("CetArticleFaitPartieDUnColisIlNePeutÊtreEffacé", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CetteLigneNEstPasUtilisablePourUnColisRapide() As String
            Get
                Return ResourceManager.GetString("CetteLigneNEstPasUtilisablePourUnColisRapide", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ChangeAccept_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ChangeAccept_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ChangeAsk_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ChangeAsk_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ChangeReject_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ChangeReject_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CliquezSurOKPourContinuerLImportationCliquezSurAnnulerPourArrêter() As String
            Get
                Return ResourceManager.GetString("CliquezSurOKPourContinuerLImportationCliquezSurAnnulerPourArrêter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Code0LaQuantitéDuBonEst1LaQuantitéPointéeEst2() As String
            Get
                Return ResourceManager.GetString("Code0LaQuantitéDuBonEst1LaQuantitéPointéeEst2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Code0NonTrouvéDansLeBon() As String
            Get
                Return ResourceManager.GetString("Code0NonTrouvéDansLeBon", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Code0NonTrouvéDansLePointage() As String
            Get
                Return ResourceManager.GetString("Code0NonTrouvéDansLePointage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Code0QuantitéLivrée1QuantitéEnStock2() As String
            Get
                Return ResourceManager.GetString("Code0QuantitéLivrée1QuantitéEnStock2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Code0ResteEnCommande1Reçu2() As String
            Get
                Return ResourceManager.GetString("Code0ResteEnCommande1Reçu2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CodeEAN0Invalide() As String
            Get
                Return ResourceManager.GetString("CodeEAN0Invalide", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property colis_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("colis_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Colis01QuantitéManquante2() As String
            Get
                Return ResourceManager.GetString("Colis01QuantitéManquante2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ColisRapide() As String
            Get
                Return ResourceManager.GetString("ColisRapide", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property color_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("color_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ConfirmezVousLaModificationDeLaDemande() As String
            Get
                Return ResourceManager.GetString("ConfirmezVousLaModificationDeLaDemande", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ConfirmezVousLOpération() As String
            Get
                Return ResourceManager.GetString("ConfirmezVousLOpération", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ConsidérerLesArticlesRestantsCommePerdus() As String
            Get
                Return ResourceManager.GetString("ConsidérerLesArticlesRestantsCommePerdus", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CorrespondAUnReliquatDePartageDeColis() As String
            Get
                Return ResourceManager.GetString("CorrespondAUnReliquatDePartageDeColis", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CorrespondAUnSurplusDePartageDeColis() As String
            Get
                Return ResourceManager.GetString("CorrespondAUnSurplusDePartageDeColis", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CréationBLI() As String
            Get
                Return ResourceManager.GetString("CréationBLI", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CréationDeColis() As String
            Get
                Return ResourceManager.GetString("CréationDeColis", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CréationDuBonDeCréationDeStockN0CorrespondantÀUnSurplusDePartageColis() As String
            Get
                Return ResourceManager.GetString("CréationDuBonDeCréationDeStockN0CorrespondantÀUnSurplusDePartageColis", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CreationDuBonDeLivraisonN01() As String
            Get
                Return ResourceManager.GetString("CreationDuBonDeLivraisonN01", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CréationDuBonDeSortieDeStockN0CorrespondantÀUnReliquatDePartageColis() As String
            Get
                Return ResourceManager.GetString("CréationDuBonDeSortieDeStockN0CorrespondantÀUnReliquatDePartageColis", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CréationDuFichierFinal() As String
            Get
                Return ResourceManager.GetString("CréationDuFichierFinal", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CréerLesArticlesEnPlus() As String
            Get
                Return ResourceManager.GetString("CréerLesArticlesEnPlus", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DateRéception() As String
            Get
                Return ResourceManager.GetString("DateRéception", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DateSortie() As String
            Get
                Return ResourceManager.GetString("DateSortie", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DemandeDeModificationSurLesArticlesSuivants() As String
            Get
                Return ResourceManager.GetString("DemandeDeModificationSurLesArticlesSuivants", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DesBonsFacturésNePeuventPasÊtreFusionnés() As String
            Get
                Return ResourceManager.GetString("DesBonsFacturésNePeuventPasÊtreFusionnés", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DesDifférencesOntÉtéTrouvéesEntreLeBonSauvegardéSurLeDisqueEtLesInformationsSélectionnées() As String
            Get
                Return ResourceManager.GetString("DesDifférencesOntÉtéTrouvéesEntreLeBonSauvegardéSurLeDisqueEtLesInformationsSélectionnées", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DesProblèmesOntÉtéDétectésPendantLeChargement() As String
            Get
                Return ResourceManager.GetString("DesProblèmesOntÉtéDétectésPendantLeChargement", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DetailII_etiq() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DetailII_etiq", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DispatchColis() As String
            Get
                Return ResourceManager.GetString("DispatchColis", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DispatchDuColisN() As String
            Get
                Return ResourceManager.GetString("DispatchDuColisN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DoublonColis() As String
            Get
                Return ResourceManager.GetString("DoublonColis", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DroitsDAccèsInsuffisants() As String
            Get
                Return ResourceManager.GetString("DroitsDAccèsInsuffisants", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ÉcritureTraceTypeDeBonNonSupporté() As String
            Get
                Return ResourceManager.GetString("ÉcritureTraceTypeDeBonNonSupporté", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EntrezLaNouvelleQuantité() As String
            Get
                Return ResourceManager.GetString("EntrezLaNouvelleQuantité", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EntrezLaQuantitéReçue() As String
            Get
                Return ResourceManager.GetString("EntrezLaQuantitéReçue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EntrezLeCodeBarre() As String
            Get
                Return ResourceManager.GetString("EntrezLeCodeBarre", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EntrezLeCodeColisAvecUneQuantitéNégativePourModifierLaQuantité() As String
            Get
                Return ResourceManager.GetString("EntrezLeCodeColisAvecUneQuantitéNégativePourModifierLaQuantité", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EntrezLeNombreDArticlesDeCeNouveauColis() As String
            Get
                Return ResourceManager.GetString("EntrezLeNombreDArticlesDeCeNouveauColis", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EntrezLeNombreDeColis() As String
            Get
                Return ResourceManager.GetString("EntrezLeNombreDeColis", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Erreur() As String
            Get
                Return ResourceManager.GetString("Erreur", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErreurDAccès() As String
            Get
                Return ResourceManager.GetString("ErreurDAccès", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErreurDAjoutDeCode() As String
            Get
                Return ResourceManager.GetString("ErreurDAjoutDeCode", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErreurDePointage() As String
            Get
                Return ResourceManager.GetString("ErreurDePointage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErreurDeRécupérationDuColis() As String
            Get
                Return ResourceManager.GetString("ErreurDeRécupérationDuColis", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErreurDeSauvegardeDuBon() As String
            Get
                Return ResourceManager.GetString("ErreurDeSauvegardeDuBon", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErreurDeSauvegardeDuColis() As String
            Get
                Return ResourceManager.GetString("ErreurDeSauvegardeDuColis", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErreurDImportationDeBL() As String
            Get
                Return ResourceManager.GetString("ErreurDImportationDeBL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErreurLorsDeLaGénérationDuPdf() As String
            Get
                Return ResourceManager.GetString("ErreurLorsDeLaGénérationDuPdf", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorArticleDIVERSInterdit() As String
            Get
                Return ResourceManager.GetString("ErrorArticleDIVERSInterdit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorCeBonAEteEnPartieLivreVousNePouvezPasChangerLeMagasin() As String
            Get
                Return ResourceManager.GetString("ErrorCeBonAEteEnPartieLivreVousNePouvezPasChangerLeMagasin", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorCeCritereExisteDeja() As String
            Get
                Return ResourceManager.GetString("ErrorCeCritereExisteDeja", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorCeModeleNeContientAucunArticle() As String
            Get
                Return ResourceManager.GetString("ErrorCeModeleNeContientAucunArticle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorCeModeleNeContientAucunArticleEtVousNAvezPasLesDroitsDeCreationDArticle() As String
            Get
                Return ResourceManager.GetString("ErrorCeModeleNeContientAucunArticleEtVousNAvezPasLesDroitsDeCreationDArticle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorCeModeleNeContientAucunArticleEtVousNAvezPasLesDroitsDEditionDesPA() As String
            Get
                Return ResourceManager.GetString("ErrorCeModeleNeContientAucunArticleEtVousNAvezPasLesDroitsDEditionDesPA", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorCeNomDeModeleExisteDejaPourCeFournisseurDansCetteCategorie() As String
            Get
                Return ResourceManager.GetString("ErrorCeNomDeModeleExisteDejaPourCeFournisseurDansCetteCategorie", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorCodeBarreInvalide() As String
            Get
                Return ResourceManager.GetString("ErrorCodeBarreInvalide", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorCodeDIVERSInvalide() As String
            Get
                Return ResourceManager.GetString("ErrorCodeDIVERSInvalide", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorDesErreurSeSontProduitesDurantLaLectureDuFichier() As String
            Get
                Return ResourceManager.GetString("ErrorDesErreurSeSontProduitesDurantLaLectureDuFichier", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorErreurDAjoutDeCritere() As String
            Get
                Return ResourceManager.GetString("ErrorErreurDAjoutDeCritere", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorErreurDeCreationDeModele() As String
            Get
                Return ResourceManager.GetString("ErrorErreurDeCreationDeModele", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorErreurDeLectureDuFichierLigne012() As String
            Get
                Return ResourceManager.GetString("ErrorErreurDeLectureDuFichierLigne012", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorErreurDeLectureDuFichierVerifiezQueLeFichierNEstPas() As String
            Get
                Return ResourceManager.GetString("ErrorErreurDeLectureDuFichierVerifiezQueLeFichierNEstPas", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorErreurDeMiseAJourDuBonDeCommande() As String
            Get
                Return ResourceManager.GetString("ErrorErreurDeMiseAJourDuBonDeCommande", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorErreurDeMiseAJourDuBonDeLivraison() As String
            Get
                Return ResourceManager.GetString("ErrorErreurDeMiseAJourDuBonDeLivraison", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorErreurDeMiseEnPlaceDesCriteresPourLeNouveauModele() As String
            Get
                Return ResourceManager.GetString("ErrorErreurDeMiseEnPlaceDesCriteresPourLeNouveauModele", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorErreurDePreSauvegardeDuBon() As String
            Get
                Return ResourceManager.GetString("ErrorErreurDePreSauvegardeDuBon", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorErreurDeSauvegardeDuBon() As String
            Get
                Return ResourceManager.GetString("ErrorErreurDeSauvegardeDuBon", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorErreurDeSauvegardeDuBonLigne0() As String
            Get
                Return ResourceManager.GetString("ErrorErreurDeSauvegardeDuBonLigne0", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorErreurDeStockageDesCriteres() As String
            Get
                Return ResourceManager.GetString("ErrorErreurDeStockageDesCriteres", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorErreurImprevueUneLigneDeRecapSansLignesDansLeDv() As String
            Get
                Return ResourceManager.GetString("ErrorErreurImprevueUneLigneDeRecapSansLignesDansLeDv", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorErreurIndetermineeImpossibleDeValiderCeModele0123() As String
            Get
                Return ResourceManager.GetString("ErrorErreurIndetermineeImpossibleDeValiderCeModele0123", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorErreurLorsDuStockageDeLaLigneDeBon() As String
            Get
                Return ResourceManager.GetString("ErrorErreurLorsDuStockageDeLaLigneDeBon", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorFormatDeCodeBarreInvalide() As String
            Get
                Return ResourceManager.GetString("ErrorFormatDeCodeBarreInvalide", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorImpossibleDeChargerLImage() As String
            Get
                Return ResourceManager.GetString("ErrorImpossibleDeChargerLImage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorImpossibleDeTrouverLeBon0() As String
            Get
                Return ResourceManager.GetString("ErrorImpossibleDeTrouverLeBon0", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorImpossibleDeValiderCeModele() As String
            Get
                Return ResourceManager.GetString("ErrorImpossibleDeValiderCeModele", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorLEffacementDe0BonSAEchoue12() As String
            Get
                Return ResourceManager.GetString("ErrorLEffacementDe0BonSAEchoue12", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorQuantitesNOntPasEteModifieesCarLaQuantiteRecueSerait() As String
            Get
                Return ResourceManager.GetString("ErrorQuantitesNOntPasEteModifieesCarLaQuantiteRecueSerait", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorTypeDeBon01NonTraite() As String
            Get
                Return ResourceManager.GetString("ErrorTypeDeBon01NonTraite", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorTypeDeBonInterneInconnu0BonN1NInterne2() As String
            Get
                Return ResourceManager.GetString("ErrorTypeDeBonInterneInconnu0BonN1NInterne2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorUneQuantiteNAPasEteModifieeCarLaQuantiteRecueSerait() As String
            Get
                Return ResourceManager.GetString("ErrorUneQuantiteNAPasEteModifieeCarLaQuantiteRecueSerait", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ExportationDeBons() As String
            Get
                Return ResourceManager.GetString("ExportationDeBons", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ExportInventaires() As String
            Get
                Return ResourceManager.GetString("ExportInventaires", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Fact_Mod_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Fact_Mod_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property FactureClient() As String
            Get
                Return ResourceManager.GetString("FactureClient", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FichierDeDestination() As String
            Get
                Return ResourceManager.GetString("FichierDeDestination", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FichierDImportCsvCsv() As String
            Get
                Return ResourceManager.GetString("FichierDImportCsvCsv", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FichierPDFPdfPdf() As String
            Get
                Return ResourceManager.GetString("FichierPDFPdfPdf", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property find() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("find", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property FormatingON_YesNo() As String
            Get
                Return ResourceManager.GetString("FormatingON_YesNo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FusionDeBons() As String
            Get
                Return ResourceManager.GetString("FusionDeBons", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FusionDuBonDe0N1DansLeBonN2Du3DdMMYy4() As String
            Get
                Return ResourceManager.GetString("FusionDuBonDe0N1DansLeBonN2Du3DdMMYy4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GestionDesColis() As String
            Get
                Return ResourceManager.GetString("GestionDesColis", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property IlEstImpossibleDeChargerUnFichierDeCodesLorsqueLeBonADéjàÉtéModifié() As String
            Get
                Return ResourceManager.GetString("IlEstImpossibleDeChargerUnFichierDeCodesLorsqueLeBonADéjàÉtéModifié", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property IlExisteDéjàUnColisAvecCetteQuantité() As String
            Get
                Return ResourceManager.GetString("IlExisteDéjàUnColisAvecCetteQuantité", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property IlResteDesArticlesDeCeColisQuiNOntPasÉtéDispatchés() As String
            Get
                Return ResourceManager.GetString("IlResteDesArticlesDeCeColisQuiNOntPasÉtéDispatchés", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property IlYADesColisDansCeBonDeCommandeVoulezVousSaisirLeBonDeLivraisonParColis() As String
            Get
                Return ResourceManager.GetString("IlYADesColisDansCeBonDeCommandeVoulezVousSaisirLeBonDeLivraisonParColis", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ImpressionDeBonsNonSupportéeSurUneImprimanteFiscale() As String
            Get
                Return ResourceManager.GetString("ImpressionDeBonsNonSupportéeSurUneImprimanteFiscale", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ImpressionEnCours01() As String
            Get
                Return ResourceManager.GetString("ImpressionEnCours01", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LaCréationDeStockAuMoyenDUnFichierDInventaireNePeutSeFaireQueSurUnSeulBonDeLivraison() As String
            Get
                Return ResourceManager.GetString("LaCréationDeStockAuMoyenDUnFichierDInventaireNePeutSeFaireQueSurUnSeulBonDeLivraison", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LaDateDuBonEstEnDehorsDUnePlageDeDateDeUnMois() As String
            Get
                Return ResourceManager.GetString("LaDateDuBonEstEnDehorsDUnePlageDeDateDeUnMois", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LaDemandeDeChangementAÉtéAcceptéeEtEstDéjàPriseEnCompteDansLeBon() As String
            Get
                Return ResourceManager.GetString("LaDemandeDeChangementAÉtéAcceptéeEtEstDéjàPriseEnCompteDansLeBon", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LaDemandeDeModificationSuivanteAÉtéRejetée() As String
            Get
                Return ResourceManager.GetString("LaDemandeDeModificationSuivanteAÉtéRejetée", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LaFactureNAPasÉtéCrééeMaisLeBonDeLivraisonAÉtéCréé() As String
            Get
                Return ResourceManager.GetString("LaFactureNAPasÉtéCrééeMaisLeBonDeLivraisonAÉtéCréé", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LaFonctionInitDetailFormDoitÊtreImplémentéeDansLesClassesDérivéesDeFrmRechBon() As String
            Get
                Return ResourceManager.GetString("LaFonctionInitDetailFormDoitÊtreImplémentéeDansLesClassesDérivéesDeFrmRechBon", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LaQuantitéEnStockNePermetPasDePartagerCeColis() As String
            Get
                Return ResourceManager.GetString("LaQuantitéEnStockNePermetPasDePartagerCeColis", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LaQuantitéEntréeCorrespondDéjàÀLaQuantitéReçue() As String
            Get
                Return ResourceManager.GetString("LaQuantitéEntréeCorrespondDéjàÀLaQuantitéReçue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LaQuantitéEntréeEstSupérieureÀ1000PiècesConfirmezVousLaModification() As String
            Get
                Return ResourceManager.GetString("LaQuantitéEntréeEstSupérieureÀ1000PiècesConfirmezVousLaModification", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LblAffichage() As String
            Get
                Return ResourceManager.GetString("LblAffichage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LblCat10SCat20Crit3() As String
            Get
                Return ResourceManager.GetString("LblCat10SCat20Crit3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LblClient() As String
            Get
                Return ResourceManager.GetString("LblClient", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LblDateCommande() As String
            Get
                Return ResourceManager.GetString("LblDateCommande", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LblDateCreaTion() As String
            Get
                Return ResourceManager.GetString("LblDateCreaTion", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LblDateFacture() As String
            Get
                Return ResourceManager.GetString("LblDateFacture", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LblDateLivraison() As String
            Get
                Return ResourceManager.GetString("LblDateLivraison", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LblDateReTour() As String
            Get
                Return ResourceManager.GetString("LblDateReTour", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LblDateRetrocession() As String
            Get
                Return ResourceManager.GetString("LblDateRetrocession", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LblDepot() As String
            Get
                Return ResourceManager.GetString("LblDepot", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LblDestinataire() As String
            Get
                Return ResourceManager.GetString("LblDestinataire", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LblEffacer() As String
            Get
                Return ResourceManager.GetString("LblEffacer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LblFourn40Cat10SCat20Crit3() As String
            Get
                Return ResourceManager.GetString("LblFourn40Cat10SCat20Crit3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LblFournisseur() As String
            Get
                Return ResourceManager.GetString("LblFournisseur", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LblMOtif() As String
            Get
                Return ResourceManager.GetString("LblMOtif", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LblPR_PrixRevente() As String
            Get
                Return ResourceManager.GetString("LblPR_PrixRevente", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LblRemiseClient() As String
            Get
                Return ResourceManager.GetString("LblRemiseClient", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LeBonSélectionnéNeCorrespondPasAuFichierDePointage() As String
            Get
                Return ResourceManager.GetString("LeBonSélectionnéNeCorrespondPasAuFichierDePointage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LeCodeEntréNeCorrespondPasÀUnArticleDuBon() As String
            Get
                Return ResourceManager.GetString("LeCodeEntréNeCorrespondPasÀUnArticleDuBon", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LeFichier0AÉtéCréé() As String
            Get
                Return ResourceManager.GetString("LeFichier0AÉtéCréé", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LeFichierDeCodeContient0RéférencesDeProduitsQuiNeSontPasDansLeBonDeCommande() As String
            Get
                Return ResourceManager.GetString("LeFichierDeCodeContient0RéférencesDeProduitsQuiNeSontPasDansLeBonDeCommande", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LeFichierDEntréeContientDesErreurs() As String
            Get
                Return ResourceManager.GetString("LeFichierDEntréeContientDesErreurs", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LePrixEntréEstPlusDe2FoisSupérieurAuPrixPrécédentConfirmezVousLaModification() As String
            Get
                Return ResourceManager.GetString("LePrixEntréEstPlusDe2FoisSupérieurAuPrixPrécédentConfirmezVousLaModification", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LesArticlesSuivantsQuiÉtaientMasquésOntÉtéRéactivésLorsDeLaSaisieDeCeBon() As String
            Get
                Return ResourceManager.GetString("LesArticlesSuivantsQuiÉtaientMasquésOntÉtéRéactivésLorsDeLaSaisieDeCeBon", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LesBonsAtypiquesNePeuventPasÊtreFusionnés() As String
            Get
                Return ResourceManager.GetString("LesBonsAtypiquesNePeuventPasÊtreFusionnés", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LesBonsDeCommandesAssociésSerontMisÀJour() As String
            Get
                Return ResourceManager.GetString("LesBonsDeCommandesAssociésSerontMisÀJour", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LesBonsDeLivraisonDeCommandeNePeuventPasÊtreFusionnés() As String
            Get
                Return ResourceManager.GetString("LesBonsDeLivraisonDeCommandeNePeuventPasÊtreFusionnés", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LesBonsDeRetourNePeuventPasÊtreFusionnés() As String
            Get
                Return ResourceManager.GetString("LesBonsDeRetourNePeuventPasÊtreFusionnés", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LesLignes0Et1OntLesMêmesCodes2MaisPasLesMêmesInformationsDeLot() As String
            Get
                Return ResourceManager.GetString("LesLignes0Et1OntLesMêmesCodes2MaisPasLesMêmesInformationsDeLot", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LesModificationsDemandéesSurCeBonOntDétàÉtéAcceptéesEtIntégréesAuBon() As String
            Get
                Return ResourceManager.GetString("LesModificationsDemandéesSurCeBonOntDétàÉtéAcceptéesEtIntégréesAuBon", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LeTypeDeBon0NeSupportePasLEffacement() As String
            Get
                Return ResourceManager.GetString("LeTypeDeBon0NeSupportePasLEffacement", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LivraisonColis() As String
            Get
                Return ResourceManager.GetString("LivraisonColis", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MiseEnColis() As String
            Get
                Return ResourceManager.GetString("MiseEnColis", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property model_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("model_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ModificationDate() As String
            Get
                Return ResourceManager.GetString("ModificationDate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ModificationDeBon() As String
            Get
                Return ResourceManager.GetString("ModificationDeBon", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ModificationDuColisN() As String
            Get
                Return ResourceManager.GetString("ModificationDuColisN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NombreDeColis() As String
            Get
                Return ResourceManager.GetString("NombreDeColis", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NombreDeColisÀDispatcherMax0() As String
            Get
                Return ResourceManager.GetString("NombreDeColisÀDispatcherMax0", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NouvelleDateDeLivraison() As String
            Get
                Return ResourceManager.GetString("NouvelleDateDeLivraison", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Observation_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Observation_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Observations() As String
            Get
                Return ResourceManager.GetString("Observations", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OnNePeutFusionnerQueDesBonsAyantLaMêmeRemise() As String
            Get
                Return ResourceManager.GetString("OnNePeutFusionnerQueDesBonsAyantLaMêmeRemise", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OnNePeutFusionnerQueDesBonsAyantLeMêmeFournisseur() As String
            Get
                Return ResourceManager.GetString("OnNePeutFusionnerQueDesBonsAyantLeMêmeFournisseur", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OnNePeutFusionnerQueDesBonsAyantLeMêmeMagasin() As String
            Get
                Return ResourceManager.GetString("OnNePeutFusionnerQueDesBonsAyantLeMêmeMagasin", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OnNePeutFusionnerQueDesBonsDansLeMêmeMagasin() As String
            Get
                Return ResourceManager.GetString("OnNePeutFusionnerQueDesBonsDansLeMêmeMagasin", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OnNePeutPasFusionnerDesBonsAyantUneLivraisonAssociée() As String
            Get
                Return ResourceManager.GetString("OnNePeutPasFusionnerDesBonsAyantUneLivraisonAssociée", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OpérationEffectuée() As String
            Get
                Return ResourceManager.GetString("OpérationEffectuée", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Operations_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Operations_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PartageColis() As String
            Get
                Return ResourceManager.GetString("PartageColis", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pdf_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pdf_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Pen_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Pen_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property plus_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("plus_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PourLesCodesSuivantsLaQuantitéLivréeEstSupérieureÀLaQuantitéCommandée() As String
            Get
                Return ResourceManager.GetString("PourLesCodesSuivantsLaQuantitéLivréeEstSupérieureÀLaQuantitéCommandée", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PRBrut() As String
            Get
                Return ResourceManager.GetString("PRBrut", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PrixRevente() As String
            Get
                Return ResourceManager.GetString("PrixRevente", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Référence() As String
            Get
                Return ResourceManager.GetString("Référence", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SélectionDuColis() As String
            Get
                Return ResourceManager.GetString("SélectionDuColis", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SélectionDuFichierDeCodes() As String
            Get
                Return ResourceManager.GetString("SélectionDuFichierDeCodes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SélectionInvalide() As String
            Get
                Return ResourceManager.GetString("SélectionInvalide", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SélectionnezLeBonQuiDoitÊtreConservéEtDansLequelLesAutresBonsSerontInsérés() As String
            Get
                Return ResourceManager.GetString("SélectionnezLeBonQuiDoitÊtreConservéEtDansLequelLesAutresBonsSerontInsérés", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SéparezLesEnDeuxBons() As String
            Get
                Return ResourceManager.GetString("SéparezLesEnDeuxBons", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SoldeBon() As String
            Get
                Return ResourceManager.GetString("SoldeBon", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SoldeQuantitésRestantes() As String
            Get
                Return ResourceManager.GetString("SoldeQuantitésRestantes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleAjoutDeCouleur() As String
            Get
                Return ResourceManager.GetString("TitleAjoutDeCouleur", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleAnnulation() As String
            Get
                Return ResourceManager.GetString("TitleAnnulation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleAnnulationDeLaSaisie() As String
            Get
                Return ResourceManager.GetString("TitleAnnulationDeLaSaisie", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleAttention() As String
            Get
                Return ResourceManager.GetString("TitleAttention", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleBonDeCommande() As String
            Get
                Return ResourceManager.GetString("TitleBonDeCommande", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleBonDeCommandeClient() As String
            Get
                Return ResourceManager.GetString("TitleBonDeCommandeClient", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleBonDeCommandeInterne() As String
            Get
                Return ResourceManager.GetString("TitleBonDeCommandeInterne", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleBonDeCreationDeStock() As String
            Get
                Return ResourceManager.GetString("TitleBonDeCreationDeStock", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleBonDeLivraison() As String
            Get
                Return ResourceManager.GetString("TitleBonDeLivraison", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleBonDeLivraisonClient() As String
            Get
                Return ResourceManager.GetString("TitleBonDeLivraisonClient", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleBonDeLivraisonDeCommande() As String
            Get
                Return ResourceManager.GetString("TitleBonDeLivraisonDeCommande", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleBonDeRetour() As String
            Get
                Return ResourceManager.GetString("TitleBonDeRetour", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleBonDeRetourClient() As String
            Get
                Return ResourceManager.GetString("TitleBonDeRetourClient", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleBonDeRetrocession() As String
            Get
                Return ResourceManager.GetString("TitleBonDeRetrocession", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleBonDeSortieDeStock() As String
            Get
                Return ResourceManager.GetString("TitleBonDeSortieDeStock", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleChangementDeMagasin() As String
            Get
                Return ResourceManager.GetString("TitleChangementDeMagasin", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleConfirmation() As String
            Get
                Return ResourceManager.GetString("TitleConfirmation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleConfirmationDEffacement() As String
            Get
                Return ResourceManager.GetString("TitleConfirmationDEffacement", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleCreationDeStockSelectionDesBonsDeRetrocession() As String
            Get
                Return ResourceManager.GetString("TitleCreationDeStockSelectionDesBonsDeRetrocession", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleCreationDUnModele() As String
            Get
                Return ResourceManager.GetString("TitleCreationDUnModele", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleDetailDUneOperation() As String
            Get
                Return ResourceManager.GetString("TitleDetailDUneOperation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleDetailLigneDeBonDeRetrocession() As String
            Get
                Return ResourceManager.GetString("TitleDetailLigneDeBonDeRetrocession", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleDetailLigneDeBonsDeCommandeClient() As String
            Get
                Return ResourceManager.GetString("TitleDetailLigneDeBonsDeCommandeClient", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleDetailLigneDeBonsDeCommandeInterne() As String
            Get
                Return ResourceManager.GetString("TitleDetailLigneDeBonsDeCommandeInterne", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleDetailLigneDeBonsDeLivraisonClient() As String
            Get
                Return ResourceManager.GetString("TitleDetailLigneDeBonsDeLivraisonClient", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleDetailLigneDeBonsDeRetourClient() As String
            Get
                Return ResourceManager.GetString("TitleDetailLigneDeBonsDeRetourClient", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleDetailLigneDeCommande() As String
            Get
                Return ResourceManager.GetString("TitleDetailLigneDeCommande", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleDetailLigneDeCreationDeStock() As String
            Get
                Return ResourceManager.GetString("TitleDetailLigneDeCreationDeStock", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleDetailLigneDeLivraison() As String
            Get
                Return ResourceManager.GetString("TitleDetailLigneDeLivraison", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleDetailLigneDeRetour() As String
            Get
                Return ResourceManager.GetString("TitleDetailLigneDeRetour", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleDetailLigneDeSortieDeStock() As String
            Get
                Return ResourceManager.GetString("TitleDetailLigneDeSortieDeStock", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleEffacementDeBon() As String
            Get
                Return ResourceManager.GetString("TitleEffacementDeBon", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleEffacementDeModele() As String
            Get
                Return ResourceManager.GetString("TitleEffacementDeModele", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleErreurDeConfiguration() As String
            Get
                Return ResourceManager.GetString("TitleErreurDeConfiguration", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleErreurDEffacement() As String
            Get
                Return ResourceManager.GetString("TitleErreurDEffacement", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleErreurDeSaisie() As String
            Get
                Return ResourceManager.GetString("TitleErreurDeSaisie", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleErreurDeSelection() As String
            Get
                Return ResourceManager.GetString("TitleErreurDeSelection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleFacture() As String
            Get
                Return ResourceManager.GetString("TitleFacture", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleGestionDesStatistiques() As String
            Get
                Return ResourceManager.GetString("TitleGestionDesStatistiques", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleImpressionDesEtiquettes() As String
            Get
                Return ResourceManager.GetString("TitleImpressionDesEtiquettes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleImpressionDetailleeDUnBon() As String
            Get
                Return ResourceManager.GetString("TitleImpressionDetailleeDUnBon", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleImpressionModeles() As String
            Get
                Return ResourceManager.GetString("TitleImpressionModeles", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleListeDesModeles() As String
            Get
                Return ResourceManager.GetString("TitleListeDesModeles", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleMiseAJour() As String
            Get
                Return ResourceManager.GetString("TitleMiseAJour", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleModificationDeModele() As String
            Get
                Return ResourceManager.GetString("TitleModificationDeModele", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleSaisieDeBLSelectionDuBonDeCommande() As String
            Get
                Return ResourceManager.GetString("TitleSaisieDeBLSelectionDuBonDeCommande", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleSaisieDeBon() As String
            Get
                Return ResourceManager.GetString("TitleSaisieDeBon", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleSaisieDeBonDeRetrocessionSelectionDuBonDeCommandeInterne() As String
            Get
                Return ResourceManager.GetString("TitleSaisieDeBonDeRetrocessionSelectionDuBonDeCommandeInterne", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleSaisieDeCodes() As String
            Get
                Return ResourceManager.GetString("TitleSaisieDeCodes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleSauvegardeDuBon() As String
            Get
                Return ResourceManager.GetString("TitleSauvegardeDuBon", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleSelectionDeModele() As String
            Get
                Return ResourceManager.GetString("TitleSelectionDeModele", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleSyvozaDetail() As String
            Get
                Return ResourceManager.GetString("TitleSyvozaDetail", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleSuppressionDeBons() As String
            Get
                Return ResourceManager.GetString("TitleSuppressionDeBons", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleValidation() As String
            Get
                Return ResourceManager.GetString("TitleValidation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TousLesFichiers() As String
            Get
                Return ResourceManager.GetString("TousLesFichiers", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtAcceptation() As String
            Get
                Return ResourceManager.GetString("TxtAcceptation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtAffichageDesQuantitesCommandees() As String
            Get
                Return ResourceManager.GetString("TxtAffichageDesQuantitesCommandees", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtAffichageDesQuantitesLivrees() As String
            Get
                Return ResourceManager.GetString("TxtAffichageDesQuantitesLivrees", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtAffichageDesQuantitesRestantes() As String
            Get
                Return ResourceManager.GetString("TxtAffichageDesQuantitesRestantes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtAnnuler() As String
            Get
                Return ResourceManager.GetString("TxtAnnuler", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtArticleNAPuEtreAjouteAuBonFauteDeStocksSuffisants() As String
            Get
                Return ResourceManager.GetString("TxtArticleNAPuEtreAjouteAuBonFauteDeStocksSuffisants", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtArticleSNOntPuEtreAjoutesAuBonDeLivraisonFauteDeStocks() As String
            Get
                Return ResourceManager.GetString("TxtArticleSNOntPuEtreAjoutesAuBonDeLivraisonFauteDeStocks", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtATTENTIONLesStocksEtLesStatistiquesVontAussiEtreEffaces() As String
            Get
                Return ResourceManager.GetString("TxtATTENTIONLesStocksEtLesStatistiquesVontAussiEtreEffaces", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtAucun() As String
            Get
                Return ResourceManager.GetString("TxtAucun", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtAucunBonNAEteSelectionnePourCetteOperation() As String
            Get
                Return ResourceManager.GetString("TxtAucunBonNAEteSelectionnePourCetteOperation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtAucunBonNEstSelectionnePourLOperation() As String
            Get
                Return ResourceManager.GetString("TxtAucunBonNEstSelectionnePourLOperation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtBonDe() As String
            Get
                Return ResourceManager.GetString("TxtBonDe", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtBonsNonPointes() As String
            Get
                Return ResourceManager.GetString("TxtBonsNonPointes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtBonsPointes() As String
            Get
                Return ResourceManager.GetString("TxtBonsPointes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtCategorie() As String
            Get
                Return ResourceManager.GetString("TxtCategorie", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtCeCritereEstDejaDefiniPourLeModele() As String
            Get
                Return ResourceManager.GetString("TxtCeCritereEstDejaDefiniPourLeModele", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtCetteLigneNEstPasAssocieeAvecUneOperation() As String
            Get
                Return ResourceManager.GetString("TxtCetteLigneNEstPasAssocieeAvecUneOperation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtClientExpediteur() As String
            Get
                Return ResourceManager.GetString("TxtClientExpediteur", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtClients() As String
            Get
                Return ResourceManager.GetString("TxtClients", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtCode() As String
            Get
                Return ResourceManager.GetString("TxtCode", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtCommandeFournisseur() As String
            Get
                Return ResourceManager.GetString("TxtCommandeFournisseur", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtCommandeInterne() As String
            Get
                Return ResourceManager.GetString("TxtCommandeInterne", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtConfirmezVousLaCreationDuBonDeLivraison() As String
            Get
                Return ResourceManager.GetString("TxtConfirmezVousLaCreationDuBonDeLivraison", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtCorrigezLeProblemeAvantDeValiderVotreSaisie() As String
            Get
                Return ResourceManager.GetString("TxtCorrigezLeProblemeAvantDeValiderVotreSaisie", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtCreationDeStock() As String
            Get
                Return ResourceManager.GetString("TxtCreationDeStock", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtCreationDeStockParReference() As String
            Get
                Return ResourceManager.GetString("TxtCreationDeStockParReference", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtCreationDuBonDeCommandeClientN0Vers1() As String
            Get
                Return ResourceManager.GetString("TxtCreationDuBonDeCommandeClientN0Vers1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtCreationDuBonDeCommandeInterneN0Vers1() As String
            Get
                Return ResourceManager.GetString("TxtCreationDuBonDeCommandeInterneN0Vers1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtCreationDuBonDeCommandeN01() As String
            Get
                Return ResourceManager.GetString("TxtCreationDuBonDeCommandeN01", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtCreationDuBonDeLivraisonClientN0Vers1() As String
            Get
                Return ResourceManager.GetString("TxtCreationDuBonDeLivraisonClientN0Vers1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtCreationDuBonDeLivraisonEnCours() As String
            Get
                Return ResourceManager.GetString("TxtCreationDuBonDeLivraisonEnCours", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtCreationDuBonDeRetrocessionEnCours() As String
            Get
                Return ResourceManager.GetString("TxtCreationDuBonDeRetrocessionEnCours", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtCreationDuBonDeRetrocessionN0Vers1() As String
            Get
                Return ResourceManager.GetString("TxtCreationDuBonDeRetrocessionN0Vers1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtCreationDuStockAEffectuer() As String
            Get
                Return ResourceManager.GetString("TxtCreationDuStockAEffectuer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtCreationDuStockSur() As String
            Get
                Return ResourceManager.GetString("TxtCreationDuStockSur", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtCriteres() As String
            Get
                Return ResourceManager.GetString("TxtCriteres", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtDate() As String
            Get
                Return ResourceManager.GetString("TxtDate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtDateCommande() As String
            Get
                Return ResourceManager.GetString("TxtDateCommande", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtDateLivraison() As String
            Get
                Return ResourceManager.GetString("TxtDateLivraison", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtDesArticlesUtilisentCeModeleLeModeleNePeutEtreEffacer() As String
            Get
                Return ResourceManager.GetString("TxtDesArticlesUtilisentCeModeleLeModeleNePeutEtreEffacer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtDestinataire() As String
            Get
                Return ResourceManager.GetString("TxtDestinataire", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtDestinationTousMagasins() As String
            Get
                Return ResourceManager.GetString("TxtDestinationTousMagasins", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtEditionDUnModele() As String
            Get
                Return ResourceManager.GetString("TxtEditionDUnModele", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtEntrezLaNouvelleRemise() As String
            Get
                Return ResourceManager.GetString("TxtEntrezLaNouvelleRemise", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtExpediteur() As String
            Get
                Return ResourceManager.GetString("TxtExpediteur", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtExporterEnPHL() As String
            Get
                Return ResourceManager.GetString("TxtExporterEnPHL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtFinDeTraitement() As String
            Get
                Return ResourceManager.GetString("TxtFinDeTraitement", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtFormatArticlesNOntPasDePrixDeRetrocession() As String
            Get
                Return ResourceManager.GetString("TxtFormatArticlesNOntPasDePrixDeRetrocession", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtFormatArticlesNOntPuEtreAjoutesAuBonFauteDeStocksSuffisants() As String
            Get
                Return ResourceManager.GetString("TxtFormatArticlesNOntPuEtreAjoutesAuBonFauteDeStocksSuffisants", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtFormatBonDe0N1() As String
            Get
                Return ResourceManager.GetString("TxtFormatBonDe0N1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtFormatBonDeCommandeInterneN0() As String
            Get
                Return ResourceManager.GetString("TxtFormatBonDeCommandeInterneN0", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtFormatBonDeRetrocessionN() As String
            Get
                Return ResourceManager.GetString("TxtFormatBonDeRetrocessionN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtFormatBonDeRetrocessionN0Du1() As String
            Get
                Return ResourceManager.GetString("TxtFormatBonDeRetrocessionN0Du1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtFormatChangementDeMagasinDuBonDeCommandeN01Du2DdMMYyVers3() As String
            Get
                Return ResourceManager.GetString("TxtFormatChangementDeMagasinDuBonDeCommandeN01Du2DdMMYyVers3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtFormatCode0StocksInsuffisants() As String
            Get
                Return ResourceManager.GetString("TxtFormatCode0StocksInsuffisants", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtFormatCreationDu0N123() As String
            Get
                Return ResourceManager.GetString("TxtFormatCreationDu0N123", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtFormatCreationDuBonDe0N12Du3() As String
            Get
                Return ResourceManager.GetString("TxtFormatCreationDuBonDe0N12Du3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtFormatCreationDuBonDeCreationDeStockN01() As String
            Get
                Return ResourceManager.GetString("TxtFormatCreationDuBonDeCreationDeStockN01", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtFormatCreationDuBonDeRetourClientN01() As String
            Get
                Return ResourceManager.GetString("TxtFormatCreationDuBonDeRetourClientN01", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtFormatCreationDuBonDeRetourN01() As String
            Get
                Return ResourceManager.GetString("TxtFormatCreationDuBonDeRetourN01", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtFormatCreationDuBonDeSortieDeStockN0() As String
            Get
                Return ResourceManager.GetString("TxtFormatCreationDuBonDeSortieDeStockN0", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtFormatDetailBonDe0() As String
            Get
                Return ResourceManager.GetString("TxtFormatDetailBonDe0", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtFormatEffacement0N1Du2DdMMYy3() As String
            Get
                Return ResourceManager.GetString("TxtFormatEffacement0N1Du2DdMMYy3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtFormatEffacement0N1Du2DdMMYyde3() As String
            Get
                Return ResourceManager.GetString("TxtFormatEffacement0N1Du2DdMMYyde3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtFormatEffacement0N1Du2DdMMYyvers3() As String
            Get
                Return ResourceManager.GetString("TxtFormatEffacement0N1Du2DdMMYyvers3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtFormatEtiquettesOntEteAjouteesALaListeDesEtiquettesAImprimer() As String
            Get
                Return ResourceManager.GetString("TxtFormatEtiquettesOntEteAjouteesALaListeDesEtiquettesAImprimer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtFormatFichier0ImpossibleAAfficher() As String
            Get
                Return ResourceManager.GetString("TxtFormatFichier0ImpossibleAAfficher", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtFormatGain0C() As String
            Get
                Return ResourceManager.GetString("TxtFormatGain0C", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtFormatIlManque0ArticlesEnStockPourEffectuerCetteOperation() As String
            Get
                Return ResourceManager.GetString("TxtFormatIlManque0ArticlesEnStockPourEffectuerCetteOperation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtFormatImpressionModele0() As String
            Get
                Return ResourceManager.GetString("TxtFormatImpressionModele0", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtFormatLe0_Date() As String
            Get
                Return ResourceManager.GetString("TxtFormatLe0_Date", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtFormatLeCode0NeCorrespondPasAuFournisseur1() As String
            Get
                Return ResourceManager.GetString("TxtFormatLeCode0NeCorrespondPasAuFournisseur1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtFormatLePrixDeRevente0DeLArticle1NEstPasDefini() As String
            Get
                Return ResourceManager.GetString("TxtFormatLePrixDeRevente0DeLArticle1NEstPasDefini", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtFormatLePrixDeReventeDeLArticle0NEstPasDefini() As String
            Get
                Return ResourceManager.GetString("TxtFormatLePrixDeReventeDeLArticle0NEstPasDefini", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtFormatLeRepertoireDImages0NExistePasOperationInterrompue() As String
            Get
                Return ResourceManager.GetString("TxtFormatLeRepertoireDImages0NExistePasOperationInterrompue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtFormatModificationDuBonDe0N12Du3DdMMYy() As String
            Get
                Return ResourceManager.GetString("TxtFormatModificationDuBonDe0N12Du3DdMMYy", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtFormatPlageDeDate0Au1() As String
            Get
                Return ResourceManager.GetString("TxtFormatPlageDeDate0Au1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtFormatPointageDuBonDeRetrocessionN0De1() As String
            Get
                Return ResourceManager.GetString("TxtFormatPointageDuBonDeRetrocessionN0De1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtFormatPointageFichierDuBonDeRetrocessionN0De11() As String
            Get
                Return ResourceManager.GetString("TxtFormatPointageFichierDuBonDeRetrocessionN0De11", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtFormatPrixDeRevente0() As String
            Get
                Return ResourceManager.GetString("TxtFormatPrixDeRevente0", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtFormatRemise0() As String
            Get
                Return ResourceManager.GetString("TxtFormatRemise0", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtFormatSaisieDe0() As String
            Get
                Return ResourceManager.GetString("TxtFormatSaisieDe0", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtFormatTypeDeBon01NonTraiteEnModification() As String
            Get
                Return ResourceManager.GetString("TxtFormatTypeDeBon01NonTraiteEnModification", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtFormatTypeDeBonInconnu0BonN1NInterne2() As String
            Get
                Return ResourceManager.GetString("TxtFormatTypeDeBonInconnu0BonN1NInterne2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtFormatTypeDeBonNonTraite0() As String
            Get
                Return ResourceManager.GetString("TxtFormatTypeDeBonNonTraite0", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtFournisseur() As String
            Get
                Return ResourceManager.GetString("TxtFournisseur", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtGainGlobal() As String
            Get
                Return ResourceManager.GetString("TxtGainGlobal", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtIlEstImpossibleDeSupprimerLeS0BonSFactureSSelectionne() As String
            Get
                Return ResourceManager.GetString("TxtIlEstImpossibleDeSupprimerLeS0BonSFactureSSelectionne", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtIlManque1ArticleEnStockPourEffectuerCetteOperation() As String
            Get
                Return ResourceManager.GetString("TxtIlManque1ArticleEnStockPourEffectuerCetteOperation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtImportationDeLaListeDesCodes() As String
            Get
                Return ResourceManager.GetString("TxtImportationDeLaListeDesCodes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtImpossibleDeValiderLaRetrocessionDeCertainsArticles() As String
            Get
                Return ResourceManager.GetString("TxtImpossibleDeValiderLaRetrocessionDeCertainsArticles", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtIndiqueSiLesStatistiquesOntEteModifies() As String
            Get
                Return ResourceManager.GetString("TxtIndiqueSiLesStatistiquesOntEteModifies", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtIndiqueSiLesStocksOntEteModifies() As String
            Get
                Return ResourceManager.GetString("TxtIndiqueSiLesStocksOntEteModifies", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtLaCouleurExisteDejaDansCetteGamme() As String
            Get
                Return ResourceManager.GetString("TxtLaCouleurExisteDejaDansCetteGamme", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtLaFactureOuLAvoirAssocieACetteOperationNAPasEteTrouve() As String
            Get
                Return ResourceManager.GetString("TxtLaFactureOuLAvoirAssocieACetteOperationNAPasEteTrouve", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtLaModificationDesCaracteristiquesDUnModeleSApplique() As String
            Get
                Return ResourceManager.GetString("TxtLaModificationDesCaracteristiquesDUnModeleSApplique", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtLeBonDeCommandeAssocieACetteOperationNAPasEteTrouve() As String
            Get
                Return ResourceManager.GetString("TxtLeBonDeCommandeAssocieACetteOperationNAPasEteTrouve", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtLeBonDeLivraisonOuDeRetourAssocieACetteOperationNAPas() As String
            Get
                Return ResourceManager.GetString("TxtLeBonDeLivraisonOuDeRetourAssocieACetteOperationNAPas", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtLeBonNAPasPuEtreCreeAucunArticleDuBonDeCommandeNeDispose() As String
            Get
                Return ResourceManager.GetString("TxtLeBonNAPasPuEtreCreeAucunArticleDuBonDeCommandeNeDispose", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtLePrixDAchatNePeutEtreNul() As String
            Get
                Return ResourceManager.GetString("TxtLePrixDAchatNePeutEtreNul", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtLesCodesNOntPasEteAjoutes() As String
            Get
                Return ResourceManager.GetString("TxtLesCodesNOntPasEteAjoutes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtLesModificationsNeSerontVisiblesDansLesAutresBoites() As String
            Get
                Return ResourceManager.GetString("TxtLesModificationsNeSerontVisiblesDansLesAutresBoites", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtLExpediteurOuLeDestinataireDuBonDoitEtreVotreMagasin() As String
            Get
                Return ResourceManager.GetString("TxtLExpediteurOuLeDestinataireDuBonDoitEtreVotreMagasin", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtListeDesBonsDeCommande() As String
            Get
                Return ResourceManager.GetString("TxtListeDesBonsDeCommande", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtListeDesBonsDeCommandeInternes() As String
            Get
                Return ResourceManager.GetString("TxtListeDesBonsDeCommandeInternes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtListeDesBonsDeCommandeInternesCrees() As String
            Get
                Return ResourceManager.GetString("TxtListeDesBonsDeCommandeInternesCrees", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtListeDesBonsDeCommandeInternesRecus() As String
            Get
                Return ResourceManager.GetString("TxtListeDesBonsDeCommandeInternesRecus", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtListeDesBonsDeCommandeLivrables() As String
            Get
                Return ResourceManager.GetString("TxtListeDesBonsDeCommandeLivrables", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtListeDesBonsDeLivraisonEtDeRetour() As String
            Get
                Return ResourceManager.GetString("TxtListeDesBonsDeLivraisonEtDeRetour", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtListeDesBonsDeLivraisonInternes() As String
            Get
                Return ResourceManager.GetString("TxtListeDesBonsDeLivraisonInternes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtListeDesBonsDeLivraisonInternesCrees() As String
            Get
                Return ResourceManager.GetString("TxtListeDesBonsDeLivraisonInternesCrees", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtListeDesBonsDeLivraisonInternesRecus() As String
            Get
                Return ResourceManager.GetString("TxtListeDesBonsDeLivraisonInternesRecus", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtLivraison() As String
            Get
                Return ResourceManager.GetString("TxtLivraison", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtLivraisonDeCommande() As String
            Get
                Return ResourceManager.GetString("TxtLivraisonDeCommande", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtLivraisonDeCommandeInterne() As String
            Get
                Return ResourceManager.GetString("TxtLivraisonDeCommandeInterne", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtMagasin() As String
            Get
                Return ResourceManager.GetString("TxtMagasin", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtMagasinBis() As String
            Get
                Return ResourceManager.GetString("TxtMagasinBis", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtMagasinDestinataire() As String
            Get
                Return ResourceManager.GetString("TxtMagasinDestinataire", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtMagasinExpediteur() As String
            Get
                Return ResourceManager.GetString("TxtMagasinExpediteur", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtMagasins() As String
            Get
                Return ResourceManager.GetString("TxtMagasins", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtMagasinsDestinataires() As String
            Get
                Return ResourceManager.GetString("TxtMagasinsDestinataires", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtMarge() As String
            Get
                Return ResourceManager.GetString("TxtMarge", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtMargeGlobale() As String
            Get
                Return ResourceManager.GetString("TxtMargeGlobale", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtModeles() As String
            Get
                Return ResourceManager.GetString("TxtModeles", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtModifiezLesPrix() As String
            Get
                Return ResourceManager.GetString("TxtModifiezLesPrix", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtNomDeLaCouleur() As String
            Get
                Return ResourceManager.GetString("TxtNomDeLaCouleur", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtNomDuCritere() As String
            Get
                Return ResourceManager.GetString("TxtNomDuCritere", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtNomDuModele() As String
            Get
                Return ResourceManager.GetString("TxtNomDuModele", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtNonPointes() As String
            Get
                Return ResourceManager.GetString("TxtNonPointes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtNotezBienQueLEffacementNAuraAUCUNImpactSurLesStocks() As String
            Get
                Return ResourceManager.GetString("TxtNotezBienQueLEffacementNAuraAUCUNImpactSurLesStocks", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtNouveauMagasin() As String
            Get
                Return ResourceManager.GetString("TxtNouveauMagasin", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtNouveauModele() As String
            Get
                Return ResourceManager.GetString("TxtNouveauModele", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtNouveauNomDeModele() As String
            Get
                Return ResourceManager.GetString("TxtNouveauNomDeModele", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtObservationDuModele() As String
            Get
                Return ResourceManager.GetString("TxtObservationDuModele", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtObservations() As String
            Get
                Return ResourceManager.GetString("TxtObservations", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtPA() As String
            Get
                Return ResourceManager.GetString("TxtPA", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtPointes() As String
            Get
                Return ResourceManager.GetString("TxtPointes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtPV() As String
            Get
                Return ResourceManager.GetString("TxtPV", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtQteCommande() As String
            Get
                Return ResourceManager.GetString("TxtQteCommande", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtQteCommandee() As String
            Get
                Return ResourceManager.GetString("TxtQteCommandee", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtQteLivree() As String
            Get
                Return ResourceManager.GetString("TxtQteLivree", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtQteRest() As String
            Get
                Return ResourceManager.GetString("TxtQteRest", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtQteRestante() As String
            Get
                Return ResourceManager.GetString("TxtQteRestante", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtQuantite() As String
            Get
                Return ResourceManager.GetString("TxtQuantite", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtREFDESIGNATIONQTE() As String
            Get
                Return ResourceManager.GetString("TxtREFDESIGNATIONQTE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtREFDESIGNATIONQTEBis() As String
            Get
                Return ResourceManager.GetString("TxtREFDESIGNATIONQTEBis", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtREFDESIGNATIONRESTE() As String
            Get
                Return ResourceManager.GetString("TxtREFDESIGNATIONRESTE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtREFDESIGNATIONRESTEBis() As String
            Get
                Return ResourceManager.GetString("TxtREFDESIGNATIONRESTEBis", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtRefus() As String
            Get
                Return ResourceManager.GetString("TxtRefus", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtRemise() As String
            Get
                Return ResourceManager.GetString("TxtRemise", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtRetour() As String
            Get
                Return ResourceManager.GetString("TxtRetour", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtRetrocession() As String
            Get
                Return ResourceManager.GetString("TxtRetrocession", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtSAR_StandardAccepteRefuse() As String
            Get
                Return ResourceManager.GetString("TxtSAR_StandardAccepteRefuse", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtSelectionDuFournisseur() As String
            Get
                Return ResourceManager.GetString("TxtSelectionDuFournisseur", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtSelectionnezDAutresParametres() As String
            Get
                Return ResourceManager.GetString("TxtSelectionnezDAutresParametres", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtSelectionnezLeModeDeGroupementDeLImpression() As String
            Get
                Return ResourceManager.GetString("TxtSelectionnezLeModeDeGroupementDeLImpression", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtSiLesStocksSontA0LeModelePeutEtreMasqueDansLaFenetre() As String
            Get
                Return ResourceManager.GetString("TxtSiLesStocksSontA0LeModelePeutEtreMasqueDansLaFenetre", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtSolde_Reste() As String
            Get
                Return ResourceManager.GetString("TxtSolde_Reste", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtSortieStock() As String
            Get
                Return ResourceManager.GetString("TxtSortieStock", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtSousCategorie() As String
            Get
                Return ResourceManager.GetString("TxtSousCategorie", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtStandard() As String
            Get
                Return ResourceManager.GetString("TxtStandard", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtTOTAL() As String
            Get
                Return ResourceManager.GetString("TxtTOTAL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtTOTAL03() As String
            Get
                Return ResourceManager.GetString("TxtTOTAL03", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtTous() As String
            Get
                Return ResourceManager.GetString("TxtTous", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtTousFournisseurs() As String
            Get
                Return ResourceManager.GetString("TxtTousFournisseurs", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtTousLesPrixDoiventEtreEntresAvantDeValiderLe() As String
            Get
                Return ResourceManager.GetString("TxtTousLesPrixDoiventEtreEntresAvantDeValiderLe", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtToutesLesQuantitesSontA0LeBonDeLivraisonNePeutEtreCree() As String
            Get
                Return ResourceManager.GetString("TxtToutesLesQuantitesSontA0LeBonDeLivraisonNePeutEtreCree", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtToutesProvenances() As String
            Get
                Return ResourceManager.GetString("TxtToutesProvenances", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtUnBonAPrecedemmentEteMisDeCote() As String
            Get
                Return ResourceManager.GetString("TxtUnBonAPrecedemmentEteMisDeCote", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtUnBonDeMemeTypeADejaEteMisDeCoteVoulezVousEffacerLe() As String
            Get
                Return ResourceManager.GetString("TxtUnBonDeMemeTypeADejaEteMisDeCoteVoulezVousEffacerLe", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtUnModeleIdentiqueExisteDejaDansLaBase() As String
            Get
                Return ResourceManager.GetString("TxtUnModeleIdentiqueExisteDejaDansLaBase", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtValidezLesModificationsSurLeBonAvantDEffectuerUnChangement() As String
            Get
                Return ResourceManager.GetString("TxtValidezLesModificationsSurLeBonAvantDEffectuerUnChangement", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtVotreApplicationEstEnModeDemo() As String
            Get
                Return ResourceManager.GetString("TxtVotreApplicationEstEnModeDemo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtVotrePosteEstDeclareCommeEtantDistant() As String
            Get
                Return ResourceManager.GetString("TxtVotrePosteEstDeclareCommeEtantDistant", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtVoulezVousAbandonnerLaSaisie() As String
            Get
                Return ResourceManager.GetString("TxtVoulezVousAbandonnerLaSaisie", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtVoulezVousAbandonnerLaSaisieDeCeModele() As String
            Get
                Return ResourceManager.GetString("TxtVoulezVousAbandonnerLaSaisieDeCeModele", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtVoulezVousAjouterCesElementsAuxStatistiquesAchats() As String
            Get
                Return ResourceManager.GetString("TxtVoulezVousAjouterCesElementsAuxStatistiquesAchats", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtVoulezVousContinuer() As String
            Get
                Return ResourceManager.GetString("TxtVoulezVousContinuer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtVoulezVousContinuerLOperationSurLesBonsNonFactures() As String
            Get
                Return ResourceManager.GetString("TxtVoulezVousContinuerLOperationSurLesBonsNonFactures", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtVoulezVousEffacerLeFichier() As String
            Get
                Return ResourceManager.GetString("TxtVoulezVousEffacerLeFichier", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtVoulezVousEffacerLesLignesSelectionnees() As String
            Get
                Return ResourceManager.GetString("TxtVoulezVousEffacerLesLignesSelectionnees", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtVoulezVousEffacerLesLignesSelectionneesPourTousLesMagasins() As String
            Get
                Return ResourceManager.GetString("TxtVoulezVousEffacerLesLignesSelectionneesPourTousLesMagasins", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtVoulezVousFaireLaMiseAJourMaintenant() As String
            Get
                Return ResourceManager.GetString("TxtVoulezVousFaireLaMiseAJourMaintenant", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtVoulezVousLeDefinirMaintenant() As String
            Get
                Return ResourceManager.GetString("TxtVoulezVousLeDefinirMaintenant", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtVoulezVousLeRecharger() As String
            Get
                Return ResourceManager.GetString("TxtVoulezVousLeRecharger", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtVoulezVousMettreAJourLesQuantitesDuBonDeCommandeAssocie() As String
            Get
                Return ResourceManager.GetString("TxtVoulezVousMettreAJourLesQuantitesDuBonDeCommandeAssocie", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtVoulezVousMettreAJourLesStocksEtLesStatistiques() As String
            Get
                Return ResourceManager.GetString("TxtVoulezVousMettreAJourLesStocksEtLesStatistiques", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtVoulezVousReellementSupprimerLaLigneSelectionnee() As String
            Get
                Return ResourceManager.GetString("TxtVoulezVousReellementSupprimerLaLigneSelectionnee", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtVoulezVousReellementSupprimerLaPieceSelectionnee() As String
            Get
                Return ResourceManager.GetString("TxtVoulezVousReellementSupprimerLaPieceSelectionnee", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtVoulezVousReellementSupprimerLes0LignesSelectionnees() As String
            Get
                Return ResourceManager.GetString("TxtVoulezVousReellementSupprimerLes0LignesSelectionnees", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtVoulezVousReellementSupprimerLes0PiecesSelectionnees() As String
            Get
                Return ResourceManager.GetString("TxtVoulezVousReellementSupprimerLes0PiecesSelectionnees", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtVoulezVousSauvegarderVosChangements() As String
            Get
                Return ResourceManager.GetString("TxtVoulezVousSauvegarderVosChangements", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtVoulezVousSupprimerLesStocksAssociesAuxBonsSelectionnes() As String
            Get
                Return ResourceManager.GetString("TxtVoulezVousSupprimerLesStocksAssociesAuxBonsSelectionnes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtVousDevezChoisirUneCategorie() As String
            Get
                Return ResourceManager.GetString("TxtVousDevezChoisirUneCategorie", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtVousDevezChoisirUneSousCategorie() As String
            Get
                Return ResourceManager.GetString("TxtVousDevezChoisirUneSousCategorie", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtVousDevezChoisirUnFournisseur() As String
            Get
                Return ResourceManager.GetString("TxtVousDevezChoisirUnFournisseur", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtVousDevezEntrerUnMotif() As String
            Get
                Return ResourceManager.GetString("TxtVousDevezEntrerUnMotif", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtVousDevezEntrerUnNomDeModele() As String
            Get
                Return ResourceManager.GetString("TxtVousDevezEntrerUnNomDeModele", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtVousDevezEntrezAuMoins1CodeAvantDeValiderLeBon() As String
            Get
                Return ResourceManager.GetString("TxtVousDevezEntrezAuMoins1CodeAvantDeValiderLeBon", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtVousDevezSelectionnerAuMoinsUneCouleur() As String
            Get
                Return ResourceManager.GetString("TxtVousDevezSelectionnerAuMoinsUneCouleur", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtVousDevezSelectionnerAuMoinsUneLigne() As String
            Get
                Return ResourceManager.GetString("TxtVousDevezSelectionnerAuMoinsUneLigne", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtVousNePouvezPasCreerPlusDe30Modeles() As String
            Get
                Return ResourceManager.GetString("TxtVousNePouvezPasCreerPlusDe30Modeles", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtVousPouvezFaireCetteOperationAToutMomentDansLaBoite() As String
            Get
                Return ResourceManager.GetString("TxtVousPouvezFaireCetteOperationAToutMomentDansLaBoite", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TypeDeBon01Invalide() As String
            Get
                Return ResourceManager.GetString("TypeDeBon01Invalide", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TypeDeBonNonTraité01() As String
            Get
                Return ResourceManager.GetString("TypeDeBonNonTraité01", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TypeDeRétrocessionInconnu() As String
            Get
                Return ResourceManager.GetString("TypeDeRétrocessionInconnu", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UneErreurSEstProduiteDurantLaValidationDeLaDemandeDeChangement() As String
            Get
                Return ResourceManager.GetString("UneErreurSEstProduiteDurantLaValidationDeLaDemandeDeChangement", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ValeurInvalide() As String
            Get
                Return ResourceManager.GetString("ValeurInvalide", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property VeuillezSélectionnerUnBonEtUnSeulDansLaListe() As String
            Get
                Return ResourceManager.GetString("VeuillezSélectionnerUnBonEtUnSeulDansLaListe", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property VoulezVousContinuerLeChargement() As String
            Get
                Return ResourceManager.GetString("VoulezVousContinuerLeChargement", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property VoulezVousMettreÀJourLesQuantitésDEventuelsBonsDeCommandeAssociés() As String
            Get
                Return ResourceManager.GetString("VoulezVousMettreÀJourLesQuantitésDEventuelsBonsDeCommandeAssociés", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property VoulezVousVraimentEffacerLeSColisSélectionnéS() As String
            Get
                Return ResourceManager.GetString("VoulezVousVraimentEffacerLeSColisSélectionnéS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property VousDevezAuMoinsSélectionnerDeuxBons() As String
            Get
                Return ResourceManager.GetString("VousDevezAuMoinsSélectionnerDeuxBons", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property VousDevezAuMoinsSélectionnerUnBons() As String
            Get
                Return ResourceManager.GetString("VousDevezAuMoinsSélectionnerUnBons", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property VousDevezCocherLaCaseArticlesEnPlusPourAjouterLeStock() As String
            Get
                Return ResourceManager.GetString("VousDevezCocherLaCaseArticlesEnPlusPourAjouterLeStock", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property VousDevezCocherLesBonsDontLesDatesDoiventÊtreChangées() As String
            Get
                Return ResourceManager.GetString("VousDevezCocherLesBonsDontLesDatesDoiventÊtreChangées", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property VousDevezCocherLesBonsDontLesQuantitésRestantesDoiventÊtreMisesÀZéro() As String
            Get
                Return ResourceManager.GetString("VousDevezCocherLesBonsDontLesQuantitésRestantesDoiventÊtreMisesÀZéro", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property VousDevezEntrerAuMoinsUnArticleDansLeColis() As String
            Get
                Return ResourceManager.GetString("VousDevezEntrerAuMoinsUnArticleDansLeColis", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property VousDevezSélectionnerAuMoinsUnBon() As String
            Get
                Return ResourceManager.GetString("VousDevezSélectionnerAuMoinsUnBon", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property VousDevezSélectionnerUnModèle() As String
            Get
                Return ResourceManager.GetString("VousDevezSélectionnerUnModèle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property VousDevezSélectionnerUnModèleMonoArticle() As String
            Get
                Return ResourceManager.GetString("VousDevezSélectionnerUnModèleMonoArticle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property VousDevezToutDispatcherOuCocherLaCaseArticlesPerdusPourJeterLeReliquat() As String
            Get
                Return ResourceManager.GetString("VousDevezToutDispatcherOuCocherLaCaseArticlesPerdusPourJeterLeReliquat", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property VousNAvezPasLesDroitsDeSortieDeStockPermettantLEffacementDeBons() As String
            Get
                Return ResourceManager.GetString("VousNAvezPasLesDroitsDeSortieDeStockPermettantLEffacementDeBons", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property VousNePouvezPasDispatcherPlusDeColisQueCeQueVousAvezEnStock() As String
            Get
                Return ResourceManager.GetString("VousNePouvezPasDispatcherPlusDeColisQueCeQueVousAvezEnStock", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property VousNePouvezPasMettreEnColisPlusQueCeQuiSeTrouveDansLeBon() As String
            Get
                Return ResourceManager.GetString("VousNePouvezPasMettreEnColisPlusQueCeQuiSeTrouveDansLeBon", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
