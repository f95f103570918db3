Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.ComponentModel

''' <summary>
''' Link row between a model and one of its criteria (dbo.Mod_Crit).
''' </summary>
<Table(Name:="dbo.Mod_Crit")>  _
Public Class Mod_Crit
    Implements INotifyPropertyChanging, INotifyPropertyChanged
    
    ''' <summary>
    ''' One shared argument object is reused for every PropertyChanging event. Its property name is
    ''' empty, so listeners are told only that some property is about to change, never which one.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
    
    Private _id As Integer
    
    Private _idMod As Integer
    
    Private _idCrit As Integer
    
    ''' <summary>
    ''' Holds the parent Model row. HasLoadedOrAssignedValue reports whether the reference was ever
    ''' loaded or set, and the idMod setter checks it.
    ''' </summary>
    Private _Model As EntityRef(Of Model)
    
    Public Sub New()
        MyBase.New
        ' The reference starts empty so that the Model getter and setter never meet a null
        ' EntityRef.
        Me._Model = New EntityRef(Of Model)()
    End Sub
    
    ''' <summary>
    ''' The database fills id on insert through the IDENTITY column, and AutoSync.OnInsert copies it
    ''' back after SubmitChanges. A new row should be read for its id only after it is submitted.
    ''' </summary>
    <Column(Storage:="_id", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)>  _
    Public Property id() As Integer
        Get
            Return Me._id
        End Get
        Set
            ' Assigning the value a property already holds raises no events and does not mark the
            ' entity changed.
            If ((Me._id = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._id = value
                Me.SendPropertyChanged("id")
            End If
        End Set
    End Property
    
    <Column(Storage:="_idMod", DbType:="Int NOT NULL")>  _
    Public Property idMod() As Integer
        Get
            Return Me._idMod
        End Get
        Set
            If ((Me._idMod = value)  _
                        = false) Then
                ' Once the Model reference is loaded or assigned, the key can change only through
                ' the Model property. Setting idMod directly then throws
                ' ForeignKeyReferenceAlreadyHasValueException.
                If Me._Model.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging
                Me._idMod = value
                Me.SendPropertyChanged("idMod")
            End If
        End Set
    End Property
    
    <Column(Storage:="_idCrit", DbType:="Int NOT NULL")>  _
    Public Property idCrit() As Integer
        Get
            Return Me._idCrit
        End Get
        Set
            If ((Me._idCrit = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._idCrit = value
                Me.SendPropertyChanged("idCrit")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Many-to-one link where this row's idMod matches Model.id. Model.Mod_Crits is the other side
    ''' of the link.
    ''' </summary>
    <Association(Name:="Model_Mod_Crit", Storage:="_Model", ThisKey:="idMod", OtherKey:="id", IsForeignKey:=true)>  _
    Public Property Model() As Model
        Get
            Return Me._Model.Entity
        End Get
        Set
            Dim previousValue As Model = Me._Model.Entity
            ' The setter also runs when the reference was never loaded, so a first assignment,
            ' even of Nothing, marks it as assigned.
            If ((Object.Equals(previousValue, value) = false)  _
                        OrElse (Me._Model.HasLoadedOrAssignedValue = false)) Then
                Me.SendPropertyChanging
                ' The entity is cleared before the row is removed from the old model's Mod_Crits,
                ' so both sides agree during the Remove.
                If (Not (previousValue) Is Nothing) Then
                    Me._Model.Entity = Nothing
                    previousValue.Mod_Crits.Remove(Me)
                End If
                Me._Model.Entity = value
                If (Not (value) Is Nothing) Then
                    value.Mod_Crits.Add(Me)
                    ' The key follows the new parent without going through the idMod setter, so no
                    ' exception is thrown. For example, a Model with id 42 sets idMod to 42, and
                    ' Nothing sets it to 0.
                    Me._idMod = value.id
                Else
                    Me._idMod = 0
                End If
                Me.SendPropertyChanged("Model")
            End If
        End Set
    End Property
    
    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
    
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Raised before each change so that a tracking DataContext can keep the original values.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging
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
