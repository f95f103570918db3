' Maps three database tables (Objectif, Passage and TicketLigne) to entity classes for a LINQ to
' SQL DataContext, which reads and writes the columns through the private backing fields named in
' each Column attribute. Every mapped property setter does nothing when the new value equals the
' current one. Otherwise it raises PropertyChanging before the field is written and
' PropertyChanged with the property's name afterwards, so change tracking sees the old state
' first. TicketLigne also links to other entities: EntityRef fields point to a parent and an
' EntitySet holds child Service rows. Its association setters keep both sides and the foreign key
' field in step, and its foreign key setters refuse changes once the matching reference is set.
Imports System.ComponentModel
Imports System.Data.Linq.Mapping
Imports System.Data.Linq
Imports System.Linq.Expressions

Namespace ECaisse

    ''' <summary>
    ''' Rows have a generated identity key, an idMag value, a date and an amount. There are no
    ''' association properties, so the class only tracks its own scalar columns.
    ''' </summary>
    <Table(Name:="dbo.Objectif")>
    Public Class Objectif
        Implements INotifyPropertyChanging, INotifyPropertyChanged

#Region "Propriétés mappées à des champs de la table"

        Private _id As Integer

        ''' <summary>
        ''' IsDbGenerated together with AutoSync.OnInsert means the database assigns the key on
        ''' insert and the DataContext copies it back into _id afterwards. Before SubmitChanges, a
        ''' new object still holds its default value of 0.
        ''' </summary>
        <Column(Storage:="_id", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)>
        Public Property id() As Integer
            Get
                Return _id
            End Get
            Set(ByVal value As Integer)
                ' The event pair is skipped when the value is unchanged, so assigning the same id
                ' again does not mark the entity as modified.
                If _id <> value Then
                    SendPropertyChanging()
                    _id = value
                    SendPropertyChanged("id")
                End If
            End Set
        End Property

        Private _idMag As Integer

        <Column(Storage:="_idMag", DbType:="Int NOT NULL")>
        Public Property idMag() As Integer
            Get
                Return _idMag
            End Get
            Set(ByVal value As Integer)
                If _idMag <> value Then
                    SendPropertyChanging()
                    _idMag = value
                    SendPropertyChanged("idMag")
                End If
            End Set
        End Property

        Private _date As Date

        ''' <summary>
        ''' The column name is given explicitly because the property must be written as [date], date
        ''' being a keyword in Visual Basic.
        ''' </summary>
        <Column(Name:="date", Storage:="_date", DbType:="DateTime NOT NULL")>
        Public Property [date]() As Date
            Get
                Return _date
            End Get
            Set(ByVal value As Date)
                If _date <> value Then
                    SendPropertyChanging()
                    _date = value
                    SendPropertyChanged("date")
                End If
            End Set
        End Property

        Private _montant As Decimal

        ''' <summary>
        ''' The column keeps two decimal places, so a value such as 12.345 is stored at the
        ''' database's two-place scale and reads back differently after a reload.
        ''' </summary>
        <Column(Storage:="_montant", DbType:="Decimal(19,2) NOT NULL")>
        Public Property montant() As Decimal
            Get
                Return _montant
            End Get
            Set(ByVal value As Decimal)
                If _montant <> value Then
                    SendPropertyChanging()
                    _montant = value
                    SendPropertyChanged("montant")
                End If
            End Set
        End Property

#End Region

#Region "Constructeurs"

        Public Sub New()
        End Sub

#End Region

#Region "Notification de modification des propriétés"

        ''' <summary>
        ''' One shared args object is reused for every PropertyChanging notification on every
        ''' instance, because the event never names the property that is about to change.
        ''' </summary>
        Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

        Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' This is called before a backing field is overwritten, so listeners can capture the
        ''' original state. It is Overridable, so a subclass can add work to every change.
        ''' </summary>
        Protected Overridable Sub SendPropertyChanging()
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End Sub

        ''' <summary>
        ''' A new args object is built on each call because, unlike the changing event, this event
        ''' carries the name of the property that changed.
        ''' </summary>
        Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' The primary key is made of two columns, idCaisse and heure, so two rows conflict only when
    ''' both values match. cnt is the single non-key column.
    ''' </summary>
    <Table(Name:="dbo.Passage")>
    Public Class Passage
        Implements INotifyPropertyChanging, INotifyPropertyChanged

#Region "Propriétés mappées à des champs de la table"

        Private _idCaisse As Integer

        <Column(Storage:="_idCaisse", DbType:="Int NOT NULL", IsPrimaryKey:=True)>
        Public Property idCaisse() As Integer
            Get
                Return _idCaisse
            End Get
            Set(ByVal value As Integer)
                If _idCaisse <> value Then
                    SendPropertyChanging()
                    _idCaisse = value
                    SendPropertyChanged("idCaisse")
                End If
            End Set
        End Property

        Private _heure As DateTime

        ''' <summary>
        ''' SQL Server smalldatetime has minute precision, so seconds in heure are rounded on save.
        ''' Two DateTime values that differ only by seconds can therefore collide on the composite
        ''' key.
        ''' </summary>
        <Column(Storage:="_heure", DbType:="SmallDateTime NOT NULL", IsPrimaryKey:=True)>
        Public Property heure() As DateTime
            Get
                Return _heure
            End Get
            Set(ByVal value As DateTime)
                If _heure <> value Then
                    SendPropertyChanging()
                    _heure = value
                    SendPropertyChanged("heure")
                End If
            End Set
        End Property

        Private _cnt As Integer

        <Column(Storage:="_cnt", DbType:="Int NOT NULL")>
        Public Property cnt() As Integer
            Get
                Return _cnt
            End Get
            Set(ByVal value As Integer)
                If _cnt <> value Then
                    SendPropertyChanging()
                    _cnt = value
                    SendPropertyChanged("cnt")
                End If
            End Set
        End Property

