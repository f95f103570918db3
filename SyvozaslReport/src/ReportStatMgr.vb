Imports System.Data.SqlClient
Imports Syvoza.slCommun
Imports Syvoza.slBase
Imports Syvoza.slConnect
Imports Syvoza.slTools

'Description de la classe de base servant à la récupération des informations 
'de statistique pour les réparitions.
Public Class cBaseStatReport
    Protected pr As cProcExec
    Protected extParam As Integer
    Protected idSCat As Integer
    ''' <summary>
    ''' Running totals over the rows read by FillGrid. They are never reset, and in compare mode
    ''' they also collect the comparison rows that matched.
    ''' </summary>
    Public PV As Double = 0
    Public PA As Double = 0
    Public PVHT As Double = 0
    ''' <summary>
    ''' Same rule as in cBaseStockReport: 0 by default or when useAllCrit is True, and 1 when it
    ''' is False.
    ''' </summary>
    Private filterCrit As Byte
    ''' <summary>
    ''' Sent on every FillGrid call, and 0 until setIdVendeur is used.
    ''' </summary>
    Private idVendeur As Integer

    Public WriteOnly Property useAllCrit() As Boolean
        Set(ByVal value As Boolean)
            If value Then
                filterCrit = 0
            Else
                filterCrit = 1
            End If
        End Set
    End Property

    Public WriteOnly Property setIdVendeur() As Integer
        Set(ByVal value As Integer)
            idVendeur = value
        End Set
    End Property

    Public Sub New(ByVal procName As String, Optional ByVal extendedParam As Integer = -1, Optional ByVal sCat As Integer = -1)
        pr = New cProcExec(procName)
        extParam = extendedParam
        idSCat = sCat
    End Sub

    'Description de la procédure permettant de réaliser l'ajout des différents
    'paramètres spécifiques à chaque requete avant son exécution
    Protected Overridable Sub AddExtendedParam()
        If idSCat > 0 Then
            pr.AddParam("idSCat", idSCat)
        End If
    End Sub

    'Description de la procédure de remplissage du grid avec les informations
    Public Function FillGrid(ByVal fGrid As C1.Win.C1FlexGrid.C1FlexGrid, ByVal ctrlDate As ucDateRange, ByVal stat As slCommun.defs.TypeStatEnum, ByVal compareMode As Boolean, ByVal compareAVMode As Boolean) As Integer
        Dim i As Integer = 0
        pr.AddParam("user", gDBConfigMgr.userId)
        pr.AddParam("filtercrit", filterCrit)
        ' Unlike the stock reports, the date range and typestat are always sent, whatever
        ' extParam is.
        pr.AddParam("datedebut", ctrlDate.StartDateStr)
        pr.AddParam("datefin", ctrlDate.EndDateStr)
        pr.AddParam("typestat", stat)
        pr.AddParam("idVendeur", idVendeur)
        If extParam <> -1 Then
            AddExtendedParam()
        End If
        Dim dr As SqlDataReader = pr.ExecReader
        Dim mRow As Integer
        If compareMode Then
            While dr.Read
                ' Searches column 1 (libelle) from row 1 for a whole, case-insensitive match,
                ' wrapping round. A result of -1 means the label is absent, and that reader
                ' row is dropped. When labels repeat, only the first match found gets the
                ' values.
                mRow = fGrid.FindRow(dr.GetString(0), 1, 1, False, True, True)
                If mRow <> -1 Then
                    With fGrid.Rows(mRow)
                        .Item(statColDef.qteComp) = dr.GetInt32(statRetCols.Quantite)
                        ' With compareAVMode, sales stats compare on the sale price and other
                        ' stats compare on the purchase price. Without compareAVMode, the
                        ' plain amount column is used.
                        If compareAVMode Then
                            If stat = slCommun.defs.TypeStatEnum.Vente Then
                                .Item(statColDef.mntComp) = dr.GetDecimal(statRetCols.PrixVente)
                            Else
                                .Item(statColDef.mntComp) = dr.GetDecimal(statRetCols.PrixAchat)
                            End If
                        Else
                            .Item(statColDef.mntComp) = dr.GetDecimal(statRetCols.Montant)
                        End If
                        ' Unlike AddLine, there is no -DIVERS- exclusion here, and PVHT is not
                        ' accumulated.
                        PA += dr.GetDecimal(statRetCols.PrixAchat)
                        PV += dr.GetDecimal(statRetCols.PrixVente)
                        ' When the purchase price is 0, the ratio cell keeps its previous
                        ' content instead of being set to 0.
                        If dr.GetDecimal(statRetCols.PrixAchat) <> 0 Then
                            .Item(statColDef.tauxComp) = Math.Round(dr.GetDecimal(statRetCols.PrixVente) / dr.GetDecimal(statRetCols.PrixAchat), 2)
                        End If
                    End With
                End If
            End While
            ' This runs after all reader rows so that every grid row, matched or not, gets its
            ' differences.
            ProcessDifferenceCols(fGrid, stat, compareAVMode)
        Else
            While dr.Read()
                i += 1
                AddLine(fGrid, dr)
            End While
        End If

        dr.Close()
        pr.Dispose()
        Return i
    End Function

    Private Sub AddLine(ByVal fGrid As C1.Win.C1FlexGrid.C1FlexGrid, ByVal myReader As SqlClient.SqlDataReader)
        Dim nrow As C1.Win.C1FlexGrid.Row
        nrow = fGrid.Rows.Add
        nrow(colDef.rang) = fGrid.Rows.Count - 2
        nrow(colDef.libelle) = myReader.GetString(statRetCols.Label)
        nrow(colDef.quantite) = myReader.GetInt32(statRetCols.Quantite)
        nrow(colDef.montant) = myReader.GetDecimal(statRetCols.Montant)
        ' The -DIVERS- row is kept out of the PA and PV totals but still counts in PVHT.
        If CStr(nrow.Item(colDef.libelle)) <> "-DIVERS-" Then
            PA += myReader.GetDecimal(statRetCols.PrixAchat)
            PV += myReader.GetDecimal(statRetCols.PrixVente)
        End If
        PVHT += myReader.GetDecimal(statRetCols.PrixVenteHT)
        ' Both the ratio and the gain need a non-zero purchase price, and otherwise both are
        ' 0. For example, PV 240, PA 100 and PVHT 200 give a taux of 2.4 and a gain of 100.
        If myReader.GetDecimal(statRetCols.PrixAchat) <> 0 Then
            nrow(statColDef.taux) = Math.Round(myReader.GetDecimal(statRetCols.PrixVente) / myReader.GetDecimal(statRetCols.PrixAchat), 2)
            nrow(statColDef.gain) = Math.Round(myReader.GetDecimal(statRetCols.PrixVenteHT) - myReader.GetDecimal(statRetCols.PrixAchat), 2)
        Else
            nrow(statColDef.taux) = 0
            nrow(statColDef.gain) = 0
        End If
    End Sub

    ''' <summary>
    ''' For plain mode or purchase stats, the difference is current minus comparison, for
    ''' example 120 - 100 = 20. For sales comparisons it is comparison minus current. Rows that
    ''' found no match have an empty comparison cell, which CInt and CDbl turn into 0, so their
    ''' difference equals the current value.
    ''' </summary>
    Private Sub ProcessDifferenceCols(ByVal fGrid As C1.Win.C1FlexGrid.C1FlexGrid, ByVal stat As slCommun.defs.TypeStatEnum, ByVal compareStatMode As Boolean)
        For i As Integer = fGrid.Rows.Fixed To fGrid.Rows.Count - 1
            With fGrid.Rows(i)
                If Not compareStatMode OrElse stat = slCommun.defs.TypeStatEnum.Achat Then
                    .Item(statColDef.qteDiff) = CInt(.Item(colDef.quantite)) - CInt(.Item(statColDef.qteComp))
                    .Item(statColDef.mntDiff) = CDbl(.Item(colDef.montant)) - CDbl(.Item(statColDef.mntComp))
                Else
                    .Item(statColDef.qteDiff) = CInt(.Item(statColDef.qteComp)) - CInt(.Item(colDef.quantite))
                    .Item(statColDef.mntDiff) = CDbl(.Item(statColDef.mntComp)) - CDbl(.Item(colDef.montant))
                End If
            End With
        Next
    End Sub
End Class

'Description de la classe permettant de récupérer les informations de statistique
'pour une catégorie passée en paramètre/ répartis par fournisseur   
Public Class cStatFourn : Inherits cBaseStatReport
    Public Sub New(ByVal idCat As Integer, ByVal idSCat As Integer)
        MyBase.New("R_RepartStatFournCat", idCat, idSCat)
    End Sub

    Protected Overrides Sub AddExtendedParam()
        pr.AddParam("idCat", extParam)
        MyBase.AddExtendedParam()
    End Sub
End Class

'Description de la classe permettant de récupérer les informations de statistique
'pour un fournisseur passé en paramètre/ répartis par catégories
Public Class cStatCat : Inherits cBaseStatReport
    Public Sub New(ByVal idFourn As Integer)
        MyBase.New("R_RepartStatCatFourn", idFourn)
    End Sub

    ''' <summary>
    ''' The base method is not called, so idSCat is never sent.
    ''' </summary>
    Protected Overrides Sub AddExtendedParam()
        pr.AddParam("idFourn", extParam)
    End Sub
