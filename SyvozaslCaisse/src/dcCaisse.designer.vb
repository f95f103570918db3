Option Strict Off
Option Explicit On

''' <summary>
''' LINQ to SQL context of the till (database Detail): till days, tickets with their lines and
''' payments, sellers, expenses, closings. Its entities are in ECaisse.
''' </summary>
<Global.System.Data.Linq.Mapping.DatabaseAttribute(Name:="Detail")>  _
Public Class dcCaisseDataContext
	Inherits System.Data.Linq.DataContext
	
	Private Shared mappingSource As System.Data.Linq.Mapping.MappingSource = New System.Data.Linq.Mapping.AttributeMappingSource()
	
	Public Sub New()
		MyBase.New(My.MySettings.Default.DetailConnectionString, mappingSource)
	End Sub
	
	Public Sub New(ByVal connection As String)
		MyBase.New(connection, mappingSource)
	End Sub
	
	Public Sub New(ByVal connection As System.Data.IDbConnection)
		MyBase.New(connection, mappingSource)
	End Sub
	
	Public Sub New(ByVal connection As String, ByVal mappingSource As System.Data.Linq.Mapping.MappingSource)
		MyBase.New(connection, mappingSource)
	End Sub
	
	Public Sub New(ByVal connection As System.Data.IDbConnection, ByVal mappingSource As System.Data.Linq.Mapping.MappingSource)
		MyBase.New(connection, mappingSource)
	End Sub
	
	Public ReadOnly Property Caisses() As System.Data.Linq.Table(Of ECaisse.Caisse)
		Get
			Return Me.GetTable(Of ECaisse.Caisse)
		End Get
	End Property
	
	Public ReadOnly Property Tickets() As System.Data.Linq.Table(Of ECaisse.Ticket)
		Get
			Return Me.GetTable(Of ECaisse.Ticket)
		End Get
	End Property
	
	Public ReadOnly Property TicketLignes() As System.Data.Linq.Table(Of ECaisse.TicketLigne)
		Get
			Return Me.GetTable(Of ECaisse.TicketLigne)
		End Get
	End Property
	
	Public ReadOnly Property TicketReglements() As System.Data.Linq.Table(Of ECaisse.TicketReglement)
		Get
			Return Me.GetTable(Of ECaisse.TicketReglement)
		End Get
	End Property
	
	Public ReadOnly Property Passages() As System.Data.Linq.Table(Of ECaisse.Passage)
		Get
			Return Me.GetTable(Of ECaisse.Passage)
		End Get
	End Property
	
	Public ReadOnly Property CaisseClotures() As System.Data.Linq.Table(Of ECaisse.CaisseCloture)
		Get
			Return Me.GetTable(Of ECaisse.CaisseCloture)
		End Get
	End Property
	
	Public ReadOnly Property Vendeurs() As System.Data.Linq.Table(Of ECaisse.Vendeur)
		Get
			Return Me.GetTable(Of ECaisse.Vendeur)
		End Get
	End Property
	
	Public ReadOnly Property Services() As System.Data.Linq.Table(Of ECaisse.Service)
		Get
			Return Me.GetTable(Of ECaisse.Service)
		End Get
	End Property
	
	Public ReadOnly Property StatVentes() As System.Data.Linq.Table(Of ECaisse.StatVente)
		Get
			Return Me.GetTable(Of ECaisse.StatVente)
		End Get
	End Property
	
	Public ReadOnly Property Objectifs() As System.Data.Linq.Table(Of ECaisse.Objectif)
		Get
			Return Me.GetTable(Of ECaisse.Objectif)
		End Get
	End Property
	
	Public ReadOnly Property Devises() As System.Data.Linq.Table(Of ECaisse.Devise)
		Get
			Return Me.GetTable(Of ECaisse.Devise)
		End Get
	End Property
	
	Public ReadOnly Property FournMags() As System.Data.Linq.Table(Of ECaisse.FournMag)
		Get
			Return Me.GetTable(Of ECaisse.FournMag)
		End Get
	End Property
	
	Public ReadOnly Property magViews() As System.Data.Linq.Table(Of ECaisse.magView)
		Get
			Return Me.GetTable(Of ECaisse.magView)
		End Get
	End Property
	
	Public ReadOnly Property Depenses() As System.Data.Linq.Table(Of ECaisse.Depense)
		Get
			Return Me.GetTable(Of ECaisse.Depense)
		End Get
	End Property
	
	Public ReadOnly Property AvAcs() As System.Data.Linq.Table(Of ECaisse.AvAc)
		Get
			Return Me.GetTable(Of ECaisse.AvAc)
		End Get
	End Property
	
	Public ReadOnly Property ArticleSpecials() As System.Data.Linq.Table(Of ECaisse.ArticleSpecial)
		Get
			Return Me.GetTable(Of ECaisse.ArticleSpecial)
		End Get
	End Property
	
	<Global.System.Data.Linq.Mapping.FunctionAttribute(Name:="dbo.SetVendeurGUID")>  _
	Public Function SetVendeurGUID(<Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="Int")> ByVal idVendeur As Global.System.Nullable(Of Integer), <Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="VarChar(50)")> ByVal guid As String) As Integer
		Dim result As Global.System.Data.Linq.IExecuteResult = Me.ExecuteMethodCall(Me, CType(Global.System.Reflection.MethodInfo.GetCurrentMethod,Global.System.Reflection.MethodInfo), idVendeur, guid)
		Return CType(result.ReturnValue,Integer)
	End Function
