' Enumerates four numbered states, zero through three, with one alias.
Imports C1.Win.C1FlexGrid
Imports Lornevex.Commun
Imports C1.Win.C1Input
Imports Lornevex.C1Input

Public Enum EtatChangeBLI
    Aucun = 0
    Demande = 1
    Accepte = 2
    Rejet = 3
    ''' <summary>
    ''' Valide shares Accepte's value 2, so both names compare equal.
    ''' </summary>
    Valide = Accepte
End Enum