End Class

'Description de la classe permettant de récupérer les informations de statistique
'pour une catégorie passée en paramètre/ répartis par sous-catégrorie   
Public Class cStatSousCat : Inherits cBaseStatReport
    Public Sub New(ByVal idCat As Integer)
        MyBase.New("R_RepartStatSousCatCat", idCat)
    End Sub

    Protected Overrides Sub AddExtendedParam()
        pr.AddParam("idCat", extParam)
    End Sub
End Class

'Description de la classe permettant de récupérer les informations de statistique
'pour une catégorie passée en paramètre/ répartis par couleurs
Public Class cStatCouleur : Inherits cBaseStatReport
    Public Sub New(ByVal idCat As Integer, ByVal idSCat As Integer)
        MyBase.New("R_RepartStatCoulCat", idCat, idSCat)
    End Sub

    Protected Overrides Sub AddExtendedParam()
        pr.AddParam("idCat", extParam)
        MyBase.AddExtendedParam()
    End Sub
End Class

'Description de la classe permettant de récupérer les informations de statistique
'pour une catégorie passée en paramètre/ répartis par tailles
Public Class cStatTaille : Inherits cBaseStatReport
    Public Sub New(ByVal idCat As Integer, ByVal idSCat As Integer)
        MyBase.New("R_RepartStatTailleCat", idCat, idSCat)
    End Sub

    Protected Overrides Sub AddExtendedParam()
        pr.AddParam("idCat", extParam)
        MyBase.AddExtendedParam()
    End Sub
