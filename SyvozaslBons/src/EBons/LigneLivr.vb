Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.ComponentModel

Namespace EBons
''' <summary>
''' One line of a delivery or return note in dbo.LigneLivr, with its prices and, for traced goods,
''' the lot and use-by date.
''' </summary>
<Table(Name:="dbo.LigneLivr")>  _
Public Class LigneLivr
    Implements INotifyPropertyChanging, INotifyPropertyChanged
    
    ''' <summary>
    ''' One empty-name args object, shared by every PropertyChanging of this class.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
    
    ''' <summary>
    ''' BigInt IDENTITY: the database sets it and it is copied back on insert, so it reads 0 before
    ''' then.
    ''' </summary>
    Private _id As Long
    
    ''' <summary>
    ''' Key of the note this line belongs to; it can be written directly only while LivraisonRetour
    ''' is unset.
    ''' </summary>
    Private _idLivr As Integer
    
    Private _idArt As Long
    
    ''' <summary>
    ''' A single quantity per line, stored as Decimal(9,2): two decimals, up to 9,999,999.99.
    ''' </summary>
    Private _quantite As Decimal
    
    Private _prixAchat As Decimal
    
    Private _prixAchatExpediteur As System.Nullable(Of Decimal)
    
    Private _prixVente As Decimal
    
    ''' <summary>
    ''' lot has no CanBeNull:=false, so Nothing is allowed and stored as NULL, and the column holds
    ''' at most 50 characters.
    ''' </summary>
    Private _lot As String
    
    ''' <summary>
    ''' Char(10) is fixed-width, so shorter text comes back padded with spaces. Eight characters
    ''' written are read back as ten, and String.Equals in the setter then sees the two as
    ''' different.
    ''' </summary>
    Private _dateLimiteUtilisation As String
    
    Private _LivraisonRetour As EntityRef(Of LivraisonRetour)
    
    Private _Article As EntityRef(Of Article)
    
    Public Sub New()
        MyBase.New
        Me._LivraisonRetour = New EntityRef(Of LivraisonRetour)()
        ' The references start empty, so the raw keys stay writable until a note or article is
        ' assigned.
        Me._Article = New EntityRef(Of Article)()
    End Sub
    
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
                ' Locked once LivraisonRetour is loaded or assigned; change the note through that
                ' property instead.
                If Me._LivraisonRetour.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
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
                ' Locked once Article is loaded or assigned.
                If Me._Article.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging
                Me._idArt = value
                Me.SendPropertyChanged("idArt")
            End If
        End Set
    End Property
    
    <Column(Storage:="_quantite", DbType:="Decimal(9,2) NOT NULL")>  _
    Public Property quantite() As Decimal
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
    
    <Column(Storage:="_prixAchat", DbType:="Decimal(19,2) NOT NULL")>  _
    Public Property prixAchat() As Decimal
        Get
            Return Me._prixAchat
        End Get
        Set
            If ((Me._prixAchat = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._prixAchat = value
                Me.SendPropertyChanged("prixAchat")
            End If
        End Set
    End Property
    
    <Column(Storage:="_prixAchatExpediteur", DbType:="Decimal(19,2)")>  _
    Public Property prixAchatExpediteur() As System.Nullable(Of Decimal)
        Get
            Return Me._prixAchatExpediteur
        End Get
        Set
            ' Nothing against a value, or two different values, counts as a change; Nothing over
            ' Nothing does not.
            If (Me._prixAchatExpediteur.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._prixAchatExpediteur = value
                Me.SendPropertyChanged("prixAchatExpediteur")
            End If
        End Set
    End Property
    
    <Column(Storage:="_prixVente", DbType:="Decimal(19,2) NOT NULL")>  _
    Public Property prixVente() As Decimal
        Get
            Return Me._prixVente
        End Get
        Set
            If ((Me._prixVente = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._prixVente = value
                Me.SendPropertyChanged("prixVente")
            End If
        End Set
    End Property
    
    <Column(Storage:="_lot", DbType:="VarChar(50)")>  _
    Public Property lot() As String
        Get
            Return Me._lot
        End Get
        Set
            If (String.Equals(Me._lot, value) = false) Then
                Me.SendPropertyChanging
                Me._lot = value
                Me.SendPropertyChanged("lot")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Kept as the text typed in, as AddLigneLivr stores it.
    ''' </summary>
    <Column(Storage:="_dateLimiteUtilisation", DbType:="Char(10)")>  _
    Public Property dateLimiteUtilisation() As String
        Get
            Return Me._dateLimiteUtilisation
        End Get
        Set
            If (String.Equals(Me._dateLimiteUtilisation, value) = false) Then
                Me.SendPropertyChanging
                Me._dateLimiteUtilisation = value
                Me.SendPropertyChanged("dateLimiteUtilisation")
            End If
        End Set
    End Property
    
    <Association(Name:="LivraisonRetour_LigneLivr", Storage:="_LivraisonRetour", ThisKey:="idLivr", OtherKey:="id", IsForeignKey:=true)>  _
    Public Property LivraisonRetour() As LivraisonRetour
        Get
            Return Me._LivraisonRetour.Entity
        End Get
        Set
            Dim previousValue As LivraisonRetour = Me._LivraisonRetour.Entity
            ' As in LigneCom.Commande, the second test lets a first assignment of Nothing through.
            If ((Object.Equals(previousValue, value) = false)  _
                        OrElse (Me._LivraisonRetour.HasLoadedOrAssignedValue = false)) Then
                Me.SendPropertyChanging
                If (Not (previousValue) Is Nothing) Then
                    ' The reference is cleared before the line leaves the old note's LigneLivrs. A
                    ' callback that sets this property to Nothing during that removal then finds
                    ' nothing to change.
                    Me._LivraisonRetour.Entity = Nothing
                    previousValue.LigneLivrs.Remove(Me)
                End If
                Me._LivraisonRetour.Entity = value
                If (Not (value) Is Nothing) Then
                    value.LigneLivrs.Add(Me)
                    ' _idLivr is written directly, since the idLivr setter throws once the
                    ' reference holds a value.
                    Me._idLivr = value.id
                Else
                    ' With no note, 0 is left in the NOT NULL key.
                    Me._idLivr = 0
                End If
                Me.SendPropertyChanged("LivraisonRetour")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' The article is the shared Article entity; it keeps no list of its delivery lines.
    ''' </summary>
    <Association(Name:="Article_LigneLivr", Storage:="_Article", ThisKey:="idArt", OtherKey:="id", IsForeignKey:=true)>  _
    Public Property Article() As Article
        Get
            Return Me._Article.Entity
        End Get
        Set
            Dim previousValue As Article = Me._Article.Entity
            If ((Object.Equals(previousValue, value) = false)  _
                        OrElse (Me._Article.HasLoadedOrAssignedValue = false)) Then
                Me.SendPropertyChanging
                ' Only this reference and _idArt change; nothing is called on the Article.
                Me._Article.Entity = value
                If (Not (value) Is Nothing) Then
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
        ' PropertyChangingEvent is the backing delegate of the event; with no handler, nothing is
        ' raised.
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
