' Maps a row of the dbo.Model table for LINQ to SQL, with one property per column and properties
' for its related entities. Every column setter does nothing when the new value equals the current
' one; otherwise it raises PropertyChanging, stores the value and raises PropertyChanged, which
' lets a change-tracking context see edits. Foreign-key columns and their association properties
' share state: once the related entity is loaded or assigned, setting the raw key throws, and the
' key then changes only through the association setter. That setter also moves this model between
' the parents' collections. Child collections set their items' back-reference through attach and
' detach callbacks.
Option Strict Off
Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Linq.Expressions

<System.Data.Linq.Mapping.TableAttribute(Name:="dbo.Model")>  _
Public Class Model
	Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
	
	''' <summary>
	''' Shared by every PropertyChanging notification, which therefore never names the property; one
	''' instance avoids allocating per change.
	''' </summary>
	Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
	
	Private _id As Integer
	
	Private _nom As String
	
	Private _idSCat As Integer
	
	Private _idFourn As Integer
	
	Private _imageFile As String
	
	Private _idGri1 As Integer
	
	Private _idGri2 As System.Nullable(Of Integer)
	
	Private _observations As String
	
	Private _visible As Boolean
	
	Private _compteNat As String
	
	Private _compteExport As String
	
	Private _compteCE As String
	
	Private _compteFRExo As String
	
	Private _poids As Decimal
	
	Private _volume As Decimal
	
	Private _PA As Decimal
	
	Private _PV As Decimal
	
	Private _unite As System.Nullable(Of Short)
	
	Private _qttMat As Decimal
	
	Private _reference As String
	
	Private _conditionnement As Decimal
	
	''' <summary>
	''' Child rows whose idMod points at this model's id; items added or removed run the attach and
	''' detach callbacks set up in the constructor.
	''' </summary>
	Private _Mod_Crits As EntitySet(Of Mod_Crit)
	
	Private _Articles As EntitySet(Of Article)
	
	''' <summary>
	''' Each EntityRef below holds a related entity and is paired with a key field: _FournMag with
	''' _idFourn, _Grille with _idGri1, _Grille1 with _idGri2, _SousCategorie with _idSCat, while
	''' _PS_Model has its key on the other side.
	''' </summary>
	Private _PS_Model As EntityRef(Of PS_Model)
	
	Private _FournMag As EntityRef(Of FournMag)
	
	Private _Grille As EntityRef(Of Grille)
	
	Private _Grille1 As EntityRef(Of Grille)
	
	Private _SousCategorie As EntityRef(Of SousCategorie)
	
	''' <summary>
	''' Creates empty relation holders so every association property can be read right away; the two
	''' collections are wired to callbacks that keep each child's Model reference in step with
	''' membership.
	''' </summary>
	Public Sub New()
		MyBase.New
		Me._Mod_Crits = New EntitySet(Of Mod_Crit)(AddressOf Me.attach_Mod_Crits, AddressOf Me.detach_Mod_Crits)
		Me._Articles = New EntitySet(Of Article)(AddressOf Me.attach_Articles, AddressOf Me.detach_Articles)
		Me._PS_Model = New EntityRef(Of PS_Model)()
		Me._FournMag = New EntityRef(Of FournMag)()
		Me._Grille = New EntityRef(Of Grille)()
		Me._Grille1 = New EntityRef(Of Grille)()
		Me._SousCategorie = New EntityRef(Of SousCategorie)()
	End Sub
	
	''' <summary>
	''' The database generates this identity value and AutoSync OnInsert copies it back after an
	''' insert; until then the field keeps whatever was set, 0 for a new instance.
	''' </summary>
	<System.Data.Linq.Mapping.ColumnAttribute(Storage:="_id", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)>  _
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
	
	<System.Data.Linq.Mapping.ColumnAttribute(Storage:="_nom", DbType:="VarChar(50) NOT NULL", CanBeNull:=false)>  _
	Public Property nom() As String
		Get
			Return Me._nom
		End Get
		Set
			' String.Equals as a shared call compares Nothing without failing, so changing Nothing
			' to Nothing raises no events.
			If (String.Equals(Me._nom, value) = false) Then
				Me.SendPropertyChanging
				Me._nom = value
				Me.SendPropertyChanged("nom")
			End If
		End Set
	End Property
	
	<System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idSCat", DbType:="Int NOT NULL")>  _
	Public Property idSCat() As Integer
		Get
			Return Me._idSCat
		End Get
		Set
			If ((Me._idSCat = value)  _
						= false) Then
				' Once the SousCategorie entity is loaded or assigned, the key must change through
				' that property instead; setting the raw id then throws rather than let key and
				' entity disagree.
				If Me._SousCategorie.HasLoadedOrAssignedValue Then
					Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
				End If
				Me.SendPropertyChanging
				Me._idSCat = value
				Me.SendPropertyChanged("idSCat")
			End If
		End Set
	End Property
	
	<System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idFourn", DbType:="Int NOT NULL")>  _
	Public Property idFourn() As Integer
		Get
			Return Me._idFourn
		End Get
		Set
			If ((Me._idFourn = value)  _
						= false) Then
				If Me._FournMag.HasLoadedOrAssignedValue Then
					Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
				End If
				Me.SendPropertyChanging
				Me._idFourn = value
				Me.SendPropertyChanged("idFourn")
			End If
		End Set
	End Property
	
	<System.Data.Linq.Mapping.ColumnAttribute(Storage:="_imageFile", DbType:="VarChar(256)")>  _
	Public Property imageFile() As String
		Get
			Return Me._imageFile
		End Get
		Set
			If (String.Equals(Me._imageFile, value) = false) Then
				Me.SendPropertyChanging
				Me._imageFile = value
				Me.SendPropertyChanged("imageFile")
			End If
		End Set
	End Property
	
	<System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idGri1", DbType:="Int NOT NULL")>  _
	Public Property idGri1() As Integer
		Get
			Return Me._idGri1
		End Get
		Set
			If ((Me._idGri1 = value)  _
						= false) Then
				' idGri1 is guarded by the Grille reference, while idGri2 below is guarded by
				' Grille1.
				If Me._Grille.HasLoadedOrAssignedValue Then
					Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
				End If
				Me.SendPropertyChanging
				Me._idGri1 = value
				Me.SendPropertyChanged("idGri1")
			End If
		End Set
	End Property
	
	<System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idGri2", DbType:="Int")>  _
	Public Property idGri2() As System.Nullable(Of Integer)
		Get
			Return Me._idGri2
		End Get
		Set
			' Nullable Equals treats two Nothing values as equal and Nothing against a number as
			' different, so only a real change goes past this check.
			If (Me._idGri2.Equals(value) = false) Then
				If Me._Grille1.HasLoadedOrAssignedValue Then
					Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
				End If
				Me.SendPropertyChanging
				Me._idGri2 = value
				Me.SendPropertyChanged("idGri2")
			End If
		End Set
	End Property
	
	<System.Data.Linq.Mapping.ColumnAttribute(Storage:="_observations", DbType:="VarChar(255)")>  _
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
	
	<System.Data.Linq.Mapping.ColumnAttribute(Storage:="_visible", DbType:="Bit NOT NULL")>  _
	Public Property visible() As Boolean
		Get
			Return Me._visible
		End Get
		Set
			If ((Me._visible = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._visible = value
				Me.SendPropertyChanged("visible")
			End If
		End Set
	End Property
	
	<System.Data.Linq.Mapping.ColumnAttribute(Storage:="_compteNat", DbType:="VarChar(13)")>  _
	Public Property compteNat() As String
		Get
			Return Me._compteNat
		End Get
		Set
			If (String.Equals(Me._compteNat, value) = false) Then
				Me.SendPropertyChanging
				Me._compteNat = value
				Me.SendPropertyChanged("compteNat")
			End If
		End Set
	End Property
	
	<System.Data.Linq.Mapping.ColumnAttribute(Storage:="_compteExport", DbType:="VarChar(13)")>  _
	Public Property compteExport() As String
		Get
			Return Me._compteExport
		End Get
		Set
			If (String.Equals(Me._compteExport, value) = false) Then
				Me.SendPropertyChanging
				Me._compteExport = value
				Me.SendPropertyChanged("compteExport")
			End If
		End Set
	End Property
	
	<System.Data.Linq.Mapping.ColumnAttribute(Storage:="_compteCE", DbType:="VarChar(13)")>  _
	Public Property compteCE() As String
		Get
			Return Me._compteCE
		End Get
		Set
			If (String.Equals(Me._compteCE, value) = false) Then
				Me.SendPropertyChanging
				Me._compteCE = value
				Me.SendPropertyChanged("compteCE")
			End If
		End Set
	End Property
	
	<System.Data.Linq.Mapping.ColumnAttribute(Storage:="_compteFRExo", DbType:="VarChar(13)")>  _
	Public Property compteFRExo() As String
		Get
			Return Me._compteFRExo
		End Get
		Set
			If (String.Equals(Me._compteFRExo, value) = false) Then
				Me.SendPropertyChanging
				Me._compteFRExo = value
				Me.SendPropertyChanged("compteFRExo")
			End If
		End Set
	End Property
	
	''' <summary>
	''' The Decimal(19,2) columns are held as plain Decimal here; the setter does no rounding of its
	''' own.
	''' </summary>
	<System.Data.Linq.Mapping.ColumnAttribute(Storage:="_poids", DbType:="Decimal(19,2) NOT NULL")>  _
	Public Property poids() As Decimal
		Get
			Return Me._poids
		End Get
		Set
			If ((Me._poids = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._poids = value
				Me.SendPropertyChanged("poids")
			End If
		End Set
	End Property
	
	<System.Data.Linq.Mapping.ColumnAttribute(Storage:="_volume", DbType:="Decimal(19,2) NOT NULL")>  _
	Public Property volume() As Decimal
		Get
			Return Me._volume
		End Get
		Set
			If ((Me._volume = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._volume = value
				Me.SendPropertyChanged("volume")
			End If
		End Set
	End Property
	
	<System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PA", DbType:="Decimal(19,2) NOT NULL")>  _
	Public Property PA() As Decimal
		Get
			Return Me._PA
		End Get
		Set
			If ((Me._PA = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._PA = value
				Me.SendPropertyChanged("PA")
			End If
		End Set
	End Property
	
	<System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PV", DbType:="Decimal(19,2) NOT NULL")>  _
	Public Property PV() As Decimal
		Get
			Return Me._PV
		End Get
		Set
			If ((Me._PV = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._PV = value
				Me.SendPropertyChanged("PV")
			End If
		End Set
	End Property
	
	<System.Data.Linq.Mapping.ColumnAttribute(Storage:="_unite", DbType:="SmallInt")>  _
	Public Property unite() As System.Nullable(Of Short)
		Get
			Return Me._unite
		End Get
		Set
			' Same null-aware comparison as idGri2; unite has no association here, so the setter
			' has no key guard.
			If (Me._unite.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._unite = value
				Me.SendPropertyChanged("unite")
			End If
		End Set
	End Property
	
	<System.Data.Linq.Mapping.ColumnAttribute(Storage:="_qttMat", DbType:="Decimal(19,2) NOT NULL")>  _
	Public Property qttMat() As Decimal
		Get
			Return Me._qttMat
		End Get
		Set
			If ((Me._qttMat = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._qttMat = value
				Me.SendPropertyChanged("qttMat")
			End If
		End Set
	End Property
	
	<System.Data.Linq.Mapping.ColumnAttribute(Storage:="_reference", DbType:="VarChar(255)")>  _
	Public Property reference() As String
		Get
			Return Me._reference
		End Get
		Set
			If (String.Equals(Me._reference, value) = false) Then
				Me.SendPropertyChanging
				Me._reference = value
				Me.SendPropertyChanged("reference")
			End If
		End Set
	End Property
	
	<System.Data.Linq.Mapping.ColumnAttribute(Storage:="_conditionnement", DbType:="Decimal(19,2) NOT NULL")>  _
	Public Property conditionnement() As Decimal
		Get
			Return Me._conditionnement
		End Get
		Set
			If ((Me._conditionnement = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._conditionnement = value
				Me.SendPropertyChanged("conditionnement")
			End If
		End Set
	End Property
	
	<System.Data.Linq.Mapping.AssociationAttribute(Name:="Model_Mod_Crit", Storage:="_Mod_Crits", ThisKey:="id", OtherKey:="idMod")>  _
	Public Property Mod_Crits() As EntitySet(Of Mod_Crit)
		Get
			Return Me._Mod_Crits
		End Get
		Set
			' Assign copies the given items into the existing set instead of replacing the set
			' object, so the callbacks wired in the constructor stay in place.
			Me._Mod_Crits.Assign(value)
		End Set
	End Property
	
	<System.Data.Linq.Mapping.AssociationAttribute(Name:="Model_Article", Storage:="_Articles", ThisKey:="id", OtherKey:="idMod")>  _
	Public Property Articles() As EntitySet(Of Article)
		Get
			Return Me._Articles
		End Get
		Set
			Me._Articles.Assign(value)
		End Set
	End Property
	
	''' <summary>
	''' One-to-one link whose key lives in PS_Model's idMod; this side stores no key and only keeps
	''' the back-reference on both objects in step.
	''' </summary>
	<System.Data.Linq.Mapping.AssociationAttribute(Name:="Model_PS_Model", Storage:="_PS_Model", OtherKey:="idMod", ThisKey:="id", IsUnique:=true, IsForeignKey:=false)>  _
	Public Property PS_Model() As PS_Model
		Get
			Return Me._PS_Model.Entity
		End Get
		Set
			Dim previousValue As PS_Model = Me._PS_Model.Entity
			' Runs on a real change, and also on the first assignment even of the current value,
			' so the reference becomes marked as assigned.
			If ((Object.Equals(previousValue, value) = false)  _
						OrElse (Me._PS_Model.HasLoadedOrAssignedValue = false)) Then
				Me.SendPropertyChanging
				If ((previousValue Is Nothing)  _
							= false) Then
					' Clearing this side before clearing the old PS_Model's back-reference means
					' that if that call comes back into this setter with Nothing, the values
					' compare equal, the reference counts as assigned, and nothing more happens.
					Me._PS_Model.Entity = Nothing
					previousValue.Model = Nothing
				End If
				Me._PS_Model.Entity = value
				If ((value Is Nothing)  _
							= false) Then
					value.Model = Me
				End If
				Me.SendPropertyChanged("PS_Model")
			End If
		End Set
	End Property
	
	<System.Data.Linq.Mapping.AssociationAttribute(Name:="FournMag_Model", Storage:="_FournMag", ThisKey:="idFourn", OtherKey:="id", IsForeignKey:=true)>  _
	Public Property FournMag() As FournMag
		Get
			Return Me._FournMag.Entity
		End Get
		Set
			' Moving a model from a supplier with id 3 to one with id 7 removes it from the first
			' Models set, adds it to the second and writes 7 straight into _idFourn; writing the
			' field rather than the idFourn property skips the guard that would throw now that the
			' entity is assigned.
			Dim previousValue As FournMag = Me._FournMag.Entity
			If ((Object.Equals(previousValue, value) = false)  _
						OrElse (Me._FournMag.HasLoadedOrAssignedValue = false)) Then
				Me.SendPropertyChanging
				If ((previousValue Is Nothing)  _
							= false) Then
					' Cleared first so a callback from Models.Remove into this setter finds
					' nothing left to undo.
					Me._FournMag.Entity = Nothing
					previousValue.Models.Remove(Me)
				End If
				Me._FournMag.Entity = value
				If (value Is Nothing) Then
					' With no supplier the non-null key falls back to 0.
					Me._idFourn = CType(0,Integer)
				Else
					value.Models.Add(Me)
					Me._idFourn = value.id
				End If
				Me.SendPropertyChanged("FournMag")
			End If
		End Set
	End Property
	
	<System.Data.Linq.Mapping.AssociationAttribute(Name:="Grille_Model", Storage:="_Grille", ThisKey:="idGri1", OtherKey:="id", IsForeignKey:=true)>  _
	Public Property Grille() As Grille
		Get
			Return Me._Grille.Entity
		End Get
		Set
			Dim previousValue As Grille = Me._Grille.Entity
			If ((Object.Equals(previousValue, value) = false)  _
						OrElse (Me._Grille.HasLoadedOrAssignedValue = false)) Then
				Me.SendPropertyChanging
				If ((previousValue Is Nothing)  _
							= false) Then
					Me._Grille.Entity = Nothing
					previousValue.Models.Remove(Me)
				End If
				Me._Grille.Entity = value
				If (value Is Nothing) Then
					Me._idGri1 = CType(0,Integer)
				Else
					value.Models.Add(Me)
					Me._idGri1 = value.id
				End If
				Me.SendPropertyChanged("Grille")
			End If
		End Set
	End Property
	
	<System.Data.Linq.Mapping.AssociationAttribute(Name:="Grille_Model1", Storage:="_Grille1", ThisKey:="idGri2", OtherKey:="id", IsForeignKey:=true)>  _
	Public Property Grille1() As Grille
		Get
			Return Me._Grille1.Entity
		End Get
		Set
			Dim previousValue As Grille = Me._Grille1.Entity
			If ((Object.Equals(previousValue, value) = false)  _
						OrElse (Me._Grille1.HasLoadedOrAssignedValue = false)) Then
				Me.SendPropertyChanging
				If ((previousValue Is Nothing)  _
							= false) Then
					Me._Grille1.Entity = Nothing
					' Grille has two sets of models, one per key column; this association uses
					' Models1 and idGri2.
					previousValue.Models1.Remove(Me)
				End If
				Me._Grille1.Entity = value
				If (value Is Nothing) Then
					' Unlike the other keys, idGri2 is nullable, so removing the second grid sets
					' the key to Nothing rather than 0.
					Me._idGri2 = CType(Nothing,System.Nullable(Of Integer))
				Else
					value.Models1.Add(Me)
					Me._idGri2 = value.id
				End If
				Me.SendPropertyChanged("Grille1")
			End If
		End Set
	End Property
	
	<System.Data.Linq.Mapping.AssociationAttribute(Name:="SousCategorie_Model", Storage:="_SousCategorie", ThisKey:="idSCat", OtherKey:="id", IsForeignKey:=true)>  _
	Public Property SousCategorie() As SousCategorie
		Get
			Return Me._SousCategorie.Entity
		End Get
		Set
			Dim previousValue As SousCategorie = Me._SousCategorie.Entity
			' Same steps as FournMag, here keeping _idSCat equal to the assigned sub-category's
			' id, or 0 when cleared.
			If ((Object.Equals(previousValue, value) = false)  _
						OrElse (Me._SousCategorie.HasLoadedOrAssignedValue = false)) Then
				Me.SendPropertyChanging
				If ((previousValue Is Nothing)  _
							= false) Then
					Me._SousCategorie.Entity = Nothing
					previousValue.Models.Remove(Me)
				End If
				Me._SousCategorie.Entity = value
				If (value Is Nothing) Then
					Me._idSCat = CType(0,Integer)
				Else
					value.Models.Add(Me)
					Me._idSCat = value.id
				End If
				Me.SendPropertyChanged("SousCategorie")
			End If
		End Set
	End Property
	
	Public Event PropertyChanging As PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging
	
	Public Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
	
	''' <summary>
	''' Sends the shared empty arguments before a value changes; PropertyChangingEvent is the
	''' event's hidden backing field, Nothing while no handler is attached.
	''' </summary>
	Protected Overridable Sub SendPropertyChanging()
		If ((Not (Me.PropertyChangingEvent) Is Nothing) _
					= true) Then
			RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
		End If
	End Sub
	
	''' <summary>
	''' Builds new arguments with the property's name for each change; association setters report
	''' their own name, not the key's, even though they also change the key field.
	''' </summary>
	Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
		If ((Not (Me.PropertyChangedEvent) Is Nothing) _
					= true) Then
			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
		End If
	End Sub
	
	''' <summary>
	''' Called by the Mod_Crits set when an item is added: it announces a change on this model and
	''' points the item's Model back here.
	''' </summary>
	Private Sub attach_Mod_Crits(ByVal entity As Mod_Crit)
		Me.SendPropertyChanging
		entity.Model = Me
	End Sub
	
	''' <summary>
	''' Called on removal; the item's Model is cleared.
	''' </summary>
	Private Sub detach_Mod_Crits(ByVal entity As Mod_Crit)
		Me.SendPropertyChanging
		entity.Model = Nothing
	End Sub
	
	''' <summary>
	''' Same pattern for Articles, which hold their own reference to this model.
	''' </summary>
	Private Sub attach_Articles(ByVal entity As Article)
		Me.SendPropertyChanging
		entity.Model = Me
	End Sub
	
	Private Sub detach_Articles(ByVal entity As Article)
		Me.SendPropertyChanging
		entity.Model = Nothing
	End Sub
End Class
