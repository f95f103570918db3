Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.ComponentModel

Namespace EColis
''' <summary>
''' A delivery or return line (dbo.LigneLivr) seen from an EColis article (Article.LigneLivrs).
''' The parcel screens write their delivery lines through EBons.LigneLivr.
''' </summary>
<Table(Name:="dbo.LigneLivr")>  _
Public Class LigneLivr
    Implements INotifyPropertyChanging, INotifyPropertyChanged
    
    ''' <summary>
    ''' One shared changing-args object with an empty name is reused for every property change.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
    
    Private _id As Long
    
    Private _idLivr As Integer
    
    Private _idArt As Long
    
    ''' <summary>
    ''' The article matching idArt. The idArt and Article setters keep this reference and the key
    ''' consistent.
    ''' </summary>
    Private _Article As EntityRef(Of Article)
    
    Public Sub New()
        MyBase.New
        ' A fresh EntityRef holds nothing loaded or assigned, so idArt can be set freely until
        ' Article is read or assigned.
        Me._Article = New EntityRef(Of Article)()
    End Sub
    
    ''' <summary>
    ''' BigInt identity read into a Long. The database assigns it on insert, AutoSync.OnInsert
    ''' copies it back, and it is 0 before that.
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
    
    ''' <summary>
    ''' idLivr has no reference in this class, so unlike idArt it can always be changed directly.
    ''' </summary>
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
    
    <Column(Storage:="_idArt", DbType:="BigInt NOT NULL")>  _
    Public Property idArt() As Long
        Get
            Return Me._idArt
        End Get
        Set
            If ((Me._idArt = value)  _
                        = false) Then
                ' Once Article has been loaded or assigned, changing idArt alone would leave the
                ' key and reference disagreeing, so this throws. Switch articles through the
                ' Article property.
                If Me._Article.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging
                Me._idArt = value
                Me.SendPropertyChanged("idArt")
            End If
        End Set
    End Property
    
    <Association(Name:="Article_LigneLivr", Storage:="_Article", ThisKey:="idArt", OtherKey:="id", IsForeignKey:=true)>  _
    Public Property Article() As Article
        Get
            Return Me._Article.Entity
        End Get
        Set
            Dim previousValue As Article = Me._Article.Entity
            ' Also runs when the value is unchanged but nothing was loaded or assigned yet, so a
            ' first assignment, even of Nothing, counts.
            If ((Object.Equals(previousValue, value) = false)  _
                        OrElse (Me._Article.HasLoadedOrAssignedValue = false)) Then
                Me.SendPropertyChanging
                ' The reference is cleared before this line leaves the old article's LigneLivrs. A
                ' callback into this setter then sees Nothing equal to Nothing and changes
                ' nothing.
                If (Not (previousValue) Is Nothing) Then
                    Me._Article.Entity = Nothing
                    previousValue.LigneLivrs.Remove(Me)
                End If
                Me._Article.Entity = value
                If (Not (value) Is Nothing) Then
                    value.LigneLivrs.Add(Me)
                    ' The key is copied from the new article into the field directly, skipping the
                    ' idArt guard and its events. With Nothing it becomes 0.
                    Me._idArt = value.id
                Else
                    Me._idArt = 0
                End If
                Me.SendPropertyChanged("Article")
            End If
        End Set
    End Property
    
    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
    
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    
    Protected Overridable Sub SendPropertyChanging
        If (Not (Me.PropertyChangingEvent) Is Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub
    
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If (Not (Me.PropertyChangedEvent) Is Nothing) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class
End Namespace
