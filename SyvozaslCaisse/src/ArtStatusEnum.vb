''' <summary>État d'une ligne de la saisie des ventes, affiché par une icône dans la grille</summary>
Public Enum ArtStatusEnum
    Normal
    NoStock
    Retour
    ArticleSpecial
End Enum
