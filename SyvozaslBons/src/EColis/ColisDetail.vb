Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.ComponentModel

Namespace EColis
''' <summary>
''' What one parcel holds: the quantity of one article per parcel. The pair idColis, idArt is
''' the key.
''' </summary>
<Table(Name:="dbo.ColisDetail")>  _
Public Class ColisDetail
    Implements INotifyPropertyChanging, INotifyPropertyChanged
    
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
    
    Private _idColis As Long
    
    Private _idArt As Long
    
    Private _qtt As Decimal
    
    ''' <summary>
    ''' Holds the article matched by idArt. Its callbacks point each Article's ColisDetail back at
    ''' this line.
    ''' </summary>
    Private _Articles As EntitySet(Of Article)
    
    ''' <summary>
    ''' Coli is the parcel reference. idColis is its key, and the two are kept in step by the
    ''' setters below.
    ''' </summary>
    Private _Coli As EntityRef(Of Coli)
    
    Public Sub New()
        MyBase.New
        ' The set gets its attach and detach callbacks here, so adding or removing an Article
        ' updates that Article's side from the start.
        Me._Articles = New EntitySet(Of Article)(AddressOf Me.attach_Articles, AddressOf Me.detach_Articles)
        Me._Coli = New EntityRef(Of Coli)()
    End Sub
    
    <Column(Storage:="_idColis", DbType:="BigInt NOT NULL", IsPrimaryKey:=true)>  _
    Public Property idColis() As Long
        Get
            Return Me._idColis
        End Get
        Set
            If ((Me._idColis = value)  _
                        = false) Then
                ' Once a parcel is loaded or assigned, the key cannot change on its own, since it
                ' would stop matching Coli. Change parcel through the Coli property instead.
                If Me._Coli.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging
                Me._idColis = value
                Me.SendPropertyChanged("idColis")
            End If
        End Set
    End Property
    
    <Column(Storage:="_idArt", DbType:="BigInt NOT NULL", IsPrimaryKey:=true)>  _
    Public Property idArt() As Long
        Get
            Return Me._idArt
        End Get
        Set
            ' idArt has no such guard, because this side holds a set of articles rather than a
            ' foreign-key reference.
            If ((Me._idArt = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._idArt = value
                Me.SendPropertyChanged("idArt")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Decimal(9,2) keeps two decimals and at most seven digits before the point, so quantities
    ''' reach at most 9999999.99 in size.
    ''' </summary>
    <Column(Storage:="_qtt", DbType:="Decimal(9,2) NOT NULL")>  _
    Public Property qtt() As Decimal
        Get
            Return Me._qtt
        End Get
        Set
            If ((Me._qtt = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._qtt = value
                Me.SendPropertyChanged("qtt")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' The article of this line (one, as idArt is the article key), read as Articles.First.
    ''' </summary>
    <Association(Name:="ColisDetail_Article", Storage:="_Articles", ThisKey:="idArt", OtherKey:="id")>  _
    Public Property Articles() As EntitySet(Of Article)
        Get
            Return Me._Articles
        End Get
        Set
            Me._Articles.Assign(value)
        End Set
    End Property
    
    <Association(Name:="Coli_ColisDetail", Storage:="_Coli", ThisKey:="idColis", OtherKey:="id", IsForeignKey:=true)>  _
    Public Property Coli() As Coli
        Get
            Return Me._Coli.Entity
        End Get
        Set
            Dim previousValue As Coli = Me._Coli.Entity
            ' The body also runs when the new value equals the old one but nothing has been loaded
            ' or assigned yet. That way a first assignment, even of Nothing, is recorded.
            If ((Object.Equals(previousValue, value) = false)  _
                        OrElse (Me._Coli.HasLoadedOrAssignedValue = false)) Then
                Me.SendPropertyChanging
                ' The entity is cleared before this line is removed from the old parcel's
                ' ColisDetails. If that removal calls back into this setter, it finds Nothing
                ' equal to Nothing and stops.
                If (Not (previousValue) Is Nothing) Then
                    Me._Coli.Entity = Nothing
                    previousValue.ColisDetails.Remove(Me)
                End If
                Me._Coli.Entity = value
                If (Not (value) Is Nothing) Then
                    value.ColisDetails.Add(Me)
                    ' The key is written straight to the field, bypassing the idColis guard and
                    ' its events. With no parcel it becomes 0.
                    Me._idColis = value.id
                Else
                    Me._idColis = 0
                End If
                Me.SendPropertyChanged("Coli")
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
    
    Private Sub attach_Articles(ByVal entity As Article)
        ' Runs when an article joins Articles. The changing event goes first, then the article is
        ' pointed back at this line.
        Me.SendPropertyChanging
        entity.ColisDetail = Me
    End Sub
    
    Private Sub detach_Articles(ByVal entity As Article)
        Me.SendPropertyChanging
        entity.ColisDetail = Nothing
    End Sub
End Class
End Namespace
