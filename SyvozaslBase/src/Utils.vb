Option Explicit On
Option Strict On

Imports C1.Win

''' <summary>
''' Non instanciable. All methods are shared.
''' </summary>
Public NotInheritable Class Utils
    Private Sub New()

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' Project	 : slBase
    ''' Class	 : Utils

    ''' <summary>
    ''' Return the standard background color depending on visual style used.
    ''' </summary>
    ''' <returns>the color</returns>
    ''' -----------------------------------------------------------------------------
    Public Shared Function GetBackColor() As Color
        Try
            Select Case defs.gVisualStyle
                Case C1Ribbon.VisualStyle.Office2007Black
                    Return Color.DarkGray
                Case C1Ribbon.VisualStyle.Office2007Blue
                    Return Color.FromArgb(192, 192, 255)
                Case C1Ribbon.VisualStyle.Office2007Silver
                    Return Color.WhiteSmoke
                Case Else
                    Return Color.FromArgb(192, 192, 255)
            End Select
        Catch ex As Exception
            Return Color.DarkGray
        End Try
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Return the string value of an enum 'TypeRegl'
    ''' </summary>
    ''' <returns>a string</returns>
    ''' <remarks>
    '''     On verifie si la base utilise les accents ou non.
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Public Shared Function GetTypeReglStr(ByVal tRegl As TypeRegl, Optional ByVal forceASCII As Boolean = False) As String

        Select Case tRegl
            Case TypeRegl.Acompte
                Return "Acompte"
            Case TypeRegl.Avoir
                Return "Avoir"
            Case TypeRegl.CarteCredit
                Return "C.C."
            Case TypeRegl.Cheque
                If forceASCII = True Then
                    Return "Cheque"
                Else
                    Return "Chèque"
                End If
            Case TypeRegl.Especes, TypeRegl.Devise
                If forceASCII = True Then
                    Return "Especes"
                Else
                    Return "Espèces"
                End If
            Case TypeRegl.Aucun
                Return "Aucun"
            Case Else
                Throw New slTools.cTools.SyvozaException("Type non traité " & tRegl)
        End Select
    End Function

    ''' -----------------------------------------------------------------------------
    ''' Project	 : slBase
    ''' Class	 : Utils
    ''' <summary>
    '''     Check if the TypeBon is a Bon de Commande Typé.
    ''' </summary>
    ''' <param name="typeDeBon">the TypeBon</param>
    ''' <returns>true if it's a Bon de Commande Typé.</returns>
    ''' <remarks>
    '''     La comparaison n'est faite que par bit
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Public Shared Function IsBonCommande(ByVal typeDeBon As TypeBon) As Boolean
        Return (typeDeBon And TypeBon.Gen_Commande) <> 0
    End Function


    ''' -----------------------------------------------------------------------------
    ''' Project	 : slBase
    ''' Class	 : Utils
    ''' <summary>
    '''     Check if the TypeBon is a Bon de Livraison provenant d'une commande
    ''' </summary>
    ''' <param name="typeDeBon">the TypeBon</param>
    ''' <returns>true if it's a Bon de Livraison de commande.</returns>
    ''' -----------------------------------------------------------------------------
    Public Shared Function IsBonLivraisonDeCommande(ByVal typeDeBon As TypeBon) As Boolean
        Return (typeDeBon And TypeBon.Gen_LivraisonDeCommande) <> 0
    End Function

    ''' -----------------------------------------------------------------------------
    ''' Project	 : slBase
    ''' Class	 : Utils
    ''' <summary>
    '''     Check if the TypeBon is a Bon de Livraison de client
    ''' </summary>
    ''' <param name="typeDeBon">the TypeBon</param>
    ''' <returns>true if it's a Bon de Livraison de client.</returns>
    ''' -----------------------------------------------------------------------------
    Public Shared Function IsBonClient(ByVal typeDeBon As TypeBon) As Boolean
        Return (typeDeBon And TypeBon.Gen_BonClient) <> 0
    End Function

    ''' -----------------------------------------------------------------------------
    ''' Project	 : slBase
    ''' Class	 : Utils
    ''' <summary>
    '''     Check if the TypeBon is a Bon de Retro 2 Magasins
    ''' </summary>
    ''' <param name="typedebon">the TypeBon</param>
    ''' <returns>true if it's a Bon de Retro 2 Magasins.</returns>
    ''' -----------------------------------------------------------------------------
    Public Shared Function IsBonRetro2Mag(ByVal typedebon As TypeBon) As Boolean
        Return (typedebon And TypeBon.Gen_Retro2Mag) <> 0
    End Function

    Public Shared Sub EncryptFile(ByVal fileName As String)
        slC.Utils.EncryptFile(fileName)
    End Sub



    Public Shared Sub DecryptFile(ByVal fileName As String)
        slC.Utils.DecryptFile(fileName)
    End Sub

    Public Shared Function ScrambleString(ByVal text As String) As String
        Return slC.Utils.ScrambleString(text)
    End Function

End Class

Public Enum InterfaceLanguage
    None
    English
    Tactile
    NoDescription
    Russian
    Italian
    Spanish
    Undefined
    Africans
    Serbian
    AF = Africans
    EN = English
    FR = None
    Francais = None
    IT = Italian
    Normal = None
    RU = Russian
    SP = Spanish
    SR = Serbian
    Unknown = None
End Enum
