Option Strict Off
Option Explicit On

''' <summary>
''' LINQ to SQL context of the loyalty cards (database Detail), read by the quote and invoice dialogs.
''' </summary>
<Global.System.Data.Linq.Mapping.DatabaseAttribute(Name:="Detail")>  _
Public Class dcFidelDataContext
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
	
	Public ReadOnly Property CarteFidels() As System.Data.Linq.Table(Of CarteFidel)
		Get
			Return Me.GetTable(Of CarteFidel)
		End Get
	End Property
End Class

''' <summary>
''' Loyalty card: the customer name, address and e-mail used on quotes and invoices.
''' </summary>
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.CarteFidel")>  _
Public Class CarteFidel
	Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
	
	Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)
	
	Private _id As Integer
	
	Private _nom As String
	
	Private _prenom As String
	
	Private _adr As String
	
	Private _adr2 As String
	
	Private _cp As String
	
	Private _ville As String
	
	Private _email As String
	
	Private _observations As String
	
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
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_adr", DbType:="VarChar(100)")>  _
	Public Property adr() As String
		Get
			Return Me._adr
		End Get
		Set
			If (String.Equals(Me._adr, value) = false) Then
				Me.SendPropertyChanging
				Me._adr = value
				Me.SendPropertyChanged("adr")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_adr2", DbType:="VarChar(100)")>  _
	Public Property adr2() As String
		Get
			Return Me._adr2
		End Get
		Set
			If (String.Equals(Me._adr2, value) = false) Then
				Me.SendPropertyChanging
				Me._adr2 = value
				Me.SendPropertyChanged("adr2")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_cp", DbType:="VarChar(10)")>  _
	Public Property cp() As String
		Get
			Return Me._cp
		End Get
		Set
			If (String.Equals(Me._cp, value) = false) Then
				Me.SendPropertyChanging
				Me._cp = value
				Me.SendPropertyChanged("cp")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ville", DbType:="VarChar(50)")>  _
	Public Property ville() As String
		Get
			Return Me._ville
		End Get
		Set
			If (String.Equals(Me._ville, value) = false) Then
				Me.SendPropertyChanging
				Me._ville = value
				Me.SendPropertyChanged("ville")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_email", DbType:="VarChar(100)")>  _
	Public Property email() As String
		Get
			Return Me._email
		End Get
		Set
			If (String.Equals(Me._email, value) = false) Then
				Me.SendPropertyChanging
				Me._email = value
				Me.SendPropertyChanged("email")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_observations", DbType:="VarChar(255)")>  _
	Public Property observations() As String
		Get
			Return Me._observations
		End Get
		Set
			If (String.Equals(Me._observations, value) = false) Then
				Me.SendPropertyChanging
				Me._observations = value
				Me.SendPropertyChanged("observations")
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
