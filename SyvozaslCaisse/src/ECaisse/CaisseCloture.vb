' Maps one row of the dbo.CaisseCloture table for LINQ to SQL. The row holds nullable counts,
' totals and text lists, plus a non-null Boolean. Each setter compares the new value with the
' stored one. Only when they differ does it raise PropertyChanging, write the field and raise
' PropertyChanged, which lets a DataContext track the row as modified. The key idCaisse is also
' the link to a Caisse, so the key and the Caisse reference are kept in step: once the reference
' is loaded or assigned, the key can only move through the Caisse property.
Imports System
Imports System.Data
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Linq.Expressions
Imports System.ComponentModel

Namespace ECaisse
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.CaisseCloture")>  _
Public Class CaisseCloture
    Implements INotifyPropertyChanging, INotifyPropertyChanged

    ''' <summary>
    ''' One instance is shared by every object of the class and reused on each changing
    ''' notification, so no arguments object is allocated per set.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    ''' <summary>
    ''' Primary key and foreign key at once: it equals the id of the linked Caisse, so a Caisse can
    ''' have at most one row in this table.
    ''' </summary>
    Private _idCaisse As Integer

    Private _nbrCheque As System.Nullable(Of Integer)

    Private _totalCheque As System.Nullable(Of Decimal)

    Private _listeCB As String

    Private _totalCB As System.Nullable(Of Decimal)

    Private _espBillets As System.Nullable(Of Decimal)

    Private _espPieces As System.Nullable(Of Decimal)

    Private _listeDevises As String

    Private _totalDevises As System.Nullable(Of Decimal)

    Private _isValidated As Boolean

    Private _Caisse As EntityRef(Of Caisse)

    Public Sub New()
        MyBase.New
        ' Starts as the default EntityRef, with nothing loaded or assigned, which is what allows
        ' idCaisse to be set directly until a Caisse is attached or loaded.
        Me._Caisse = CType(Nothing,EntityRef(Of Caisse))
    End Sub

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idCaisse", DbType:="Int NOT NULL", IsPrimaryKey:=true)>  _
    Public Property idCaisse() As Integer
        Get
            Return Me._idCaisse
        End Get
        Set
            If ((Me._idCaisse = value)  _
                        = false) Then
                ' Changing the key directly is refused once a Caisse has been loaded or assigned,
                ' because the key would then disagree with the reference; after that, move the row
                ' by setting Caisse instead.
                If Me._Caisse.HasLoadedOrAssignedValue Then
                    Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException
                End If
                Me.SendPropertyChanging
                Me._idCaisse = value
                Me.SendPropertyChanged("idCaisse")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_nbrCheque", DbType:="Int")>  _
    Public Property nbrCheque() As System.Nullable(Of Integer)
        Get
            Return Me._nbrCheque
        End Get
        Set
            ' Nullable.Equals treats two empty values as equal and an empty and a filled value as
            ' different, so setting Nothing over Nothing raises no events while setting 5 over
            ' Nothing raises both.
            If (Me._nbrCheque.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._nbrCheque = value
                Me.SendPropertyChanged("nbrCheque")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The Decimal(19,2) column keeps two decimal places in the database, while the in-memory
    ''' Decimal keeps whatever scale was set here.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_totalCheque", DbType:="Decimal(19,2)")>  _
    Public Property totalCheque() As System.Nullable(Of Decimal)
        Get
            Return Me._totalCheque
        End Get
        Set
            If (Me._totalCheque.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._totalCheque = value
                Me.SendPropertyChanged("totalCheque")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_listeCB", DbType:="VarChar(200)")>  _
    Public Property listeCB() As String
        Get
            Return Me._listeCB
        End Get
        Set
            ' The shared String.Equals accepts Nothing on either side and compares ordinally, so a
            ' change of letter case alone counts as a change and raises both events.
            If (String.Equals(Me._listeCB, value) = false) Then
                Me.SendPropertyChanging
                Me._listeCB = value
                Me.SendPropertyChanged("listeCB")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_totalCB", DbType:="Decimal(19,2)")>  _
    Public Property totalCB() As System.Nullable(Of Decimal)
        Get
            Return Me._totalCB
        End Get
        Set
            If (Me._totalCB.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._totalCB = value
                Me.SendPropertyChanged("totalCB")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_espBillets", DbType:="Decimal(19,2)")>  _
    Public Property espBillets() As System.Nullable(Of Decimal)
        Get
            Return Me._espBillets
        End Get
        Set
            If (Me._espBillets.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._espBillets = value
                Me.SendPropertyChanged("espBillets")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_espPieces", DbType:="Decimal(19,2)")>  _
    Public Property espPieces() As System.Nullable(Of Decimal)
        Get
            Return Me._espPieces
        End Get
        Set
            If (Me._espPieces.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._espPieces = value
                Me.SendPropertyChanged("espPieces")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_listeDevises", DbType:="VarChar(200)")>  _
    Public Property listeDevises() As String
        Get
            Return Me._listeDevises
        End Get
        Set
            If (String.Equals(Me._listeDevises, value) = false) Then
                Me.SendPropertyChanging
                Me._listeDevises = value
                Me.SendPropertyChanged("listeDevises")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_totalDevises", DbType:="Decimal(19,2)")>  _
    Public Property totalDevises() As System.Nullable(Of Decimal)
        Get
            Return Me._totalDevises
        End Get
        Set
            If (Me._totalDevises.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._totalDevises = value
                Me.SendPropertyChanged("totalDevises")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_isValidated", DbType:="Bit NOT NULL")>  _
    Public Property isValidated() As Boolean
        Get
            Return Me._isValidated
        End Get
        Set
            If ((Me._isValidated = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._isValidated = value
                Me.SendPropertyChanged("isValidated")
            End If
        End Set
    End Property

    ''' <summary>
    ''' DeleteOnNull means that setting Caisse to Nothing on a tracked row marks this row for
    ''' deletion on SubmitChanges rather than saving a zero key; the database also cascades deletion
    ''' from the Caisse.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Caisse_CaisseCloture", Storage:="_Caisse", ThisKey:="idCaisse", OtherKey:="id", IsForeignKey:=true, DeleteOnNull:=true, DeleteRule:="CASCADE")>  _
    Public Property Caisse() As Caisse
        Get
            Return Me._Caisse.Entity
        End Get
        Set
            Dim previousValue As Caisse = Me._Caisse.Entity
            ' The setter also runs when the values are equal but nothing has been loaded or
            ' assigned yet: assigning Nothing to a fresh object then marks the reference as
            ' assigned and sets the key to 0.
            If ((Object.Equals(previousValue, value) = false)  _
                        OrElse (Me._Caisse.HasLoadedOrAssignedValue = false)) Then
                Me.SendPropertyChanging
                If ((previousValue Is Nothing)  _
                            = false) Then
                    ' The own reference is cleared before the old Caisse is told, so if that
                    ' Caisse calls back into this setter with Nothing, the check above finds equal
                    ' values on an assigned reference and does nothing.
                    Me._Caisse.Entity = Nothing
                    previousValue.CaisseCloture = Nothing
                End If
                ' The reference is stored before the new Caisse is told, so a callback from it
                ' with this same Caisse is likewise a no-op.
                Me._Caisse.Entity = value
                If (value Is Nothing) Then
                    ' Assigning Nothing to an Integer stores 0, so a detached row has key 0.
                    Me._idCaisse = Nothing
                Else
                    value.CaisseCloture = Me
                    Me._idCaisse = value.id
                End If
                Me.SendPropertyChanged("Caisse")
            End If
        End Set
    End Property

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Raised before each write, so a listener such as the DataContext change tracker can capture
    ''' the original values while they are still in place.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        If (Not (Me.PropertyChangingEvent Is Nothing)) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Called only after the field has been written, with a new arguments object naming the
    ''' property, so listeners read the new value.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If (Not (Me.PropertyChangedEvent Is Nothing)) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub

End Class

End Namespace
