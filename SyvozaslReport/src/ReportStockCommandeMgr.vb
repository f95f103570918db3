Imports Syvoza.slConnect
Imports Syvoza.slBase
Imports Syvoza.slTools
Imports Syvoza.slCommun

'Description de la classe de base servant à la récupération des informations 
'de stock/commande pour les réparitions.
Public Class cBaseStockReport
    Protected pr As cProcExec
    Protected extParam As Integer
    Protected idSCat As Integer
    ''' <summary>
    ''' Passed to the procedure as filtercrit. It is 0 when useAllCrit is set to True, and 1
    ''' when it is set to False. If useAllCrit is never set, the Byte default of 0 is sent.
    ''' </summary>
    Private filterCrit As Byte

    ' Report kinds listed by frmRepartStock; each has the value of the frmRepartBase.typeEtat
    ' state that it is, so the base form shows the filters of that state.
    Public Const crFourn As Integer = 0
    Public Const crCat As Integer = 1
    Public Const crPriceBuy As Integer = 2
    Public Const crPriceSell As Integer = 3
    Public Const crSCat As Integer = 4
    Public Const crColor As Integer = 5
    Public Const crSize As Integer = 6
    Public Const crBoutFourn As Integer = 9
    Public Const crBoutCat As Integer = 10
    Public Const crFournCom As Integer = 15
    Public Const crCatCom As Integer = 16
    Public Const crMag As Integer = 17
    Public Const crCritere As Integer = 18

    ''' <summary>
    ''' Set this before FillGrid, because filterCrit is read and sent only there.
    ''' </summary>
    Public WriteOnly Property useAllCrit() As Boolean
        Set(ByVal value As Boolean)
            If value Then
                filterCrit = 0
            Else
                filterCrit = 1
            End If
        End Set
    End Property


    ''' <summary>
    ''' When extendedParam is -1, FillGrid skips AddExtendedParam entirely, so no subclass
    ''' parameter and no idSCat is sent. sCat is sent only when it is greater than 0.
    ''' </summary>
    Public Sub New(ByVal procName As String, Optional ByVal extendedParam As Integer = -1, Optional ByVal sCat As Integer = -1)
        pr = New cProcExec(procName)
        extParam = extendedParam
        idSCat = sCat
    End Sub

    'Description de la procédure permettant de réaliser l'ajout des différents
    'paramètres spécifiques à chaque requete avant son exécution
    Protected Overridable Sub AddExtendedParam()
        ' The default of -1 and a value of 0 both mean no sub-category filter, and the
        ' parameter is then left out.
        If idSCat > 0 Then
            pr.AddParam("idSCat", idSCat)
        End If
    End Sub

    'Description de la procédure de remplissage du grid avec les informations
    Public Function FillGrid(ByVal fGrid As C1.Win.C1FlexGrid.C1FlexGrid, ByVal typeStock As Boolean) As Integer
        Dim i As Integer = 0
        pr.AddParam("user", gDBConfigMgr.userId)
        pr.AddParam("filtercrit", filterCrit)
        ' With extParam at -1, only user and filtercrit reach the procedure.
        If extParam <> -1 Then
            AddExtendedParam()
        End If
        Dim dr As Data.SqlClient.SqlDataReader = pr.ExecReader

        While dr.Read()
            i += 1
            If typeStock Then
                AddLine(fGrid, dr)
            Else
                AddLineCommande(fGrid, dr)
            End If
        End While
        dr.Close()
        pr.Dispose()
        Return i
    End Function

    Private Sub AddLine(ByVal fgrid As C1.Win.C1FlexGrid.C1FlexGrid, ByVal myReader As Data.SqlClient.SqlDataReader)
        Dim nrow As C1.Win.C1FlexGrid.Row
        nrow = fgrid.Rows.Add
        ' The rank is counted from the header. With one fixed row, the first added row makes
        ' Count 2 and so gets rank 0.
        nrow(colDef.rang) = fgrid.Rows.Count - 2
        ' Reader positions follow stockRetCols: 0 is the label, 1 is Montant, 2 is PV and 3 is
        ' Quantite.
        nrow(colDef.libelle) = myReader.GetString(0)
        nrow(colDef.quantite) = myReader.GetInt32(3)
        ' Users without Utils.CanViewPA see column 2 instead of column 1 in the amount column.
        If slCommun.Utils.CanViewPA Then
            nrow(colDef.montant) = myReader.GetDecimal(1)
        Else
            nrow(colDef.montant) = myReader.GetDecimal(2)
        End If
    End Sub

    Private Sub AddLineCommande(ByVal fgrid As C1.Win.C1FlexGrid.C1FlexGrid, ByVal myReader As Data.SqlClient.SqlDataReader)
        Dim nrow As C1.Win.C1FlexGrid.Row
        nrow = fgrid.Rows.Add
        nrow(colDef.rang) = fgrid.Rows.Count - 2
        ' Reader positions follow stockCommRetCols. Ordinal 1 (Quantite) is not read.
        nrow(colDef.libelle) = myReader.GetString(0)
        nrow(colDef.montant) = myReader.GetDecimal(2)
        nrow(stockColDef.mntComm) = myReader.GetDecimal(4)
        nrow(stockColDef.mntARec) = myReader.GetDecimal(6)
        ' The received amount is taken from the two cells just written, so those cells must be
        ' set first. For example, 1000 ordered with 250 still to receive gives 750.
        nrow(stockColDef.mntRecu) = CDbl(nrow(stockColDef.mntComm)) - CDbl(nrow(stockColDef.mntARec))
        nrow(stockColDef.qteComm) = myReader.GetInt32(3)
        nrow(stockColDef.qteARec) = myReader.GetInt32(5)
        ' Quantities are worked out the same way. For example, 40 ordered with 10 still to
        ' receive gives 30.
        nrow(stockColDef.qteRecu) = CInt(nrow(stockColDef.qteComm)) - CInt(nrow(stockColDef.qteARec))
        nrow(stockColDef.pv) = myReader.GetDecimal(7)
        nrow(stockColDef.pa) = myReader.GetDecimal(8)
        ' Decimal division by zero throws, so a zero in column 8 gives a margin of 0.
        ' Otherwise the margin is column 7 divided by column 8, for example 150 / 60 = 2.5.
        If myReader.GetDecimal(8) = 0 Then
            nrow(stockColDef.margePrev) = 0
        Else
            nrow(stockColDef.margePrev) = Math.Round(myReader.GetDecimal(7) / myReader.GetDecimal(8), 2)
        End If
    End Sub

End Class

'Description de la classe permettant de récupérer les informations de stock
'pour une catégorie passée en paramètre/ répartis par fournisseur
Public Class cStockFourn : Inherits cBaseStockReport
    Public Sub New(ByVal idCat As Integer, ByVal idscat As Integer)
        MyBase.New("R_RepartStockFournCat", idCat, idscat)
    End Sub

    ''' <summary>
    ''' idCat is added first, and then the base adds idSCat only when it is positive.
    ''' </summary>
    Protected Overrides Sub AddExtendedParam()
        pr.AddParam("idCat", extParam)
        MyBase.AddExtendedParam()
    End Sub
