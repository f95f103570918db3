' Maps each row of dbo.LivraisonRetour to a LivraisonRetour object through LINQ to SQL and keeps
' its key columns in step with three object references and one child collection. The scalar
' setters follow the pattern compare, PropertyChanging, write, PropertyChanged. The three key
' columns idMag, idFourn and idCom also refuse a change once their matching reference (LivrMag,
' LivrFourn, Commande) has been loaded or assigned. The reference setters update both sides
' instead: they remove this object from the old parent's collection, add it to the new one and
' write the key field directly. The LigneLivrs set calls back into attach_LigneLivrs and
' detach_LigneLivrs, so each LigneLivr added or removed has its LivraisonRetour pointed at this
' object or cleared.
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Collections.Generic
Imports System.ComponentModel

Namespace EBons
<Table(Name:="dbo.LivraisonRetour")>  _
Public Class LivraisonRetour
    Implements INotifyPropertyChanging, INotifyPropertyChanged
    
    ''' <summary>
    ''' One shared empty-name argument is reused for every PropertyChanging raise on this class.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
    
    Private _id As Integer
    
    Private _type As Byte
    
    Private _idMag As Integer
    
    ''' <summary>
    ''' Nullable because the Int column allows NULL, unlike idMag. Clearing LivrFourn leaves this
    ''' Nothing, whereas clearing LivrMag leaves idMag at 0.
    ''' </summary>
    Private _idFourn As System.Nullable(Of Integer)
    
    Private _numero As String
    
    Private _dateLivr As Date
    
    Private _remise As System.Nullable(Of Decimal)
    
    Private _pointe As System.Nullable(Of Byte)
    
    Private _comRetro As System.Nullable(Of Decimal)
    
    Private _idFact As System.Nullable(Of Integer)
    
    Private _idCom As System.Nullable(Of Integer)
    
    Private _obs As String
    
    Private _totAtypique As System.Nullable(Of Decimal)
    
    Private _tempo As Boolean
    
    Private _etatChange As System.Nullable(Of Byte)
    
    Private _idZoneTransport As System.Nullable(Of Integer)
    
    ''' <summary>
    ''' Children whose idLivr matches this object's id. The set is created once in the constructor
    ''' and is never replaced.
    ''' </summary>
    Private _LigneLivrs As EntitySet(Of LigneLivr)
    
    ''' <summary>
    ''' Each EntityRef starts empty. While HasLoadedOrAssignedValue is False, the matching key
    ''' property can still be set directly.
    ''' </summary>
    Private _Commande As EntityRef(Of Commande)
    
    Private _LivrMag As EntityRef(Of FournMag)
    
    ''' <summary>
    ''' Second reference of the same FournMag type. The FournMag side tracks it through
    ''' LivraisonRetours1 rather than LivraisonRetours, which keeps this role apart from LivrMag.
    ''' </summary>
    Private _LivrFourn As EntityRef(Of FournMag)
    
    Public Sub New()
        MyBase.New
        ' Passing the two callbacks here is what makes adding to or removing from LigneLivrs
        ' update the child's back-reference.
        Me._LigneLivrs = New EntitySet(Of LigneLivr)(AddressOf Me.attach_LigneLivrs, AddressOf Me.detach_LigneLivrs)
        Me._Commande = New EntityRef(Of Commande)()
        Me._LivrMag = New EntityRef(Of FournMag)()
        Me._LivrFourn = New EntityRef(Of FournMag)()
    End Sub
    
    ''' <summary>
    ''' Int IDENTITY key produced by the database. It is excluded from inserts and copied back into
    ''' _id by AutoSync.OnInsert, so it stays 0 until the row is inserted.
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
    ''' TinyInt maps to Byte, so the value is 0 to 255 on both sides.
    ''' </summary>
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
    
    <Column(Storage:="_idMag", DbType:="Int NOT NULL")>  _
    Public Property idMag() As Integer
        Get
            Return Me._idMag
        End Get
        Set
            If ((Me._idMag = value)  _
                        = false) Then
                ' Once LivrMag is loaded or assigned, the key can only change through LivrMag. The
                ' exception is thrown before any event is raised, so a refused write leaves no
                ' trace in the change notifications.
                If Me._LivrMag.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging
                Me._idMag = value
                Me.SendPropertyChanged("idMag")
            End If
        End Set
    End Property
    
    <Column(Storage:="_idFourn", DbType:="Int")>  _
    Public Property idFourn() As System.Nullable(Of Integer)
        Get
            Return Me._idFourn
        End Get
        Set
            ' Nullable Equals treats two Nothing values as equal and Nothing against a number as
            ' different. Going from 5 to Nothing, or back, therefore counts as a change.
            If (Me._idFourn.Equals(value) = false) Then
                If Me._LivrFourn.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging
                Me._idFourn = value
                Me.SendPropertyChanged("idFourn")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' The setter does not check length; the VarChar(10) limit exists only in the mapping and in
    ''' the database.
    ''' </summary>
    <Column(Storage:="_numero", DbType:="VarChar(10)")>  _
    Public Property numero() As String
        Get
            Return Me._numero
        End Get
        Set
            ' The shared String.Equals accepts Nothing on either side without throwing and
            ' compares ordinally, so a change of letter case alone raises both events.
            If (String.Equals(Me._numero, value) = false) Then
                Me.SendPropertyChanging
                Me._numero = value
                Me.SendPropertyChanged("numero")
            End If
        End Set
    End Property
    
    <Column(Storage:="_dateLivr", DbType:="DateTime NOT NULL")>  _
    Public Property dateLivr() As Date
        Get
            Return Me._dateLivr
        End Get
        Set
            If ((Me._dateLivr = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._dateLivr = value
                Me.SendPropertyChanged("dateLivr")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Decimal(5,2) holds at most 999.99 with two decimal places. No range or rounding check
    ''' happens here.
    ''' </summary>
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
    
    <Column(Storage:="_pointe", DbType:="TinyInt")>  _
    Public Property pointe() As System.Nullable(Of Byte)
        Get
            Return Me._pointe
        End Get
        Set
            If (Me._pointe.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._pointe = value
                Me.SendPropertyChanged("pointe")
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
    
    <Column(Storage:="_idFact", DbType:="Int")>  _
    Public Property idFact() As System.Nullable(Of Integer)
        Get
            Return Me._idFact
        End Get
        Set
            If (Me._idFact.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._idFact = value
                Me.SendPropertyChanged("idFact")
            End If
        End Set
    End Property
    
    <Column(Storage:="_idCom", DbType:="Int")>  _
    Public Property idCom() As System.Nullable(Of Integer)
        Get
            Return Me._idCom
        End Get
        Set
            If (Me._idCom.Equals(value) = false) Then
                ' Same guard as idMag, but for the nullable key. Once Commande has been loaded or
                ' assigned, the key must be changed through Commande.
                If Me._Commande.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging
                Me._idCom = value
                Me.SendPropertyChanged("idCom")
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
    
    ''' <summary>
    ''' Decimal(19,2) holds up to seventeen digits before the point and two after it.
    ''' </summary>
    <Column(Storage:="_totAtypique", DbType:="Decimal(19,2)")>  _
    Public Property totAtypique() As System.Nullable(Of Decimal)
        Get
            Return Me._totAtypique
        End Get
        Set
            If (Me._totAtypique.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._totAtypique = value
                Me.SendPropertyChanged("totAtypique")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' A NOT NULL Bit column maps to a plain Boolean, so there is no unset state here.
    ''' </summary>
    <Column(Storage:="_tempo", DbType:="Bit NOT NULL")>  _
    Public Property tempo() As Boolean
        Get
            Return Me._tempo
        End Get
        Set
            If ((Me._tempo = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._tempo = value
                Me.SendPropertyChanged("tempo")
            End If
        End Set
    End Property
    
    <Column(Storage:="_etatChange", DbType:="TinyInt")>  _
    Public Property etatChange() As System.Nullable(Of Byte)
        Get
            Return Me._etatChange
        End Get
        Set
            If (Me._etatChange.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._etatChange = value
                Me.SendPropertyChanged("etatChange")
            End If
        End Set
    End Property
    
    <Column(Storage:="_idZoneTransport", DbType:="Int")>  _
    Public Property idZoneTransport() As System.Nullable(Of Integer)
        Get
            Return Me._idZoneTransport
        End Get
        Set
            If (Me._idZoneTransport.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._idZoneTransport = value
                Me.SendPropertyChanged("idZoneTransport")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' One-to-many link from this object's id to each LigneLivr's idLivr. Without IsForeignKey,
    ''' this side is the parent and holds no key for it.
    ''' </summary>
    <Association(Name:="LivraisonRetour_LigneLivr", Storage:="_LigneLivrs", ThisKey:="id", OtherKey:="idLivr")>  _
    Public Property LigneLivrs() As EntitySet(Of LigneLivr)
        Get
            Return Me._LigneLivrs
        End Get
        Set
            ' Assign replaces the contents of the existing set rather than the set object itself,
            ' so the attach and detach callbacks wired in the constructor stay in place.
            Me._LigneLivrs.Assign(value)
        End Set
    End Property
    
    ''' <summary>
    ''' IsForeignKey marks this side as holding the key: idCom here refers to the id of the
    ''' Commande.
    ''' </summary>
    <Association(Name:="Commande_LivraisonRetour", Storage:="_Commande", ThisKey:="idCom", OtherKey:="id", IsForeignKey:=true)>  _
    Public Property Commande() As Commande
        Get
            Return Me._Commande.Entity
        End Get
        Set
            Dim previousValue As Commande = Me._Commande.Entity
            ' Proceeds when the object differs, or when the reference has never been loaded or
            ' assigned. The second case lets even an equal value, such as Nothing on a new object,
            ' be recorded. That marks the reference as assigned, after which direct idCom writes
            ' are refused.
            If ((Object.Equals(previousValue, value) = false)  _
                        OrElse (Me._Commande.HasLoadedOrAssignedValue = false)) Then
                Me.SendPropertyChanging
                ' The reference is emptied before Remove, so if that removal calls back into this
                ' setter, it finds no previous value to remove again.
                If (Not (previousValue) Is Nothing) Then
                    Me._Commande.Entity = Nothing
                    previousValue.LivraisonRetours.Remove(Me)
                End If
                Me._Commande.Entity = value
                If (Not (value) Is Nothing) Then
                    value.LivraisonRetours.Add(Me)
                    ' Written to the field rather than the idCom property, because that property
                    ' would now throw with the reference assigned. For example, assigning a
                    ' Commande whose id is 42 makes idCom 42, and only a "Commande" change is
                    ' raised.
                    Me._idCom = value.id
                Else
                    ' Clearing the reference stores a null key, which the nullable Int column
                    ' accepts.
                    Me._idCom = New Nullable(Of Integer)()
                End If
                Me.SendPropertyChanged("Commande")
            End If
        End Set
    End Property
    
    <Association(Name:="FournMag_LivraisonRetour", Storage:="_LivrMag", ThisKey:="idMag", OtherKey:="id", IsForeignKey:=true)>  _
    Public Property LivrMag() As FournMag
        Get
            Return Me._LivrMag.Entity
        End Get
        Set
            Dim previousValue As FournMag = Me._LivrMag.Entity
            ' Same two-sided update as Commande, with the parent's LivraisonRetours collection and
            ' the idMag key.
            If ((Object.Equals(previousValue, value) = false)  _
                        OrElse (Me._LivrMag.HasLoadedOrAssignedValue = false)) Then
                Me.SendPropertyChanging
                If (Not (previousValue) Is Nothing) Then
                    Me._LivrMag.Entity = Nothing
                    previousValue.LivraisonRetours.Remove(Me)
                End If
                Me._LivrMag.Entity = value
                If (Not (value) Is Nothing) Then
                    value.LivraisonRetours.Add(Me)
                    ' The key is taken from the FournMag assigned, so idMag always matches the
                    ' object held after this setter runs.
                    Me._idMag = value.id
                Else
                    ' idMag is a NOT NULL Integer, so clearing LivrMag writes 0 rather than
                    ' Nothing, and that 0 is what an update would store.
                    Me._idMag = 0
                End If
                Me.SendPropertyChanged("LivrMag")
            End If
        End Set
    End Property
    
    <Association(Name:="FournMag_LivraisonRetour1", Storage:="_LivrFourn", ThisKey:="idFourn", OtherKey:="id", IsForeignKey:=true)>  _
    Public Property LivrFourn() As FournMag
        Get
            Return Me._LivrFourn.Entity
        End Get
        Set
            Dim previousValue As FournMag = Me._LivrFourn.Entity
            ' Same rules as Commande: a differing value, or a reference never loaded or assigned,
            ' lets the assignment through.
            If ((Object.Equals(previousValue, value) = false)  _
                        OrElse (Me._LivrFourn.HasLoadedOrAssignedValue = false)) Then
                Me.SendPropertyChanging
                If (Not (previousValue) Is Nothing) Then
                    Me._LivrFourn.Entity = Nothing
                    ' Uses LivraisonRetours1, the FournMag collection paired with this idFourn
                    ' association. One FournMag can therefore hold this object in both of its
                    ' collections when it fills both roles.
                    previousValue.LivraisonRetours1.Remove(Me)
                End If
                Me._LivrFourn.Entity = value
                If (Not (value) Is Nothing) Then
                    value.LivraisonRetours1.Add(Me)
                    Me._idFourn = value.id
                Else
                    ' Unlike LivrMag, clearing this reference leaves the nullable idFourn as
                    ' Nothing.
                    Me._idFourn = New Nullable(Of Integer)()
                End If
                Me.SendPropertyChanged("LivrFourn")
            End If
        End Set
    End Property
    
    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
    
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Every setter calls this before writing, and so do the two LigneLivrs callbacks, which notify
    ''' a change on this parent when its children change.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging
        If (Not (Me.PropertyChangingEvent) Is Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub
    
    ''' <summary>
    ''' Raised after the field or reference write, with the name of the property that changed.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If (Not (Me.PropertyChangedEvent) Is Nothing) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
    
    ''' <summary>
    ''' Called by the LigneLivrs set when an item is added. It raises PropertyChanging on this
    ''' object, then sets the child's LivraisonRetour to this object so both sides of the
    ''' association point at each other.
    ''' </summary>
    Private Sub attach_LigneLivrs(ByVal entity As LigneLivr)
        Me.SendPropertyChanging
        entity.LivraisonRetour = Me
    End Sub
    
    ''' <summary>
    ''' Called by the LigneLivrs set when an item is removed. It clears the child's LivraisonRetour
    ''' so the child no longer refers to this object.
    ''' </summary>
    Private Sub detach_LigneLivrs(ByVal entity As LigneLivr)
        Me.SendPropertyChanging
        entity.LivraisonRetour = Nothing
    End Sub
End Class
End Namespace
