' Maps three tables to LINQ to SQL entity classes: Model, LigneComColi (table LigneComColis) and
' Mod_Crit, which links a Model to a Critere. Each class raises PropertyChanging before and
' PropertyChanged after a mapped value changes, so a subscribed change tracker or bound control
' can follow edits. Foreign keys and their association properties are kept consistent. Setting the
' object reference copies its id into the key field and updates the collection on the other side.
' Setting the raw key is refused once the reference is loaded or assigned. Model's EntitySet
' callbacks point each added Article or Mod_Crit back at the owning Model.
Imports C1.Win.C1FlexGrid
Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Collections.Generic
Imports System.Linq.Expressions


Namespace EColis

#Region "Tables"
#Region "Model"
''' <summary>
''' Row of dbo.Model. id is generated by the database. idFourn, idGri1 and idGri2 are foreign keys
''' mirrored by the FournMag, Grille and Grille1 references, and idGri2 is the only optional one.
''' </summary>
<Table(Name:="dbo.Model")> _
Public Class Model
    Implements INotifyPropertyChanging, INotifyPropertyChanged
#Region "classe de base"
    ''' <summary>
    ''' One shared args instance with an empty name serves every PropertyChanging raise, so setters
    ''' allocate nothing for it. Listeners learn only that something on this entity is about to
    ''' change, not which property.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Each setter calls this before writing the field, which gives a subscriber such as the
    ''' DataContext change tracker the moment to keep the original values. Nothing is raised when no
    ''' handler is attached.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        If (Me.PropertyChangingEvent IsNot Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Called after the field is written, with the property's own name such as "nom", so a listener
    ''' can refresh just that value.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If (Me.PropertyChangedEvent IsNot Nothing) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Backing fields named in each Column Storage argument. LINQ to SQL fills them directly when
    ''' it materializes rows, so loading bypasses the setters and their events.
    ''' </summary>
    Private _id As Integer
    Private _nom As String
    Private _idSCat As Integer
    Private _idFourn As Integer
    Private _imageFile As String
    Private _idGri1 As Integer
    Private _idGri2 As Nullable(Of Integer)
    Private _observations As String
    Private _visible As Boolean
    Private _compteNat As String

    Private _compteExport As String

    Private _compteCE As String

    Private _compteFRExo As String

    ''' <summary>
    ''' Child collections, created in the constructor with attach/detach callbacks. The property
    ''' setters only Assign into them, so they are never Nothing after construction.
    ''' </summary>
    Private _Articles As EntitySet(Of Article)

    Private _Mod_Crits As EntitySet(Of Mod_Crit)

    ''' <summary>
    ''' EntityRef structures that hold the parent rows. Their HasLoadedOrAssignedValue flag decides
    ''' whether the matching key property may still be set directly.
    ''' </summary>
    Private _FournMag As EntityRef(Of FournMag)

    Private _Grille As EntityRef(Of Grille)

    Private _Grille1 As EntityRef(Of Grille)

    ''' <summary>
    ''' Identity key. IsDbGenerated with AutoSync.OnInsert means the database supplies the value and
    ''' it is read back after the insert, so a new Model holds 0 until changes are submitted.
    ''' </summary>
    <Column(Storage:="_id", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property id() As Integer
        Get
            Return Me._id
        End Get
        Set(ByVal value As Integer)
            ' Every scalar setter follows the same pattern: compare, signal changing, write,
            ' signal changed. Assigning an equal value raises nothing.
            If ((Me._id = value) = False) Then

                Me.SendPropertyChanging()
                Me._id = value
                Me.SendPropertyChanged("id")

            End If
        End Set
    End Property

    <Column(Storage:="_nom", DbType:="VarChar(25) NOT NULL", CanBeNull:=False)> _
    Public Property nom() As String
        Get
            Return Me._nom
        End Get
        Set(ByVal value As String)
            ' String.Equals accepts Nothing on either side and compares ordinally. Changing "abc"
            ' to "ABC" counts as a change, while Nothing to Nothing does not.
            If (String.Equals(Me._nom, value) = False) Then

                Me.SendPropertyChanging()
                Me._nom = value
                Me.SendPropertyChanged("nom")

            End If
        End Set
    End Property

    <Column(Storage:="_idSCat", DbType:="Int NOT NULL")> _
    Public Property idSCat() As Integer
        Get
            Return Me._idSCat
        End Get
        Set(ByVal value As Integer)
            If ((Me._idSCat = value) = False) Then

                Me.SendPropertyChanging()
                Me._idSCat = value
                Me.SendPropertyChanged("idSCat")

            End If
        End Set
    End Property

    <Column(Storage:="_idFourn", DbType:="Int NOT NULL")> _
    Public Property idFourn() As Integer
        Get
            Return Me._idFourn
        End Get
        Set(ByVal value As Integer)
            If ((Me._idFourn = value) = False) Then
                ' Once FournMag has been loaded or assigned, the key may change only through that
                ' reference, since writing the raw id would put the two out of step. The exception
                ' is thrown before any event is raised.
                If Me._FournMag.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._idFourn = value
                Me.SendPropertyChanged("idFourn")

            End If
        End Set
    End Property

    <Column(Storage:="_imageFile", DbType:="VarChar(256)")> _
    Public Property imageFile() As String
        Get
            Return Me._imageFile
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._imageFile, value) = False) Then

                Me.SendPropertyChanging()
                Me._imageFile = value
                Me.SendPropertyChanged("imageFile")

            End If
        End Set
    End Property

    <Column(Storage:="_idGri1", DbType:="Int NOT NULL")> _
    Public Property idGri1() As Integer
        Get
            Return Me._idGri1
        End Get
        Set(ByVal value As Integer)
            If ((Me._idGri1 = value) = False) Then
                ' Same guard as idFourn, tied to the Grille reference for the first grid key.
                If Me._Grille.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._idGri1 = value
                Me.SendPropertyChanged("idGri1")

            End If
        End Set
    End Property

    ''' <summary>
    ''' Nullable key, where Nothing means no second grid row.
    ''' </summary>
    <Column(Storage:="_idGri2", DbType:="Int")> _
    Public Property idGri2() As Nullable(Of Integer)
        Get
            Return Me._idGri2
        End Get
        Set(ByVal value As Nullable(Of Integer))
            ' Nullable.Equals treats two Nothing values as equal and Nothing versus 5 as
            ' different, so clearing a set value does raise both events.
            If ((Me._idGri2.Equals(value) = False)) Then
                ' Guarded by Grille1, not Grille, because each grid key has its own reference.
                If Me._Grille1.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._idGri2 = value
                Me.SendPropertyChanged("idGri2")

            End If
        End Set
    End Property

    <Column(Storage:="_observations", DbType:="VarChar(255)")> _
    Public Property observations() As String
        Get
            Return Me._observations
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._observations, value) = False) Then

                Me.SendPropertyChanging()
                Me._observations = value
                Me.SendPropertyChanged("observations")

            End If
        End Set
    End Property

    <Column(Storage:="_visible", DbType:="Bit NOT NULL")> _
    Public Property visible() As Boolean
        Get
            Return Me._visible
        End Get
        Set(ByVal value As Boolean)
            If ((Me._visible = value) = False) Then

                Me.SendPropertyChanging()
                Me._visible = value
                Me.SendPropertyChanged("visible")

            End If
        End Set
    End Property

    ''' <summary>
    ''' The four account columns share VarChar(13) and the plain string setter pattern. None of them
    ''' is tied to an association.
    ''' </summary>
    <Column(Storage:="_compteNat", DbType:="VarChar(13)")> _
    Public Property compteNat() As String
        Get
            Return Me._compteNat
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._compteNat, value) = False) Then
                Me.SendPropertyChanging()
                Me._compteNat = value
                Me.SendPropertyChanged("compteNat")
            End If
        End Set
    End Property

    <Column(Storage:="_compteExport", DbType:="VarChar(13)")> _
    Public Property compteExport() As String
        Get
            Return Me._compteExport
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._compteExport, value) = False) Then
                Me.SendPropertyChanging()
                Me._compteExport = value
                Me.SendPropertyChanged("compteExport")
            End If
        End Set
    End Property

    <Column(Storage:="_compteCE", DbType:="VarChar(13)")> _
    Public Property compteCE() As String
        Get
            Return Me._compteCE
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._compteCE, value) = False) Then
                Me.SendPropertyChanging()
                Me._compteCE = value
                Me.SendPropertyChanged("compteCE")
            End If
        End Set
    End Property

    <Column(Storage:="_compteFRExo", DbType:="VarChar(13)")> _
    Public Property compteFRExo() As String
        Get
            Return Me._compteFRExo
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._compteFRExo, value) = False) Then
                Me.SendPropertyChanging()
                Me._compteFRExo = value
                Me.SendPropertyChanged("compteFRExo")
            End If
        End Set
    End Property

    ''' <summary>
    ''' One-to-many from Model.id to Article.idMod. The setter keeps the same EntitySet and Assign
    ''' copies the given items into it, so the attach/detach callbacks run for the items that enter
    ''' or leave.
    ''' </summary>
    <Association(Name:="Model_Article", Storage:="_Articles", ThisKey:="id", OtherKey:="idMod")> _
    Public Property Articles() As EntitySet(Of Article)
        Get
            Return Me._Articles
        End Get
        Set(ByVal value As EntitySet(Of Article))
            Me._Articles.Assign(value)
        End Set
    End Property

    ''' <summary>
    ''' Same arrangement for the Mod_Crit rows whose idMod points at this Model.
    ''' </summary>
    <Association(Name:="Model_Mod_Crit", Storage:="_Mod_Crits", ThisKey:="id", OtherKey:="idMod")> _
    Public Property Mod_Crits() As EntitySet(Of Mod_Crit)
        Get
            Return Me._Mod_Crits
        End Get
        Set(ByVal value As EntitySet(Of Mod_Crit))
            Me._Mod_Crits.Assign(value)
        End Set
    End Property

    ''' <summary>
    ''' Parent FournMag row, joined on idFourn = FournMag.id.
    ''' </summary>
    <Association(Name:="FournMag_Model", Storage:="_FournMag", ThisKey:="idFourn", OtherKey:="id", IsForeignKey:=True)> _
    Public Property FournMag() As FournMag
        Get
            Return Me._FournMag.Entity
        End Get
        Set(ByVal value As FournMag)
            Dim previousValue As FournMag = Me._FournMag.Entity
            ' Runs when the reference changes, and also when it was never loaded or assigned even
            ' if the values match. A first assignment of Nothing therefore still marks the
            ' reference as assigned.
            If ((Object.Equals(previousValue, value) = False) _
                        OrElse (Me._FournMag.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                ' The reference is cleared before this Model is removed from the old parent's
                ' Models. If that removal calls back into this setter, the call finds Nothing
                ' already assigned and the guard above stops the recursion.
                If (Not (previousValue) Is Nothing) Then
                    Me._FournMag.Entity = Nothing
                    previousValue.Models.Remove(Me)
                End If
                Me._FournMag.Entity = value
                If (Not (value) Is Nothing) Then
                    ' The new parent's Models is updated only after the reference is set, so a
                    ' callback that assigns this property finds the same value already assigned
                    ' and does nothing.
                    value.Models.Add(Me)
                    ' The backing field is written directly, because the idFourn setter would
                    ' throw now that _FournMag has an assigned value. Example: moving from a
                    ' FournMag with id 3 to one with id 7 removes this Model from the first list,
                    ' adds it to the second and leaves _idFourn at 7.
                    Me._idFourn = value.id
                Else
                    ' A non-nullable key has no empty value, so clearing the reference stores 0.
                    Me._idFourn = 0
                End If
                Me.SendPropertyChanged("FournMag")
            End If
        End Set
    End Property

    <Association(Name:="Grille_Model", Storage:="_Grille", ThisKey:="idGri1", OtherKey:="id", IsForeignKey:=True)> _
    Public Property Grille() As Grille
        Get
            Return Me._Grille.Entity
        End Get
        Set(ByVal value As Grille)
            ' Same sequence as FournMag for the first grid, kept in step with Grille.Models.
            Dim previousValue As Grille = Me._Grille.Entity
            If ((Object.Equals(previousValue, value) = False) _
                        OrElse (Me._Grille.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                If (Not (previousValue) Is Nothing) Then
                    Me._Grille.Entity = Nothing
                    previousValue.Models.Remove(Me)
                End If
                Me._Grille.Entity = value
                If (Not (value) Is Nothing) Then
                    value.Models.Add(Me)
                    Me._idGri1 = value.id
                Else
                    ' Clearing the first grid reference likewise stores 0 in idGri1.
                    Me._idGri1 = 0
                End If
                Me.SendPropertyChanged("Grille")
            End If
        End Set
    End Property

    <Association(Name:="Grille_Model1", Storage:="_Grille1", ThisKey:="idGri2", OtherKey:="id", IsForeignKey:=True)> _
    Public Property Grille1() As Grille
        Get
            Return Me._Grille1.Entity
        End Get
        Set(ByVal value As Grille)
            Dim previousValue As Grille = Me._Grille1.Entity
            If ((Object.Equals(previousValue, value) = False) _
                        OrElse (Me._Grille1.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                If (Not (previousValue) Is Nothing) Then
                    Me._Grille1.Entity = Nothing
                    ' The second grid reference is tracked in Grille.Models1, a collection
                    ' separate from Models. One Grille can be both grids of the same Model and
                    ' appear in both lists.
                    previousValue.Models1.Remove(Me)
                End If
                Me._Grille1.Entity = value
                If (Not (value) Is Nothing) Then
                    value.Models1.Add(Me)
                    Me._idGri2 = value.id
                Else
                    ' idGri2 is nullable, so clearing Grille1 stores Nothing rather than 0.
                    Me._idGri2 = CType(Nothing, Nullable(Of Integer))
                End If
                Me.SendPropertyChanged("Grille1")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Builds the EntitySets with their callbacks and resets the EntityRefs to their empty default.
    ''' No parent then counts as loaded or assigned, so the key properties can be set freely until a
    ''' reference is used.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me._Articles = New EntitySet(Of Article)(New Action(Of Article)(AddressOf Me.attach_Articles), New Action(Of Article)(AddressOf Me.detach_Articles))
        Me._Mod_Crits = New EntitySet(Of Mod_Crit)(New Action(Of Mod_Crit)(AddressOf Me.attach_Mod_Crits), New Action(Of Mod_Crit)(AddressOf Me.detach_Mod_Crits))
        Me._FournMag = Nothing
        Me._Grille = Nothing
        Me._Grille1 = Nothing
    End Sub


#Region "fonctions attache /détache pour attributs DB"
    ''' <summary>
    ''' _Articles calls this when an Article is added. Raising PropertyChanging marks this Model as
    ''' modified, then the Article's own Model property is pointed here so both sides agree.
    ''' </summary>
    Private Sub attach_Articles(ByVal entity As Article)
        Me.SendPropertyChanging()
        entity.Model = Me
    End Sub
    ''' <summary>
    ''' Run when an Article leaves _Articles. Clearing its Model reference detaches it from this
    ''' Model.
    ''' </summary>
    Private Sub detach_Articles(ByVal entity As Article)
        Me.SendPropertyChanging()
        entity.Model = Nothing
    End Sub
    ''' <summary>
    ''' Same pair for Mod_Crits. The Mod_Crit.Model setter further down copies this Model's id into
    ''' idMod.
    ''' </summary>
    Private Sub attach_Mod_Crits(ByVal entity As Mod_Crit)
        Me.SendPropertyChanging()
        entity.Model = Me
    End Sub
    ''' <summary>
    ''' Detaching sets Mod_Crit.Model to Nothing. Because that association has DeleteOnNull, the row
    ''' is scheduled for deletion at the next submit instead of being kept with idMod 0.
    ''' </summary>
    Private Sub detach_Mod_Crits(ByVal entity As Mod_Crit)
        Me.SendPropertyChanging()
        entity.Model = Nothing
    End Sub
#End Region
End Class
#End Region

#Region "ligneComColis"
''' <summary>
''' Row of dbo.LigneComColis, mapped to the singular class name LigneComColi. id and idColis are
''' BigInt and therefore Long, while idCom stays Integer and has no association here.
''' </summary>
<Table(Name:="dbo.LigneComColis")> _
Public Class LigneComColi
    Implements INotifyPropertyChanging, INotifyPropertyChanged
#Region "classe de base"
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Overridable Sub SendPropertyChanging()
        If (Me.PropertyChangingEvent IsNot Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If (Me.PropertyChangedEvent IsNot Nothing) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
#End Region
    Private _id As Long
    Private _idCom As Integer
    Private _idColis As Long
    Private _quantite As Integer
    Private _quantiteRest As Integer

    ''' <summary>
    ''' Parent Coli reference behind idColis, empty until loaded or assigned.
    ''' </summary>
    Private _Coli As EntityRef(Of Coli)

    ''' <summary>
    ''' Database-generated Long key, read back after insert.
    ''' </summary>
    <Column(Storage:="_id", AutoSync:=AutoSync.OnInsert, DbType:="BigInt NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property id() As Long
        Get
            Return Me._id
        End Get
        Set(ByVal value As Long)
            If ((Me._id = value) = False) Then
                Me.SendPropertyChanging()
                Me._id = value
                Me.SendPropertyChanged("id")
            End If
        End Set
    End Property

    <Column(Storage:="_idCom", DbType:="Int NOT NULL")> _
    Public Property idCom() As Integer
        Get
            Return Me._idCom
        End Get
        Set(ByVal value As Integer)
            If ((Me._idCom = value) = False) Then
                Me.SendPropertyChanging()
                Me._idCom = value
                Me.SendPropertyChanged("idCom")
            End If
        End Set
    End Property

    <Column(Storage:="_idColis", DbType:="BigInt NOT NULL")> _
    Public Property idColis() As Long
        Get
            Return Me._idColis
        End Get
        Set(ByVal value As Long)
            If ((Me._idColis = value) = False) Then
                ' Refused once Coli is loaded or assigned, so change the Coli property instead.
                If Me._Coli.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._idColis = value
                Me.SendPropertyChanged("idColis")
            End If
        End Set
    End Property

    ''' <summary>
    ''' quantite and quantiteRest are separate columns, and their setters store any Integer without
    ''' relating one to the other.
    ''' </summary>
    <Column(Storage:="_quantite", DbType:="Int NOT NULL")> _
    Public Property quantite() As Integer
        Get
            Return Me._quantite
        End Get
        Set(ByVal value As Integer)
            If ((Me._quantite = value) = False) Then
                Me.SendPropertyChanging()
                Me._quantite = value
                Me.SendPropertyChanged("quantite")
            End If
        End Set
    End Property

    <Column(Storage:="_quantiteRest", DbType:="Int NOT NULL")> _
    Public Property quantiteRest() As Integer
        Get
            Return Me._quantiteRest
        End Get
        Set(ByVal value As Integer)
            If ((Me._quantiteRest = value) = False) Then
                Me.SendPropertyChanging()
                Me._quantiteRest = value
                Me.SendPropertyChanged("quantiteRest")
            End If
        End Set
    End Property

    <Association(Name:="Coli_LigneComColi", Storage:="_Coli", ThisKey:="idColis", OtherKey:="id", IsForeignKey:=True)> _
    Public Property Coli() As Coli
        Get
            Return Me._Coli.Entity
        End Get
        Set(ByVal value As Coli)
            ' Same two-sided update as Model.FournMag: clear the reference, remove from the old
            ' Coli's LigneComColis, set the new one, add to its list and copy its Long id.
            Dim previousValue As Coli = Me._Coli.Entity
            If ((Object.Equals(previousValue, value) = False) _
                        OrElse (Me._Coli.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                If (Not (previousValue) Is Nothing) Then
                    Me._Coli.Entity = Nothing
                    previousValue.LigneComColis.Remove(Me)
                End If
                Me._Coli.Entity = value
                If (Not (value) Is Nothing) Then
                    value.LigneComColis.Add(Me)
                    Me._idColis = value.id
                Else
                    ' Clearing the parent stores 0 in the non-nullable idColis.
                    Me._idColis = 0
                End If
                Me.SendPropertyChanged("Coli")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Resets _Coli to an empty EntityRef so idColis can be set directly on a new line.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me._Coli = Nothing
    End Sub

End Class
#End Region

#Region "Mod_Crit"
''' <summary>
''' Link row between a Model and a Critere. Both keys are required, and both associations are marked
''' for cascading delete.
''' </summary>
<Table(Name:="dbo.Mod_Crit")> _
Public Class Mod_Crit
    Implements INotifyPropertyChanging, INotifyPropertyChanged
#Region "classe de base"
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Overridable Sub SendPropertyChanging()
        If (Me.PropertyChangingEvent IsNot Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If (Me.PropertyChangedEvent IsNot Nothing) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
#End Region
    Private _id As Integer
    Private _idMod As Integer
    Private _idCrit As Integer

    Private _Model As EntityRef(Of Model)

    Private _Critere As EntityRef(Of Critere)

    <Column(Storage:="_id", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property id() As Integer
        Get
            Return Me._id
        End Get
        Set(ByVal value As Integer)
            If ((Me._id = value) = False) Then
                Me.SendPropertyChanging()
                Me._id = value
                Me.SendPropertyChanged("id")
            End If
        End Set
    End Property

    <Column(Storage:="_idMod", DbType:="Int NOT NULL")> _
    Public Property idMod() As Integer
        Get
            Return Me._idMod
        End Get
        Set(ByVal value As Integer)
            If ((Me._idMod = value) = False) Then
                ' Same guard as in Model: idMod is writable only while the Model reference is
                ' untouched.
                If Me._Model.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._idMod = value
                Me.SendPropertyChanged("idMod")
            End If
        End Set
    End Property

    <Column(Storage:="_idCrit", DbType:="Int NOT NULL")> _
    Public Property idCrit() As Integer
        Get
            Return Me._idCrit
        End Get
        Set(ByVal value As Integer)
            If ((Me._idCrit = value) = False) Then
                If Me._Critere.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._idCrit = value
                Me.SendPropertyChanged("idCrit")
            End If
        End Set
    End Property

    ''' <summary>
    ''' DeleteRule CASCADE describes the database constraint. DeleteOnNull means that setting Model
    ''' to Nothing, including through Model.detach_Mod_Crits, makes LINQ to SQL delete this row on
    ''' submit.
    ''' </summary>
    <Association(Name:="Model_Mod_Crit", Storage:="_Model", ThisKey:="idMod", OtherKey:="id", IsForeignKey:=True, DeleteRule:="CASCADE", DeleteOnNull:=True)> _
    Public Property Model() As Model
        Get
            Return Me._Model.Entity
        End Get
        Set(ByVal value As Model)
            Dim previousValue As Model = Me._Model.Entity
            If ((Object.Equals(previousValue, value) = False) _
                        OrElse (Me._Model.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                If (Not (previousValue) Is Nothing) Then
                    Me._Model.Entity = Nothing
                    previousValue.Mod_Crits.Remove(Me)
                End If
                Me._Model.Entity = value
                If (Not (value) Is Nothing) Then
                    value.Mod_Crits.Add(Me)
                    ' Copies whatever id the Model holds at this moment, which is 0 for a Model
                    ' whose identity has not yet been generated.
                    Me._idMod = value.id
                Else
                    Me._idMod = 0
                End If
                Me.SendPropertyChanged("Model")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same cascading, delete-on-Nothing rule for the Critere side, keyed by idCrit, with
    ''' Critere.Mod_Crits as the collection kept in step.
    ''' </summary>
    <Association(Name:="Critere_Mod_Crit", Storage:="_Critere", ThisKey:="idCrit", OtherKey:="id", IsForeignKey:=True, DeleteRule:="CASCADE", DeleteOnNull:=True)> _
    Public Property Critere() As Critere
        Get
            Return Me._Critere.Entity
        End Get
        Set(ByVal value As Critere)
            Dim previousValue As Critere = Me._Critere.Entity
            If ((Object.Equals(previousValue, value) = False) _
                        OrElse (Me._Critere.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                If (Not (previousValue) Is Nothing) Then
                    Me._Critere.Entity = Nothing
                    previousValue.Mod_Crits.Remove(Me)
                End If
                Me._Critere.Entity = value
                If (Not (value) Is Nothing) Then
                    value.Mod_Crits.Add(Me)
                    Me._idCrit = value.id
                Else
                    ' Clearing Critere stores 0 in idCrit. Because of DeleteOnNull, the row is
                    ' removed on submit rather than saved with that key.
                    Me._idCrit = 0
                End If
                Me.SendPropertyChanged("Critere")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Both EntityRefs start empty, so idMod and idCrit may be set before either reference is used.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me._Model = Nothing
        Me._Critere = Nothing
    End Sub

End Class
#End Region
#End Region

End Namespace
