' Defines the overridable members of a cash register recap: adding sales, articles, deposits, gift
' card purchases and payments, cancelling or resuming a sale, and saving, rolling back, building
' or printing the recap. Every member here is empty and GetRecap returns an empty string, so all
' totals and output come from an overriding class. Calling any member on this base type has no
' effect.
Imports Syvoza.slConnect
Imports Syvoza.slBase

Public Class cBaseCaisseRecap
    Public Sub New()
    End Sub

    Public Overridable Sub SaveDataToFile()
    End Sub
    Public Overridable Sub RollbackData()
    End Sub

    ' Vente
    Public Overridable Sub AddVente(ByVal montant As Double)
    End Sub
    ''' <summary>
    ''' Takes the same eleven amounts and counts as RepriseVente, one per payment kind plus the sale
    ''' total and article counts, so both can be handled with one set of fields.
    ''' </summary>
    Public Overridable Sub AnnulationVente(ByVal montant As Double, ByVal nbrArtVendus As Double, ByVal nbrArtRetour As Double, _
        ByVal reglEsp As Double, ByVal reglChq As Double, ByVal reglCC As Double, ByVal reglAvoir As Double, _
        ByVal reglAcompte As Double, ByVal montantAcompteVerse As Double, _
        ByVal reglCarteCadeau As Double, ByVal montantCarteCadeauAchetee As Double)
    End Sub
    Public Overridable Sub RepriseVente(ByVal montant As Double, ByVal nbrArtVendus As Double, ByVal nbrArtRetour As Double, _
        ByVal reglEsp As Double, ByVal reglChq As Double, ByVal reglCC As Double, ByVal reglAvoir As Double, _
        ByVal reglAcompte As Double, ByVal montantAcompteVerse As Double, _
        ByVal reglCarteCadeau As Double, ByVal montantCarteCadeauAchetee As Double)
    End Sub
    Public Overridable Sub AddArticle(ByVal qtt As Double)
    End Sub
    Public Overridable Sub AddAcompteVerse(ByVal montant As Double)
    End Sub
    Public Overridable Sub AddCarteCadeauAchetee(ByVal montant As Double)
    End Sub
    ''' <summary>
    ''' One entry point for every payment kind; the TypeRegl value selects the kind and info carries
    ''' free text with the amount.
    ''' </summary>
    Public Overridable Sub AddRegl(ByVal typeRegl As TypeRegl, ByVal montant As Double, ByVal info As String)
    End Sub

    ''' <summary>
    ''' Empty string means no recap text; callers of the base class get nothing to display or print.
    ''' </summary>
    Public Overridable Function GetRecap(ByVal previous As Boolean) As String
        Return ""
    End Function

    Public Overridable Sub PrintRecap(ByVal previous As Boolean)
    End Sub

End Class
