' Maps a SQL Server database through LINQ to SQL. The DataContext exposes one Table(Of T) per
' entity class for querying and change tracking, and wraps stored procedures as methods. Each
' constructor passes its connection and a mapping source to the base DataContext; unless another
' is given, that source is the shared attribute-based one, so mappings are read from the entity
' classes' attributes. Each procedure wrapper runs ExecuteMethodCall, which reflects on the
' calling method to find its Function and Parameter attributes and runs the procedure. The wrapper
' then copies output parameters back by position into its ByRef arguments and returns the
' procedure's integer return value or its row set.
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Reflection
Imports Syvoza.slCommun.Constantes
Imports Syvoza.slCommun.Enumerations

<Database(Name:="Detail")> _
Public Class dcModelDataContext
    Inherits System.Data.Linq.DataContext

    ''' <summary>
    ''' Shared, so the mapping model read from the attributes is reused by every context created
    ''' without an explicit mapping source, rather than rebuilt per instance.
    ''' </summary>
    Private Shared mappingSource As System.Data.Linq.Mapping.MappingSource = New AttributeMappingSource()

    Public Sub New()
        ' The parameterless form takes its connection string from the application settings entry
        ' DetailConnectionString.
        MyBase.New(My.MySettings.Default.DetailConnectionString, mappingSource)
    End Sub

    Public Sub New(ByVal connection As String)
        MyBase.New(connection, mappingSource)
    End Sub

    Public Sub New(ByVal connection As System.Data.IDbConnection)
        MyBase.New(connection, mappingSource)
    End Sub

    ''' <summary>
    ''' These overloads let a caller supply a different mapping source; the parameter shadows the
    ''' shared field, so the shared attribute mapping is not used here.
    ''' </summary>
    Public Sub New(ByVal connection As String, ByVal mappingSource As System.Data.Linq.Mapping.MappingSource)
        MyBase.New(connection, mappingSource)
    End Sub

    Public Sub New(ByVal connection As System.Data.IDbConnection, ByVal mappingSource As System.Data.Linq.Mapping.MappingSource)
        MyBase.New(connection, mappingSource)
    End Sub

    Public ReadOnly Property FournMag() As System.Data.Linq.Table(Of FournMag)
        Get
            ' GetTable returns this context's table for the entity type; queries on it run only
            ' when enumerated, and inserts or deletes reach the database only at SubmitChanges.
            Return Me.GetTable(Of FournMag)()
        End Get
    End Property

    Public ReadOnly Property Categorie() As System.Data.Linq.Table(Of Categorie)
        Get
            Return Me.GetTable(Of Categorie)()
        End Get
    End Property

    Public ReadOnly Property Critere() As System.Data.Linq.Table(Of EColis.Critere)
        Get
            ' Critere, like Coli and ColisDetail further down, is an entity type from the EColis
            ' namespace.
            Return Me.GetTable(Of EColis.Critere)()
        End Get
    End Property

    Public ReadOnly Property SousCategorie() As System.Data.Linq.Table(Of SousCategorie)
        Get
            Return Me.GetTable(Of SousCategorie)()
        End Get
    End Property

    Public ReadOnly Property Cat_Gri() As System.Data.Linq.Table(Of Cat_Gri)
        Get
            Return Me.GetTable(Of Cat_Gri)()
        End Get
    End Property

    Public ReadOnly Property Mod_Crit() As System.Data.Linq.Table(Of Mod_Crit)
        Get
            Return Me.GetTable(Of Mod_Crit)()
        End Get
    End Property

    Public ReadOnly Property Article() As System.Data.Linq.Table(Of Article)
        Get
            Return Me.GetTable(Of Article)()
        End Get
    End Property

    Public ReadOnly Property CategMonoArts() As System.Data.Linq.Table(Of CategMonoArt)
        Get
            Return Me.GetTable(Of CategMonoArt)()
        End Get
    End Property

    Public ReadOnly Property Grilles() As System.Data.Linq.Table(Of Grille)
        Get
            Return Me.GetTable(Of Grille)()
        End Get
    End Property

    Public ReadOnly Property PS_Models() As System.Data.Linq.Table(Of PS_Model)
        Get
            Return Me.GetTable(Of PS_Model)()
        End Get
    End Property

    Public ReadOnly Property Colis() As System.Data.Linq.Table(Of EColis.Coli)
        Get
            Return Me.GetTable(Of EColis.Coli)()
        End Get
    End Property

    Public ReadOnly Property ColisDetails() As System.Data.Linq.Table(Of EColis.ColisDetail)
        Get
            Return Me.GetTable(Of EColis.ColisDetail)()
        End Get
    End Property

    Public ReadOnly Property Models() As System.Data.Linq.Table(Of Model)
        Get
            Return Me.GetTable(Of Model)()
        End Get
    End Property

    <[Function](Name:="dbo.GetModTVA")> _
    Public Function GetModTVA(<Parameter(DbType:="Int")> ByVal idMod As System.Nullable(Of Integer), <Parameter(Name:="TVA", DbType:="Decimal(19,2)")> ByRef tVA As System.Nullable(Of Decimal)) As Integer
        ' ExecuteMethodCall reads this method's own signature and attributes, so argument order
        ' here must match the declared parameters, which in turn must match the procedure.
        Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodBase.GetCurrentMethod(), MethodInfo), idMod, tVA)
        ' Position 1 is tVA, the second argument; copying it into the ByRef parameter is what
        ' hands the procedure's output value back to the caller.
        tVA = CType(result.GetParameterValue(1), System.Nullable(Of Decimal))
        ' This is the procedure's RETURN status, not the TVA value.
        Return CInt(result.ReturnValue)
    End Function

    <[Function](Name:="dbo.CreateArticleBidon")> _
    Public Function CreateArticleBidon(<Parameter(DbType:="BigInt")> ByRef id As System.Nullable(Of Long)) As Integer
        Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodBase.GetCurrentMethod(), MethodInfo), id)
        ' Position 0 is the only parameter, so after the call the caller's variable holds the id
        ' set by the procedure.
        id = CType(result.GetParameterValue(0), System.Nullable(Of Long))
        Return CInt(result.ReturnValue)
    End Function

    ''' <summary>
    ''' Reads the colour and size that the articles of a mono-article category are created with.
    ''' Both are output parameters, copied back after the call.
    ''' </summary>
    <[Function](Name:="dbo.GetCategCoulTail")> _
    Public Function GetCategCoulTail(<Parameter(DbType:="Int")> ByVal idCat As System.Nullable(Of Integer), <Parameter(DbType:="Int")> ByRef idCoul As System.Nullable(Of Integer), <Parameter(DbType:="Int")> ByRef idTail As System.Nullable(Of Integer)) As Integer
        Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodBase.GetCurrentMethod(), MethodInfo), idCat, idCoul, idTail)
        ' Indices 1 and 2 follow the order idCat, idCoul, idTail; reordering the parameters would
        ' require changing these indices.
        idCoul = CType(result.GetParameterValue(1), System.Nullable(Of Integer))
        idTail = CType(result.GetParameterValue(2), System.Nullable(Of Integer))
        Return CInt(result.ReturnValue)
    End Function

    ''' <summary>
    ''' Creates one article of a model with its prices and EAN code. The new article's id comes
    ''' back in id (index 10).
    ''' </summary>
    ''' <summary>
    ''' The articles of the single-article models of a category.
    ''' </summary>
    <[Function](Name:="dbo.pb_MonoArticleForCateg")> _
    Public Function pb_MonoArticleForCateg(<Parameter(DbType:="Int")> ByVal idCat As System.Nullable(Of Integer)) As ISingleResult(Of pb_MonoForCategResult)
        ' The row set is read from the database as it is enumerated, so it must be consumed while
        ' the context is open, and it can be enumerated only once.
        Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodBase.GetCurrentMethod(), MethodInfo), idCat)
        Return CType(result.ReturnValue, ISingleResult(Of pb_MonoForCategResult))
    End Function

    ''' <summary>
    ''' The articles of the single-lot models of a category.
    ''' </summary>
    <[Function](Name:="dbo.pb_MonoLotForCateg")> _
    Public Function pb_MonoLotForCateg(<Parameter(DbType:="Int")> ByVal idCat As System.Nullable(Of Integer)) As ISingleResult(Of pb_MonoForCategResult)
        ' Returns the same row type as pb_MonoArticleForCateg, so this procedure must also yield
        ' an Article column.
        Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodBase.GetCurrentMethod(), MethodInfo), idCat)
        Return CType(result.ReturnValue, ISingleResult(Of pb_MonoForCategResult))
    End Function

    <[Function](Name:="dbo.AddArticle")> _
    Public Function AddArticle(<Parameter(DbType:="Int")> ByVal idGam As System.Nullable(Of Integer), <Parameter(DbType:="Int")> ByVal idMod As System.Nullable(Of Integer), <Parameter(DbType:="Int")> ByVal idCoul As System.Nullable(Of Integer), <Parameter(DbType:="Int")> ByVal idTail As System.Nullable(Of Integer), <Parameter(DbType:="Int")> ByVal idLong As System.Nullable(Of Integer), <Parameter(DbType:="Decimal(19,2)")> ByVal dernierPA As System.Nullable(Of Decimal), <Parameter(DbType:="Decimal(19,2)")> ByVal pv As System.Nullable(Of Decimal), <Parameter(DbType:="Decimal(19,2)")> ByVal pvs As System.Nullable(Of Decimal), <Parameter(DbType:="VarChar(15)")> ByVal codeB As String, <Parameter(DbType:="Int")> ByVal idMag As System.Nullable(Of Integer), <Parameter(DbType:="BigInt")> ByRef id As System.Nullable(Of Long)) As Integer
        Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodBase.GetCurrentMethod(), MethodInfo), idGam, idMod, idCoul, idTail, idLong, dernierPA, pv, pvs, codeB, idMag, id)
        ' Indices are zero-based from idGam, so the eleventh argument, id, sits at 10; inserting a
        ' parameter before id shifts this index.
        id = CType(result.GetParameterValue(10), System.Nullable(Of Long))
        Return CInt(result.ReturnValue)
    End Function

End Class

''' <summary>
''' A row of pb_MonoArticleForCateg and pb_MonoLotForCateg: the article.
''' </summary>
Public Class pb_MonoForCategResult
    ''' <summary>
    ''' Rows are materialized by matching the result column named Article onto this property; a NULL
    ''' in that column gives Nothing.
    ''' </summary>
    <Column(Name:="Article", DbType:="VarChar(100)")> _
    Public Property Article As String
End Class
