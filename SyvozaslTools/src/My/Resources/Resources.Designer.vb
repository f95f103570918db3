Option Strict On
Option Explicit On

Imports System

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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Syvoza.slTools.Resources", GetType(Resources).Assembly)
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
        
        Friend ReadOnly Property _error() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_error", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property about_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("about_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Alert() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Alert", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Calc() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Calc", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property card_machine() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("card_machine", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property connect() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("connect", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property DB() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DB", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Disconnect() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Disconnect", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Erreur base de données inaccessible. Contactez votre administrateur..
        '''</summary>
        Friend ReadOnly Property ErrorLaBaseDeDonneesEstInnaccessibleContactezVotreAdministrateur() As String
            Get
                Return ResourceManager.GetString("ErrorLaBaseDeDonneesEstInnaccessibleContactezVotreAdministrateur", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à L&apos;ordinateur serveur semble ne pas être actif. Contactez votre administrateur..
        '''</summary>
        Friend ReadOnly Property ErrorLOrdinateurServeurSembleNePasEtreActifContactezVotre() As String
            Get
                Return ResourceManager.GetString("ErrorLOrdinateurServeurSembleNePasEtreActifContactezVotre", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Votre ordinateur semble ne pas être connecté à internet. Vérifiez.
        '''</summary>
        Friend ReadOnly Property ErrorVotreOrdinateurSembleNePasEtreConnecteAInternetVerifiez() As String
            Get
                Return ResourceManager.GetString("ErrorVotreOrdinateurSembleNePasEtreConnecteAInternetVerifiez", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property exec() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("exec", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property find() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("find", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Information() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Information", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Print() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Print", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Question() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Question", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Sync() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sync", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Raccourcis disponibles.
        '''</summary>
        Friend ReadOnly Property TitleRaccourcisDisponibles() As String
            Get
                Return ResourceManager.GetString("TitleRaccourcisDisponibles", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Annuler.
        '''</summary>
        Friend ReadOnly Property TxtAnnuler() As String
            Get
                Return ResourceManager.GetString("TxtAnnuler", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Aucune erreur.
        '''</summary>
        Friend ReadOnly Property TxtAucuneErreur() As String
            Get
                Return ResourceManager.GetString("TxtAucuneErreur", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à De.
        '''</summary>
        Friend ReadOnly Property TxtDe() As String
            Get
                Return ResourceManager.GetString("TxtDe", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Erreur de saisie.
        '''</summary>
        Friend ReadOnly Property TxtErreurDeSaisie() As String
            Get
                Return ResourceManager.GetString("TxtErreurDeSaisie", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à La valeur doit être comprise entre 0 et 1..
        '''</summary>
        Friend ReadOnly Property TxtErreurDeSaisieLaValeurDoitEtreCompriseEntre0Et1() As String
            Get
                Return ResourceManager.GetString("TxtErreurDeSaisieLaValeurDoitEtreCompriseEntre0Et1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à La valeur doit être supérieure à 0..
        '''</summary>
        Friend ReadOnly Property TxtErreurDeSaisieLaValeurDoitEtreSuperieureA0() As String
            Get
                Return ResourceManager.GetString("TxtErreurDeSaisieLaValeurDoitEtreSuperieureA0", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Fin de période.
        '''</summary>
        Friend ReadOnly Property TxtFinDePeriode() As String
            Get
                Return ResourceManager.GetString("TxtFinDePeriode", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à dd/MMM.
        '''</summary>
        Friend ReadOnly Property TxtFormatddMMM() As String
            Get
                Return ResourceManager.GetString("TxtFormatddMMM", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Ignorer.
        '''</summary>
        Friend ReadOnly Property TxtIgnorer() As String
            Get
                Return ResourceManager.GetString("TxtIgnorer", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Interrompre.
        '''</summary>
        Friend ReadOnly Property TxtInterrompre() As String
            Get
                Return ResourceManager.GetString("TxtInterrompre", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à La date de fin est antérieure à la date de début..
        '''</summary>
        Friend ReadOnly Property TxtLaDateDeFinEstAnterieureALaDateDeDebut() As String
            Get
                Return ResourceManager.GetString("TxtLaDateDeFinEstAnterieureALaDateDeDebut", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à La saisie des valeurs est obligatoire..
        '''</summary>
        Friend ReadOnly Property TxtLaSaisieDesValeursEstObligatoire() As String
            Get
                Return ResourceManager.GetString("TxtLaSaisieDesValeursEstObligatoire", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Last day of year.
        '''</summary>
        Friend ReadOnly Property TxtLastDayOfYear() As String
            Get
                Return ResourceManager.GetString("TxtLastDayOfYear", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à La valeur de départ doit être inférieure ou égale à la valeur de fin.
        '''</summary>
        Friend ReadOnly Property TxtLaValeurDeDepartDoitEtreInferieureOuEgaleALaValeurDeFin() As String
            Get
                Return ResourceManager.GetString("TxtLaValeurDeDepartDoitEtreInferieureOuEgaleALaValeurDeFin", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Non.
        '''</summary>
        Friend ReadOnly Property TxtNon() As String
            Get
                Return ResourceManager.GetString("TxtNon", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à OK.
        '''</summary>
        Friend ReadOnly Property TxtOK() As String
            Get
                Return ResourceManager.GetString("TxtOK", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Oui.
        '''</summary>
        Friend ReadOnly Property TxtOui() As String
            Get
                Return ResourceManager.GetString("TxtOui", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Réessayer.
        '''</summary>
        Friend ReadOnly Property TxtReessayer() As String
            Get
                Return ResourceManager.GetString("TxtReessayer", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
