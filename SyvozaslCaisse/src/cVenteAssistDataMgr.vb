''' <summary>
''' Données de l'assistant de vente (ucVenteAssist): catégories, sous-catégories d'une catégorie
''' et articles d'une sous-catégorie, lus dans la base à la première demande puis gardés.
''' </summary>
Public Class cVenteAssistDataMgr

    Public Class cIdNom
        Public Property id As Long
        Public Property nom As String
    End Class

    Private _categList As Dictionary(Of Integer, String)
    Private ReadOnly scatLists As New Dictionary(Of Integer, Dictionary(Of Integer, String))
    Private ReadOnly artLists As New Dictionary(Of Integer, Dictionary(Of Long, String))

    Private Shared Function Query(ByVal sql As String, ByVal ParamArray params() As Object) As List(Of cIdNom)
        Using dc As New dcCaisseDataContext(slConnect.defs.gDBConfigMgr.cxString)
            Return dc.ExecuteQuery(Of cIdNom)(sql, params).ToList
        End Using
    End Function

    Public ReadOnly Property categList As Dictionary(Of Integer, String)
        Get
            ' Hors connexion, pas de catégories: seul l'article divers est proposé.
            If Not slConnect.defs.gTxMgr.isConnected Then Return New Dictionary(Of Integer, String)
            If _categList Is Nothing Then
                _categList = Query("SELECT CAST(id AS bigint) AS id, nom FROM dbo.Categorie ORDER BY nom").ToDictionary(Function(c) CInt(c.id), Function(c) c.nom)
            End If
            Return _categList
        End Get
    End Property

    ''' <summary>Sous-catégories de la catégorie; "." regroupe les articles rangés directement dans la catégorie</summary>
    Public Function SousCategList(ByVal idCat As Integer) As Dictionary(Of Integer, String)
        If Not scatLists.ContainsKey(idCat) Then
            scatLists(idCat) = Query("SELECT CAST(id AS bigint) AS id, nom FROM dbo.SousCategorie WHERE idCat = {0} ORDER BY nom", idCat).ToDictionary(Function(c) CInt(c.id), Function(c) c.nom)
        End If
        Return scatLists(idCat)
    End Function

    ''' <summary>Articles de la sous-catégorie (libellé du modèle); Nothing s'il n'y en a pas</summary>
    Public Function ArticleList(ByVal idScat As Integer) As Dictionary(Of Long, String)
        If Not artLists.ContainsKey(idScat) Then
            Dim lst = Query("SELECT a.id, m.nom FROM dbo.Article a JOIN dbo.Model m ON m.id = a.idMod WHERE m.idSCat = {0} ORDER BY m.nom, a.id", idScat)
            artLists(idScat) = If(lst.Count = 0, Nothing, lst.ToDictionary(Function(a) a.id, Function(a) a.nom))
        End If
        Return artLists(idScat)
    End Function

End Class
