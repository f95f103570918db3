Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.ComponentModel

Namespace EBons
''' <summary>
''' One order line in dbo.LigneCom: the quantity ordered and the quantity still to deliver,
''' with the purchase, sender purchase and sale prices.
''' </summary>
<Table(Name:="dbo.LigneCom")>  _
Public Class LigneCom
    Implements INotifyPropertyChanging, INotifyPropertyChanged
    
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
    
    ''' <summary>
    ''' Line ids are BigInt IDENTITY values, read back into _id after an insert and 0 before it.
    ''' </summary>
    Private _id As Long
    
    Private _idCom As Integer
    
    Private _idArt As Long
    
    ''' <summary>
    ''' Decimal(9,2) holds two decimals and seven digits before the point, so values run up to
    ''' 9,999,999.99, and a quantity such as 2.5 is allowed.
    ''' </summary>
    Private _quantiteCom As Decimal
    
    Private _quantiteRest As Decimal
    
    Private _prixAchat As Decimal
    
    ''' <summary>
    ''' Unlike prixAchat and prixVente, this price may be missing, and Nothing is stored as NULL.
    ''' </summary>
    Private _prixAchatExpediteur As System.Nullable(Of Decimal)
    
    Private _prixVente As Decimal
    
    Private _Commande As EntityRef(Of Commande)
    
    Private _Article As EntityRef(Of Article)
    
    Public Sub New()
        MyBase.New
        ' Both references start unloaded and unassigned, so idCom and idArt can be set directly on
        ' a new line until Commande or Article is given.
        Me._Commande = New EntityRef(Of Commande)()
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
    
    <Column(Storage:="_idCom", DbType:="Int NOT NULL")>  _
    Public Property idCom() As Integer
        Get
            Return Me._idCom
        End Get
        Set
            If ((Me._idCom = value)  _
                        = false) Then
                ' After Commande is loaded or assigned, the raw key is locked. Change the order
                ' through Commande, which keeps idCom and the order's LigneComs in step.
                If Me._Commande.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging
                Me._idCom = value
                Me.SendPropertyChanged("idCom")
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
                ' The article key is locked in the same way once Article is loaded or assigned.
                If Me._Article.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging
                Me._idArt = value
                Me.SendPropertyChanged("idArt")
            End If
        End Set
    End Property
    
    <Column(Storage:="_quantiteCom", DbType:="Decimal(9,2) NOT NULL")>  _
    Public Property quantiteCom() As Decimal
        Get
            Return Me._quantiteCom
        End Get
        Set
            ' No events are raised when the same quantity is written again.
            If ((Me._quantiteCom = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._quantiteCom = value
                Me.SendPropertyChanged("quantiteCom")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Lowered as deliveries are made; UpdateBCResetQttCom sets it to 0.
    ''' </summary>
    <Column(Storage:="_quantiteRest", DbType:="Decimal(9,2) NOT NULL")>  _
    Public Property quantiteRest() As Decimal
        Get
            Return Me._quantiteRest
        End Get
        Set
            If ((Me._quantiteRest = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._quantiteRest = value
                Me.SendPropertyChanged("quantiteRest")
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
            ' Nullable Equals treats Nothing and 0 as different, so setting 0 over Nothing raises
            ' events.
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
    
    <Association(Name:="Commande_LigneCom", Storage:="_Commande", ThisKey:="idCom", OtherKey:="id", IsForeignKey:=true)>  _
    Public Property Commande() As Commande
        Get
            Return Me._Commande.Entity
        End Get
        Set
            ' Example of moving a line from order A to order B. The reference is cleared and the
            ' line is removed from A.LigneComs, whose detach callback sets Commande to Nothing;
            ' that re-entry finds previousValue Nothing with the reference already assigned, so it
            ' returns. Then the reference becomes B, and B.LigneComs.Add calls B's attach
            ' callback, which sets Commande to B; the guard sees B already there and returns.
            Dim previousValue As Commande = Me._Commande.Entity
            If ((Object.Equals(previousValue, value) = false)  _
                        OrElse (Me._Commande.HasLoadedOrAssignedValue = false)) Then
                Me.SendPropertyChanging
                If (Not (previousValue) Is Nothing) Then
                    Me._Commande.Entity = Nothing
                    previousValue.LigneComs.Remove(Me)
                End If
                Me._Commande.Entity = value
                If (Not (value) Is Nothing) Then
                    value.LigneComs.Add(Me)
                    ' The key is written to the field, not through idCom, whose setter would throw
                    ' now that the reference holds a value. If B has not been inserted, its id is
                    ' still 0, and so is _idCom here.
                    Me._idCom = value.id
                Else
                    ' Clearing the order leaves 0 in the NOT NULL key.
                    Me._idCom = 0
                End If
                Me.SendPropertyChanged("Commande")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' The article is the shared Article entity; it keeps no list of its order lines.
    ''' </summary>
    <Association(Name:="Article_LigneCom", Storage:="_Article", ThisKey:="idArt", OtherKey:="id", IsForeignKey:=true)>  _
    Public Property Article() As Article
        Get
            Return Me._Article.Entity
        End Get
        Set
            Dim previousValue As Article = Me._Article.Entity
            If ((Object.Equals(previousValue, value) = false)  _
                        OrElse (Me._Article.HasLoadedOrAssignedValue = false)) Then
                Me.SendPropertyChanging
                ' Only this side changes: the reference is set and _idArt is copied from it, with
                ' no call into the Article.
                Me._Article.Entity = value
                If (Not (value) Is Nothing) Then
                    Me._idArt = value.id
                Else
                    ' With Nothing, the key becomes 0.
                    Me._idArt = 0
                End If
                Me.SendPropertyChanged("Article")
            End If
        End Set
    End Property
    
    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
    
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    
    Protected Overridable Sub SendPropertyChanging
        ' The shared empty-name args are sent, so listeners are not told which member will change.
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
