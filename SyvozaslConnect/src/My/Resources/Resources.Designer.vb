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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Syvoza.slConnect.Resources", GetType(Resources).Assembly)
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
        '''  Looks up a localized string similar to Connexion à la base de données impossible, vérifiez votre nom de serveur ainsi que le nom de votre base de données..
        '''</summary>
        Friend ReadOnly Property ErrorConnexionALaBaseDeDonneesImpossibleVerifiezVotreNom() As String
            Get
                Return ResourceManager.GetString("ErrorConnexionALaBaseDeDonneesImpossibleVerifiezVotreNom", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Erreur de connexion lors de l&apos;exécution de votre procédure stockée..
        '''</summary>
        Friend ReadOnly Property ErrorErreurDeConnexionLorsDeLExecutionDeProcedureStockee() As String
            Get
                Return ResourceManager.GetString("ErrorErreurDeConnexionLorsDeLExecutionDeProcedureStockee", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Erreur d&apos;exécution de procédure stockée.
        '''</summary>
        Friend ReadOnly Property ErrorErreurDExecutionDeProcedureStockee() As String
            Get
                Return ResourceManager.GetString("ErrorErreurDExecutionDeProcedureStockee", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Erreur : &apos;Exécution tentative d&apos;ignorer.&apos;.
        '''</summary>
        Friend ReadOnly Property ErrorThrowExErreurExecutionTentativeDIgnorer() As String
            Get
                Return ResourceManager.GetString("ErrorThrowExErreurExecutionTentativeDIgnorer", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Vous pouvez arrêter le programme, relancer l&apos;opération ou essayer de poursuivre l&apos;exécution..
        '''</summary>
        Friend ReadOnly Property ErrorVousPouvezArreterLeProgrammeReessayerLOperationOuEssayer() As String
            Get
                Return ResourceManager.GetString("ErrorVousPouvezArreterLeProgrammeReessayerLOperationOuEssayer", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Connection à la base....
        '''</summary>
        Friend ReadOnly Property TxtConnectionALaBase() As String
            Get
                Return ResourceManager.GetString("TxtConnectionALaBase", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Connexion à la base de données impossible.
        '''</summary>
        Friend ReadOnly Property TxtConnexionALaBaseDeDonneesImpossible() As String
            Get
                Return ResourceManager.GetString("TxtConnexionALaBaseDeDonneesImpossible", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Erreur de saisie.
        '''</summary>
        Friend ReadOnly Property TxtErreurDeSaisie() As String
            Get
                Return ResourceManager.GetString("TxtErreurDeSaisie", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Erreur de téléchargement.
        '''</summary>
        Friend ReadOnly Property TxtErreurDeTelechargement() As String
            Get
                Return ResourceManager.GetString("TxtErreurDeTelechargement", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Erreur de transfert.
        '''</summary>
        Friend ReadOnly Property TxtErreurDeTransfert() As String
            Get
                Return ResourceManager.GetString("TxtErreurDeTransfert", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Error le transfert de ces fichiers a échoué..
        '''</summary>
        Friend ReadOnly Property TxtErrorLeTransfertDeCesFichiersAEchoue() As String
            Get
                Return ResourceManager.GetString("TxtErrorLeTransfertDeCesFichiersAEchoue", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Error : si cette erreur est due à un mauvais paramétrage du serveur, vous pouvez changer les paramètres de connexion au serveur par défaut..
        '''</summary>
        Friend ReadOnly Property TxtErrorSiCetteErreurEstDueAUnMauvaisParametrageDuServeurVousPouvezChangerLesParametresDeConnexion() As String
            Get
                Return ResourceManager.GetString("TxtErrorSiCetteErreurEstDueAUnMauvaisParametrageDuServeurVousPouvezChangerLesParametresDeC" &
                        "onnexion", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Le répertoire des images n&apos;est pas définit ou ne peut être accéder, modifiez les options et réessayez..
        '''</summary>
        Friend ReadOnly Property TxtLeRepertoireDesImagesNEstPasDefiniOuNePeutEtreAccedeModifiezLesOptionsEtReessayez() As String
            Get
                Return ResourceManager.GetString("TxtLeRepertoireDesImagesNEstPasDefiniOuNePeutEtreAccedeModifiezLesOptionsEtReessayez", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to sinon, Relancez l&apos;application une fois que le serveur sera à nouveau disponible..
        '''</summary>
        Friend ReadOnly Property TxtSinonRelancezLApplicationUneFoisQueLeServeurSeraANouveauDisponible() As String
            Get
                Return ResourceManager.GetString("TxtSinonRelancezLApplicationUneFoisQueLeServeurSeraANouveauDisponible", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Transfert.
        '''</summary>
        Friend ReadOnly Property TxtTransfer() As String
            Get
                Return ResourceManager.GetString("TxtTransfer", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Voulez-vous ré&apos;essayer plus tard?.
        '''</summary>
        Friend ReadOnly Property TxtVoulezVousReessayerPlusTard() As String
            Get
                Return ResourceManager.GetString("TxtVoulezVousReessayerPlusTard", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Vous devez entrer un nom de serveur de base de donnée et un nom de base de données..
        '''</summary>
        Friend ReadOnly Property TxtVousDevezEntrerUnNomDeServeurDeBaseDeDonneeEtUnNomDeBaseDeDonnees() As String
            Get
                Return ResourceManager.GetString("TxtVousDevezEntrerUnNomDeServeurDeBaseDeDonneeEtUnNomDeBaseDeDonnees", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
