Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.ComponentModel

''' <summary>
''' A supplier, shop or customer (dbo.FournMag); type tells which (1 supplier, 3 customer).
''' Shared by the model screens and the document screens.
''' </summary>
<Table(Name:="dbo.FournMag")>  _
Public Class FournMag
    Implements INotifyPropertyChanging, INotifyPropertyChanged
    
    ''' <summary>
    ''' A single shared changing-args object with an empty name is reused for every change, so no
    ''' args object is created per assignment.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
    
    Private _id As Integer
    
    ''' <summary>
    ''' Stored as TinyInt, so every Byte value from 0 to 255 fits. The setter accepts any of them,
    ''' and nothing here limits it to the documented codes.
    ''' </summary>
    Private _type As Byte
    
    Private _raison_sociale As String
    
    Private _Models As EntitySet(Of Model)
    
    ''' <summary>
    ''' Both this set and _LivraisonRetours1 hold LivraisonRetour but through different keys, idMag
    ''' here and idFourn there. One note can therefore appear in the sets of two records, or twice
    ''' for one record.
    ''' </summary>
    Private _LivraisonRetours As EntitySet(Of EBons.LivraisonRetour)
    
    Private _LivraisonRetours1 As EntitySet(Of EBons.LivraisonRetour)
    
    Private _Commandes As EntitySet(Of EBons.Commande)
    
    ''' <summary>
    ''' Each EntitySet receives its own callback pair. Swapping the two LivraisonRetour pairs would
    ''' attach notes in the wrong role.
    ''' </summary>
    Public Sub New()
        MyBase.New
        Me._Models = New EntitySet(Of Model)(AddressOf Me.attach_Models, AddressOf Me.detach_Models)
        Me._LivraisonRetours = New EntitySet(Of EBons.LivraisonRetour)(AddressOf Me.attach_LivraisonRetours, AddressOf Me.detach_LivraisonRetours)
        Me._LivraisonRetours1 = New EntitySet(Of EBons.LivraisonRetour)(AddressOf Me.attach_LivraisonRetours1, AddressOf Me.detach_LivraisonRetours1)
        Me._Commandes = New EntitySet(Of EBons.Commande)(AddressOf Me.attach_Commandes, AddressOf Me.detach_Commandes)
    End Sub
    
    ''' <summary>
    ''' The database generates id on insert and AutoSync.OnInsert returns it, so a new record reads
    ''' 0 until saved.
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
    
    <Column(Storage:="_type", DbType:="TinyInt NOT NULL")>  _
    Public Property type() As Byte
        Get
            Return Me._type
        End Get
        Set
            If ((Me._type = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._type = value
                Me.SendPropertyChanged("type")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' The column makes raison_sociale required and at most 32 characters. The setter checks
    ''' neither.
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
    
    ''' <summary>
    ''' Models whose idFourn equals this id. The callbacks keep each model's FournMag reference in
    ''' step.
    ''' </summary>
    <Association(Name:="FournMag_Model", Storage:="_Models", ThisKey:="id", OtherKey:="idFourn")>  _
    Public Property Models() As EntitySet(Of Model)
        Get
            Return Me._Models
        End Get
        Set
            Me._Models.Assign(value)
        End Set
    End Property
    
    ''' <summary>
    ''' Notes where this is the shop (LivraisonRetour.LivrMag).
    ''' </summary>
    <Association(Name:="FournMag_LivraisonRetour", Storage:="_LivraisonRetours", ThisKey:="id", OtherKey:="idMag")>  _
    Public Property LivraisonRetours() As EntitySet(Of EBons.LivraisonRetour)
        Get
            Return Me._LivraisonRetours
        End Get
        Set
            Me._LivraisonRetours.Assign(value)
        End Set
    End Property
    
    ''' <summary>
    ''' Notes where this is the supplier or other party (LivraisonRetour.LivrFourn).
    ''' </summary>
    <Association(Name:="FournMag_LivraisonRetour1", Storage:="_LivraisonRetours1", ThisKey:="id", OtherKey:="idFourn")>  _
    Public Property LivraisonRetours1() As EntitySet(Of EBons.LivraisonRetour)
        Get
            Return Me._LivraisonRetours1
        End Get
        Set
            Me._LivraisonRetours1.Assign(value)
        End Set
    End Property
    
    ''' <summary>
    ''' Orders whose idFourn equals this id. The column name matches the one LivraisonRetours1 uses,
    ''' but it belongs to the order table.
    ''' </summary>
    <Association(Name:="FournMag_Commande", Storage:="_Commandes", ThisKey:="id", OtherKey:="idFourn")>  _
    Public Property Commandes() As EntitySet(Of EBons.Commande)
        Get
            Return Me._Commandes
        End Get
        Set
            Me._Commandes.Assign(value)
        End Set
    End Property
    
    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
    
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    
    Protected Overridable Sub SendPropertyChanging
        ' Skipped when nobody listens. Otherwise listeners are told before the field is written.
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
        entity.FournMag = Me
    End Sub
    
    Private Sub detach_Models(ByVal entity As Model)
        Me.SendPropertyChanging
        entity.FournMag = Nothing
    End Sub
    
    ''' <summary>
    ''' Adding a note to LivraisonRetours makes this record its LivrMag, the shop side reached
    ''' through idMag.
    ''' </summary>
    Private Sub attach_LivraisonRetours(ByVal entity As EBons.LivraisonRetour)
        Me.SendPropertyChanging
        entity.LivrMag = Me
    End Sub
    
    Private Sub detach_LivraisonRetours(ByVal entity As EBons.LivraisonRetour)
        Me.SendPropertyChanging
        entity.LivrMag = Nothing
    End Sub
    
    ''' <summary>
    ''' LivraisonRetours1 sets LivrFourn instead. The two pairs differ only in which reference they
    ''' write, and that decides the role the record plays on the note.
    ''' </summary>
    Private Sub attach_LivraisonRetours1(ByVal entity As EBons.LivraisonRetour)
        Me.SendPropertyChanging
        entity.LivrFourn = Me
    End Sub
    
    Private Sub detach_LivraisonRetours1(ByVal entity As EBons.LivraisonRetour)
        Me.SendPropertyChanging
        entity.LivrFourn = Nothing
    End Sub
    
    ''' <summary>
    ''' Adding an order to Commandes makes this record its CommandeFourn. The changing event is
    ''' raised first, as in the other callbacks.
    ''' </summary>
    Private Sub attach_Commandes(ByVal entity As EBons.Commande)
        Me.SendPropertyChanging
        entity.CommandeFourn = Me
    End Sub
    
    Private Sub detach_Commandes(ByVal entity As EBons.Commande)
        Me.SendPropertyChanging
        entity.CommandeFourn = Nothing
    End Sub
End Class
