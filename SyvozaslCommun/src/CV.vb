' Static helpers for the rest of the program. They convert lengths between screen pixels and
' millimetres, coerce loosely typed values to the slBase.TypeRegl enum or to rounded money
' amounts, and turn document-type enums into French labels. The two unit conversions share one
' screen Graphics and its horizontal DPI. Whichever conversion runs first creates them, and they
' are kept for the rest of the process. Vertical DPI is never consulted.
Imports System.Drawing
Imports C1.C1Preview
Imports C1.Win.C1FlexGridPrintable
Imports Syvoza.slBase

Public NotInheritable Class CV
    ''' <summary>
    ''' Created from the desktop handle (IntPtr.Zero) on the first conversion. Its being non-Nothing
    ''' is the only sign that _dpiScreen has already been read.
    ''' </summary>
    Private Shared _measureGraphics As Graphics
    Private Shared _dpiScreen As Integer

    ''' <summary>
    ''' The private constructor leaves only the shared members usable.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' The screen DPI is the source resolution, and the target resolution is 0 because millimetres
    ''' do not depend on it. At 96 DPI, 96 px is one inch, or 25.4 mm.
    ''' </summary>
    Public Shared Function PixToMM(ByVal lengthInPix As Integer) As Double
        If _measureGraphics Is Nothing Then
            _measureGraphics = Graphics.FromHwnd(IntPtr.Zero)
            _dpiScreen = CInt(_measureGraphics.DpiX)
        End If
        Return C1.C1Preview.Utils.ConvertUnits(lengthInPix, UnitTypeEnum.Pixel, UnitTypeEnum.Mm, _dpiScreen, 0)
    End Function

    Public Shared Function MMToPix(ByVal lengthInMM As Double) As Integer
        If _measureGraphics Is Nothing Then
            _measureGraphics = Graphics.FromHwnd(IntPtr.Zero)
            _dpiScreen = CInt(_measureGraphics.DpiX)
        End If
        ' CInt rounds to the nearest integer. At 96 DPI, 10 mm gives about 37.795 px, which
        ' becomes 38.
        Return CInt(C1.C1Preview.Utils.ConvertUnits(lengthInMM, UnitTypeEnum.Mm, UnitTypeEnum.Pixel, 0, _dpiScreen))
    End Function

    ''' <summary>
    ''' CInt converts the object first, so the string "2" and the double 1.6 both give member value
    ''' 2. Nothing checks that the result is a defined member.
    ''' </summary>
    Public Shared Function TypeRegl(ByVal o As Object) As slBase.TypeRegl
        Return CType(CInt(o), slBase.TypeRegl)
    End Function

    ''' <summary>
    ''' Rounds to two decimals with halves going away from zero, where Math.Round's default goes to
    ''' even. 0.125 is exact in binary and becomes 0.13 instead of 0.12.
    ''' </summary>
    Public Shared Function CMoney(ByVal o As Object) As Double
        Return Math.Round(CDbl(o), 2, MidpointRounding.AwayFromZero)
    End Function

    ''' <summary>
    ''' Same midpoint rule, kept to four decimals.
    ''' </summary>
    Public Shared Function CMoneyPrecis(ByVal o As Object) As Double
        Return Math.Round(CDbl(o), 4, MidpointRounding.AwayFromZero)
    End Function

    ''' <summary>
    ''' The three overloads map TypeBon, TypeBonLivraison and TypeFact to lowercase French labels.
    ''' Any value not listed yields "?".
    ''' </summary>
    Public Shared Function TypeBonText(ByVal type As TypeBon) As String
        Select Case type
            Case TypeBon.Avoir : Return "avoir"
            Case TypeBon.AvoirClient : Return "avoir client"
            Case TypeBon.BonCommande : Return "bon de commande"
            Case TypeBon.BonCommandeClient : Return "bon de commande client"
            Case TypeBon.BonCreationStock : Return "bon de création de stock"
            Case TypeBon.Facture : Return "facture"
            Case TypeBon.FactureClient : Return "facture client"
            Case TypeBon.BonLivraison : Return "bon de livraison"
            Case TypeBon.BonLivraisonClient : Return "bon de livraison client"
            Case TypeBon.BonRetour : Return "bon de retour"
            Case TypeBon.BonRetourClient : Return "bon de retour client"
            Case TypeBon.BonRetrocession : Return "bon de rétrocession"
            Case TypeBon.BonSortieStock : Return "bon de sortie de stock"
            Case Else : Return "?"
        End Select
    End Function

    Public Shared Function TypeBonText(ByVal type As TypeBonLivraison) As String
        Select Case type
            ' RestockInterne shares the stock-creation label, so the text cannot tell the two
            ' apart.
            Case TypeBonLivraison.BonCreationStock, TypeBonLivraison.RestockInterne
                Return "bon de création de stock"
            Case TypeBonLivraison.BonLivraison
                Return "bon de livraison"
            Case TypeBonLivraison.BonLivraisonClient
                Return "bon de livraison client"
            Case TypeBonLivraison.BonRetour
                Return "bon de retour"
            Case TypeBonLivraison.BonRetourClient
                Return "bon de retour client"
            Case TypeBonLivraison.BonRetrocession
                Return "bon de rétrocession"
            Case TypeBonLivraison.BonSortieStock
                Return "bon de sortie de stock"
            Case Else : Return "?"
        End Select
    End Function

    Public Shared Function TypeBonText(ByVal type As TypeFact) As String
        Select Case type
            Case TypeFact.Avoir : Return "avoir"
            Case TypeFact.AvoirClient : Return "avoir client"
            Case TypeFact.AvoirInterne : Return "avoir interne"
            Case TypeFact.Facture : Return "facture"
            Case TypeFact.FactureClient : Return "facture client"
            Case TypeFact.FactureInterne : Return "facture interne"
            Case Else : Return "?"
        End Select
    End Function
End Class
