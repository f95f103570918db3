Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.ComponentModel

''' <summary>
''' A size grid (dbo.Grille). Models use it as their size grid (idGri1, Models) or their length
''' grid (idGri2, Models1).
''' </summary>
<Table(Name:="dbo.Grille")>  _
Public Class Grille
    Implements INotifyPropertyChanging, INotifyPropertyChanged
    
    ''' <summary>
    ''' A single shared changing-args object with an empty name serves every change, saving an
    ''' allocation per assignment.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
    
    Private _id As Integer
    
    Private _nom As String
    
    ''' <summary>
    ''' Models that use this grid through idGri1. _Models1 holds those using it through idGri2, so
    ''' one model can sit in both sets if it uses the same grid twice.
    ''' </summary>
    Private _Models As EntitySet(Of Model)
    
    Private _Models1 As EntitySet(Of Model)
    
    Public Sub New()
        MyBase.New
        ' Each set gets its own callbacks, so joining Models sets a model's Grille while joining
        ' Models1 sets its Grille1.
        Me._Models = New EntitySet(Of Model)(AddressOf Me.attach_Models, AddressOf Me.detach_Models)
        Me._Models1 = New EntitySet(Of Model)(AddressOf Me.attach_Models1, AddressOf Me.detach_Models1)
    End Sub
    
    ''' <summary>
    ''' id is created by the database on insert and copied back by AutoSync.OnInsert, so a new grid
    ''' reads 0 until saved.
    ''' </summary>
    <Column(Storage:="_id", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)>  _
    Public Property id() As Integer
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
    ''' The column makes nom required and at most 50 characters. The setter only compares, with
    ''' String.Equals, which tolerates Nothing.
    ''' </summary>
    <Column(Storage:="_nom", DbType:="VarChar(50) NOT NULL", CanBeNull:=false)>  _
    Public Property nom() As String
        Get
            Return Me._nom
        End Get
        Set
            If (String.Equals(Me._nom, value) = false) Then
                Me.SendPropertyChanging
                Me._nom = value
                Me.SendPropertyChanged("nom")
            End If
        End Set
    End Property
    
    <Association(Name:="Grille_Model", Storage:="_Models", ThisKey:="id", OtherKey:="idGri1")>  _
    Public Property Models() As EntitySet(Of Model)
        Get
            Return Me._Models
        End Get
        Set
            Me._Models.Assign(value)
        End Set
    End Property
    
    ''' <summary>
    ''' Keyed by idGri2 rather than idGri1, so this set and Models can differ for the same grid.
    ''' </summary>
    <Association(Name:="Grille_Model1", Storage:="_Models1", ThisKey:="id", OtherKey:="idGri2")>  _
    Public Property Models1() As EntitySet(Of Model)
        Get
            Return Me._Models1
        End Get
        Set
            Me._Models1.Assign(value)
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
    
    Private Sub attach_Models(ByVal entity As Model)
        Me.SendPropertyChanging
        ' A model added to Models gets this grid as Grille, its idGri1 side.
        entity.Grille = Me
    End Sub
    
    Private Sub detach_Models(ByVal entity As Model)
        Me.SendPropertyChanging
        entity.Grille = Nothing
    End Sub
    
    Private Sub attach_Models1(ByVal entity As Model)
        Me.SendPropertyChanging
        ' A model added to Models1 gets this grid as Grille1, its idGri2 side, leaving its Grille
        ' untouched.
        entity.Grille1 = Me
    End Sub
    
    Private Sub detach_Models1(ByVal entity As Model)
        Me.SendPropertyChanging
        ' Removing a model from Models1 clears only its Grille1 reference.
        entity.Grille1 = Nothing
    End Sub
End Class