#End Region

#Region "Constructeurs"

        Public Sub New()
        End Sub

#End Region

#Region "Notification de modification des propriétés"

        Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

        Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Protected Overridable Sub SendPropertyChanging()
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End Sub

        Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' Each line has its own identity key. It points to a Ticket, an ArticleSpecial and an optional
    ''' TypeRemise through foreign key columns, and it owns a set of Service rows whose
    ''' idTicketLigne matches its id.
    ''' </summary>
    <Table(Name:="dbo.TicketLigne")>
    Public Class TicketLigne
        Implements INotifyPropertyChanging, INotifyPropertyChanged

#Region "Propriétés mappées à des champs de la table"

        Private _id As Long

        ''' <summary>
        ''' A BigInt identity filled by the database on insert and copied back because of
        ''' AutoSync.OnInsert.
        ''' </summary>
        <Column(Storage:="_id", AutoSync:=AutoSync.OnInsert, DbType:="BigInt NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)>
        Public Property id() As Long
            Get
                Return _id
            End Get
            Set(ByVal value As Long)
                If _id <> value Then
                    SendPropertyChanging()
                    _id = value
                    SendPropertyChanged("id")
                End If
            End Set
        End Property

        Private _idTicket As Integer

        <Column(Storage:="_idTicket", DbType:="Int NOT NULL")>
        Public Property idTicket() As Integer
            Get
                Return _idTicket
            End Get
            Set(ByVal value As Integer)
                If _idTicket <> value Then
                    ' Once the Ticket reference has been loaded or assigned, the raw key can no
                    ' longer be edited, which keeps idTicket and Ticket consistent. For example,
                    ' after line.Ticket = t, setting line.idTicket to another number throws, and
                    ' the change has to go through the Ticket property.
                    If _Ticket.HasLoadedOrAssignedValue Then
                        Throw New ForeignKeyReferenceAlreadyHasValueException()
                    End If
                    SendPropertyChanging()
                    _idTicket = value
                    SendPropertyChanged("idTicket")
                End If
            End Set
        End Property

        Private _idArticle As Long

        <Column(Storage:="_idArticle", DbType:="BigInt NOT NULL")>
        Public Property idArticle() As Long
            Get
                Return _idArticle
            End Get
            Set(ByVal value As Long)
                If _idArticle <> value Then
                    ' Same guard as idTicket: when ArticleSpecial is loaded or assigned, the
                    ' article has to be changed through that property rather than through the key.
                    If _ArticleSpecial.HasLoadedOrAssignedValue Then
                        Throw New ForeignKeyReferenceAlreadyHasValueException()
                    End If
                    SendPropertyChanging()
                    _idArticle = value
                    SendPropertyChanged("idArticle")
                End If
            End Set
        End Property

        Private _pVente As Decimal

        <Column(Storage:="_pVente", DbType:="Decimal(19,2) NOT NULL")>
        Public Property pVente() As Decimal
            Get
                Return _pVente
            End Get
            Set(ByVal value As Decimal)
                If _pVente <> value Then
                    SendPropertyChanging()
                    _pVente = value
                    SendPropertyChanged("pVente")
                End If
            End Set
        End Property

        Private _remise As Nullable(Of Decimal)

        <Column(Storage:="_remise", DbType:="Decimal(19,2)")>
        Public Property remise() As Nullable(Of Decimal)
            Get
                Return _remise
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' Equals is used instead of <> because <> on a Nullable whose value is Nothing
                ' gives Nothing, which If treats as False. With <>, a change from Nothing to 5
                ' would be silently skipped. With Equals, Nothing compared to Nothing counts as
                ' equal, and Nothing compared to 5 counts as different.
                If _remise.Equals(value) = False Then
                    SendPropertyChanging()
                    _remise = value
                    SendPropertyChanged("remise")
                End If
            End Set
        End Property

        Private _idTypeRemise As Nullable(Of Short)

        <Column(Storage:="_idTypeRemise", DbType:="SmallInt")>
        Public Property idTypeRemise() As Nullable(Of Short)
            Get
                Return _idTypeRemise
            End Get
            Set(ByVal value As Nullable(Of Short))
                ' Compared with Equals for the same Nothing handling as remise. Like the other
                ' foreign keys, it is locked once the TypeRemise reference is set.
                If _idTypeRemise.Equals(value) = False Then
                    If _TypeRemise.HasLoadedOrAssignedValue Then
                        Throw New ForeignKeyReferenceAlreadyHasValueException()
                    End If
                    SendPropertyChanging()
                    _idTypeRemise = value
                    SendPropertyChanged("idTypeRemise")
                End If
            End Set
        End Property

        Private _TVA As Decimal

        ''' <summary>
        ''' Decimal(5,2) allows values up to 999.99 with two decimal places.
        ''' </summary>
        <Column(Storage:="_TVA", DbType:="Decimal(5,2) NOT NULL")>
        Public Property TVA() As Decimal
            Get
                Return _TVA
            End Get
            Set(ByVal value As Decimal)
                If _TVA <> value Then
                    SendPropertyChanging()
                    _TVA = value
                    SendPropertyChanged("TVA")
                End If
            End Set
        End Property

        Private _pAchat As Decimal

        <Column(Storage:="_pAchat", DbType:="Decimal(19,2) NOT NULL")>
        Public Property pAchat() As Decimal
            Get
                Return _pAchat
            End Get
            Set(ByVal value As Decimal)
                If _pAchat <> value Then
                    SendPropertyChanging()
                    _pAchat = value
                    SendPropertyChanged("pAchat")
                End If
            End Set
        End Property

        Private _idAncienArticle As Nullable(Of Long)

        <Column(Storage:="_idAncienArticle", DbType:="BigInt")>
        Public Property idAncienArticle() As Nullable(Of Long)
            Get
                Return _idAncienArticle
            End Get
            Set(ByVal value As Nullable(Of Long))
                If _idAncienArticle.Equals(value) = False Then
                    SendPropertyChanging()
                    _idAncienArticle = value
                    SendPropertyChanged("idAncienArticle")
                End If
            End Set
        End Property

        Private _quantite As Decimal

        ''' <summary>
        ''' Unlike the prices, quantity is stored as decimal(9,2), so fractional quantities such as
        ''' 1.5 are kept.
        ''' </summary>
        <Column(Storage:="_quantite", DbType:="decimal(9,2) NOT NULL")>
        Public Property quantite() As Decimal
            Get
                Return _quantite
            End Get
            Set(ByVal value As Decimal)
                If _quantite <> value Then
                    SendPropertyChanging()
                    _quantite = value
                    SendPropertyChanged("quantite")
                End If
            End Set
        End Property

