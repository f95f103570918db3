''' <summary>
''' The axes of a colour/size grid, as indexes into nbElemCTL. The values are those of
''' slStVt.CTLDataType (Couleur 1, Taille 2, Longueur 3): the documents use the length axis for
''' the quality.
''' </summary>
Public Enum ListType
    typeCouleur = 1
    typeTaille = 2
    typeQualite = 3
End Enum
