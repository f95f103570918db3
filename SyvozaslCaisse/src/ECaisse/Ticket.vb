' Maps one row of dbo.Ticket for LINQ to SQL and links it to its TicketReglement and TicketLigne
' children and to a Vendeur and a Caisse parent. Scalar setters follow one pattern: compare, raise
' PropertyChanging, write the field, then raise PropertyChanged with the property name. The child
' collections are EntitySets whose attach and detach callbacks set each child's Ticket reference
' as the child is added or removed. The parent references are EntityRefs whose setters move this
' ticket from the old parent's Tickets to the new one and copy the parent's id into the matching
' foreign-key field. Once a parent is loaded or assigned, its raw id can no longer be set
' directly.
Imports System
Imports System.Data
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Collections.Generic
Imports System.Linq.Expressions
Imports System.ComponentModel

Namespace ECaisse
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.Ticket")>  _
Public Class Ticket
    Implements INotifyPropertyChanging, INotifyPropertyChanged

    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Private _id As Integer

    Private _idCaisse As Integer

    Private _idVendeur As Integer

    Private _montant As Decimal

    Private _nomClient As String

    Private _optionTicket As System.Nullable(Of Integer)

    Private _heure As Date

    Private _idFidel As System.Nullable(Of Integer)

    Private _obs As String

    Private _detaxeInfo As String

    Private _idPreviousTicket As System.Nullable(Of Integer)

    Private _dateChange As System.Nullable(Of Date)

    Private _empreinte As String

    Private _TicketReglements As EntitySet(Of TicketReglement)

    Private _TicketLignes As EntitySet(Of TicketLigne)

    Private _Vendeur As EntityRef(Of Vendeur)

    Private _Caisse As EntityRef(Of Caisse)

    Public Sub New()
        MyBase.New
        ' Each collection is built with this ticket's attach and detach methods, so adding to or
        ' removing from it calls back into this class.
        Me._TicketReglements = New EntitySet(Of TicketReglement)(AddressOf Me.attach_TicketReglements, AddressOf Me.detach_TicketReglements)
        Me._TicketLignes = New EntitySet(Of TicketLigne)(AddressOf Me.attach_TicketLignes, AddressOf Me.detach_TicketLignes)
        ' Both parent references start empty, with nothing loaded or assigned, so idVendeur and
        ' idCaisse may be set directly until a parent is attached or loaded.
        Me._Vendeur = CType(Nothing,EntityRef(Of Vendeur))
        Me._Caisse = CType(Nothing,EntityRef(Of Caisse))
    End Sub

    ''' <summary>
    ''' The database fills this value on insert as an IDENTITY, and AutoSync.OnInsert copies it back
    ''' into the field after the insert; until then a new ticket holds 0.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_id", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)>  _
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

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idCaisse", DbType:="Int NOT NULL")>  _
    Public Property idCaisse() As Integer
        Get
            Return Me._idCaisse
        End Get
        Set
            If ((Me._idCaisse = value)  _
                        = false) Then
                ' The same rule applies to both foreign keys: after the parent has been loaded or
                ' assigned, setting the raw id throws ForeignKeyReferenceAlreadyHasValueException,
                ' so the parent property must be used to keep id and reference equal.
                If Me._Caisse.HasLoadedOrAssignedValue Then
                    Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException
                End If
                Me.SendPropertyChanging
                Me._idCaisse = value
                Me.SendPropertyChanged("idCaisse")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idVendeur", DbType:="Int NOT NULL")>  _
    Public Property idVendeur() As Integer
        Get
            Return Me._idVendeur
        End Get
        Set
            If ((Me._idVendeur = value)  _
                        = false) Then
                If Me._Vendeur.HasLoadedOrAssignedValue Then
                    Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException
                End If
                Me.SendPropertyChanging
                Me._idVendeur = value
                Me.SendPropertyChanged("idVendeur")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_montant", DbType:="Decimal(19,2) NOT NULL")>  _
    Public Property montant() As Decimal
        Get
            Return Me._montant
        End Get
        Set
            ' Decimal equality ignores scale, so setting 10.0 over 10.00 raises no events and the
            ' stored scale stays as it was.
            If ((Me._montant = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._montant = value
                Me.SendPropertyChanged("montant")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_nomClient", DbType:="VarChar(30)")>  _
    Public Property nomClient() As String
        Get
            Return Me._nomClient
        End Get
        Set
            If (String.Equals(Me._nomClient, value) = false) Then
                Me.SendPropertyChanging
                Me._nomClient = value
                Me.SendPropertyChanged("nomClient")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_optionTicket", DbType:="Int")>  _
    Public Property optionTicket() As System.Nullable(Of Integer)
        Get
            Return Me._optionTicket
        End Get
        Set
            If (Me._optionTicket.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._optionTicket = value
                Me.SendPropertyChanged("optionTicket")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_heure", DbType:="DateTime NOT NULL")>  _
    Public Property heure() As Date
        Get
            Return Me._heure
        End Get
        Set
            ' Date equality compares ticks only, so a value that differs only in Kind counts as
            ' equal and raises no events.
            If ((Me._heure = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._heure = value
                Me.SendPropertyChanged("heure")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idFidel", DbType:="Int")>  _
    Public Property idFidel() As System.Nullable(Of Integer)
        Get
            Return Me._idFidel
        End Get
        Set
            If (Me._idFidel.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._idFidel = value
                Me.SendPropertyChanged("idFidel")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_obs", DbType:="VarChar(255)")>  _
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

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_detaxeInfo", DbType:="VarChar(255)")>  _
    Public Property detaxeInfo() As String
        Get
            Return Me._detaxeInfo
        End Get
        Set
            If (String.Equals(Me._detaxeInfo, value) = false) Then
                Me.SendPropertyChanging
                Me._detaxeInfo = value
                Me.SendPropertyChanged("detaxeInfo")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idPreviousTicket", DbType:="Int")>  _
    Public Property idPreviousTicket() As System.Nullable(Of Integer)
        Get
            Return Me._idPreviousTicket
        End Get
        Set
            If (Me._idPreviousTicket.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._idPreviousTicket = value
                Me.SendPropertyChanged("idPreviousTicket")
            End If
        End Set
    End Property

    ''' <summary>
    ''' SmallDateTime keeps minutes only, so the database rounds any seconds set here to the nearest
    ''' minute when the row is saved.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_dateChange", DbType:="SmallDateTime")>  _
    Public Property dateChange() As System.Nullable(Of Date)
        Get
            Return Me._dateChange
        End Get
        Set
            If (Me._dateChange.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._dateChange = value
                Me.SendPropertyChanged("dateChange")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_empreinte", DbType:="NVarChar(256)")>  _
    Public Property empreinte() As String
        Get
            Return Me._empreinte
        End Get
        Set
            If (String.Equals(Me._empreinte, value) = false) Then
                Me.SendPropertyChanging
                Me._empreinte = value
                Me.SendPropertyChanged("empreinte")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Children whose idTicket equals this ticket's id belong here; the getter always hands out the
    ''' same EntitySet instance.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Ticket_TicketReglement", Storage:="_TicketReglements", ThisKey:="id", OtherKey:="idTicket")>  _
    Public Property TicketReglements() As EntitySet(Of TicketReglement)
        Get
            Return Me._TicketReglements
        End Get
        Set
            ' Assign replaces the set's contents with the given items rather than swapping the
            ' instance, so the detach and attach callbacks run for the items that leave and enter.
            Me._TicketReglements.Assign(value)
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Ticket_TicketLigne", Storage:="_TicketLignes", ThisKey:="id", OtherKey:="idTicket")>  _
    Public Property TicketLignes() As EntitySet(Of TicketLigne)
        Get
            Return Me._TicketLignes
        End Get
        Set
            Me._TicketLignes.Assign(value)
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Vendeur_Ticket", Storage:="_Vendeur", ThisKey:="idVendeur", OtherKey:="id", IsForeignKey:=true)>  _
    Public Property Vendeur() As Vendeur
        Get
            Return Me._Vendeur.Entity
        End Get
        Set
            Dim previousValue As Vendeur = Me._Vendeur.Entity
            ' Also runs when the value equals the current one but nothing was loaded or assigned
            ' yet. Assigning Nothing to a new ticket therefore still marks the reference assigned
            ' and sets idVendeur to 0, after which idVendeur can no longer be set directly.
            If ((Object.Equals(previousValue, value) = false)  _
                        OrElse (Me._Vendeur.HasLoadedOrAssignedValue = false)) Then
                Me.SendPropertyChanging
                If ((previousValue Is Nothing)  _
                            = false) Then
                    ' The own reference is cleared before this ticket is removed from the old
                    ' Vendeur's Tickets, so if that removal calls back into this setter with
                    ' Nothing, the check above sees equal values on an assigned reference and
                    ' stops.
                    Me._Vendeur.Entity = Nothing
                    previousValue.Tickets.Remove(Me)
                End If
                ' The new Vendeur is stored before this ticket is added to its Tickets, so a
                ' callback that sets the same Vendeur is a no-op.
                Me._Vendeur.Entity = value
                If (value Is Nothing) Then
                    ' Nothing stored in an Integer field becomes 0, so a ticket with no Vendeur
                    ' carries idVendeur 0 until another Vendeur is assigned.
                    Me._idVendeur = Nothing
                Else
                    value.Tickets.Add(Me)
                    Me._idVendeur = value.id
                End If
                Me.SendPropertyChanged("Vendeur")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Caisse_Ticket", Storage:="_Caisse", ThisKey:="idCaisse", OtherKey:="id", IsForeignKey:=true)>  _
    Public Property Caisse() As Caisse
        Get
            Return Me._Caisse.Entity
        End Get
        Set
            Dim previousValue As Caisse = Me._Caisse.Entity
            ' Example: moving a ticket from caisse A to caisse B removes it from A.Tickets, adds
            ' it to B.Tickets and sets idCaisse to B's id, with one PropertyChanging before and
            ' one PropertyChanged("Caisse") after.
            If ((Object.Equals(previousValue, value) = false)  _
                        OrElse (Me._Caisse.HasLoadedOrAssignedValue = false)) Then
                Me.SendPropertyChanging
                If ((previousValue Is Nothing)  _
                            = false) Then
                    Me._Caisse.Entity = Nothing
                    previousValue.Tickets.Remove(Me)
                End If
                Me._Caisse.Entity = value
                If (value Is Nothing) Then
                    Me._idCaisse = Nothing
                Else
                    value.Tickets.Add(Me)
                    Me._idCaisse = value.id
                End If
                Me.SendPropertyChanged("Caisse")
            End If
        End Set
    End Property

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Raised before any write, including before a child is attached or detached, so a change
    ''' tracker sees this ticket as about to be modified.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        If (Not (Me.PropertyChangingEvent Is Nothing)) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If (Not (Me.PropertyChangedEvent Is Nothing)) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub

    ''' <summary>
    ''' Called by the TicketReglements set when an item is added; it raises this ticket's changing
    ''' notification and then points the child's Ticket reference here.
    ''' </summary>
    Private Sub attach_TicketReglements(ByVal entity As TicketReglement)
        Me.SendPropertyChanging
        entity.Ticket = Me
    End Sub

    ''' <summary>
    ''' Called when an item leaves the set; this code only clears the child's Ticket reference and
    ''' does not delete the child itself.
    ''' </summary>
    Private Sub detach_TicketReglements(ByVal entity As TicketReglement)
        Me.SendPropertyChanging
        entity.Ticket = Nothing
    End Sub

    ''' <summary>
    ''' The same pair for TicketLignes: adding a line sets its Ticket to this ticket, and removing
    ''' it sets its Ticket to Nothing.
    ''' </summary>
    Private Sub attach_TicketLignes(ByVal entity As TicketLigne)
        Me.SendPropertyChanging
        entity.Ticket = Me
    End Sub

    Private Sub detach_TicketLignes(ByVal entity As TicketLigne)
        Me.SendPropertyChanging
        entity.Ticket = Nothing
    End Sub

End Class

End Namespace
