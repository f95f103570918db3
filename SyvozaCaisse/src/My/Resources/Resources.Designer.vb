Namespace My.Resources

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Syvoza.Caisse.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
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

        Friend ReadOnly Property about_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("about_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property about_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("about_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BaseBon_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BaseBon_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BC_Mod_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BC_Mod_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BC_Rech_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BC_Rech_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BCI_CodeBarre_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BCI_CodeBarre_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BCI_Mod_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BCI_Mod_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BCI_Rech_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BCI_Rech_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BI_Base_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BI_Base_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BI_CodeBarre_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BI_CodeBarre_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BI_CreaStock_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BI_CreaStock_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BI_CreaStockCB_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BI_CreaStockCB_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BI_Pointe_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BI_Pointe_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BI_Rech_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BI_Rech_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BI_SortieStock_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BI_SortieStock_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BI_SortieStockCB_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BI_SortieStockCB_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BL_BC_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BL_BC_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BL_Mod_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BL_Mod_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BL_Rech_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BL_Rech_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BR_Mod_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BR_Mod_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Caisse_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Caisse_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Caisse_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Caisse_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Caisse_Acompte_Rech_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Caisse_Acompte_Rech_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Caisse_Avoir_Rech_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Caisse_Avoir_Rech_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Caisse_Recap_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Caisse_Recap_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Caisse_Recap_Rap_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Caisse_Recap_Rap_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Caisse_Recap_Rap_Prev_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Caisse_Recap_Rap_Prev_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Caisse_Sortie_Rech_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Caisse_Sortie_Rech_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Caisse_Transparent() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Caisse_Transparent", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Caisse_Vente_Diff_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Caisse_Vente_Diff_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CaisseAcompte_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CaisseAcompte_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CaisseAcompte_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CaisseAcompte_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CaisseArtVendus_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CaisseArtVendus_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CaisseAvoir_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CaisseAvoir_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property EntrezLeCodeBarre() As String
            Get
                Return ResourceManager.GetString("EntrezLeCodeBarre", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorAttentionProblemeDeVersionDeLaBase() As String
            Get
                Return ResourceManager.GetString("ErrorAttentionProblemeDeVersionDeLaBase", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorAucunNouveauPosteDeTravailNePeutEtreAssigne() As String
            Get
                Return ResourceManager.GetString("ErrorAucunNouveauPosteDeTravailNePeutEtreAssigne", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorCePosteDeTravailEstDejaAssigneAUneAutreMachine() As String
            Get
                Return ResourceManager.GetString("ErrorCePosteDeTravailEstDejaAssigneAUneAutreMachine", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorCeProgrammeEstDejaLance() As String
            Get
                Return ResourceManager.GetString("ErrorCeProgrammeEstDejaLance", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorCodeIncorrectOuNonDefiniPourCeVendeur() As String
            Get
                Return ResourceManager.GetString("ErrorCodeIncorrectOuNonDefiniPourCeVendeur", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorCommandeImpossible() As String
            Get
                Return ResourceManager.GetString("ErrorCommandeImpossible", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorContactezLeCentralPourQuIlEffectueUneNotificationDe() As String
            Get
                Return ResourceManager.GetString("ErrorContactezLeCentralPourQuIlEffectueUneNotificationDe", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorErreurDAcces() As String
            Get
                Return ResourceManager.GetString("ErrorErreurDAcces", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorErreurDeSauvegardeDeLaConfiguration() As String
            Get
                Return ResourceManager.GetString("ErrorErreurDeSauvegardeDeLaConfiguration", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorErreurDeSynchro() As String
            Get
                Return ResourceManager.GetString("ErrorErreurDeSynchro", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorFichierDeSynchronisationIntrouvable() As String
            Get
                Return ResourceManager.GetString("ErrorFichierDeSynchronisationIntrouvable", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorFormatDeCodeInvalide() As String
            Get
                Return ResourceManager.GetString("ErrorFormatDeCodeInvalide", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorFormatingVerifiezQueLAfficheurEstBrancheeSurLePortCOM0EtQuIl() As String
            Get
                Return ResourceManager.GetString("ErrorFormatingVerifiezQueLAfficheurEstBrancheeSurLePortCOM0EtQuIl", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorInitialisationDeLAfficheurErreurDeConnexion() As String
            Get
                Return ResourceManager.GetString("ErrorInitialisationDeLAfficheurErreurDeConnexion", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorLApplicationDoitEtreLanceeEnModeConnecteAuMoinsUneFois() As String
            Get
                Return ResourceManager.GetString("ErrorLApplicationDoitEtreLanceeEnModeConnecteAuMoinsUneFois", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorLApplicationDoitEtreRelanceeAfinDeRecupererLesDonnees() As String
            Get
                Return ResourceManager.GetString("ErrorLApplicationDoitEtreRelanceeAfinDeRecupererLesDonnees", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorLaSynchronisationDesDonneesAEchoue() As String
            Get
                Return ResourceManager.GetString("ErrorLaSynchronisationDesDonneesAEchoue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorLeCodeEntreEstInvalide() As String
            Get
                Return ResourceManager.GetString("ErrorLeCodeEntreEstInvalide", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorLeProgramme0TraceconfigExeNAPuEtreTrouve() As String
            Get
                Return ResourceManager.GetString("ErrorLeProgramme0TraceconfigExeNAPuEtreTrouve", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorTitleAssignationDePoste() As String
            Get
                Return ResourceManager.GetString("ErrorTitleAssignationDePoste", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorTitleExceptionGeneraleCaisse() As String
            Get
                Return ResourceManager.GetString("ErrorTitleExceptionGeneraleCaisse", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorUtilisezLApplicationDAdministrationSurLeServeurAfin() As String
            Get
                Return ResourceManager.GetString("ErrorUtilisezLApplicationDAdministrationSurLeServeurAfin", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EtiqDef_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("EtiqDef_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property EtiqList_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("EtiqList_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property EtiqOpt_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("EtiqOpt_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property EtiqPrint_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("EtiqPrint_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property FidelNouvCartes_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FidelNouvCartes_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property FidelRechSimple_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FidelRechSimple_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property find() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("find", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Green_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Green_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property help_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("help_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property help_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("help_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Iexplore_Syvoza_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Iexplore_Syvoza_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Image_Bas_Caisse_Gauche() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image_Bas_Caisse_Gauche", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Image_Bas_Detail_droite() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image_Bas_Detail_droite", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Level_Update_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Level_Update_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property mail_read_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mail_read_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property mail_syvoza_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mail_syvoza_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property mail_write_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mail_write_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Operations_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Operations_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Options_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Options_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Options_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Options_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OptionsExt_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("OptionsExt_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OptionsExt_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("OptionsExt_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Red_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Red_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Retouche_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Retouche_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Syvoza_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Syvoza_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SortieCaisse_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SortieCaisse_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property StartupChargementDeLInterface() As String
            Get
                Return ResourceManager.GetString("StartupChargementDeLInterface", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StartupChargementDesOptions() As String
            Get
                Return ResourceManager.GetString("StartupChargementDesOptions", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StartupSynchronisationDesDepensesEnCours() As String
            Get
                Return ResourceManager.GetString("StartupSynchronisationDesDepensesEnCours", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StartupSynchronisationDesVentesEnCours() As String
            Get
                Return ResourceManager.GetString("StartupSynchronisationDesVentesEnCours", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StartupVerificationDeMiseAJour() As String
            Get
                Return ResourceManager.GetString("StartupVerificationDeMiseAJour", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Stock_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Stock_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property StockCodeBarre_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("StockCodeBarre_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property StockDetail_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("StockDetail_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property StockMod_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("StockMod_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property StockRepart_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("StockRepart_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TaskBarSkinCaisse() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TaskBarSkinCaisse", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TeamViewer_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TeamViewer_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TitleAProposDe0() As String
            Get
                Return ResourceManager.GetString("TitleAProposDe0", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleAttention() As String
            Get
                Return ResourceManager.GetString("TitleAttention", resourceCulture)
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

        Friend ReadOnly Property TitleErreurDeSelection() As String
            Get
                Return ResourceManager.GetString("TitleErreurDeSelection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleGestionDeLaPointeuse() As String
            Get
                Return ResourceManager.GetString("TitleGestionDeLaPointeuse", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleNiveauUtilisateur() As String
            Get
                Return ResourceManager.GetString("TitleNiveauUtilisateur", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleNouvelleCarte() As String
            Get
                Return ResourceManager.GetString("TitleNouvelleCarte", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleOuvertureTiroirCaisse() As String
            Get
                Return ResourceManager.GetString("TitleOuvertureTiroirCaisse", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleSyvozaCaisse() As String
            Get
                Return ResourceManager.GetString("TitleSyvozaCaisse", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleSyvozaCaisseVersion() As String
            Get
                Return ResourceManager.GetString("TitleSyvozaCaisseVersion", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtBase() As String
            Get
                Return ResourceManager.GetString("TxtBase", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtCaissesNonCloturees() As String
            Get
                Return ResourceManager.GetString("TxtCaissesNonCloturees", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtCategorie() As String
            Get
                Return ResourceManager.GetString("TxtCategorie", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtCodePointeuse() As String
            Get
                Return ResourceManager.GetString("TxtCodePointeuse", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtConfirmezLAttribution() As String
            Get
                Return ResourceManager.GetString("TxtConfirmezLAttribution", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtDebutDeLaPeriodeDesSoldes() As String
            Get
                Return ResourceManager.GetString("TxtDebutDeLaPeriodeDesSoldes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtDemandezAuCentralDOuvrirLaCaisseEtRelancezLeProgramme() As String
            Get
                Return ResourceManager.GetString("TxtDemandezAuCentralDOuvrirLaCaisseEtRelancezLeProgramme", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtDivers() As String
            Get
                Return ResourceManager.GetString("TxtDivers", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtDoubleCliquezSurLeStatusPourPointer() As String
            Get
                Return ResourceManager.GetString("TxtDoubleCliquezSurLeStatusPourPointer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtDroitsDAccesInsuffisants() As String
            Get
                Return ResourceManager.GetString("TxtDroitsDAccesInsuffisants", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtEntrezLeMotDePasseDOuvertureDuTiroirCaisse() As String
            Get
                Return ResourceManager.GetString("TxtEntrezLeMotDePasseDOuvertureDuTiroirCaisse", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtEntrezVotreCodePointeuse() As String
            Get
                Return ResourceManager.GetString("TxtEntrezVotreCodePointeuse", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtFormatLaCaisseDu0AEteClotureeImpossibleDeSynchroniserLesDepensesAvecLeCentral() As String
            Get
                Return ResourceManager.GetString("TxtFormatLaCaisseDu0AEteClotureeImpossibleDeSynchroniserLesDepensesAvecLeCentral", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtFormatLaCaisseDu0AEteClotureeImpossibleDeSynchroniserLesVentesAvecLeCentral() As String
            Get
                Return ResourceManager.GetString("TxtFormatLaCaisseDu0AEteClotureeImpossibleDeSynchroniserLesVentesAvecLeCentral", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtFormatLaCarteDeFideliteN0AEteCreee() As String
            Get
                Return ResourceManager.GetString("TxtFormatLaCarteDeFideliteN0AEteCreee", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtFormatLaVersionDeLaBaseDeDonneesRisqueDeNePasEtreCompatibleAvecCetteApplication0VersionDeLaBase10VersionAttendue2() As String
            Get
                Return ResourceManager.GetString("TxtFormatLaVersionDeLaBaseDeDonneesRisqueDeNePasEtreCompatibleAvecCetteApplication0Vers" & _
                        "ionDeLaBase10VersionAttendue2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtFormatNumeroDeCaisseInvalide0() As String
            Get
                Return ResourceManager.GetString("TxtFormatNumeroDeCaisseInvalide0", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtFormatVousEtesEnNiveauDUtilisation0() As String
            Get
                Return ResourceManager.GetString("TxtFormatVousEtesEnNiveauDUtilisation0", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtLaCaisseDuJourAEteClotureeVousNePouvezPlusEffectuerAucuneOperationDeVente() As String
            Get
                Return ResourceManager.GetString("TxtLaCaisseDuJourAEteClotureeVousNePouvezPlusEffectuerAucuneOperationDeVente", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtLApplicationDoitEtreRelanceePourPrendreEnCompteVosModifications() As String
            Get
                Return ResourceManager.GetString("TxtLApplicationDoitEtreRelanceePourPrendreEnCompteVosModifications", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtLaVersionDeLaBaseDeDonneesRisqueDeNePasEtreCompatible() As String
            Get
                Return ResourceManager.GetString("TxtLaVersionDeLaBaseDeDonneesRisqueDeNePasEtreCompatible", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtModele() As String
            Get
                Return ResourceManager.GetString("TxtModele", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtNonConnecteALaBaseDeDonnees() As String
            Get
                Return ResourceManager.GetString("TxtNonConnecteALaBaseDeDonnees", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtNumero() As String
            Get
                Return ResourceManager.GetString("TxtNumero", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtOperationImpossible() As String
            Get
                Return ResourceManager.GetString("TxtOperationImpossible", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtPeriodeDeSolde() As String
            Get
                Return ResourceManager.GetString("TxtPeriodeDeSolde", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtPremierLancementDeLApplication0VousDevezChoisirLePoste() As String
            Get
                Return ResourceManager.GetString("TxtPremierLancementDeLApplication0VousDevezChoisirLePoste", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtReactivationDeLaConnexion() As String
            Get
                Return ResourceManager.GetString("TxtReactivationDeLaConnexion", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtRecapitulatifDeCaisse() As String
            Get
                Return ResourceManager.GetString("TxtRecapitulatifDeCaisse", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtRedemarrezLApplicationPourVousConnecterAuCentral() As String
            Get
                Return ResourceManager.GetString("TxtRedemarrezLApplicationPourVousConnecterAuCentral", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtRelancezLApplicationDesQuePossibleAfinDeTravaillerEnModeConnecte() As String
            Get
                Return ResourceManager.GetString("TxtRelancezLApplicationDesQuePossibleAfinDeTravaillerEnModeConnecte", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtSelectionnezUnAutrePoste() As String
            Get
                Return ResourceManager.GetString("TxtSelectionnezUnAutrePoste", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtServeur() As String
            Get
                Return ResourceManager.GetString("TxtServeur", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtSoldes() As String
            Get
                Return ResourceManager.GetString("TxtSoldes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtSousCategorie() As String
            Get
                Return ResourceManager.GetString("TxtSousCategorie", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtTabCaisse() As String
            Get
                Return ResourceManager.GetString("TxtTabCaisse", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtTabGestion() As String
            Get
                Return ResourceManager.GetString("TxtTabGestion", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtTabInternes() As String
            Get
                Return ResourceManager.GetString("TxtTabInternes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtTabOutils() As String
            Get
                Return ResourceManager.GetString("TxtTabOutils", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtTabPieces() As String
            Get
                Return ResourceManager.GetString("TxtTabPieces", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtTabStocks() As String
            Get
                Return ResourceManager.GetString("TxtTabStocks", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtToutesLesCaissesSontCloturees() As String
            Get
                Return ResourceManager.GetString("TxtToutesLesCaissesSontCloturees", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtVersion0() As String
            Get
                Return ResourceManager.GetString("TxtVersion0", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtVotreConnexionAuCentralSembleEtreMaintenantActive() As String
            Get
                Return ResourceManager.GetString("TxtVotreConnexionAuCentralSembleEtreMaintenantActive", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtVoulezVousImprimer() As String
            Get
                Return ResourceManager.GetString("TxtVoulezVousImprimer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Update_Data_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Update_Data_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Vendeurs_Liste_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Vendeurs_Liste_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
