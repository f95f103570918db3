' Holds the option flags and column-index enums for the frmCaisseEdit form. The nested csList
' class has two routines that write into the caisseOpt structure. The display routine sets nine
' shared flags: all of them True except hideModel. The print routine sets the same nine, then also
' turns on modeRegl, numVente, printRecap and printMainCourante, and sets printMode to 2. Neither
' routine resets the other fields, so those keep whatever values they already had.
Imports Syvoza.slBase.cDataGridDef

Imports System.Xml.Serialization
Imports C1.Win.C1FlexGrid
Imports Syvoza.slConnect.cDBConn
Imports Syvoza.slConnect.cHandleError
Imports Syvoza.slTools
Imports C1.Win.C1Chart

Partial Public Class frmCaisseEdit
    Inherits slBaseGrid.frmBaseRech

    ''' <summary>
    ''' lastOpt comes after the real entries, so its value, 2, equals the number of option kinds
    ''' listed before it.
    ''' </summary>
    Private Enum csOptListEnum
        printOpt
        displayOpt
        lastOpt
    End Enum

    Partial Private Class csList

        ''' <summary>
        ''' This is the same as the display set plus four print-only flags. printMode is the only
        ''' non-Boolean field it touches.
        ''' </summary>
        Private Sub InitializePrintOptions()
            caisseOpt.fourn = True
            caisseOpt.cat = True
            caisseOpt.sCat = True
            caisseOpt.hideModel = False
            caisseOpt.coul = True
            caisseOpt.tail = True
            caisseOpt.idArt = True
            caisseOpt.pVendu = True
            caisseOpt.remise = True
            caisseOpt.modeRegl = True
            caisseOpt.numVente = True
            caisseOpt.printRecap = True
            caisseOpt.printMainCourante = True
            caisseOpt.printMode = 2
        End Sub

        Private Sub InitializeDisplayOptions()
            caisseOpt.fourn = True
            caisseOpt.cat = True
            caisseOpt.sCat = True
            caisseOpt.hideModel = False
            caisseOpt.coul = True
            caisseOpt.tail = True
            caisseOpt.idArt = True
            caisseOpt.pVendu = True
            caisseOpt.remise = True
        End Sub

    End Class

    ''' <summary>
    ''' Each field starts at False, 0 or Nothing until it is assigned, including isInitialized. Only
    ''' some flags are ever set by the two init routines.
    ''' </summary>
    Public Structure csOpt
        Public isInitialized As Boolean
        Public printRecap As Boolean
        Public printTotalRegl As Boolean
        Public printStatJour As Boolean
        Public printObjJour As Boolean
        Public printListeVendeurs As Boolean
        Public printMainCourante As Boolean
        Public printListePaiements As Boolean
        Public printListeAnnulations As Boolean
        Public printListeDepenses As Boolean
        Public printRemisesBanque As Boolean
        Public printVentilationCateg As Boolean
        Public printVentilationFourn As Boolean
        Public printAllDays As Boolean
        Public printMode As Integer
        Public fourn As Boolean
        Public cat As Boolean
        Public sCat As Boolean
        Public crit As Boolean
        Public coul As Boolean
        Public tail As Boolean
        Public longueur As Boolean
        Public numVente As Boolean
        Public idArt As Boolean
        Public pVendu As Boolean
        Public pVente As Boolean
        Public pAchat As Boolean
        Public remise As Boolean
        Public remisePourcent As Boolean
        Public motifRemise As Boolean
        Public modeRegl As Boolean
        Public vendeur As Boolean
        Public heure As Boolean
        Public stocks As Boolean
        Public autreStock As Integer
        Public autreStockLbl As String
        Public vtCanceled As Boolean
        Public hideModel As Boolean
    End Structure

    ''' <summary>
    ''' Column indexes start at id = 0, so lastCol (6) equals the number of columns defined before
    ''' it.
    ''' </summary>
    Private Enum vendColdef
        id
        nom
        CA
        remise
        piecesVt
        panMoy
        lastCol
    End Enum

    ''' <summary>
    ''' Here lastCol works out to 15, the count of the columns listed above it.
    ''' </summary>
    Private Enum vtColDef
        idCaisse
        idArt
        fourn
        cat
        scat
        model
        coul
        taille
        longueur
        remise
        motifRemise
        qte
        tva
        pv
        idTicketLigne
        lastCol
    End Enum

End Class

''' <summary>
''' All three totals start at 0 when an instance is created.
''' </summary>
Class cVentilationLine
    Public qte, pVendu, remises As Double
End Class
