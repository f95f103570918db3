''' <summary>
''' Service (réparation, retouche...) attaché à une ligne de vente: libellé et prix de l'article
''' service, puis ce que saisit frmEnterService (article concerné, date de livraison, observation,
''' client). Il est enregistré comme un ECaisse.Service.
''' </summary>
Public Class cService
    Public lbl As String
    Public pv As Double
    ''' <summary>Article confié pour le service, 0 si aucun</summary>
    Public idArtService As Long
    Public dateLivr As Date
    Public obs As String
    Public nomClient As String
End Class
