Option Strict Off
Option Explicit On
Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Linq.Expressions
Imports System.Reflection


<System.Data.Linq.Mapping.DatabaseAttribute(Name:="Detail")>  _
Partial Public Class dcColisDataContext
    Inherits System.Data.Linq.DataContext
    
    ''' <summary>
    ''' A single AttributeMappingSource is shared by all contexts, so the Table, Column and
    ''' Association attributes of the entity classes are read into a mapping once rather than for
    ''' each new context.
    ''' </summary>
    Private Shared mappingSource As System.Data.Linq.Mapping.MappingSource = New System.Data.Linq.Mapping.AttributeMappingSource
    
  #Region "Extensibility Method Definitions"
    
    Partial Private Sub OnCreated()
    End Sub
    
  #End Region
    
    ''' <summary>
    ''' The default constructor connects with the Detail connection string from the application
    ''' settings.
    ''' </summary>
    Public Sub New()
        MyBase.New(My.MySettings.Default.DetailConnectionString, mappingSource)
        ' OnCreated is a partial method. When no implementation is provided, the call is dropped,
        ' so each constructor costs nothing extra.
        OnCreated
    End Sub
    
    Public Sub New(ByVal connection As String)
        MyBase.New(connection, mappingSource)
        OnCreated
    End Sub
    
    Public Sub New(ByVal connection As System.Data.IDbConnection)
        MyBase.New(connection, mappingSource)
        OnCreated
    End Sub
    
    ''' <summary>
    ''' These two overloads let the caller supply a different mapping source in place of the shared
    ''' attribute-based one.
    ''' </summary>
    Public Sub New(ByVal connection As String, ByVal mappingSource As System.Data.Linq.Mapping.MappingSource)
        MyBase.New(connection, mappingSource)
        OnCreated
    End Sub
    
    Public Sub New(ByVal connection As System.Data.IDbConnection, ByVal mappingSource As System.Data.Linq.Mapping.MappingSource)
        MyBase.New(connection, mappingSource)
        OnCreated
    End Sub
    
    ''' <summary>
    ''' GetTable returns this context's table for the entity type. Queries made through these
    ''' properties therefore share the context's identity cache and change tracking.
    ''' </summary>
    Public ReadOnly Property FournMags() As System.Data.Linq.Table(Of EColis.FournMag)
        Get
            Return Me.GetTable(Of EColis.FournMag)
        End Get
    End Property
    
    Public ReadOnly Property Articles() As System.Data.Linq.Table(Of EColis.Article)
        Get
            Return Me.GetTable(Of EColis.Article)
        End Get
    End Property
    
    Public ReadOnly Property LigneLivrColis() As System.Data.Linq.Table(Of EColis.LigneLivrColi)
        Get
            Return Me.GetTable(Of EColis.LigneLivrColi)
        End Get
    End Property
    
    Public ReadOnly Property Models() As System.Data.Linq.Table(Of EColis.Model)
        Get
            Return Me.GetTable(Of EColis.Model)
        End Get
    End Property
    
    Public ReadOnly Property LigneComColis() As System.Data.Linq.Table(Of EColis.LigneComColi)
        Get
            Return Me.GetTable(Of EColis.LigneComColi)
        End Get
    End Property
    
    Public ReadOnly Property Mod_Crits() As System.Data.Linq.Table(Of EColis.Mod_Crit)
        Get
            Return Me.GetTable(Of EColis.Mod_Crit)
        End Get
    End Property
    
    Public ReadOnly Property Criteres() As System.Data.Linq.Table(Of EColis.Critere)
        Get
            Return Me.GetTable(Of EColis.Critere)
        End Get
    End Property
    
    Public ReadOnly Property Colis() As System.Data.Linq.Table(Of EColis.Coli)
        Get
            Return Me.GetTable(Of EColis.Coli)
        End Get
    End Property
    
    Public ReadOnly Property Gri_Tails() As System.Data.Linq.Table(Of EColis.Gri_Tail)
        Get
            Return Me.GetTable(Of EColis.Gri_Tail)
        End Get
    End Property
    
    Public ReadOnly Property Grilles() As System.Data.Linq.Table(Of EColis.Grille)
        Get
            Return Me.GetTable(Of EColis.Grille)
        End Get
    End Property
    
    Public ReadOnly Property Tailles() As System.Data.Linq.Table(Of EColis.Taille)
        Get
            Return Me.GetTable(Of EColis.Taille)
        End Get
    End Property
    
    Public ReadOnly Property ColisPrintQueues() As System.Data.Linq.Table(Of EColis.ColisPrintQueue)
        Get
            Return Me.GetTable(Of EColis.ColisPrintQueue)
        End Get
    End Property
    
    Public ReadOnly Property StockMags() As System.Data.Linq.Table(Of EColis.StockMag)
        Get
            Return Me.GetTable(Of EColis.StockMag)
        End Get
    End Property
    
    ''' <summary>
    ''' This is the only table here that maps an EBons entity. The rest come from EColis, and both
    ''' sets of entities are tracked by the same context.
    ''' </summary>
    Public ReadOnly Property LivraisonRetours() As System.Data.Linq.Table(Of EBons.LivraisonRetour)
        Get
            Return Me.GetTable(Of EBons.LivraisonRetour)
        End Get
    End Property
    
    Public ReadOnly Property ColisDetails() As System.Data.Linq.Table(Of EColis.ColisDetail)
        Get
            Return Me.GetTable(Of EColis.ColisDetail)
        End Get
    End Property
    
    Public ReadOnly Property LigneLivrs() As System.Data.Linq.Table(Of EColis.LigneLivr)
        Get
            Return Me.GetTable(Of EColis.LigneLivr)
        End Get
    End Property
    
    ''' <summary>
    ''' Maps the stored procedure dbo.CreateArticleBidon, whose BigInt output parameter is passed
    ''' back through id.
    ''' </summary>
    <[Function](Name:="dbo.CreateArticleBidon")>  _
    Public Function CreateArticleBidon(<Parameter(DbType:="BigInt")> ByRef id As System.Nullable(Of Long)) As Integer
        ' ExecuteMethodCall finds the procedure and its parameter types from this method's own
        ' metadata, so the signature and attributes must keep matching the procedure.
        Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod,MethodInfo), id)
        ' The output parameter is copied back into the ByRef id. It can be Nothing when the
        ' procedure sets no value.
        id = CType(result.GetParameterValue(0),System.Nullable(Of Long))
        ' The integer returned is the procedure's return status, not the new id, which comes back
        ' only through the id parameter.
        Return CType(result.ReturnValue,Integer)
    End Function
End Class
