' Defines LINQ to SQL entity classes for three tables: Taille, ColisPrintQueue and StockMag. Every
' mapped property setter follows one pattern. It compares the incoming value with the stored
' field, and only when they differ it raises PropertyChanging, stores the value, then raises
' PropertyChanged with the property name, which lets a DataContext track edits. Taille also owns
' three EntitySet collections whose attach and detach callbacks set or clear the matching
' reference on each child entity, so both ends of a relationship stay in step.
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.ComponentModel

Namespace EColis

''' <summary>
''' Maps dbo.Taille. Two separate associations lead to Article, one through its idTail column and
''' one through its idLong column, plus one to Gri_Tail through idTail.
''' </summary>
<Table(Name:="dbo.Taille")>  _
Public Class Taille
	Implements INotifyPropertyChanging, INotifyPropertyChanged
	
	
	''' <summary>
	''' Shared by all instances and reused for every change notification, so no allocation happens
	''' per edit and the changing event never names which property is about to change.
	''' </summary>
	Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
	
	Private _id As Integer
	
	Private _nom As String
	
	Private _Articles As EntitySet(Of Article)
	
	Private _Articles1 As EntitySet(Of Article)
	
	Private _Gri_Tails As EntitySet(Of Gri_Tail)
	
    ''' <summary>
    ''' The database assigns this identity value; AutoSync OnInsert copies the generated number back
    ''' into _id once the row has been inserted.
    ''' </summary>
    <Column(Storage:="_id", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)>
    Public Property id() As Integer
		Get
			Return Me._id
		End Get
		Set
			' Events fire only on a real change: setting id to 5 when it already holds 5 raises
			' nothing. Changing is raised before the field is overwritten so listeners still see
			' the old value.
			If ((Me._id = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._id = value
				Me.SendPropertyChanged("id")
			End If
		End Set
	End Property
	
    ''' <summary>
    ''' The mapping declares at most 10 characters and no NULL; the setter itself enforces neither
    ''' limit.
    ''' </summary>
    <Column(Storage:="_nom", DbType:="VarChar(10) NOT NULL", CanBeNull:=false)>
    Public Property nom() As String
		Get
			Return Me._nom
		End Get
		Set
			' The shared String.Equals accepts Nothing on either side, so replacing Nothing with
			' Nothing raises no events, while Nothing to an empty string counts as a change.
			If (String.Equals(Me._nom, value) = false) Then
				Me.SendPropertyChanging
				Me._nom = value
				Me.SendPropertyChanged("nom")
			End If
		End Set
	End Property
	
    ''' <summary>
    ''' Holds the Article rows whose idTail equals this id.
    ''' </summary>
    <Association(Name:="Taille_Article", Storage:="_Articles", ThisKey:="id", OtherKey:="idTail")>
    Public Property Articles() As EntitySet(Of Article)
		Get
			Return Me._Articles
		End Get
		Set
			' Assign replaces the contents of the existing set instead of swapping the instance,
			' so the attach and detach callbacks wired in the constructor keep firing.
			Me._Articles.Assign(value)
		End Set
	End Property
	
    ''' <summary>
    ''' Second link to Article, through idLong; its callbacks maintain the child's Taille1 reference
    ''' rather than Taille.
    ''' </summary>
    <Association(Name:="Taille_Article1", Storage:="_Articles1", ThisKey:="id", OtherKey:="idLong")>
    Public Property Articles1() As EntitySet(Of Article)
		Get
			Return Me._Articles1
		End Get
		Set
			Me._Articles1.Assign(value)
		End Set
	End Property
	
    <Association(Name:="Taille_Gri_Tail", Storage:="_Gri_Tails", ThisKey:="id", OtherKey:="idTail")>
    Public Property Gri_Tails() As EntitySet(Of Gri_Tail)
		Get
			Return Me._Gri_Tails
		End Get
		Set
			Me._Gri_Tails.Assign(value)
		End Set
	End Property
	
    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
	
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
	
	''' <summary>
	''' The three sets must be created here, because the getters return the fields directly and the
	''' setters call Assign on them; either would fail on a Nothing field.
	''' </summary>
	Public Sub New()
		MyBase.New
		Me._Articles = New EntitySet(Of Article)(AddressOf Me.attach_Articles, AddressOf Me.detach_Articles)
		Me._Articles1 = New EntitySet(Of Article)(AddressOf Me.attach_Articles1, AddressOf Me.detach_Articles1)
		Me._Gri_Tails = New EntitySet(Of Gri_Tail)(AddressOf Me.attach_Gri_Tails, AddressOf Me.detach_Gri_Tails)
	End Sub
	
	''' <summary>
	''' PropertyChangingEvent is the backing delegate Visual Basic generates for the event, so the
	''' check skips raising when nobody has subscribed.
	''' </summary>
	Protected Overridable Sub SendPropertyChanging()
		If ((Not (Me.PropertyChangingEvent) Is Nothing)  _
					= true) Then
			RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
		End If
	End Sub
	
	Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
		If ((Not (Me.PropertyChangedEvent) Is Nothing)  _
					= true) Then
			RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
		End If
	End Sub
	
	''' <summary>
	''' Called by the EntitySet when an Article is added. It signals a pending change on this
	''' Taille, then points the child's Taille at this instance, keeping both sides consistent.
	''' </summary>
	Private Sub attach_Articles(ByVal entity As Article)
		Me.SendPropertyChanging
		entity.Taille = Me
	End Sub
	
	''' <summary>
	''' Called when an Article is removed from the set; the child's reference is cleared so it no
	''' longer points here.
	''' </summary>
	Private Sub detach_Articles(ByVal entity As Article)
		Me.SendPropertyChanging
		entity.Taille = Nothing
	End Sub
	
	''' <summary>
	''' Same as attach_Articles but for the idLong relationship, so it sets Taille1.
	''' </summary>
	Private Sub attach_Articles1(ByVal entity As Article)
		Me.SendPropertyChanging
		entity.Taille1 = Me
	End Sub
	
	Private Sub detach_Articles1(ByVal entity As Article)
		Me.SendPropertyChanging
		entity.Taille1 = Nothing
	End Sub
	
	''' <summary>
	''' Gri_Tail children are linked through their own Taille property, mirroring the Articles
	''' callbacks.
	''' </summary>
	Private Sub attach_Gri_Tails(ByVal entity As Gri_Tail)
		Me.SendPropertyChanging
		entity.Taille = Me
	End Sub
	
	Private Sub detach_Gri_Tails(ByVal entity As Gri_Tail)
		Me.SendPropertyChanging
		entity.Taille = Nothing
	End Sub
End Class

''' <summary>
''' Maps dbo.ColisPrintQueue: scalar columns only, with no associations or constructor.
''' </summary>
<Table(Name:="dbo.ColisPrintQueue")>  _
Public Class ColisPrintQueue
    Implements INotifyPropertyChanging, INotifyPropertyChanged

    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Private _id As Long

    Private _idMag As Integer

    Private _idColis As Long

    Private _quantite As Integer

    Private _idPoste As Nullable(Of Integer)

    ''' <summary>
    ''' BigInt identity key generated by the database and read back after insert, as for Taille.id.
    ''' </summary>
    <Column(Storage:="_id", AutoSync:=AutoSync.OnInsert, DbType:="BigInt NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property id() As Long
        Get
            Return Me._id
        End Get
        Set(ByVal value As Long)
            If ((Me._id = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._id = value
                Me.SendPropertyChanged("id")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Declared NOT NULL; a new instance carries 0 here until it is set, and that 0 is what would
    ''' be stored.
    ''' </summary>
    <Column(Storage:="_idMag", DbType:="Int NOT NULL")> _
    Public Property idMag() As Integer
        Get
            Return Me._idMag
        End Get
        Set(ByVal value As Integer)
            If ((Me._idMag = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._idMag = value
                Me.SendPropertyChanged("idMag")
            End If
        End Set
    End Property

    <Column(Storage:="_idColis", DbType:="BigInt NOT NULL")> _
    Public Property idColis() As Long
        Get
            Return Me._idColis
        End Get
        Set(ByVal value As Long)
            If ((Me._idColis = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._idColis = value
                Me.SendPropertyChanged("idColis")
            End If
        End Set
    End Property

    <Column(Storage:="_quantite", DbType:="Int NOT NULL")> _
    Public Property quantite() As Integer
        Get
            Return Me._quantite
        End Get
        Set(ByVal value As Integer)
            If ((Me._quantite = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._quantite = value
                Me.SendPropertyChanged("quantite")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nullable column: Nothing is stored as NULL.
    ''' </summary>
    <Column(Storage:="_idPoste", DbType:="Int")> _
    Public Property idPoste() As Nullable(Of Integer)
        Get
            Return Me._idPoste
        End Get
        Set(ByVal value As Nullable(Of Integer))
            ' Nullable Equals treats two empty values as equal and an empty value as different
            ' from any number, so going from 3 to Nothing raises both events.
            If ((Me._idPoste.Equals(value) = False)) Then
                Me.SendPropertyChanging()
                Me._idPoste = value
                Me.SendPropertyChanged("idPoste")
            End If
        End Set
    End Property

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Same subscriber check as in Taille; this class keeps its own shared empty argument for the
    ''' changing event.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        If (Not (Me.PropertyChangingEvent) Is Nothing) = True Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If (Not (Me.PropertyChangedEvent) Is Nothing) = True Then
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' Maps dbo.StockMag, keyed on the pair idArt and idMag. Neither key is generated by the database,
''' so both must be set before the row is inserted.
''' </summary>
<Table(Name:="dbo.StockMag")>  _
Public Class StockMag
	Implements INotifyPropertyChanging, INotifyPropertyChanged
	
	
	Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
	
	Private _idArt As Long
	
	Private _idMag As Integer
	
	''' <summary>
	''' Decimal(9,2) holds two decimal places and up to seven integer digits, so the largest value
	''' is 9999999.99.
	''' </summary>
	Private _quantite As Decimal
	
	''' <summary>
	''' The three price columns use Decimal(19,2), wider than the quantity columns.
	''' </summary>
	Private _prixAchatMoy As Decimal
	
	Private _prixVente As Decimal
	
	Private _PVSolde As Decimal
	
	''' <summary>
	''' The three alarm columns are NOT NULL integers; a new instance holds 0 in each until
	''' assigned.
	''' </summary>
	Private _alarm1 As Integer
	
	Private _alarm2 As Integer
	
	Private _alarm3 As Integer
	
	''' <summary>
	''' stoTheo and stoInv are the only nullable columns in this class; Nothing maps to NULL.
	''' </summary>
	Private _stoTheo As Nullable(Of Decimal)
	
	Private _stoInv As Nullable(Of Decimal)
	
    <Column(Storage:="_idArt", DbType:="BigInt NOT NULL", IsPrimaryKey:=true)>
    Public Property idArt() As Long
		Get
			Return Me._idArt
		End Get
		Set
			If ((Me._idArt = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._idArt = value
				Me.SendPropertyChanged("idArt")
			End If
		End Set
	End Property
	
    <Column(Storage:="_idMag", DbType:="Int NOT NULL", IsPrimaryKey:=true)>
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
	
    <Column(Storage:="_quantite", DbType:="Decimal(9,2) NOT NULL")>
    Public Property quantite() As Decimal
		Get
			Return Me._quantite
		End Get
		Set
			' Decimal equality ignores trailing zeros, so setting 2.50 over a stored 2.5 counts as
			' no change and raises no events.
			If ((Me._quantite = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._quantite = value
				Me.SendPropertyChanged("quantite")
			End If
		End Set
	End Property
	
    <Column(Storage:="_prixAchatMoy", DbType:="Decimal(19,2) NOT NULL")>
    Public Property prixAchatMoy() As Decimal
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
	
    <Column(Storage:="_prixVente", DbType:="Decimal(19,2) NOT NULL")>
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
	
    <Column(Storage:="_PVSolde", DbType:="Decimal(19,2) NOT NULL")>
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
	
    <Column(Storage:="_alarm1", DbType:="Int NOT NULL")>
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
	
    <Column(Storage:="_alarm2", DbType:="Int NOT NULL")>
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
	
    <Column(Storage:="_alarm3", DbType:="Int NOT NULL")>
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
	
    <Column(Storage:="_stoTheo", DbType:="Decimal(9,2)")>
    Public Property stoTheo() As Nullable(Of Decimal)
		Get
			Return Me._stoTheo
		End Get
		Set
			' Nullable Equals compares the wrapped decimals, so Nothing to Nothing raises nothing,
			' while Nothing to 0 is a change.
			If (Me._stoTheo.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._stoTheo = value
				Me.SendPropertyChanged("stoTheo")
			End If
		End Set
	End Property
	
    <Column(Storage:="_stoInv", DbType:="Decimal(9,2)")>
    Public Property stoInv() As Nullable(Of Decimal)
		Get
			Return Me._stoInv
		End Get
		Set
			If (Me._stoInv.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._stoInv = value
				Me.SendPropertyChanged("stoInv")
			End If
		End Set
	End Property
	
    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
	
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
	
	''' <summary>
	''' Invoked before each field write; it raises the event only when there are subscribers.
	''' </summary>
	Protected Overridable Sub SendPropertyChanging()
		If ((Not (Me.PropertyChangingEvent) Is Nothing)  _
					= true) Then
			RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
		End If
	End Sub
	
	Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
		If ((Not (Me.PropertyChangedEvent) Is Nothing)  _
					= true) Then
			RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
		End If
	End Sub
End Class

End Namespace
