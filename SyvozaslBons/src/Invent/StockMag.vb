' Maps one row of the dbo.StockMag table as a LINQ to SQL entity, with idArt and idMag together
' forming the primary key. Each mapped property is backed by a private field. Every setter raises
' PropertyChanging, writes the field and raises PropertyChanged with the property name, but only
' when the new value differs from the stored one. A DataContext can follow these events to track
' edits. The Article property links the row to an Article through idArt and keeps the key and the
' Article's StockMag list in step; once that reference holds a value, idArt can no longer be set
' directly.
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.ComponentModel

Namespace Invent
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.StockMag")> _
Public Class StockMag
	Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
	
	''' <summary>
	''' A single shared instance with an empty property name is reused for every PropertyChanging
	''' event, so nothing is allocated per change, but listeners cannot tell from it which property
	''' is about to change.
	''' </summary>
	Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
	
	Private _idArt As Long
	
	Private _idMag As Integer
	
	Private _quantite As Decimal
	
	Private _prixAchatMoy As Decimal
	
	Private _prixVente As Decimal
	
	Private _PVSolde As Decimal
	
	Private _alarm1 As Integer
	
	Private _alarm2 As Integer
	
	Private _alarm3 As Integer
	
	Private _stoTheo As System.Nullable(Of Decimal)
	
	Private _stoInv As System.Nullable(Of Decimal)
	
	Private _plcAllee As String
	
	Private _plcRangee As String
	
	Private _plcHauteur As String
	
	''' <summary>
	''' Holds the loaded or assigned Article; its HasLoadedOrAssignedValue flag decides whether
	''' idArt may still be written through its own setter.
	''' </summary>
	Private _Article As EntityRef(Of Article)
	
	Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
	
	Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
	
	Public Sub New()
		MyBase.New
		' Created here so that the Article getter and the idArt guard can query the reference
		' without checking for Nothing.
		Me._Article = New EntityRef(Of Article)
	End Sub
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idArt", DbType:="BigInt NOT NULL", IsPrimaryKey:=true)>  _
	Public Property idArt() As Long
		Get
			Return Me._idArt
		End Get
		Set
			' Assigning the value already stored is a no-op and raises no events; the same pattern
			' applies to every column property.
			If ((Me._idArt = value)  _
						= false) Then
				' Once the reference holds an Article, idArt must follow it, so a direct change is
				' refused and the caller has to assign Article instead.
				If Me._Article.HasLoadedOrAssignedValue Then
					Throw New ForeignKeyReferenceAlreadyHasValueException
				End If
				Me.SendPropertyChanging
				Me._idArt = value
				Me.SendPropertyChanged("idArt")
			End If
		End Set
	End Property
	
	''' <summary>
	''' Second half of the composite key; unlike idArt it has no association, so it can be changed
	''' freely.
	''' </summary>
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idMag", DbType:="Int NOT NULL", IsPrimaryKey:=true)>  _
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
	''' Decimal(9,2) leaves 7 digits before the decimal point, while the price columns below use
	''' Decimal(19,2).
	''' </summary>
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_quantite", DbType:="Decimal(9,2) NOT NULL")>  _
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
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_prixAchatMoy", DbType:="Decimal(19,2) NOT NULL")>  _
	Public Property prixAchatMoy() As decimal
		Get
			Return Me._prixAchatMoy
		End Get
		Set
			If ((Me._prixAchatMoy = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._prixAchatMoy = value
				Me.SendPropertyChanged("prixAchatMoy")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_prixVente", DbType:="Decimal(19,2) NOT NULL")>  _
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
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PVSolde", DbType:="Decimal(19,2) NOT NULL")>  _
	Public Property PVSolde() As Decimal
		Get
			Return Me._PVSolde
		End Get
		Set
			If ((Me._PVSolde = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._PVSolde = value
				Me.SendPropertyChanged("PVSolde")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_alarm1", DbType:="Int NOT NULL")>  _
	Public Property alarm1() As Integer
		Get
			Return Me._alarm1
		End Get
		Set
			If ((Me._alarm1 = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._alarm1 = value
				Me.SendPropertyChanged("alarm1")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_alarm2", DbType:="Int NOT NULL")>  _
	Public Property alarm2() As Integer
		Get
			Return Me._alarm2
		End Get
		Set
			If ((Me._alarm2 = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._alarm2 = value
				Me.SendPropertyChanged("alarm2")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_alarm3", DbType:="Int NOT NULL")>  _
	Public Property alarm3() As Integer
		Get
			Return Me._alarm3
		End Get
		Set
			If ((Me._alarm3 = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._alarm3 = value
				Me.SendPropertyChanged("alarm3")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_stoTheo", DbType:="Decimal(9,2)")>  _
	Public Property stoTheo() As System.Nullable(Of Decimal)
		Get
			Return Me._stoTheo
		End Get
		Set
			' Nullable Equals treats two Nothing values as equal and Nothing versus a number as
			' different, so clearing an already null column raises no events.
			If (_stoTheo.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._stoTheo = value
				Me.SendPropertyChanged("stoTheo")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_stoInv", DbType:="Decimal(9,2)")>  _
	Public Property stoInv() As System.Nullable(Of Decimal)
		Get
			Return Me._stoInv
		End Get
		Set
			If (_stoInv.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._stoInv = value
				Me.SendPropertyChanged("stoInv")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_plcAllee", DbType:="VarChar(50)")>  _
	Public Property plcAllee() As String
		Get
			Return Me._plcAllee
		End Get
		Set
			' The shared String.Equals accepts Nothing on either side and compares ordinally, so a
			' change of letter case alone counts as a change.
			If (String.Equals(Me._plcAllee, value) = false) Then
				Me.SendPropertyChanging
				Me._plcAllee = value
				Me.SendPropertyChanged("plcAllee")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_plcRangee", DbType:="VarChar(50)")>  _
	Public Property plcRangee() As String
		Get
			Return Me._plcRangee
		End Get
		Set
			If (String.Equals(Me._plcRangee, value) = false) Then
				Me.SendPropertyChanging
				Me._plcRangee = value
				Me.SendPropertyChanged("plcRangee")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_plcHauteur", DbType:="VarChar(50)")>  _
	Public Property plcHauteur() As String
		Get
			Return Me._plcHauteur
		End Get
		Set
			If (String.Equals(Me._plcHauteur, value) = false) Then
				Me.SendPropertyChanging
				Me._plcHauteur = value
				Me.SendPropertyChanged("plcHauteur")
			End If
		End Set
	End Property
	
	''' <summary>
	''' Joins this row's idArt to Article.id; the Article side exposes the matching StockMag
	''' collection used below.
	''' </summary>
	<Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Article_StockMag", Storage:="_Article", ThisKey:="idArt", OtherKey:="id", IsForeignKey:=true)>  _
	Public Property Article() As Article
		Get
			Return Me._Article.Entity
		End Get
		Set
			Dim previousValue As Article = Me._Article.Entity
			' The setter proceeds when the reference changes, and also when it was never loaded or
			' assigned, so a first assignment goes through even if it repeats the current value.
			If ((Object.Equals(previousValue, value) = false)  _
						OrElse (Me._Article.HasLoadedOrAssignedValue = false)) Then
				Me.SendPropertyChanging
				' Detaching from the old Article comes first, so this row leaves that Article's
				' StockMag list before it joins a new one.
				If ((previousValue Is Nothing)  _
							= false) Then
					Me._Article.Entity = Nothing
					previousValue.StockMag.Remove(Me)
				End If
				Me._Article.Entity = value
				If ((value Is Nothing)  _
							= false) Then
					value.StockMag.Add(Me)
					' The key is written to the field rather than through idArt, because that
					' setter would throw now that the reference holds a value.
					Me._idArt = value.id
				Else
					' A detached row gets idArt 0, the default Long.
					Me._idArt = CType(Nothing,Long)
				End If
				' Only "Article" is announced, with no separate notice for the idArt change made
				' above.
				Me.SendPropertyChanged("Article")
			End If
		End Set
	End Property
	
	Protected Overridable Sub SendPropertyChanging()
		' The events are raised only when there are subscribers, which also avoids creating
		' PropertyChangedEventArgs needlessly.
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
