' Maps one row of dbo.magView, pairing a poste id with a mag id, to an object that LINQ to SQL can
' query. It uses the same pattern as Depense: a setter does nothing if the value is unchanged,
' otherwise it raises PropertyChanging, stores the value, then raises PropertyChanged.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Linq.Expressions

Namespace ECaisse
	<Table(Name:="dbo.magView")>  _
	Public Class magView
		Implements INotifyPropertyChanging, INotifyPropertyChanged
		
		Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
		
		Private _idPoste As Integer
		
		Private _idMag As Integer
		
		#Region "Définitions de méthodes d'extensibilité"
		Partial Private Sub OnCreated()
		End Sub
		#End Region
		
		Public Sub New()
			MyBase.New
			OnCreated
		End Sub
		
		''' <summary>
		''' The key is made of idPoste and idMag together, so two rows count as the same entity only
		''' when both values match; neither value is generated by the database, so both must be set
		''' before an insert.
		''' </summary>
		<Column(Storage:="_idPoste", DbType:="Int NOT NULL", IsPrimaryKey:=true)>  _
		Public Property idPoste() As Integer
			Get
				Return Me._idPoste
			End Get
			Set
				If ((Me._idPoste = value)  _
							= false) Then
					Me.SendPropertyChanging
					Me._idPoste = value
					Me.SendPropertyChanged("idPoste")
				End If
			End Set
		End Property
		
		<Column(Storage:="_idMag", DbType:="Int NOT NULL", IsPrimaryKey:=true)>  _
		Public Property idMag() As Integer
			Get
				Return Me._idMag
			End Get
			Set
				' Changing either part of the key also changes the entity's identity; the guard
				' keeps an equal assignment silent.
				If ((Me._idMag = value)  _
							= false) Then
					Me.SendPropertyChanging
					Me._idMag = value
					Me.SendPropertyChanged("idMag")
				End If
			End Set
		End Property
		
		Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
		
		Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
		
		''' <summary>
		''' The shared empty-name args tell listeners only that this object is about to change.
		''' </summary>
		Protected Overridable Sub SendPropertyChanging()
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
