Option Strict Off
Option Explicit On

Imports System
Imports System.Linq.Expressions
Imports System.ComponentModel
Imports System.Data
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Collections.Generic

Namespace EColis
	
	<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.Critere")>  _
	Public Class Critere
		Implements Global.System.ComponentModel.INotifyPropertyChanging, Global.System.ComponentModel.INotifyPropertyChanged
		
		Private Shared emptyChangingEventArgs As Global.System.ComponentModel.PropertyChangingEventArgs = New Global.System.ComponentModel.PropertyChangingEventArgs(String.Empty)
		
		Private _id As Integer
		
		Private _nom As String
		
		Private _Mod_Crits As Global.System.Data.Linq.EntitySet(Of Mod_Crit)
		
		Public Sub New()
			MyBase.New
			Me._Mod_Crits = New Global.System.Data.Linq.EntitySet(Of Mod_Crit)(AddressOf Me.attach_Mod_Crits, AddressOf Me.detach_Mod_Crits)
		End Sub
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_id", AutoSync:=Global.System.Data.Linq.Mapping.AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)>  _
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
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_nom", DbType:="VarChar(30) NOT NULL", CanBeNull:=false)>  _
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
		
		<Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Critere_Mod_Crit", Storage:="_Mod_Crits", ThisKey:="id", OtherKey:="idCrit")>  _
		Public Property Mod_Crits() As Global.System.Data.Linq.EntitySet(Of Mod_Crit)
			Get
				Return Me._Mod_Crits
			End Get
			Set
				Me._Mod_Crits.Assign(value)
			End Set
		End Property
		
		Public Event PropertyChanging As Global.System.ComponentModel.PropertyChangingEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanging.PropertyChanging
		
		Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged
		
		Protected Overridable Sub SendPropertyChanging()
			If (Not (Me.PropertyChangingEvent) Is Nothing) Then
				RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
			End If
		End Sub
		
		Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
			If (Not (Me.PropertyChangedEvent) Is Nothing) Then
				RaiseEvent PropertyChanged(Me, New Global.System.ComponentModel.PropertyChangedEventArgs(propertyName))
			End If
		End Sub
		
		Private Sub attach_Mod_Crits(ByVal entity As Mod_Crit)
			Me.SendPropertyChanging
			entity.Critere = Me
		End Sub
		
		Private Sub detach_Mod_Crits(ByVal entity As Mod_Crit)
			Me.SendPropertyChanging
			entity.Critere = Nothing
		End Sub
	End Class
	
	<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.Colis")>  _
	Public Class Coli
		Implements Global.System.ComponentModel.INotifyPropertyChanging, Global.System.ComponentModel.INotifyPropertyChanged
		
		Private Shared emptyChangingEventArgs As Global.System.ComponentModel.PropertyChangingEventArgs = New Global.System.ComponentModel.PropertyChangingEventArgs(String.Empty)
		
		Private _id As Long
		
		Private _codeB_EAN As String
		
		Private _nom As String
		
		Private _pv As Decimal
		
		Private _qtt As Integer
		
		Private _grille As String
		
		Private _colisage As String
		
		Private _LigneLivrColis As Global.System.Data.Linq.EntitySet(Of LigneLivrColi)
		
		Private _LigneComColis As Global.System.Data.Linq.EntitySet(Of LigneComColi)
		
		Private _ColisDetails As Global.System.Data.Linq.EntitySet(Of ColisDetail)
		
		Public Sub New()
			MyBase.New
			Me._LigneLivrColis = New Global.System.Data.Linq.EntitySet(Of LigneLivrColi)(AddressOf Me.attach_LigneLivrColis, AddressOf Me.detach_LigneLivrColis)
			Me._LigneComColis = New Global.System.Data.Linq.EntitySet(Of LigneComColi)(AddressOf Me.attach_LigneComColis, AddressOf Me.detach_LigneComColis)
			Me._ColisDetails = New Global.System.Data.Linq.EntitySet(Of ColisDetail)(AddressOf Me.attach_ColisDetails, AddressOf Me.detach_ColisDetails)
		End Sub
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_id", DbType:="BigInt NOT NULL", IsPrimaryKey:=true)>  _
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
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_codeB_EAN", DbType:="VarChar(15)")>  _
		Public Property codeB_EAN() As String
			Get
				Return Me._codeB_EAN
			End Get
			Set
				If (String.Equals(Me._codeB_EAN, value) = false) Then
					Me.SendPropertyChanging
					Me._codeB_EAN = value
					Me.SendPropertyChanged("codeB_EAN")
				End If
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_nom", DbType:="VarChar(30)")>  _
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
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_pv", DbType:="Decimal(19,2) NOT NULL")>  _
		Public Property pv() As Decimal
			Get
				Return Me._pv
			End Get
			Set
				If ((Me._pv = value)  _
							= false) Then
					Me.SendPropertyChanging
					Me._pv = value
					Me.SendPropertyChanged("pv")
				End If
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_qtt", DbType:="Int NOT NULL")>  _
		Public Property qtt() As Integer
			Get
				Return Me._qtt
			End Get
			Set
				If ((Me._qtt = value)  _
							= false) Then
					Me.SendPropertyChanging
					Me._qtt = value
					Me.SendPropertyChanged("qtt")
				End If
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_grille", DbType:="VarChar(500)")>  _
		Public Property grille() As String
			Get
				Return Me._grille
			End Get
			Set
				If (String.Equals(Me._grille, value) = false) Then
					Me.SendPropertyChanging
					Me._grille = value
					Me.SendPropertyChanged("grille")
				End If
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_colisage", DbType:="VarChar(500)")>  _
		Public Property colisage() As String
			Get
				Return Me._colisage
			End Get
			Set
				If (String.Equals(Me._colisage, value) = false) Then
					Me.SendPropertyChanging
					Me._colisage = value
					Me.SendPropertyChanged("colisage")
				End If
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Coli_LigneLivrColi", Storage:="_LigneLivrColis", ThisKey:="id", OtherKey:="idColis")>  _
		Public Property LigneLivrColis() As Global.System.Data.Linq.EntitySet(Of LigneLivrColi)
			Get
				Return Me._LigneLivrColis
			End Get
			Set
				Me._LigneLivrColis.Assign(value)
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Coli_LigneComColi", Storage:="_LigneComColis", ThisKey:="id", OtherKey:="idColis")>  _
		Public Property LigneComColis() As Global.System.Data.Linq.EntitySet(Of LigneComColi)
			Get
				Return Me._LigneComColis
			End Get
			Set
				Me._LigneComColis.Assign(value)
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Coli_ColisDetail", Storage:="_ColisDetails", ThisKey:="id", OtherKey:="idColis")>  _
		Public Property ColisDetails() As Global.System.Data.Linq.EntitySet(Of ColisDetail)
			Get
				Return Me._ColisDetails
			End Get
			Set
				Me._ColisDetails.Assign(value)
			End Set
		End Property
		
		Public Event PropertyChanging As Global.System.ComponentModel.PropertyChangingEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanging.PropertyChanging
		
		Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged
		
		Protected Overridable Sub SendPropertyChanging()
			If (Not (Me.PropertyChangingEvent) Is Nothing) Then
				RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
			End If
		End Sub
		
		Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
			If (Not (Me.PropertyChangedEvent) Is Nothing) Then
				RaiseEvent PropertyChanged(Me, New Global.System.ComponentModel.PropertyChangedEventArgs(propertyName))
			End If
		End Sub
		
		Private Sub attach_LigneLivrColis(ByVal entity As LigneLivrColi)
			Me.SendPropertyChanging
			entity.Coli = Me
		End Sub
		
		Private Sub detach_LigneLivrColis(ByVal entity As LigneLivrColi)
			Me.SendPropertyChanging
			entity.Coli = Nothing
		End Sub
		
		Private Sub attach_LigneComColis(ByVal entity As LigneComColi)
			Me.SendPropertyChanging
			entity.Coli = Me
		End Sub
		
		Private Sub detach_LigneComColis(ByVal entity As LigneComColi)
			Me.SendPropertyChanging
			entity.Coli = Nothing
		End Sub
		
		Private Sub attach_ColisDetails(ByVal entity As ColisDetail)
			Me.SendPropertyChanging
			entity.Coli = Me
		End Sub
		
		Private Sub detach_ColisDetails(ByVal entity As ColisDetail)
			Me.SendPropertyChanging
			entity.Coli = Nothing
		End Sub
	End Class
	
	<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.Gri_Tail")>  _
	Public Class Gri_Tail
		Implements Global.System.ComponentModel.INotifyPropertyChanging, Global.System.ComponentModel.INotifyPropertyChanged
		
		Private Shared emptyChangingEventArgs As Global.System.ComponentModel.PropertyChangingEventArgs = New Global.System.ComponentModel.PropertyChangingEventArgs(String.Empty)
		
		Private _idGri As Integer
		
		Private _idTail As Integer
		
		Private _rang As System.Nullable(Of Integer)
		
		Private _Grille As Global.System.Data.Linq.EntityRef(Of Grille)
		
		Private _Taille As Global.System.Data.Linq.EntityRef(Of Taille)
		
		Public Sub New()
			MyBase.New
			Me._Grille = New Global.System.Data.Linq.EntityRef(Of Grille)()
			Me._Taille = New Global.System.Data.Linq.EntityRef(Of Taille)()
		End Sub
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idGri", DbType:="Int NOT NULL", IsPrimaryKey:=true)>  _
		Public Property idGri() As Integer
			Get
				Return Me._idGri
			End Get
			Set
				If ((Me._idGri = value)  _
							= false) Then
					If Me._Grille.HasLoadedOrAssignedValue Then
						Throw New Global.System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
					End If
					Me.SendPropertyChanging
					Me._idGri = value
					Me.SendPropertyChanged("idGri")
				End If
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idTail", DbType:="Int NOT NULL", IsPrimaryKey:=true)>  _
		Public Property idTail() As Integer
			Get
				Return Me._idTail
			End Get
			Set
				If ((Me._idTail = value)  _
							= false) Then
					If Me._Taille.HasLoadedOrAssignedValue Then
						Throw New Global.System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
					End If
					Me.SendPropertyChanging
					Me._idTail = value
					Me.SendPropertyChanged("idTail")
				End If
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_rang", DbType:="Int")>  _
		Public Property rang() As System.Nullable(Of Integer)
			Get
				Return Me._rang
			End Get
			Set
				If (Me._rang.Equals(value) = false) Then
					Me.SendPropertyChanging
					Me._rang = value
					Me.SendPropertyChanged("rang")
				End If
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Grille_Gri_Tail", Storage:="_Grille", ThisKey:="idGri", OtherKey:="id", IsForeignKey:=true, DeleteOnNull:=true, DeleteRule:="CASCADE")>  _
		Public Property Grille() As Grille
			Get
				Return Me._Grille.Entity
			End Get
			Set
				Dim previousValue As Grille = Me._Grille.Entity
				If ((Object.Equals(previousValue, value) = false)  _
							OrElse (Me._Grille.HasLoadedOrAssignedValue = false)) Then
					Me.SendPropertyChanging
					If (Not (previousValue) Is Nothing) Then
						Me._Grille.Entity = Nothing
						previousValue.Gri_Tails.Remove(Me)
					End If
					Me._Grille.Entity = value
					If (Not (value) Is Nothing) Then
						value.Gri_Tails.Add(Me)
						Me._idGri = value.id
					Else
						Me._idGri = CType(Nothing,Integer)
					End If
					Me.SendPropertyChanged("Grille")
				End If
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Taille_Gri_Tail", Storage:="_Taille", ThisKey:="idTail", OtherKey:="id", IsForeignKey:=true, DeleteOnNull:=true, DeleteRule:="CASCADE")>  _
		Public Property Taille() As Taille
			Get
				Return Me._Taille.Entity
			End Get
			Set
				Dim previousValue As Taille = Me._Taille.Entity
				If ((Object.Equals(previousValue, value) = false)  _
							OrElse (Me._Taille.HasLoadedOrAssignedValue = false)) Then
					Me.SendPropertyChanging
					If (Not (previousValue) Is Nothing) Then
						Me._Taille.Entity = Nothing
						previousValue.Gri_Tails.Remove(Me)
					End If
					Me._Taille.Entity = value
					If (Not (value) Is Nothing) Then
						value.Gri_Tails.Add(Me)
						Me._idTail = value.id
					Else
						Me._idTail = CType(Nothing,Integer)
					End If
					Me.SendPropertyChanged("Taille")
				End If
			End Set
		End Property
		
		Public Event PropertyChanging As Global.System.ComponentModel.PropertyChangingEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanging.PropertyChanging
		
		Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged
		
		Protected Overridable Sub SendPropertyChanging()
			If (Not (Me.PropertyChangingEvent) Is Nothing) Then
				RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
			End If
		End Sub
		
		Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
			If (Not (Me.PropertyChangedEvent) Is Nothing) Then
				RaiseEvent PropertyChanged(Me, New Global.System.ComponentModel.PropertyChangedEventArgs(propertyName))
			End If
		End Sub
	End Class
	
	<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.Grille")>  _
	Public Class Grille
		Implements Global.System.ComponentModel.INotifyPropertyChanging, Global.System.ComponentModel.INotifyPropertyChanged
		
		Private Shared emptyChangingEventArgs As Global.System.ComponentModel.PropertyChangingEventArgs = New Global.System.ComponentModel.PropertyChangingEventArgs(String.Empty)
		
		Private _id As Integer
		
		Private _nom As String
		
		Private _Models As Global.System.Data.Linq.EntitySet(Of Model)
		
		Private _Models1 As Global.System.Data.Linq.EntitySet(Of Model)
		
		Private _Gri_Tails As Global.System.Data.Linq.EntitySet(Of Gri_Tail)
		
		Public Sub New()
			MyBase.New
			Me._Models = New Global.System.Data.Linq.EntitySet(Of Model)(AddressOf Me.attach_Models, AddressOf Me.detach_Models)
			Me._Models1 = New Global.System.Data.Linq.EntitySet(Of Model)(AddressOf Me.attach_Models1, AddressOf Me.detach_Models1)
			Me._Gri_Tails = New Global.System.Data.Linq.EntitySet(Of Gri_Tail)(AddressOf Me.attach_Gri_Tails, AddressOf Me.detach_Gri_Tails)
		End Sub
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_id", AutoSync:=Global.System.Data.Linq.Mapping.AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)>  _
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
		
		<Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Grille_Model", Storage:="_Models", ThisKey:="id", OtherKey:="idGri1")>  _
		Public Property Models() As Global.System.Data.Linq.EntitySet(Of Model)
			Get
				Return Me._Models
			End Get
			Set
				Me._Models.Assign(value)
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Grille_Model1", Storage:="_Models1", ThisKey:="id", OtherKey:="idGri2")>  _
		Public Property Models1() As Global.System.Data.Linq.EntitySet(Of Model)
			Get
				Return Me._Models1
			End Get
			Set
				Me._Models1.Assign(value)
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Grille_Gri_Tail", Storage:="_Gri_Tails", ThisKey:="id", OtherKey:="idGri")>  _
		Public Property Gri_Tails() As Global.System.Data.Linq.EntitySet(Of Gri_Tail)
			Get
				Return Me._Gri_Tails
			End Get
			Set
				Me._Gri_Tails.Assign(value)
			End Set
		End Property
		
		Public Event PropertyChanging As Global.System.ComponentModel.PropertyChangingEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanging.PropertyChanging
		
		Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged
		
		Protected Overridable Sub SendPropertyChanging()
			If (Not (Me.PropertyChangingEvent) Is Nothing) Then
				RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
			End If
		End Sub
		
		Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
			If (Not (Me.PropertyChangedEvent) Is Nothing) Then
				RaiseEvent PropertyChanged(Me, New Global.System.ComponentModel.PropertyChangedEventArgs(propertyName))
			End If
		End Sub
		
		Private Sub attach_Models(ByVal entity As Model)
			Me.SendPropertyChanging
			entity.Grille = Me
		End Sub
		
		Private Sub detach_Models(ByVal entity As Model)
			Me.SendPropertyChanging
			entity.Grille = Nothing
		End Sub
		
		Private Sub attach_Models1(ByVal entity As Model)
			Me.SendPropertyChanging
			entity.Grille1 = Me
		End Sub
		
		Private Sub detach_Models1(ByVal entity As Model)
			Me.SendPropertyChanging
			entity.Grille1 = Nothing
		End Sub
		
		Private Sub attach_Gri_Tails(ByVal entity As Gri_Tail)
			Me.SendPropertyChanging
			entity.Grille = Me
		End Sub
		
		Private Sub detach_Gri_Tails(ByVal entity As Gri_Tail)
			Me.SendPropertyChanging
			entity.Grille = Nothing
		End Sub
	End Class
	
End Namespace