#End Region

#Region "Propriétés mappées à des associations"

        Private _Services As EntitySet(Of Service)

        ''' <summary>
        ''' The set is keyed on this line's id, so Service rows attached to a line that is not yet
        ''' inserted get their link from the identity value only after insert.
        ''' </summary>
        <Association(Name:="TicketLigne_Service", Storage:="_Services", ThisKey:="id", OtherKey:="idTicketLigne")>
        Public Property Services() As EntitySet(Of Service)
            Get
                Return Me._Services
            End Get
            Set(ByVal value As EntitySet(Of Service))
                ' Assign replaces the contents of the existing EntitySet rather than the field
                ' itself. Added and removed items therefore go through attach_Services and
                ' detach_Services.
                Me._Services.Assign(value)
            End Set
        End Property

        Private _ArticleSpecial As EntityRef(Of ArticleSpecial)

        <Association(Name:="ArticleSpecial_TicketLigne", Storage:="_ArticleSpecial", ThisKey:="idArticle", OtherKey:="id", IsForeignKey:=True)>
        Public Property ArticleSpecial() As ArticleSpecial
            Get
                Return Me._ArticleSpecial.Entity
            End Get
            Set(ByVal value As ArticleSpecial)
                Dim previousValue As ArticleSpecial = Me._ArticleSpecial.Entity
                ' The HasLoadedOrAssignedValue test forces the first assignment to run even when
                ' the value equals the current Entity. For example, setting Nothing on a reference
                ' that was never loaded still records Nothing as assigned.
                If (Object.Equals(previousValue, value) = False) OrElse (Me._ArticleSpecial.HasLoadedOrAssignedValue = False) Then
                    Me.SendPropertyChanging()
                    ' The old parent is unlinked first: the reference is cleared, then this line
                    ' is removed from that parent's TicketLignes collection. Only after that is
                    ' the new parent linked.
                    If (previousValue IsNot Nothing) Then
                        Me._ArticleSpecial.Entity = Nothing
                        previousValue.TicketLignes.Remove(Me)
                    End If
                    Me._ArticleSpecial.Entity = value
                    If (value IsNot Nothing) Then
                        value.TicketLignes.Add(Me)
                        ' The key is written to the backing field directly, bypassing the
                        ' idArticle setter, which would throw now that the reference is assigned.
                        ' No PropertyChanged event is raised for idArticle.
                        Me._idArticle = value.id
                    Else
                        ' _idArticle is a non-nullable Long, so Nothing stores 0 rather than a
                        ' database null.
                        Me._idArticle = Nothing
                    End If
                    Me.SendPropertyChanged("ArticleSpecial")
                End If
            End Set
        End Property

        Private _Ticket As EntityRef(Of Ticket)

        ''' <summary>
        ''' DeleteOnNull means that setting Ticket to Nothing marks this line for deletion at
        ''' SubmitChanges rather than leaving it without a ticket. The CASCADE rule describes the
        ''' database-side delete behaviour.
        ''' </summary>
        <Association(Name:="Ticket_TicketLigne", Storage:="_Ticket", ThisKey:="idTicket", OtherKey:="id", IsForeignKey:=True, DeleteOnNull:=True, DeleteRule:="CASCADE")>
        Public Property Ticket() As Ticket
            Get
                Return Me._Ticket.Entity
            End Get
            Set(ByVal value As Ticket)
                Dim previousValue As Ticket = Me._Ticket.Entity
                If (Object.Equals(previousValue, value) = False) OrElse (Me._Ticket.HasLoadedOrAssignedValue = False) Then
                    Me.SendPropertyChanging()
                    If (previousValue IsNot Nothing) Then
                        Me._Ticket.Entity = Nothing
                        previousValue.TicketLignes.Remove(Me)
                    End If
                    Me._Ticket.Entity = value
                    If (value IsNot Nothing) Then
                        value.TicketLignes.Add(Me)
                        Me._idTicket = value.id
                    Else
                        ' _idTicket is an Integer, so clearing the reference leaves 0 in the key
                        ' field.
                        Me._idTicket = Nothing
                    End If
                    Me.SendPropertyChanged("Ticket")
                End If
            End Set
        End Property

        Private _TypeRemise As EntityRef(Of TypeRemise)

        <Association(Name:="TypeRemise_TicketLigne", Storage:="_TypeRemise", ThisKey:="idTypeRemise", OtherKey:="id", IsForeignKey:=True)>
        Public Property TypeRemise() As TypeRemise
            Get
                Return Me._TypeRemise.Entity
            End Get
            Set(ByVal value As TypeRemise)
                Dim previousValue As TypeRemise = Me._TypeRemise.Entity
                ' Follows the same unlink-then-link order as ArticleSpecial and Ticket, but here
                ' the key field is nullable.
                If (Object.Equals(previousValue, value) = False) OrElse (Me._TypeRemise.HasLoadedOrAssignedValue = False) Then
                    Me.SendPropertyChanging()
                    If (previousValue IsNot Nothing) Then
                        Me._TypeRemise.Entity = Nothing
                        previousValue.TicketLignes.Remove(Me)
                    End If
                    Me._TypeRemise.Entity = value
                    If (value IsNot Nothing) Then
                        value.TicketLignes.Add(Me)
                        Me._idTypeRemise = value.id
                    Else
                        ' Because _idTypeRemise is Nullable(Of Short), Nothing here stores a real
                        ' null, so a line without a discount type is saved with a NULL column.
                        Me._idTypeRemise = Nothing
                    End If
                    Me.SendPropertyChanged("TypeRemise")
                End If
            End Set
        End Property

#End Region

#Region "Constructeurs"

        Public Sub New()
            ' The EntitySet is created with callbacks that run whenever a Service is added to or
            ' removed from the set, which keeps each Service's back reference in step.
            Me._Services = New EntitySet(Of Service)(AddressOf attach_Services, AddressOf detach_Services)
            ' Assigning Nothing to an EntityRef structure gives its default state, with no loaded
            ' or assigned value. The foreign key setters therefore accept changes until an
            ' association is set.
            Me._ArticleSpecial = Nothing
            Me._Ticket = Nothing
            Me._TypeRemise = Nothing
        End Sub

#End Region

#Region "Notification de modification des propriétés"

        Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

        Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Protected Overridable Sub SendPropertyChanging()
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End Sub

        Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

#End Region

#Region "Hooks des collections d'entité"

        ''' <summary>
        ''' When a Service is added to Services, this line announces a change and sets that
        ''' Service's TicketLigne to itself, so the link is visible from both sides.
        ''' </summary>
        Private Sub attach_Services(ByVal entity As Service)
            Me.SendPropertyChanging()
            entity.TicketLigne = Me
        End Sub

        ''' <summary>
        ''' When a Service is removed from Services, its TicketLigne is set back to Nothing after
        ''' the changing notification.
        ''' </summary>
        Private Sub detach_Services(ByVal entity As Service)
            SendPropertyChanging()
            entity.TicketLigne = Nothing
        End Sub

#End Region

    End Class

End Namespace