End Class

'Description de la classe permettant de récupérer les informations de stock
'pour une catégorie passée en paramètre/ répartis par sous-catégrorie   
Public Class cStockSousCat : Inherits cBaseStockReport
    Public Sub New(ByVal idCat As Integer)
        MyBase.New("R_RepartStockSousCatCat", idCat)
    End Sub

    ''' <summary>
    ''' The base method is not called, so this breakdown never sends idSCat.
    ''' </summary>
    Protected Overrides Sub AddExtendedParam()
        pr.AddParam("idCat", extParam)
    End Sub
End Class

'Description de la classe permettant de récupérer les informations de stock
'pour une catégorie passée en paramètre/ répartis par tailles
Public Class cStockTaille : Inherits cBaseStockReport
    Public Sub New(ByVal idCat As Integer, ByVal idscat As Integer)
        MyBase.New("R_RepartStockTailleCat", idCat, idscat)
    End Sub

    Protected Overrides Sub AddExtendedParam()
        pr.AddParam("idCat", extParam)
        MyBase.AddExtendedParam()
    End Sub
End Class

'Description de la classe permettant de récupérer les informations de stock
'pour une catégorie passée en paramètre/ répartis par couleurs
Public Class cStockCoul : Inherits cBaseStockReport
    Public Sub New(ByVal idCat As Integer, ByVal idSCat As Integer)
        MyBase.New("R_RepartStockCoulCat", idCat, idSCat)
    End Sub

    Protected Overrides Sub AddExtendedParam()
        pr.AddParam("idCat", extParam)
        MyBase.AddExtendedParam()
    End Sub
End Class

'Description de la classe permettant de récupérer les informations de stock
'pour un fournisseurs passé en paramètre/ répartis par boutique
Public Class cStockBoutFourn : Inherits cBaseStockReport
    Public Sub New(ByVal idFourn As Integer)
        MyBase.New("R_RepartStockBoutique", idFourn)
    End Sub

    ''' <summary>
    ''' R_RepartStockBoutique is shared with cStockBoutCat, and the key this class does not use
    ''' is sent as 0.
    ''' </summary>
    Protected Overrides Sub AddExtendedParam()
        pr.AddParam("idFourn", extParam)
        pr.AddParam("idCat", 0)
    End Sub
End Class

'Description de la classe permettant de récupérer les informations de stock
'pour une catégorie passée en paramètre/ répartis par boutique
Public Class cStockBoutCat : Inherits cBaseStockReport
    Public Sub New(ByVal idCat As Integer, ByVal idSCat As Integer)
        MyBase.New("R_RepartStockBoutique", idCat, idSCat)
    End Sub

    Protected Overrides Sub AddExtendedParam()
        pr.AddParam("idFourn", 0)
        pr.AddParam("idCat", extParam)
        MyBase.AddExtendedParam()
    End Sub
End Class

'Description de la classe permettant de récupérer les informations de stock
'pour un fournisseurs passé en paramètre/ répartis par catégorie
Public Class cStockCat : Inherits cBaseStockReport
    Public Sub New(ByVal idFourn As Integer)
        MyBase.New("R_RepartStockCatFourn", idFourn)
    End Sub

    Protected Overrides Sub AddExtendedParam()
        pr.AddParam("idFourn", extParam)
    End Sub
End Class

'Description de la classe permettant de récupérer les informations de stock
'sur les commandes répartis par fournisseurs
Public Class cStockCommFourn : Inherits cBaseStockReport
    Private mDateDebut As String
    Private mDateFin As String
    Private datelivcom As Integer
    Private aRecevoir As Integer
    Public Sub New(ByVal idCat As Integer, ByVal idSCat As Integer, ByVal datedebut As String, ByVal datefin As String, ByVal dateLivraison As Boolean, ByVal aRecevoir As Boolean)
        ' When idCat is -1, FillGrid skips AddExtendedParam, so the dates and the two flags
        ' are not sent either.
        MyBase.New("R_RepartStockCommandeFourn", idCat, idSCat)
        mDateDebut = datedebut
        mDateFin = datefin
        ' The two Boolean options are passed to the procedure as the integers 0 and 1.
        datelivcom = IIf(dateLivraison, 1, 0)
        Me.aRecevoir = IIf(aRecevoir, 1, 0)

    End Sub

    Protected Overrides Sub AddExtendedParam()
        pr.AddParam("idCat", extParam)
        ' The date strings are sent exactly as the caller supplied them.
        pr.AddParam("datedebut", mDateDebut)
        pr.AddParam("datefin", mDateFin)
        pr.AddParam("datelivcom", datelivcom)
        pr.AddParam("aRecevoir", aRecevoir)
        MyBase.AddExtendedParam()
    End Sub
End Class

'Description de la classe permettant de récupérer les informations de stock
'sur les commandes répartis par catégories
Public Class cStockCommCat : Inherits cBaseStockReport
    Private mDateDebut As String
    Private mDateFin As String
    Private datelivcom As Integer
    Private aRecevoir As Integer
    Public Sub New(ByVal idFourn As Integer, ByVal datedebut As String, ByVal datefin As String, ByVal dateLivraison As Boolean, ByVal aRecevoir As Boolean)
        MyBase.New("R_RepartStockCommandeCat", idFourn)
        mDateDebut = datedebut
        mDateFin = datefin
        datelivcom = IIf(dateLivraison, 1, 0)
        Me.aRecevoir = IIf(aRecevoir, 1, 0)
    End Sub

    ''' <summary>
    ''' The base method is not called, so idSCat is never sent here.
    ''' </summary>
    Protected Overrides Sub AddExtendedParam()
        pr.AddParam("idFourn", extParam)
        pr.AddParam("datedebut", mDateDebut)
        pr.AddParam("datefin", mDateFin)
        pr.AddParam("datelivcom", datelivcom)
        pr.AddParam("aRecevoir", aRecevoir)
    End Sub
End Class
