' Maps the tables dbo.Article and dbo.LigneLivrColis to LINQ to SQL entity classes whose
' properties report changes and keep object references and foreign-key columns in step. Each
' column setter ignores a value equal to the current one and refuses to change a key column once
' its matching reference is loaded or assigned. Otherwise it runs the partial Changing hook,
' raises PropertyChanging, stores the value, raises PropertyChanged and runs the Changed hook, in
' that order. Reference setters detach the entity from the old parent's collection, attach it to
' the new one and copy the parent's key into the column field. Article also owns a LigneLivrs set
' whose attach and detach callbacks point each child's Article back at the owner or clear it.
Imports System.Data.Linq
Imports System.Data.Linq.Mapping


Namespace EColis
<Table(Name:="dbo.Article")> _
Partial Public Class Article
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged


    Private _id As Long

    Private _idMod As Integer

    Private _idCoul As Integer

    Private _idTail As Integer

    ''' <summary>
    ''' Nullable key for the Taille1 reference, so unlike the other key fields it can hold no value
    ''' at all.
    ''' </summary>
    Private _idLong As System.Nullable(Of Integer)

    Private _dernierPA As Decimal

    Private _codeB_EAN As String

    Private _visible As System.Nullable(Of Boolean)

    Private _LigneLivrs As EntitySet(Of LigneLivr)

    Private _Model As EntityRef(Of Model)

    Private _Taille As EntityRef(Of Taille)

    ''' <summary>
    ''' Second reference to the same Taille type, reached through idLong rather than idTail.
    ''' </summary>
    Private _Taille1 As EntityRef(Of Taille)

    Private _ColisDetail As EntityRef(Of ColisDetail)

#Region "Extensibility Method Definitions"
    Partial Private Sub OnLoaded()
    End Sub
    Partial Private Sub OnValidate(action As System.Data.Linq.ChangeAction)
    End Sub
    Partial Private Sub OnCreated()
    End Sub
    Partial Private Sub OnidChanging(value As Long)
    End Sub
    Partial Private Sub OnidChanged()
    End Sub
    Partial Private Sub OnidModChanging(value As Integer)
    End Sub
    Partial Private Sub OnidModChanged()
    End Sub
    Partial Private Sub OnidCoulChanging(value As Integer)
    End Sub
    Partial Private Sub OnidCoulChanged()
    End Sub
    Partial Private Sub OnidTailChanging(value As Integer)
    End Sub
    Partial Private Sub OnidTailChanged()
    End Sub
    Partial Private Sub OnidLongChanging(value As System.Nullable(Of Integer))
    End Sub
    Partial Private Sub OnidLongChanged()
    End Sub
    Partial Private Sub OndernierPAChanging(value As Decimal)
    End Sub
    Partial Private Sub OndernierPAChanged()
    End Sub
    Partial Private Sub OncodeB_EANChanging(value As String)
    End Sub
    Partial Private Sub OncodeB_EANChanged()
    End Sub
    Partial Private Sub OnvisibleChanging(value As System.Nullable(Of Boolean))
    End Sub
    Partial Private Sub OnvisibleChanged()
    End Sub
#End Region
    Public Sub New()
        MyBase.New()
        ' Wires the child set to attach_LigneLivrs and detach_LigneLivrs, so adding or removing a
        ' LigneLivr in the set also sets or clears that item's Article and both ends of the link
        ' stay in step.
        Me._LigneLivrs = New EntitySet(Of LigneLivr)(AddressOf Me.attach_LigneLivrs, AddressOf Me.detach_LigneLivrs)
        ' Each reference starts empty, and HasLoadedOrAssignedValue stays False until a value is
        ' loaded or assigned; the key setters below test exactly that flag.
        Me._Model = Nothing
        Me._Taille = Nothing
        Me._Taille1 = Nothing
        Me._ColisDetail = Nothing
        ' OnCreated runs last, so any hook body sees the set and references already initialised.
        OnCreated()
    End Sub

    ''' <summary>
    ''' The database generates this identity on insert and AutoSync copies it back into _id; Storage
    ''' lets the mapping write the field directly, so loading rows raises no change events.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_id", AutoSync:=AutoSync.OnInsert, DbType:="BigInt NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property id() As Long
        Get
            Return Me._id
        End Get
        Set(value As Long)
            If ((Me._id = value) _
                        = False) Then
                ' Once ColisDetail is loaded or assigned, id is taken from that detail's idArt, so
                ' changing id here throws ForeignKeyReferenceAlreadyHasValueException; change the
                ' ColisDetail reference instead.
                If Me._ColisDetail.HasLoadedOrAssignedValue Then
                    Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
                End If
                ' PropertyChanging goes out before the field changes so the change tracker can
                ' record the old state; PropertyChanged follows the write.
                Me.OnidChanging(value)
                Me.SendPropertyChanging()
                Me._id = value
                Me.SendPropertyChanged("id")
                Me.OnidChanged()
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idMod", DbType:="Int NOT NULL")> _
    Public Property idMod() As Integer
        Get
            Return Me._idMod
        End Get
        Set(value As Integer)
            If ((Me._idMod = value) _
                        = False) Then
                ' Same guard as on id: while Model is loaded or assigned, this key may change only
                ' through the Model property.
                If Me._Model.HasLoadedOrAssignedValue Then
                    Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.OnidModChanging(value)
                Me.SendPropertyChanging()
                Me._idMod = value
                Me.SendPropertyChanged("idMod")
                Me.OnidModChanged()
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idCoul", DbType:="Int NOT NULL")> _
    Public Property idCoul() As Integer
        Get
            Return Me._idCoul
        End Get
        Set(value As Integer)
            ' idCoul has no reference in this class, so it is never blocked and only the
            ' notifications run.
            If ((Me._idCoul = value) _
                        = False) Then
                Me.OnidCoulChanging(value)
                Me.SendPropertyChanging()
                Me._idCoul = value
                Me.SendPropertyChanged("idCoul")
                Me.OnidCoulChanged()
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idTail", DbType:="Int NOT NULL")> _
    Public Property idTail() As Integer
        Get
            Return Me._idTail
        End Get
        Set(value As Integer)
            If ((Me._idTail = value) _
                        = False) Then
                ' Guard tying idTail to the Taille reference, as for idMod and Model.
                If Me._Taille.HasLoadedOrAssignedValue Then
                    Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.OnidTailChanging(value)
                Me.SendPropertyChanging()
                Me._idTail = value
                Me.SendPropertyChanged("idTail")
                Me.OnidTailChanged()
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idLong", DbType:="Int")> _
    Public Property idLong() As System.Nullable(Of Integer)
        Get
            Return Me._idLong
        End Get
        Set(value As System.Nullable(Of Integer))
            ' Nullable Equals treats two empty values as equal and an empty value as unequal to
            ' any number, so going from Nothing to 0 does raise the events.
            If (Me._idLong.Equals(value) = False) Then
                ' idLong is the key of Taille1, so it is locked once that reference is loaded or
                ' assigned.
                If Me._Taille1.HasLoadedOrAssignedValue Then
                    Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.OnidLongChanging(value)
                Me.SendPropertyChanging()
                Me._idLong = value
                Me.SendPropertyChanged("idLong")
                Me.OnidLongChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The column holds at most two decimal places; the setter itself applies no rounding or range
    ''' check.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_dernierPA", DbType:="Decimal(19,2) NOT NULL")> _
    Public Property dernierPA() As Decimal
        Get
            Return Me._dernierPA
        End Get
        Set(value As Decimal)
            If ((Me._dernierPA = value) _
                        = False) Then
                Me.OndernierPAChanging(value)
                Me.SendPropertyChanging()
                Me._dernierPA = value
                Me.SendPropertyChanged("dernierPA")
                Me.OndernierPAChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The column allows NULL and up to 15 characters; the setter checks neither length nor
    ''' content.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_codeB_EAN", DbType:="VarChar(15)")> _
    Public Property codeB_EAN() As String
        Get
            Return Me._codeB_EAN
        End Get
        Set(value As String)
            ' String.Equals compares ordinally and case-sensitively and accepts Nothing on either
            ' side, so a change in case alone counts as a change.
            If (String.Equals(Me._codeB_EAN, value) = False) Then
                Me.OncodeB_EANChanging(value)
                Me.SendPropertyChanging()
                Me._codeB_EAN = value
                Me.SendPropertyChanged("codeB_EAN")
                Me.OncodeB_EANChanged()
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_visible", DbType:="Bit")> _
    Public Property visible() As System.Nullable(Of Boolean)
        Get
            Return Me._visible
        End Get
        Set(value As System.Nullable(Of Boolean))
            If (Me._visible.Equals(value) = False) Then
                Me.OnvisibleChanging(value)
                Me.SendPropertyChanging()
                Me._visible = value
                Me.SendPropertyChanged("visible")
                Me.OnvisibleChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' One-to-many link to the LigneLivr rows whose idArt equals this article's id.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Article_LigneLivr", Storage:="_LigneLivrs", ThisKey:="id", OtherKey:="idArt")> _
    Public Property LigneLivrs() As EntitySet(Of LigneLivr)
        Get
            Return Me._LigneLivrs
        End Get
        Set(value As EntitySet(Of LigneLivr))
            ' Assign replaces the contents of the existing set rather than the set object, so the
            ' attach and detach callbacks run for each item moved in or out.
            Me._LigneLivrs.Assign(value)
        End Set
    End Property

    ''' <summary>
    ''' Reference to the Model whose id equals idMod; assigning it keeps idMod and that Model's
    ''' Articles collection in step.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Model_Article", Storage:="_Model", ThisKey:="idMod", OtherKey:="id", IsForeignKey:=True)> _
    Public Property Model() As Model
        Get
            Return Me._Model.Entity
        End Get
        Set(value As Model)
            Dim previousValue As Model = Me._Model.Entity
            ' Runs when the value differs, or when the reference has never been loaded or
            ' assigned, so even a first assignment of Nothing marks it as assigned and from then
            ' on locks idMod.
            If ((Object.Equals(previousValue, value) = False) _
                        OrElse (Me._Model.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                If (Not (previousValue) Is Nothing) Then
                    ' Clearing the reference before removing from the old parent's collection
                    ' means that if that removal sets Model back to Nothing, the setter finds the
                    ' same value already assigned and returns at once instead of recursing.
                    Me._Model.Entity = Nothing
                    previousValue.Articles.Remove(Me)
                End If
                Me._Model.Entity = value
                If (Not (value) Is Nothing) Then
                    value.Articles.Add(Me)
                    ' Writes the field directly, bypassing the idMod setter, which would throw now
                    ' that the reference is assigned; for example, a Model whose id is 7 makes
                    ' idMod 7.
                    Me._idMod = value.id
                Else
                    ' CType(Nothing, Integer) is 0, so clearing Model leaves idMod at 0 rather
                    ' than empty, matching the NOT NULL column.
                    Me._idMod = CType(Nothing, Integer)
                End If
                Me.SendPropertyChanged("Model")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reference to the Taille whose id equals idTail, following the same detach, attach and
    ''' key-copy sequence as Model.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Taille_Article", Storage:="_Taille", ThisKey:="idTail", OtherKey:="id", IsForeignKey:=True)> _
    Public Property Taille() As Taille
        Get
            Return Me._Taille.Entity
        End Get
        Set(value As Taille)
            Dim previousValue As Taille = Me._Taille.Entity
            If ((Object.Equals(previousValue, value) = False) _
                        OrElse (Me._Taille.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                If (Not (previousValue) Is Nothing) Then
                    Me._Taille.Entity = Nothing
                    previousValue.Articles.Remove(Me)
                End If
                Me._Taille.Entity = value
                If (Not (value) Is Nothing) Then
                    value.Articles.Add(Me)
                    Me._idTail = value.id
                Else
                    Me._idTail = CType(Nothing, Integer)
                End If
                Me.SendPropertyChanged("Taille")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A second Taille link, keyed on the nullable idLong and kept in the parent's Articles1
    ''' collection, so one Taille can appear in both roles without the two collections mixing.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Taille_Article1", Storage:="_Taille1", ThisKey:="idLong", OtherKey:="id", IsForeignKey:=True)> _
    Public Property Taille1() As Taille
        Get
            Return Me._Taille1.Entity
        End Get
        Set(value As Taille)
            Dim previousValue As Taille = Me._Taille1.Entity
            If ((Object.Equals(previousValue, value) = False) _
                        OrElse (Me._Taille1.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                If (Not (previousValue) Is Nothing) Then
                    Me._Taille1.Entity = Nothing
                    previousValue.Articles1.Remove(Me)
                End If
                Me._Taille1.Entity = value
                If (Not (value) Is Nothing) Then
                    value.Articles1.Add(Me)
                    Me._idLong = value.id
                Else
                    ' Clearing here gives an empty Nullable, so idLong becomes NULL, whereas idMod
                    ' and idTail fall to 0.
                    Me._idLong = CType(Nothing, System.Nullable(Of Integer))
                End If
                Me.SendPropertyChanged("Taille1")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This reference uses the article's own id as its key, matched against idArt on ColisDetail,
    ''' so assigning one rewrites _id from that detail.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="ColisDetail_Article", Storage:="_ColisDetail", ThisKey:="id", OtherKey:="idArt", IsForeignKey:=True)> _
    Public Property ColisDetail() As ColisDetail
        Get
            Return Me._ColisDetail.Entity
        End Get
        Set(value As ColisDetail)
            Dim previousValue As ColisDetail = Me._ColisDetail.Entity
            If ((Object.Equals(previousValue, value) = False) _
                        OrElse (Me._ColisDetail.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                If (Not (previousValue) Is Nothing) Then
                    Me._ColisDetail.Entity = Nothing
                    previousValue.Articles.Remove(Me)
                End If
                Me._ColisDetail.Entity = value
                If (Not (value) Is Nothing) Then
                    value.Articles.Add(Me)
                    ' For example, a ColisDetail with idArt 42 sets this article's id to 42;
                    ' clearing the reference sets it to 0.
                    Me._id = value.idArt
                Else
                    Me._id = CType(Nothing, Long)
                End If
                Me.SendPropertyChanged("ColisDetail")
            End If
        End Set
    End Property

    Public Event PropertyChanging As System.ComponentModel.PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Uses one shared argument with an empty property name, so listeners learn only that some
    ''' change is coming, not which property.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        If (Not (Me.PropertyChangingEvent) Is Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    ''' <summary>
    ''' A new argument for each call carries the specific property name to listeners.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(propertyName As [String])
        If (Not (Me.PropertyChangedEvent) Is Nothing) Then
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub

    ''' <summary>
    ''' Created once and shared by every instance of this class.
    ''' </summary>
    Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)

    ''' <summary>
    ''' Called by the LigneLivrs set when an item is added; the collection change counts as a change
    ''' to this entity, so PropertyChanging is raised before the child is pointed back at this
    ''' article.
    ''' </summary>
    Private Sub attach_LigneLivrs(entity As LigneLivr)
        Me.SendPropertyChanging()
        entity.Article = Me
    End Sub

    ''' <summary>
    ''' Called by the LigneLivrs set when an item is removed; clears the child's Article so it no
    ''' longer refers to this article.
    ''' </summary>
    Private Sub detach_LigneLivrs(entity As LigneLivr)
        Me.SendPropertyChanging()
        entity.Article = Nothing
    End Sub

End Class

<Table(Name:="dbo.LigneLivrColis")> _
Partial Public Class LigneLivrColi
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged


    Private _id As Long

    Private _idLivr As Integer

    ''' <summary>
    ''' Key of the Coli reference; it is overwritten whenever Coli is assigned.
    ''' </summary>
    Private _idColis As Long

    Private _quantite As Integer

    Private _Coli As EntityRef(Of Coli)

#Region "Extensibility Method Definitions"
    Partial Private Sub OnLoaded()
    End Sub
    Partial Private Sub OnValidate(action As System.Data.Linq.ChangeAction)
    End Sub
    Partial Private Sub OnCreated()
    End Sub
    Partial Private Sub OnidChanging(value As Long)
    End Sub
    Partial Private Sub OnidChanged()
    End Sub
    Partial Private Sub OnidLivrChanging(value As Integer)
    End Sub
    Partial Private Sub OnidLivrChanged()
    End Sub
    Partial Private Sub OnidColisChanging(value As Long)
    End Sub
    Partial Private Sub OnidColisChanged()
    End Sub
    Partial Private Sub OnquantiteChanging(value As Integer)
    End Sub
    Partial Private Sub OnquantiteChanged()
    End Sub
#End Region

    ''' <summary>
    ''' Only one reference needs initialising before OnCreated runs.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me._Coli = Nothing
        OnCreated()
    End Sub

    ''' <summary>
    ''' Unlike Article.id, this key belongs to no reference, so its setter has no guard.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_id", AutoSync:=AutoSync.OnInsert, DbType:="BigInt NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property id() As Long
        Get
            Return Me._id
        End Get
        Set(value As Long)
            If ((Me._id = value) _
                        = False) Then
                Me.OnidChanging(value)
                Me.SendPropertyChanging()
                Me._id = value
                Me.SendPropertyChanged("id")
                Me.OnidChanged()
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idLivr", DbType:="Int NOT NULL")> _
    Public Property idLivr() As Integer
        Get
            Return Me._idLivr
        End Get
        Set(value As Integer)
            ' idLivr has no mapped reference in this class, so it is a plain column with no guard.
            If ((Me._idLivr = value) _
                        = False) Then
                Me.OnidLivrChanging(value)
                Me.SendPropertyChanging()
                Me._idLivr = value
                Me.SendPropertyChanged("idLivr")
                Me.OnidLivrChanged()
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idColis", DbType:="BigInt NOT NULL")> _
    Public Property idColis() As Long
        Get
            Return Me._idColis
        End Get
        Set(value As Long)
            If ((Me._idColis = value) _
                        = False) Then
                ' While Coli is loaded or assigned, idColis may change only through the Coli
                ' property.
                If Me._Coli.HasLoadedOrAssignedValue Then
                    Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.OnidColisChanging(value)
                Me.SendPropertyChanging()
                Me._idColis = value
                Me.SendPropertyChanged("idColis")
                Me.OnidColisChanged()
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_quantite", DbType:="Int NOT NULL")> _
    Public Property quantite() As Integer
        Get
            Return Me._quantite
        End Get
        Set(value As Integer)
            If ((Me._quantite = value) _
                        = False) Then
                Me.OnquantiteChanging(value)
                Me.SendPropertyChanging()
                Me._quantite = value
                Me.SendPropertyChanged("quantite")
                Me.OnquantiteChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reference to the Coli whose id equals idColis; assigning it moves this row between
    ''' Coli.LigneLivrColis collections.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Coli_LigneLivrColi", Storage:="_Coli", ThisKey:="idColis", OtherKey:="id", IsForeignKey:=True)> _
    Public Property Coli() As Coli
        Get
            Return Me._Coli.Entity
        End Get
        Set(value As Coli)
            Dim previousValue As Coli = Me._Coli.Entity
            ' Also runs on the first assignment, even of Nothing, which marks the reference as
            ' assigned and from then on blocks the idColis setter.
            If ((Object.Equals(previousValue, value) = False) _
                        OrElse (Me._Coli.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                If (Not (previousValue) Is Nothing) Then
                    Me._Coli.Entity = Nothing
                    previousValue.LigneLivrColis.Remove(Me)
                End If
                Me._Coli.Entity = value
                If (Not (value) Is Nothing) Then
                    value.LigneLivrColis.Add(Me)
                    ' For example, assigning a Coli with id 15 sets idColis to 15, while assigning
                    ' Nothing sets it to 0.
                    Me._idColis = value.id
                Else
                    Me._idColis = CType(Nothing, Long)
                End If
                Me.SendPropertyChanged("Coli")
            End If
        End Set
    End Property

    Public Event PropertyChanging As System.ComponentModel.PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Same shared empty-name argument as in Article, raised before any field or reference changes.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        If (Not (Me.PropertyChangingEvent) Is Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    Protected Overridable Sub SendPropertyChanged(propertyName As [String])
        If (Not (Me.PropertyChangedEvent) Is Nothing) Then
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub

    ''' <summary>
    ''' One instance shared by every LigneLivrColi, so raising PropertyChanging allocates nothing.
    ''' </summary>
    Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)
End Class
End Namespace
