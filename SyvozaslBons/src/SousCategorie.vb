Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.ComponentModel

''' <summary>
''' A subcategory (dbo.SousCategorie) of the category idCat; each model belongs to one.
''' </summary>
<Table(Name:="dbo.SousCategorie")>  _
Public Class SousCategorie
    Implements INotifyPropertyChanging, INotifyPropertyChanged
    
    ''' <summary>
    ''' A single shared argument object with an empty name is used for every PropertyChanging event,
    ''' so the event never says which property changes.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
    
    Private _id As Integer
    
    Private _idCat As Integer
    
    Private _nom As String
    
    ''' <summary>
    ''' One-to-many collection holding the models whose idSCat equals this row's id.
    ''' </summary>
    Private _Models As EntitySet(Of Model)
    
    Public Sub New()
        MyBase.New
        ' The attach and detach callbacks run when a Model is added to or removed from Models,
        ' which keeps each model's SousCategorie reference in step with the collection.
        Me._Models = New EntitySet(Of Model)(AddressOf Me.attach_Models, AddressOf Me.detach_Models)
    End Sub
    
    ''' <summary>
    ''' The database assigns id through IDENTITY, and AutoSync.OnInsert reads it back after
    ''' SubmitChanges.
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
    
    <Column(Storage:="_idCat", DbType:="Int NOT NULL")>  _
    Public Property idCat() As Integer
        Get
            Return Me._idCat
        End Get
        Set
            If ((Me._idCat = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._idCat = value
                Me.SendPropertyChanged("idCat")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' String.Equals treats Nothing and an empty string as different, so switching between them
    ''' counts as a change. The VarChar(50) length is not checked here.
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
    
    <Association(Name:="SousCategorie_Model", Storage:="_Models", ThisKey:="id", OtherKey:="idSCat")>  _
    Public Property Models() As EntitySet(Of Model)
        Get
            Return Me._Models
        End Get
        Set
            ' Assign replaces the contents of the existing set with the items of value, running
            ' the detach and attach callbacks. The EntitySet object itself stays the same.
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
    ''' This subcategory is marked as changing before the added model's SousCategorie is pointed at
    ''' it.
    ''' </summary>
    Private Sub attach_Models(ByVal entity As Model)
        Me.SendPropertyChanging
        entity.SousCategorie = Me
    End Sub
    
    ''' <summary>
    ''' The removed model's SousCategorie is set to Nothing, so the model no longer refers to this
    ''' row.
    ''' </summary>
    Private Sub detach_Models(ByVal entity As Model)
        Me.SendPropertyChanging
        entity.SousCategorie = Nothing
    End Sub
End Class