End Class

Namespace ECaisse

''' <summary>
''' One till day of a store: it is opened (AddCaisse) with its tickets, then closed with the
''' float left for the next day (fondCaisse), and it carries the fiscal footprint (empreinte).
''' </summary>
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.Caisse")>  _
Public Class Caisse
	Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
	
	Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)
	
	Private _id As Integer
	
	Private _idMag As Integer
	
	Private _date As Date
	
	Private _closed As Boolean
	
	Private _fondCaisse As System.Nullable(Of Decimal)
	
	Private _remiseBanque As System.Nullable(Of Decimal)
	
	Private _heureCloture As System.Nullable(Of Date)
	
	Private _clotureFiscale As Boolean
	
	Private _tauxTVA As System.Nullable(Of Decimal)
	
	Private _comment As String
	
	Private _empreinte As String
	
	Private _Tickets As System.Data.Linq.EntitySet(Of Ticket)
	
	Private _CaisseCloture As System.Data.Linq.EntityRef(Of CaisseCloture)
	
	Private _FournMag As System.Data.Linq.EntityRef(Of FournMag)
	
	Public Sub New()
		MyBase.New
		Me._Tickets = New System.Data.Linq.EntitySet(Of Ticket)(AddressOf Me.attach_Tickets, AddressOf Me.detach_Tickets)
		Me._CaisseCloture = CType(Nothing, System.Data.Linq.EntityRef(Of CaisseCloture))
		Me._FournMag = CType(Nothing, System.Data.Linq.EntityRef(Of FournMag))
	End Sub
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_id", AutoSync:=Global.System.Data.Linq.Mapping.AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)>  _
	Public Property id() As Integer
		Get
			Return Me._id
		End Get
		Set
			If ((Me._id = value) = false) Then
				Me.SendPropertyChanging
				Me._id = value
				Me.SendPropertyChanged("id")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idMag", DbType:="Int NOT NULL")>  _
	Public Property idMag() As Integer
		Get
			Return Me._idMag
		End Get
		Set
			If ((Me._idMag = value) = false) Then
				If Me._FournMag.HasLoadedOrAssignedValue Then
					Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
				End If
				Me.SendPropertyChanging
				Me._idMag = value
				Me.SendPropertyChanged("idMag")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_date", Name:="date", DbType:="DateTime NOT NULL")>  _
	Public Property [date]() As Date
		Get
			Return Me._date
		End Get
		Set
			If ((Me._date = value) = false) Then
				Me.SendPropertyChanging
				Me._date = value
				Me.SendPropertyChanged("date")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_closed", DbType:="Bit NOT NULL")>  _
	Public Property closed() As Boolean
		Get
			Return Me._closed
		End Get
		Set
			If ((Me._closed = value) = false) Then
				Me.SendPropertyChanging
				Me._closed = value
				Me.SendPropertyChanged("closed")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_fondCaisse", DbType:="Decimal(19,2)")>  _
	Public Property fondCaisse() As System.Nullable(Of Decimal)
		Get
			Return Me._fondCaisse
		End Get
		Set
			If (Me._fondCaisse.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._fondCaisse = value
				Me.SendPropertyChanged("fondCaisse")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_remiseBanque", DbType:="Decimal(19,2)")>  _
	Public Property remiseBanque() As System.Nullable(Of Decimal)
		Get
			Return Me._remiseBanque
		End Get
		Set
			If (Me._remiseBanque.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._remiseBanque = value
				Me.SendPropertyChanged("remiseBanque")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_heureCloture", DbType:="DateTime")>  _
	Public Property heureCloture() As System.Nullable(Of Date)
		Get
			Return Me._heureCloture
		End Get
		Set
			If (Me._heureCloture.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._heureCloture = value
				Me.SendPropertyChanged("heureCloture")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_clotureFiscale", DbType:="Bit NOT NULL")>  _
	Public Property clotureFiscale() As Boolean
		Get
			Return Me._clotureFiscale
		End Get
		Set
			If ((Me._clotureFiscale = value) = false) Then
				Me.SendPropertyChanging
				Me._clotureFiscale = value
				Me.SendPropertyChanged("clotureFiscale")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_tauxTVA", DbType:="Decimal(5,2)")>  _
	Public Property tauxTVA() As System.Nullable(Of Decimal)
		Get
			Return Me._tauxTVA
		End Get
		Set
			If (Me._tauxTVA.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._tauxTVA = value
				Me.SendPropertyChanged("tauxTVA")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_comment", DbType:="VarChar(250)")>  _
	Public Property comment() As String
		Get
			Return Me._comment
		End Get
		Set
			If (String.Equals(Me._comment, value) = false) Then
				Me.SendPropertyChanging
				Me._comment = value
				Me.SendPropertyChanged("comment")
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
	
	<Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Caisse_Ticket", Storage:="_Tickets", ThisKey:="id", OtherKey:="idCaisse")>  _
	Public Property Tickets() As System.Data.Linq.EntitySet(Of Ticket)
		Get
			Return Me._Tickets
		End Get
		Set
			Me._Tickets.Assign(value)
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Caisse_CaisseCloture", Storage:="_CaisseCloture", ThisKey:="id", OtherKey:="idCaisse", IsUnique:=true, IsForeignKey:=false)>  _
	Public Property CaisseCloture() As CaisseCloture
		Get
			Return Me._CaisseCloture.Entity
		End Get
		Set
			Dim previousValue As CaisseCloture = Me._CaisseCloture.Entity
			If ((Object.Equals(previousValue, value) = false)  _
					OrElse (Me._CaisseCloture.HasLoadedOrAssignedValue = false)) Then
				Me.SendPropertyChanging
				If ((previousValue Is Nothing)  _
						= false) Then
					Me._CaisseCloture.Entity = Nothing
					previousValue.Caisse = Nothing
				End If
				Me._CaisseCloture.Entity = value
				If ((value Is Nothing)  _
						= false) Then
					value.Caisse = Me
				End If
				Me.SendPropertyChanged("CaisseCloture")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="FournMag_Caisse", Storage:="_FournMag", ThisKey:="idMag", OtherKey:="id", IsForeignKey:=true)>  _
	Public Property FournMag() As FournMag
		Get
			Return Me._FournMag.Entity
		End Get
		Set
			Dim previousValue As FournMag = Me._FournMag.Entity
			If ((Object.Equals(previousValue, value) = false)  _
					OrElse (Me._FournMag.HasLoadedOrAssignedValue = false)) Then
				Me.SendPropertyChanging
				If ((previousValue Is Nothing)  _
						= false) Then
					Me._FournMag.Entity = Nothing
				End If
				Me._FournMag.Entity = value
				If ((value Is Nothing)  _
						= false) Then
					Me._idMag = value.id
				Else
					Me._idMag = CType(Nothing, Integer)
				End If
				Me.SendPropertyChanged("FournMag")
			End If
		End Set
	End Property
	
	Public Event PropertyChanging As System.ComponentModel.PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging
	
	Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
	
	Protected Overridable Sub SendPropertyChanging()
		If ((Me.PropertyChangingEvent Is Nothing)  _
				= false) Then
			RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
		End If
	End Sub
	
	Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
		If ((Me.PropertyChangedEvent Is Nothing)  _
				= false) Then
			RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
		End If
	End Sub
	
	Private Sub attach_Tickets(ByVal entity As Ticket)
		Me.SendPropertyChanging
		entity.Caisse = Me
	End Sub
	
	Private Sub detach_Tickets(ByVal entity As Ticket)
		Me.SendPropertyChanging
		entity.Caisse = Nothing
	End Sub
End Class

''' <summary>
''' Seller. uniqueId is the GUID printed on the seller badge (SetVendeurGUID).
''' </summary>
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.Vendeur")>  _
Public Class Vendeur
	Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
	
	Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)
	
	Private _id As Integer
	
	Private _uniqueId As String
	
	Private _nom As String
	
	Private _prenom As String
	
	Private _password As String
	
	Private _actif As Boolean
	
	Private _idMag As Integer
	
	Private _Tickets As System.Data.Linq.EntitySet(Of Ticket)
	
	Private _StatVendeurs As System.Data.Linq.EntitySet(Of StatVendeur)
	
	Private _StatVentes As System.Data.Linq.EntitySet(Of StatVente)
	
	Public Sub New()
		MyBase.New
		Me._Tickets = New System.Data.Linq.EntitySet(Of Ticket)(AddressOf Me.attach_Tickets, AddressOf Me.detach_Tickets)
		Me._StatVendeurs = New System.Data.Linq.EntitySet(Of StatVendeur)(AddressOf Me.attach_StatVendeurs, AddressOf Me.detach_StatVendeurs)
		Me._StatVentes = New System.Data.Linq.EntitySet(Of StatVente)(AddressOf Me.attach_StatVentes, AddressOf Me.detach_StatVentes)
	End Sub
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_id", AutoSync:=Global.System.Data.Linq.Mapping.AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)>  _
	Public Property id() As Integer
		Get
			Return Me._id
		End Get
		Set
			If ((Me._id = value) = false) Then
				Me.SendPropertyChanging
				Me._id = value
				Me.SendPropertyChanged("id")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_uniqueId", DbType:="VarChar(50)")>  _
	Public Property uniqueId() As String
		Get
			Return Me._uniqueId
		End Get
		Set
			If (String.Equals(Me._uniqueId, value) = false) Then
				Me.SendPropertyChanging
				Me._uniqueId = value
				Me.SendPropertyChanged("uniqueId")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_nom", DbType:="VarChar(50) NOT NULL", CanBeNull:=false)>  _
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
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_prenom", DbType:="VarChar(50)")>  _
	Public Property prenom() As String
		Get
			Return Me._prenom
		End Get
		Set
			If (String.Equals(Me._prenom, value) = false) Then
				Me.SendPropertyChanging
				Me._prenom = value
				Me.SendPropertyChanged("prenom")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_password", DbType:="VarChar(50)")>  _
	Public Property password() As String
		Get
			Return Me._password
		End Get
		Set
			If (String.Equals(Me._password, value) = false) Then
				Me.SendPropertyChanging
				Me._password = value
				Me.SendPropertyChanged("password")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_actif", DbType:="Bit NOT NULL")>  _
	Public Property actif() As Boolean
		Get
			Return Me._actif
		End Get
		Set
			If ((Me._actif = value) = false) Then
				Me.SendPropertyChanging
				Me._actif = value
				Me.SendPropertyChanged("actif")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idMag", DbType:="Int NOT NULL")>  _
	Public Property idMag() As Integer
		Get
			Return Me._idMag
		End Get
		Set
			If ((Me._idMag = value) = false) Then
				Me.SendPropertyChanging
				Me._idMag = value
				Me.SendPropertyChanged("idMag")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Vendeur_Ticket", Storage:="_Tickets", ThisKey:="id", OtherKey:="idVendeur")>  _
	Public Property Tickets() As System.Data.Linq.EntitySet(Of Ticket)
		Get
			Return Me._Tickets
		End Get
		Set
			Me._Tickets.Assign(value)
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Vendeur_StatVendeur", Storage:="_StatVendeurs", ThisKey:="id", OtherKey:="idVendeur")>  _
	Public Property StatVendeurs() As System.Data.Linq.EntitySet(Of StatVendeur)
		Get
			Return Me._StatVendeurs
		End Get
		Set
			Me._StatVendeurs.Assign(value)
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Vendeur_StatVente", Storage:="_StatVentes", ThisKey:="id", OtherKey:="idVendeur")>  _
	Public Property StatVentes() As System.Data.Linq.EntitySet(Of StatVente)
		Get
			Return Me._StatVentes
		End Get
		Set
			Me._StatVentes.Assign(value)
		End Set
	End Property
	
	Public Event PropertyChanging As System.ComponentModel.PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging
	
	Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
	
	Protected Overridable Sub SendPropertyChanging()
		If ((Me.PropertyChangingEvent Is Nothing)  _
				= false) Then
			RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
		End If
	End Sub
	
	Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
		If ((Me.PropertyChangedEvent Is Nothing)  _
				= false) Then
			RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
		End If
	End Sub
	
	Private Sub attach_Tickets(ByVal entity As Ticket)
		Me.SendPropertyChanging
		entity.Vendeur = Me
	End Sub
	
	Private Sub detach_Tickets(ByVal entity As Ticket)
		Me.SendPropertyChanging
		entity.Vendeur = Nothing
	End Sub
	
	Private Sub attach_StatVendeurs(ByVal entity As StatVendeur)
		Me.SendPropertyChanging
		entity.Vendeur = Me
	End Sub
	
	Private Sub detach_StatVendeurs(ByVal entity As StatVendeur)
		Me.SendPropertyChanging
		entity.Vendeur = Nothing
	End Sub
	
	Private Sub attach_StatVentes(ByVal entity As StatVente)
		Me.SendPropertyChanging
		entity.Vendeur = Me
	End Sub
	
	Private Sub detach_StatVentes(ByVal entity As StatVente)
		Me.SendPropertyChanging
		entity.Vendeur = Nothing
	End Sub
End Class

''' <summary>
''' One payment of a ticket: idTypeRegl is a slBase.TypeRegl value, info the card or currency name,
''' libelle the payment detail (cheque date, voucher code...).
''' </summary>
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.TicketReglement")>  _
Public Class TicketReglement
	Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
	
	Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)
	
	Private _id As Integer
	
	Private _idTicket As Integer
	
	Private _idTypeRegl As Integer
	
	Private _montant As Decimal
	
	Private _libelle As String
	
	Private _info As String
	
	Private _Ticket As System.Data.Linq.EntityRef(Of Ticket)
	
	Public Sub New()
		MyBase.New
		Me._Ticket = CType(Nothing, System.Data.Linq.EntityRef(Of Ticket))
	End Sub
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_id", AutoSync:=Global.System.Data.Linq.Mapping.AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)>  _
	Public Property id() As Integer
		Get
			Return Me._id
		End Get
		Set
			If ((Me._id = value) = false) Then
				Me.SendPropertyChanging
				Me._id = value
				Me.SendPropertyChanged("id")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idTicket", DbType:="Int NOT NULL")>  _
	Public Property idTicket() As Integer
		Get
			Return Me._idTicket
		End Get
		Set
			If ((Me._idTicket = value) = false) Then
				If Me._Ticket.HasLoadedOrAssignedValue Then
					Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
				End If
				Me.SendPropertyChanging
				Me._idTicket = value
				Me.SendPropertyChanged("idTicket")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idTypeRegl", DbType:="Int NOT NULL")>  _
	Public Property idTypeRegl() As Integer
		Get
			Return Me._idTypeRegl
		End Get
		Set
			If ((Me._idTypeRegl = value) = false) Then
				Me.SendPropertyChanging
				Me._idTypeRegl = value
				Me.SendPropertyChanged("idTypeRegl")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_montant", DbType:="Decimal(19,2) NOT NULL")>  _
	Public Property montant() As Decimal
		Get
			Return Me._montant
		End Get
		Set
			If ((Me._montant = value) = false) Then
				Me.SendPropertyChanging
				Me._montant = value
				Me.SendPropertyChanged("montant")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_libelle", DbType:="VarChar(50)")>  _
	Public Property libelle() As String
		Get
			Return Me._libelle
		End Get
		Set
			If (String.Equals(Me._libelle, value) = false) Then
				Me.SendPropertyChanging
				Me._libelle = value
				Me.SendPropertyChanged("libelle")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_info", DbType:="VarChar(50)")>  _
	Public Property info() As String
		Get
			Return Me._info
		End Get
		Set
			If (String.Equals(Me._info, value) = false) Then
				Me.SendPropertyChanging
				Me._info = value
				Me.SendPropertyChanged("info")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Ticket_TicketReglement", Storage:="_Ticket", ThisKey:="idTicket", OtherKey:="id", IsForeignKey:=true)>  _
	Public Property Ticket() As Ticket
		Get
			Return Me._Ticket.Entity
		End Get
		Set
			Dim previousValue As Ticket = Me._Ticket.Entity
			If ((Object.Equals(previousValue, value) = false)  _
					OrElse (Me._Ticket.HasLoadedOrAssignedValue = false)) Then
				Me.SendPropertyChanging
				If ((previousValue Is Nothing)  _
						= false) Then
					Me._Ticket.Entity = Nothing
					previousValue.TicketReglements.Remove(Me)
				End If
				Me._Ticket.Entity = value
				If ((value Is Nothing)  _
						= false) Then
					value.TicketReglements.Add(Me)
					Me._idTicket = value.id
				Else
					Me._idTicket = CType(Nothing, Integer)
				End If
				Me.SendPropertyChanged("Ticket")
			End If
		End Set
	End Property
	
	Public Event PropertyChanging As System.ComponentModel.PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging
	
	Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
	
	Protected Overridable Sub SendPropertyChanging()
		If ((Me.PropertyChangingEvent Is Nothing)  _
				= false) Then
			RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
		End If
	End Sub
	
	Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
		If ((Me.PropertyChangedEvent Is Nothing)  _
				= false) Then
			RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
		End If
	End Sub
End Class

<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.TypeRemise")>  _
Public Class TypeRemise
	Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
	
	Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)
	
	Private _id As Short
	
	Private _nom As String
	
	Private _TicketLignes As System.Data.Linq.EntitySet(Of TicketLigne)
	
	Public Sub New()
		MyBase.New
		Me._TicketLignes = New System.Data.Linq.EntitySet(Of TicketLigne)(AddressOf Me.attach_TicketLignes, AddressOf Me.detach_TicketLignes)
	End Sub
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_id", DbType:="SmallInt NOT NULL", IsPrimaryKey:=true)>  _
	Public Property id() As Short
		Get
			Return Me._id
		End Get
		Set
			If ((Me._id = value) = false) Then
				Me.SendPropertyChanging
				Me._id = value
				Me.SendPropertyChanged("id")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_nom", DbType:="VarChar(50) NOT NULL", CanBeNull:=false)>  _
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
	
	<Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="TypeRemise_TicketLigne", Storage:="_TicketLignes", ThisKey:="id", OtherKey:="idTypeRemise")>  _
	Public Property TicketLignes() As System.Data.Linq.EntitySet(Of TicketLigne)
		Get
			Return Me._TicketLignes
		End Get
		Set
			Me._TicketLignes.Assign(value)
		End Set
	End Property
	
	Public Event PropertyChanging As System.ComponentModel.PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging
	
	Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
	
	Protected Overridable Sub SendPropertyChanging()
		If ((Me.PropertyChangingEvent Is Nothing)  _
				= false) Then
			RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
		End If
	End Sub
	
	Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
		If ((Me.PropertyChangedEvent Is Nothing)  _
				= false) Then
			RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
		End If
	End Sub
	
	Private Sub attach_TicketLignes(ByVal entity As TicketLigne)
		Me.SendPropertyChanging
		entity.TypeRemise = Me
	End Sub
	
	Private Sub detach_TicketLignes(ByVal entity As TicketLigne)
		Me.SendPropertyChanging
		entity.TypeRemise = Nothing
	End Sub
End Class

<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.StatVenteArtSpe")>  _
Public Class StatVenteArtSpe
	Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
	
	Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)
	
	Private _id As Integer
	
	Private _idArtSpe As Long
	
	Private _ArticleSpecial As System.Data.Linq.EntityRef(Of ArticleSpecial)
	
	Public Sub New()
		MyBase.New
		Me._ArticleSpecial = CType(Nothing, System.Data.Linq.EntityRef(Of ArticleSpecial))
	End Sub
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_id", AutoSync:=Global.System.Data.Linq.Mapping.AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)>  _
	Public Property id() As Integer
		Get
			Return Me._id
		End Get
		Set
			If ((Me._id = value) = false) Then
				Me.SendPropertyChanging
				Me._id = value
				Me.SendPropertyChanged("id")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idArtSpe", DbType:="BigInt NOT NULL")>  _
	Public Property idArtSpe() As Long
		Get
			Return Me._idArtSpe
		End Get
		Set
			If ((Me._idArtSpe = value) = false) Then
				If Me._ArticleSpecial.HasLoadedOrAssignedValue Then
					Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
				End If
				Me.SendPropertyChanging
				Me._idArtSpe = value
				Me.SendPropertyChanged("idArtSpe")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="ArticleSpecial_StatVenteArtSpe", Storage:="_ArticleSpecial", ThisKey:="idArtSpe", OtherKey:="id", IsForeignKey:=true)>  _
	Public Property ArticleSpecial() As ArticleSpecial
		Get
			Return Me._ArticleSpecial.Entity
		End Get
		Set
			Dim previousValue As ArticleSpecial = Me._ArticleSpecial.Entity
			If ((Object.Equals(previousValue, value) = false)  _
					OrElse (Me._ArticleSpecial.HasLoadedOrAssignedValue = false)) Then
				Me.SendPropertyChanging
				If ((previousValue Is Nothing)  _
						= false) Then
					Me._ArticleSpecial.Entity = Nothing
					previousValue.StatVenteArtSpes.Remove(Me)
				End If
				Me._ArticleSpecial.Entity = value
				If ((value Is Nothing)  _
						= false) Then
					value.StatVenteArtSpes.Add(Me)
					Me._idArtSpe = value.id
				Else
					Me._idArtSpe = CType(Nothing, Long)
				End If
				Me.SendPropertyChanged("ArticleSpecial")
			End If
		End Set
	End Property
	
	Public Event PropertyChanging As System.ComponentModel.PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging
	
	Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
	
	Protected Overridable Sub SendPropertyChanging()
		If ((Me.PropertyChangingEvent Is Nothing)  _
				= false) Then
			RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
		End If
	End Sub
	
	Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
		If ((Me.PropertyChangedEvent Is Nothing)  _
				= false) Then
			RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
		End If
	End Sub
End Class

''' <summary>
''' Quote (table Devis).
''' </summary>
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.Devis")>  _
Public Class Devi
	Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
	
	Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)
	
	Private _id As Integer
	
	Public Sub New()
		MyBase.New
	End Sub
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_id", AutoSync:=Global.System.Data.Linq.Mapping.AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)>  _
	Public Property id() As Integer
		Get
			Return Me._id
		End Get
		Set
			If ((Me._id = value) = false) Then
				Me.SendPropertyChanging
				Me._id = value
				Me.SendPropertyChanged("id")
			End If
		End Set
	End Property
	
	Public Event PropertyChanging As System.ComponentModel.PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging
	
	Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
	
	Protected Overridable Sub SendPropertyChanging()
		If ((Me.PropertyChangingEvent Is Nothing)  _
				= false) Then
			RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
		End If
	End Sub
	
	Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
		If ((Me.PropertyChangedEvent Is Nothing)  _
				= false) Then
			RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
		End If
	End Sub
End Class

<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.Critere")>  _
Public Class Critere
	Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
	
	Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)
	
	Private _id As Integer
	
	Private _nom As String
	
	Public Sub New()
		MyBase.New
	End Sub
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_id", DbType:="Int NOT NULL", IsPrimaryKey:=true)>  _
	Public Property id() As Integer
		Get
			Return Me._id
		End Get
		Set
			If ((Me._id = value) = false) Then
				Me.SendPropertyChanging
				Me._id = value
				Me.SendPropertyChanged("id")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_nom", DbType:="VarChar(50)")>  _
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
	
	Public Event PropertyChanging As System.ComponentModel.PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging
	
	Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
	
	Protected Overridable Sub SendPropertyChanging()
		If ((Me.PropertyChangingEvent Is Nothing)  _
				= false) Then
			RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
		End If
	End Sub
	
	Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
		If ((Me.PropertyChangedEvent Is Nothing)  _
				= false) Then
			RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
		End If
	End Sub
End Class

''' <summary>
''' Store (or supplier) of the FournMag table.
''' </summary>
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.FournMag")>  _
Public Class FournMag
	Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
	
	Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)
	
	Private _id As Integer
	
	Private _raison_sociale As String
	
	Private _nomCourt As String
	
	Public Sub New()
		MyBase.New
	End Sub
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_id", DbType:="Int NOT NULL", IsPrimaryKey:=true)>  _
	Public Property id() As Integer
		Get
			Return Me._id
		End Get
		Set
			If ((Me._id = value) = false) Then
				Me.SendPropertyChanging
				Me._id = value
				Me.SendPropertyChanged("id")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_raison_sociale", DbType:="VarChar(32) NOT NULL", CanBeNull:=false)>  _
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
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_nomCourt", DbType:="VarChar(10)")>  _
	Public Property nomCourt() As String
		Get
			Return Me._nomCourt
		End Get
		Set
			If (String.Equals(Me._nomCourt, value) = false) Then
				Me.SendPropertyChanging
				Me._nomCourt = value
				Me.SendPropertyChanged("nomCourt")
			End If
		End Set
	End Property
	
	Public Event PropertyChanging As System.ComponentModel.PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging
	
	Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
	
	Protected Overridable Sub SendPropertyChanging()
		If ((Me.PropertyChangingEvent Is Nothing)  _
				= false) Then
			RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
		End If
	End Sub
	
	Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
		If ((Me.PropertyChangedEvent Is Nothing)  _
				= false) Then
			RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
		End If
	End Sub
End Class

''' <summary>
''' Credit note, deposit or voucher: issued by ticket idTicket, used by ticket idTicketUtil.
''' </summary>
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.AvAc")>  _
Public Class AvAc
	Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
	
	Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)
	
	Private _id As Integer
	
	Private _idTicket As System.Nullable(Of Integer)
	
	Private _idTicketUtil As System.Nullable(Of Integer)
	
	Private _isCadeau As Integer
	
	Private _montant As Decimal
	
	Public Sub New()
		MyBase.New
	End Sub
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_id", AutoSync:=Global.System.Data.Linq.Mapping.AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)>  _
	Public Property id() As Integer
		Get
			Return Me._id
		End Get
		Set
			If ((Me._id = value) = false) Then
				Me.SendPropertyChanging
				Me._id = value
				Me.SendPropertyChanged("id")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idTicket", DbType:="Int")>  _
	Public Property idTicket() As System.Nullable(Of Integer)
		Get
			Return Me._idTicket
		End Get
		Set
			If (Me._idTicket.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._idTicket = value
				Me.SendPropertyChanged("idTicket")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idTicketUtil", DbType:="Int")>  _
	Public Property idTicketUtil() As System.Nullable(Of Integer)
		Get
			Return Me._idTicketUtil
		End Get
		Set
			If (Me._idTicketUtil.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._idTicketUtil = value
				Me.SendPropertyChanged("idTicketUtil")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_isCadeau", DbType:="Int NOT NULL")>  _
	Public Property isCadeau() As Integer
		Get
			Return Me._isCadeau
		End Get
		Set
			If ((Me._isCadeau = value) = false) Then
				Me.SendPropertyChanging
				Me._isCadeau = value
				Me.SendPropertyChanged("isCadeau")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_montant", DbType:="Decimal(19,2) NOT NULL")>  _
	Public Property montant() As Decimal
		Get
			Return Me._montant
		End Get
		Set
			If ((Me._montant = value) = false) Then
				Me.SendPropertyChanging
				Me._montant = value
				Me.SendPropertyChanged("montant")
			End If
		End Set
	End Property
	
	Public Event PropertyChanging As System.ComponentModel.PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging
	
	Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
	
	Protected Overridable Sub SendPropertyChanging()
		If ((Me.PropertyChangingEvent Is Nothing)  _
				= false) Then
			RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
		End If
	End Sub
	
	Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
		If ((Me.PropertyChangedEvent Is Nothing)  _
				= false) Then
			RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
		End If
	End Sub
End Class

End Namespace