End Class

'Description de la classe permettant de récupérer les informations de statistique
'pour une fournisseur passé en paramètre/ répartis par référence
Public Class cStatModelFourn : Inherits cBaseStatReport
    Public Sub New(ByVal idFourn As Integer)
        MyBase.New("R_RepartStatModFourn", idFourn)
    End Sub

    Protected Overrides Sub AddExtendedParam()
        pr.AddParam("idFourn", extParam)
    End Sub
End Class

'Description de la classe permettant de récupérer les informations de statistique
'pour une catégorie passée en paramètre/ répartis par référence
Public Class cStatModelCat : Inherits cBaseStatReport
    Public Sub New(ByVal idCat As Integer, ByVal idSCat As Integer)
        MyBase.New("R_RepartStatModCat", idCat, idSCat)
    End Sub

    Protected Overrides Sub AddExtendedParam()
        pr.AddParam("idCat", extParam)
        MyBase.AddExtendedParam()
    End Sub
End Class

'Description de la classe permettant de récupérer les informations de statistique
'du point de vente répartis par catégories afin de créer le bilan Magasin
Public Class cStatBoutique : Inherits cBaseStatReport
    Public Sub New()
        MyBase.New("R_RepartStatBoutique", MyPoste.PosteId)
    End Sub

    Protected Overrides Sub AddExtendedParam()
        pr.AddParam("idPoste", extParam)
    End Sub
End Class

'Description de la classe permettant de récupérer les informations de statistique
'pour un fournisseurs passé en paramètre/ répartis par boutique
Public Class cStatBoutiqueFourn : Inherits cBaseStatReport
    Public Sub New(ByVal idFourn As Integer)
        MyBase.New("R_RepartStatBoutiqueFournCat", idFourn)
    End Sub

    ''' <summary>
    ''' R_RepartStatBoutiqueFournCat serves both this class and cStatBoutiqueCat, and the key
    ''' this class does not use is sent as 0.
    ''' </summary>
    Protected Overrides Sub AddExtendedParam()
        pr.AddParam("idFourn", extParam)
        pr.AddParam("idCat", 0)
    End Sub
End Class

'Description de la classe permettant de récupérer les informations de statistique
'pour une catégorie passée en paramètre/ répartis par boutique
Public Class cStatBoutiqueCat : Inherits cBaseStatReport
    Public Sub New(ByVal idCat As Integer, ByVal idSCat As Integer)
        MyBase.New("R_RepartStatBoutiqueFournCat", idCat, idSCat)
    End Sub

    Protected Overrides Sub AddExtendedParam()
        pr.AddParam("idFourn", 0)
        pr.AddParam("idCat", extParam)
        MyBase.AddExtendedParam()
    End Sub
End Class
