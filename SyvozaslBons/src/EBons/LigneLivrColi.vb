' Maps each row of dbo.LigneLivrColis to a LigneLivrColi through LINQ to SQL attributes, in the
' same shape as LigneComColi but with idLivr in place of idCom and no quantiteRest column. All
' four properties share one setter pattern: compare, raise PropertyChanging, write the private
' field, then raise PropertyChanged with the property's own name.
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.ComponentModel

Namespace EBons
<Table(Name:="dbo.LigneLivrColis")>  _
Public Class LigneLivrColi
    Implements INotifyPropertyChanging, INotifyPropertyChanged
    
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
    
    Private _id As Long
    
    Private _idLivr As Integer
    
    Private _idColis As Long
    
    Private _quantite As Integer
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' BigInt IDENTITY key generated by the database; after an insert, AutoSync.OnInsert copies the
    ''' new value back into _id, which is 0 before that.
    ''' </summary>
    <Column(Storage:="_id", AutoSync:=AutoSync.OnInsert, DbType:="BigInt NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)>  _
    Public Property id() As Long
        Get
            Return Me._id
        End Get
        Set
            If ((Me._id = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._id = value
                Me.SendPropertyChanged("id")
            End If
        End Set
    End Property
    
    <Column(Storage:="_idLivr", DbType:="Int NOT NULL")>  _
    Public Property idLivr() As Integer
        Get
            Return Me._idLivr
        End Get
        Set
            If ((Me._idLivr = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._idLivr = value
                Me.SendPropertyChanged("idLivr")
            End If
        End Set
    End Property
    
    <Column(Storage:="_idColis", DbType:="BigInt NOT NULL")>  _
    Public Property idColis() As Long
        Get
            Return Me._idColis
        End Get
        Set
            If ((Me._idColis = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._idColis = value
                Me.SendPropertyChanged("idColis")
            End If
        End Set
    End Property
    
    <Column(Storage:="_quantite", DbType:="Int NOT NULL")>  _
    Public Property quantite() As Integer
        Get
            Return Me._quantite
        End Get
        Set
            If ((Me._quantite = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._quantite = value
                Me.SendPropertyChanged("quantite")
            End If
        End Set
    End Property
    
    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
    
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Called before each field write, so subscribers run while the old value is still in place.
    ''' The shared empty-name argument is passed whichever property is changing.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging
        If (Not (Me.PropertyChangingEvent) Is Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub
    
    ''' <summary>
    ''' Builds a fresh argument on each call, carrying the exact string the setter passes. Renaming
    ''' a property without updating that string would make listeners see the old name.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If (Not (Me.PropertyChangedEvent) Is Nothing) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class
End Namespace
