Option Explicit On
Option Strict On

Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Syvoza.slBase.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property AccessBonsCreationDArticles() As String
            Get
                Return ResourceManager.GetString("AccessBonsCreationDArticles", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AccessBonsCreationDeModeles() As String
            Get
                Return ResourceManager.GetString("AccessBonsCreationDeModeles", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AccessBonsSaisieDeTypeEntreeDeStocks() As String
            Get
                Return ResourceManager.GetString("AccessBonsSaisieDeTypeEntreeDeStocks", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AccessBonsSaisieDeTypeSortieDeStocks() As String
            Get
                Return ResourceManager.GetString("AccessBonsSaisieDeTypeSortieDeStocks", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AccessBonsSortieDeStockInterne() As String
            Get
                Return ResourceManager.GetString("AccessBonsSortieDeStockInterne", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AccessCaisseAnnulationEtRepriseDeVente() As String
            Get
                Return ResourceManager.GetString("AccessCaisseAnnulationEtRepriseDeVente", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AccessCaisseGestionToutesOperationsDeVisualisation() As String
            Get
                Return ResourceManager.GetString("AccessCaisseGestionToutesOperationsDeVisualisation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AccessCaisseImpression() As String
            Get
                Return ResourceManager.GetString("AccessCaisseImpression", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AccessCaisseModificationEtAjoutDeVente() As String
            Get
                Return ResourceManager.GetString("AccessCaisseModificationEtAjoutDeVente", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AccessCaisseVentesDifferees() As String
            Get
                Return ResourceManager.GetString("AccessCaisseVentesDifferees", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AccessCaisseVisualisationDesCaissesNonCloturees() As String
            Get
                Return ResourceManager.GetString("AccessCaisseVisualisationDesCaissesNonCloturees", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AccessCaisseVisualisationDesPAMDuMagasin() As String
            Get
                Return ResourceManager.GetString("AccessCaisseVisualisationDesPAMDuMagasin", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AccessModificationDesOptionsLocales() As String
            Get
                Return ResourceManager.GetString("AccessModificationDesOptionsLocales", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AccessOptionsDAdministration() As String
            Get
                Return ResourceManager.GetString("AccessOptionsDAdministration", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AccessVisualisationDesPrixDAchatEtDesMarges() As String
            Get
                Return ResourceManager.GetString("AccessVisualisationDesPrixDAchatEtDesMarges", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AccessVisualisationDesStatistiques() As String
            Get
                Return ResourceManager.GetString("AccessVisualisationDesStatistiques", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("OK", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SecurityCenter() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SecurityCenter", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Syvoza_corners_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Syvoza_corners_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TxtAnnuler() As String
            Get
                Return ResourceManager.GetString("TxtAnnuler", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtAucuneErreur() As String
            Get
                Return ResourceManager.GetString("TxtAucuneErreur", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtDroitsDAnnulationDeRepriseEtDeModificationDeVente() As String
            Get
                Return ResourceManager.GetString("TxtDroitsDAnnulationDeRepriseEtDeModificationDeVente", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtDroitsDeCreationDArticles() As String
            Get
                Return ResourceManager.GetString("TxtDroitsDeCreationDArticles", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtDroitsDeCreationDeNouveauxModeles() As String
            Get
                Return ResourceManager.GetString("TxtDroitsDeCreationDeNouveauxModeles", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtDroitsDeGestionCompleteDesCaisses() As String
            Get
                Return ResourceManager.GetString("TxtDroitsDeGestionCompleteDesCaisses", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtDroitsDeModificationDesOptions() As String
            Get
                Return ResourceManager.GetString("TxtDroitsDeModificationDesOptions", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtDroitsDeModificationDesOptionsDAdministration() As String
            Get
                Return ResourceManager.GetString("TxtDroitsDeModificationDesOptionsDAdministration", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtDroitsDeSaisieEtDEditionDesVentesDifferees() As String
            Get
                Return ResourceManager.GetString("TxtDroitsDeSaisieEtDEditionDesVentesDifferees", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtDroitsDeSaisirDesBonsDeTypeCreationDeStock() As String
            Get
                Return ResourceManager.GetString("TxtDroitsDeSaisirDesBonsDeTypeCreationDeStock", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtDroitsDeSaisirDesBonsDeTypeSortieDeStock() As String
            Get
                Return ResourceManager.GetString("TxtDroitsDeSaisirDesBonsDeTypeSortieDeStock", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtDroitsDeSortirDesStocksEnInterne() As String
            Get
                Return ResourceManager.GetString("TxtDroitsDeSortirDesStocksEnInterne", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtDroitsDeVisualisationDesCaissesNonCloturees() As String
            Get
                Return ResourceManager.GetString("TxtDroitsDeVisualisationDesCaissesNonCloturees", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtDroitsDeVisualisationDesPrixDAchatEtDesMarges() As String
            Get
                Return ResourceManager.GetString("TxtDroitsDeVisualisationDesPrixDAchatEtDesMarges", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtDroitsDeVisualisationDesStatistiques() As String
            Get
                Return ResourceManager.GetString("TxtDroitsDeVisualisationDesStatistiques", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtDroitsDImpressionDesCaisses() As String
            Get
                Return ResourceManager.GetString("TxtDroitsDImpressionDesCaisses", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtIgnorer() As String
            Get
                Return ResourceManager.GetString("TxtIgnorer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtInterrompre() As String
            Get
                Return ResourceManager.GetString("TxtInterrompre", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtNon() As String
            Get
                Return ResourceManager.GetString("TxtNon", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtOK() As String
            Get
                Return ResourceManager.GetString("TxtOK", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtOui() As String
            Get
                Return ResourceManager.GetString("TxtOui", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TxtReessayer() As String
            Get
                Return ResourceManager.GetString("TxtReessayer", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
