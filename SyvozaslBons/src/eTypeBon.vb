''' <summary>
''' Types of the delivery notes that the parcel sharing writes for its remainder: a stock exit
''' for lost articles, a stock creation for a surplus (the LivraisonRetour.type values).
''' </summary>
Public Enum eTypeBon As Byte
    ListeSortieStock = slBase.TypeBonLivraison.SortieStock
    ListeRetourStock = slBase.TypeBonLivraison.CreationStock
End Enum
