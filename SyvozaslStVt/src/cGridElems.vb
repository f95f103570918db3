''' <summary>
''' Holds the per-article figures shown in document grids: quantity, stock, purchase price and sale
''' price. The abstract base keeps a quantity and a flag that only subclasses can set. The
''' consultation element fills its fields from a data row and reads extra columns only for some
''' document types. The entry element takes its values through constructors, and its prices can be
''' changed later without touching the quantity. The stock-order element derives unit prices from
''' row totals, while the retro element stands alone and holds only stock figures.
''' </summary>
Public MustInherit Class gridElem
    Public qtt As Integer
    Private qttSet As Boolean

    Public Property hasQtt() As Boolean
        Get
            Return qttSet
        End Get
        Protected Set(ByVal value As Boolean)
            qttSet = value
        End Set
    End Property
End Class

Public MustInherit Class gridElemBon
    Inherits gridElem

    Public qttStock As Integer
    Public pa As Double
    Public pv As Double
End Class

Public Class gridElemBonConsult
    Inherits gridElemBon

    Public idArt As Integer

    Public qttRest As Integer

    'stock apres modif
    'dans le cas d'un bon d'achat seulement, c'est l'etat du stock avant enregistrement de l'achat.
    Public qttStockApresModif As Integer

    Public qttStockFourn As Integer

    Public Sub New(ByVal row As C1.Data.C1DataRow, ByVal typeDeBon As slBase.TypeBon)
        idArt = CType(row.Item("idArt"), Integer)
        qtt = CType(row.Item("quantite"), Integer)
        qttStock = CType(row.Item("qteStock"), Integer)
        ' Starts out equal to the current stock; being a public field, it can then be changed
        ' without altering qttStock.
        qttStockApresModif = qttStock
        pa = CType(row.Item("PrixAchat"), Double)
        pv = CType(row.Item("PrixVente"), Double)
        ' The quantity has just been read from the row, so the flag that only subclasses may set
        ' is raised here.
        hasQtt = True


        ' quantiteRest is read only for these document types; for any other type qttRest keeps its
        ' default of 0.
        If slBase.Utils.IsBonCommande(typeDeBon) OrElse slBase.Utils.IsBonLivraisonDeCommande(typeDeBon) Then
            qttRest = CType(row.Item("quantiteRest"), Integer)
        End If

        ' The supplier stock column is read only for this document type; otherwise qttStockFourn
        ' stays 0.
        If slBase.Utils.IsBonRetro2Mag(typeDeBon) Then
            qttStockFourn = CType(row.Item("qteStockFourn"), Integer)
        End If

    End Sub

End Class


Public Class gridElemBonSaisie
    Inherits gridElemBon

    Public idArt As Long
    Public idMag As Integer
    Public paStock As Double
    Public pvStock As Double
    Public pamStock As Double
    Public pvSoldeStock As Double
    Public paExp As Double 'si le mag est mag exp; ne concerne que bons des mags non experts

    Public Sub New(ByVal idArt As Long, ByVal idMag As Integer, ByVal qtt As Integer, ByVal pa As Double, ByVal pv As Double, ByVal pvSoldeStock As Double)
        ' paExp and all four stock figures default to 0 in this short form.
        Me.New(idArt, idMag, qtt, 0, pa, pv, pvSoldeStock, 0, 0, 0, 0)
    End Sub

    Public Sub New(ByVal idArt As Long, ByVal idMag As Integer, ByVal qtt As Integer, ByVal paExp As Double, _
                   ByVal pa As Double, ByVal pv As Double, ByVal pvSoldeStock As Double, ByVal qttStock As Integer, _
                   ByVal paStock As Double, ByVal pvStock As Double, ByVal pamStock As Double)
        Me.idArt = idArt
        Me.pa = pa
        Me.qtt = qtt
        Me.pv = pv
        Me.qttStock = qttStock
        Me.idMag = idMag
        Me.paStock = paStock
        Me.pvStock = pvStock
        Me.pamStock = pamStock
        Me.pvSoldeStock = pvSoldeStock
        Me.paExp = paExp
    End Sub

    Public Sub New(ByVal idArt As Long, ByVal idDest As Integer, ByVal qtt As Integer, ByVal paExp As Double, _
                   ByVal pa As Double, ByVal pv As Double, ByVal qttStockExp As Integer)
        ' idDest is stored as idMag and qttStockExp as qttStock, while pvSoldeStock and the stock
        ' prices are 0.
        Me.New(idArt, idDest, qtt, paExp, pa, pv, 0, qttStockExp, 0, 0, 0)
    End Sub

    'utilise pour changer les prix sans changer la qtt
    Public Sub ChangeValue(ByVal what As gridElemBonSaisieEnum, ByVal newVal As Double)
        ' Only pa and pv are handled; any other enum value leaves the element unchanged.
        Select Case what
            Case gridElemBonSaisieEnum.pa
                pa = newVal
            Case gridElemBonSaisieEnum.pv
                pv = newVal
        End Select
    End Sub

End Class

Public Class gridElemStockCom
    Inherits gridElemBon

    Public idLigne As Integer
    Public qttRest As Integer
    Public Sub New(ByVal row As C1.Data.C1DataRow)
        ' idLigne takes the value of the idArt column.
        idLigne = CType(row.Item("idArt"), Integer)
        qtt = CType(row.Item("qteCom"), Integer)
        ' The total is divided by the ordered quantity and rounded through CMoney, so PAT 30 with
        ' qteCom 4 gives a unit price of 7.5. With qteCom 0, the Double division yields Infinity
        ' or NaN before CMoney runs.
        pa = slCommun.CV.CMoney(CDbl(row.Item("PAT")) / qtt)
        pv = slCommun.CV.CMoney(CDbl(row.Item("PVT")) / qtt)
        qttRest = CType(row.Item("qteRest"), Integer)
    End Sub

End Class

Public Class gridElemRetro

    Public qttStock As Integer
    Public pvStock As Double
    Public pamStock As Double
    Public dernierPA As Double

    Public Sub New(ByVal qttStock As Integer, ByVal dernierPA As Double, ByVal pamStock As Double, ByVal pvStock As Double)
        Me.qttStock = qttStock
        Me.pvStock = pvStock
        Me.pamStock = pamStock
        Me.dernierPA = dernierPA
    End Sub

End Class
