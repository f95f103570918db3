Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.ComponentModel

Namespace EBons
''' <summary>
''' One order in dbo.Commande (supplier, internal or customer order). Its lines are in LigneComs,
''' and the delivery or return notes made from it point back to it through idCom.
''' </summary>
<Table(Name:="dbo.Commande")>  _
Public Class Commande
    Implements INotifyPropertyChanging, INotifyPropertyChanged
    
    ''' <summary>
    ''' Shared args with an empty name, reused for every PropertyChanging an order raises, including
    ''' those raised from the attach and detach callbacks below.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
    
    Private _id As Integer
    
    Private _numero As String
    
    Private _idMag As Integer
    
    Private _idFourn As Integer
    
    Private _dateCom As Date
    
    ''' <summary>
    ''' The nullable fields map to nullable columns, where Nothing is stored as NULL.
    ''' </summary>
    Private _dateLiv As System.Nullable(Of Date)
    
    ''' <summary>
    ''' Decimal(5,2) keeps two decimals and three digits before the point, so values run up to
    ''' 999.99.
    ''' </summary>
    Private _remise As System.Nullable(Of Decimal)
    
    Private _comRetro As System.Nullable(Of Decimal)
    
    Private _obs As String
    
    Private _LigneComs As EntitySet(Of LigneCom)
    
    Private _LivraisonRetours As EntitySet(Of LivraisonRetour)
    
    Private _CommandeFourn As EntityRef(Of FournMag)
    
    Public Sub New()
        MyBase.New
        ' The EntitySets are built with attach and detach callbacks, so adding a line or a note to
        ' these sets also sets that item's Commande back to this order. The supplier reference
        ' starts empty and unassigned.
        Me._LigneComs = New EntitySet(Of LigneCom)(AddressOf Me.attach_LigneComs, AddressOf Me.detach_LigneComs)
        Me._LivraisonRetours = New EntitySet(Of LivraisonRetour)(AddressOf Me.attach_LivraisonRetours, AddressOf Me.detach_LivraisonRetours)
        Me._CommandeFourn = New EntityRef(Of FournMag)()
    End Sub
    
    ''' <summary>
    ''' id comes from the IDENTITY column and is copied back on insert; until then it reads 0.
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
    
    <Column(Storage:="_numero", DbType:="VarChar(10)")>  _
    Public Property numero() As String
        Get
            Return Me._numero
        End Get
        Set
            If (String.Equals(Me._numero, value) = false) Then
                Me.SendPropertyChanging
                Me._numero = value
                Me.SendPropertyChanged("numero")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' idMag has no association in this class, so its setter has no lock and checks nothing against
    ''' a loaded entity.
    ''' </summary>
    <Column(Storage:="_idMag", DbType:="Int NOT NULL")>  _
    Public Property idMag() As Integer
        Get
            Return Me._idMag
        End Get
        Set
            If ((Me._idMag = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._idMag = value
                Me.SendPropertyChanged("idMag")
            End If
        End Set
    End Property
    
    <Column(Storage:="_idFourn", DbType:="Int NOT NULL")>  _
    Public Property idFourn() As Integer
        Get
            Return Me._idFourn
        End Get
        Set
            If ((Me._idFourn = value)  _
                        = false) Then
                ' Once CommandeFourn has been loaded or assigned, the raw key can no longer be
                ' set. Change the supplier through CommandeFourn, which writes _idFourn itself.
                If Me._CommandeFourn.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging
                Me._idFourn = value
                Me.SendPropertyChanged("idFourn")
            End If
        End Set
    End Property
    
    <Column(Storage:="_dateCom", DbType:="DateTime NOT NULL")>  _
    Public Property dateCom() As Date
        Get
            Return Me._dateCom
        End Get
        Set
            If ((Me._dateCom = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._dateCom = value
                Me.SendPropertyChanged("dateCom")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Expected delivery date, set by UpdateBCDateLivr; empty until one is given.
    ''' </summary>
    <Column(Storage:="_dateLiv", DbType:="SmallDateTime")>  _
    Public Property dateLiv() As System.Nullable(Of Date)
        Get
            Return Me._dateLiv
        End Get
        Set
            ' Nullable Equals compares presence and value, so going from Nothing to a date, or
            ' between two dates, raises events, while Nothing to Nothing does not.
            If (Me._dateLiv.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._dateLiv = value
                Me.SendPropertyChanged("dateLiv")
            End If
        End Set
    End Property
    
    <Column(Storage:="_remise", DbType:="Decimal(5,2)")>  _
    Public Property remise() As System.Nullable(Of Decimal)
        Get
            Return Me._remise
        End Get
        Set
            If (Me._remise.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._remise = value
                Me.SendPropertyChanged("remise")
            End If
        End Set
    End Property
    
    <Column(Storage:="_comRetro", DbType:="Decimal(5,2)")>  _
    Public Property comRetro() As System.Nullable(Of Decimal)
        Get
            Return Me._comRetro
        End Get
        Set
            If (Me._comRetro.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._comRetro = value
                Me.SendPropertyChanged("comRetro")
            End If
        End Set
    End Property
    
    <Column(Storage:="_obs", DbType:="VarChar(300)")>  _
    Public Property obs() As String
        Get
            Return Me._obs
        End Get
        Set
            If (String.Equals(Me._obs, value) = false) Then
                Me.SendPropertyChanging
                Me._obs = value
                Me.SendPropertyChanged("obs")
            End If
        End Set
    End Property
    
    <Association(Name:="Commande_LigneCom", Storage:="_LigneComs", ThisKey:="id", OtherKey:="idCom")>  _
    Public Property LigneComs() As EntitySet(Of LigneCom)
        Get
            Return Me._LigneComs
        End Get
        Set
            ' Assign replaces the contents of the existing set with the given items, so the same
            ' EntitySet and its callbacks stay in place.
            Me._LigneComs.Assign(value)
        End Set
    End Property
    
    <Association(Name:="Commande_LivraisonRetour", Storage:="_LivraisonRetours", ThisKey:="id", OtherKey:="idCom")>  _
    Public Property LivraisonRetours() As EntitySet(Of LivraisonRetour)
        Get
            Return Me._LivraisonRetours
        End Get
        Set
            Me._LivraisonRetours.Assign(value)
        End Set
    End Property
    
    ''' <summary>
    ''' The supplier, shop or customer the order goes to (FournMag.type tells which).
    ''' </summary>
    <Association(Name:="FournMag_Commande", Storage:="_CommandeFourn", ThisKey:="idFourn", OtherKey:="id", IsForeignKey:=true)>  _
    Public Property CommandeFourn() As FournMag
        Get
            Return Me._CommandeFourn.Entity
        End Get
        Set
            Dim previousValue As FournMag = Me._CommandeFourn.Entity
            ' The second test lets the first assignment run even when both old and new are
            ' Nothing, since the reference has then never been loaded or assigned.
            If ((Object.Equals(previousValue, value) = false)  _
                        OrElse (Me._CommandeFourn.HasLoadedOrAssignedValue = false)) Then
                Me.SendPropertyChanging
                If (Not (previousValue) Is Nothing) Then
                    ' The reference is cleared before the order leaves the old supplier's
                    ' Commandes. If that removal comes back into this setter with Nothing, it then
                    ' finds nothing to change and stops.
                    Me._CommandeFourn.Entity = Nothing
                    previousValue.Commandes.Remove(Me)
                End If
                Me._CommandeFourn.Entity = value
                If (Not (value) Is Nothing) Then
                    ' The new supplier's Commandes gets this order so both sides agree. _idFourn
                    ' is written directly because the idFourn setter would throw now that the
                    ' reference holds a value.
                    value.Commandes.Add(Me)
                    Me._idFourn = value.id
                Else
                    ' With no supplier the key drops to 0; the column is NOT NULL, so 0 is what
                    ' would be saved.
                    Me._idFourn = 0
                End If
                Me.SendPropertyChanged("CommandeFourn")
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
    
    Private Sub attach_LigneComs(ByVal entity As LigneCom)
        ' Called by the LigneComs set when a line is added. The order signals a change, then the
        ' line's Commande setter links the line and copies this id into its idCom.
        Me.SendPropertyChanging
        entity.Commande = Me
    End Sub
    
    Private Sub detach_LigneComs(ByVal entity As LigneCom)
        Me.SendPropertyChanging
        ' Called when a line leaves LigneComs; the line's Commande setter then sets its idCom to
        ' 0.
        entity.Commande = Nothing
    End Sub
    
    Private Sub attach_LivraisonRetours(ByVal entity As LivraisonRetour)
        ' Works as for lines: a note added to LivraisonRetours gets this order as its Commande.
        Me.SendPropertyChanging
        entity.Commande = Me
    End Sub
    
    Private Sub detach_LivraisonRetours(ByVal entity As LivraisonRetour)
        Me.SendPropertyChanging
        ' A note removed from LivraisonRetours has its Commande cleared.
        entity.Commande = Nothing
    End Sub
End Class
End Namespace
