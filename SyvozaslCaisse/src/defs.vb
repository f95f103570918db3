''' <summary>Variables globales de la caisse, partagées par slCaisse et le programme de caisse</summary>
Public Module defs

    Public caisseDataMgr As cCaisseDataMgr
    Public gVendeurMgr As cVendeurMgr
    Public gCaisseRecap As cBaseCaisseRecap
    Public caisseBackup As cBaseCaisseBackup
    ''' <summary>Gestion des détaxes; Nothing quand le poste n'a pas de module de détaxe</summary>
    Public gDetaxeMgr As cBaseDetaxeMgr
    Public gVenteAssistDataMgr As New cVenteAssistDataMgr
    ''' <summary>Module de fidélité externe; Nothing quand il n'y en a pas</summary>
    Public gModuleExtFidel As cBaseModuleExtFidel
    Public gArtSpecialDataMgr As cArticleSpecialMgr

    ''' <summary>Date (format court) de la journée de caisse en cours: celle du lancement du programme</summary>
    Public dateCaisse As String = Now.ToShortDateString

    Private _dateDebutVerifEmpreinte As Date?

    ''' <summary>Date de mise en place des empreintes, lue une fois dans la base</summary>
    Public ReadOnly Property gDateDebutVerifEmpreinte As Date
        Get
            If Not _dateDebutVerifEmpreinte.HasValue Then _dateDebutVerifEmpreinte = cFootprint.GetStartDate()
            Return _dateDebutVerifEmpreinte.Value
        End Get
    End Property

End Module
