Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.ComponentModel

Namespace EColis
''' <summary>
''' A supplier or shop (dbo.FournMag) as the parcel screens see it: the owner of models.
''' </summary>
<Table(Name:="dbo.FournMag")>  _
Public Class FournMag
    Implements INotifyPropertyChanging, INotifyPropertyChanged
    
    ''' <summary>
    ''' A single shared changing-args object with an empty name serves every change, avoiding one
    ''' allocation per assignment.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
    
    Private _id As Integer
    
    Private _raison_sociale As String
    
    ''' <summary>
    ''' Lists the models whose idFourn equals this id. The callbacks keep each model's FournMag
    ''' reference matching its membership.
    ''' </summary>
    Private _Models As EntitySet(Of Model)
    
    Public Sub New()
        MyBase.New
        Me._Models = New EntitySet(Of Model)(AddressOf Me.attach_Models, AddressOf Me.detach_Models)
    End Sub
    
    ''' <summary>
    ''' id is produced by the database on insert and returned through AutoSync.OnInsert, so a new
    ''' record reads 0 until it is saved.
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
    ''' This class reads the same dbo.FournMag table but maps only id, raison_sociale and Models.
    ''' raison_sociale is required and limited to 32 characters by the column.
    ''' </summary>
    <Column(Storage:="_raison_sociale", DbType:="VarChar(32) NOT NULL", CanBeNull:=false)>  _
    Public Property raison_sociale() As String
        Get
            Return Me._raison_sociale
        End Get
        Set
            If (String.Equals(Me._raison_sociale, value) = false) Then
                Me.SendPropertyChanging
                Me._raison_sociale = value
                Me.SendPropertyChanged("raison_sociale")
            End If
        End Set
    End Property
    
    <Association(Name:="FournMag_Model", Storage:="_Models", ThisKey:="id", OtherKey:="idFourn")>  _
    Public Property Models() As EntitySet(Of Model)
        Get
            Return Me._Models
        End Get
        Set
            ' Assign replaces the set's contents with the models given.
            Me._Models.Assign(value)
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
    
    ''' <summary>
    ''' Runs when a model is added to Models. It raises the changing event, then makes this record
    ''' the model's FournMag.
    ''' </summary>
    Private Sub attach_Models(ByVal entity As Model)
        Me.SendPropertyChanging
        entity.FournMag = Me
    End Sub
    
    ''' <summary>
    ''' Runs when a model leaves Models and clears that model's FournMag.
    ''' </summary>
    Private Sub detach_Models(ByVal entity As Model)
        Me.SendPropertyChanging
        entity.FournMag = Nothing
    End Sub
End Class
End Namespace
