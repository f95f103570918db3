''' <summary>
''' Module de fidélité externe branché sur la saisie des ventes (gModuleExtFidel). La saisie
''' remet ses valeurs à zéro et oublie le code de carte saisi au début de chaque vente.
''' </summary>
Public MustInherit Class cBaseModuleExtFidel

    Public MustOverride Sub InitValues()

    Public MustOverride Sub ClearCodeFidel()

End Class
