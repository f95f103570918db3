' Maps one row of the dbo.Depense table to an object that LINQ to SQL can query, insert and
' update. Each property setter first compares the incoming value with its backing field, and stops
' there if they are equal. Otherwise it raises PropertyChanging, stores the value, then raises
' PropertyChanged with the property's name. Change tracking depends on this order, because
' listeners must be told before the field is overwritten.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Linq.Expressions

Namespace ECaisse
	<Table(Name:="dbo.Depense")>  _
	Public Class Depense
		Implements INotifyPropertyChanging, INotifyPropertyChanged
		
		''' <summary>
		''' One instance with an empty property name is shared and reused for every changing
		''' notification, so listeners learn only that this object is about to change, not which
		''' member.
		''' </summary>
		Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
		
		Private _id As Integer
		
		Private _idMag As Integer
		
		Private _date As Date
		
		Private _motif As String
		
		Private _montant As Decimal
		
		#Region "Définitions de méthodes d'extensibilité"
		Partial Private Sub OnCreated()
		End Sub
		#End Region
		
		Public Sub New()
			MyBase.New
			OnCreated
		End Sub
		
		''' <summary>
		''' The database identity supplies this key, so a value set before insert is not sent;
		''' AutoSync.OnInsert reads the generated number back into _id once the insert is submitted.
		''' </summary>
		<Column(Storage:="_id", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)>  _
		Public Property id() As Integer
			Get
				Return Me._id
			End Get
			Set
				' Assigning the value already held raises no events, so the row is not reported as
				' changed.
				If ((Me._id = value)  _
							= false) Then
					Me.SendPropertyChanging
					Me._id = value
					Me.SendPropertyChanged("id")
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
					Me.SendPropertyChanging
					Me._idMag = value
					Me.SendPropertyChanged("idMag")
				End If
			End Set
		End Property
		
		''' <summary>
		''' The brackets let the Visual Basic keyword serve as a property name, and Name maps it to
		''' the column "date".
		''' </summary>
		<Column(Storage:="_date", Name:="date", DbType:="SmallDateTime NOT NULL")>  _
		Public Property [date]() As Date
			Get
				Return Me._date
			End Get
			Set
				If ((Me._date = value)  _
							= false) Then
					Me.SendPropertyChanging
					Me._date = value
					Me.SendPropertyChanged("date")
				End If
			End Set
		End Property
		
		<Column(Storage:="_motif", DbType:="VarChar(25) NOT NULL", CanBeNull:=false)>  _
		Public Property motif() As String
			Get
				Return Me._motif
			End Get
			Set
				' Shared String.Equals accepts Nothing on either side without throwing, even
				' though the column itself refuses null.
				If (String.Equals(Me._motif, value) = false) Then
					Me.SendPropertyChanging
					Me._motif = value
					Me.SendPropertyChanged("motif")
				End If
			End Set
		End Property
		
		<Column(Storage:="_montant", DbType:="Decimal(19,2) NOT NULL")>  _
		Public Property montant() As Decimal
			Get
				Return Me._montant
			End Get
			Set
				If ((Me._montant = value)  _
							= false) Then
					Me.SendPropertyChanging
					Me._montant = value
					Me.SendPropertyChanged("montant")
				End If
			End Set
		End Property
		
		Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
		
		Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
		
		''' <summary>
		''' Called before the field is written, so a listener can still read the old value.
		''' </summary>
		Protected Overridable Sub SendPropertyChanging()
			If (Not (Me.PropertyChangingEvent) Is Nothing) Then
				RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
			End If
		End Sub
		
		''' <summary>
		''' Called after the field is written, with the property name exactly as each setter passes
		''' it.
		''' </summary>
		Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
			If (Not (Me.PropertyChangedEvent) Is Nothing) Then
				RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
			End If
		End Sub
	End Class
End Namespace
