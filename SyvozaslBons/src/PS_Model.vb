Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.ComponentModel

''' <summary>
''' Extra settings of a model for the Petit Souk stores (dbo.PS_Model), at most one row per model:
''' outer packing, minimum shown, and the C2 to C4 withdrawal switches.
''' </summary>
<Table(Name:="dbo.PS_Model")>  _
Public Class PS_Model
    Implements INotifyPropertyChanging, INotifyPropertyChanged
    
    ''' <summary>
    ''' A single shared argument object with an empty property name serves every PropertyChanging
    ''' event raised by this class.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
    
    ''' <summary>
    ''' idMod is both the primary key and the foreign key to Model.id. The database does not
    ''' generate it, so it must be set before insert, either directly or by assigning Model.
    ''' </summary>
    Private _idMod As Integer
    
    Private _condExt As Integer
    
    Private _minVisu As Integer
    
    Private _retraitC2 As Boolean
    
    Private _retraitC3 As Boolean
    
    Private _retraitC4 As Boolean
    
    ''' <summary>
    ''' Holds the owning Model. Whether it has been loaded or assigned decides if idMod may still be
    ''' set directly.
    ''' </summary>
    Private _Model As EntityRef(Of Model)
    
    Public Sub New()
        MyBase.New
        ' The reference starts empty so the Model accessors never meet a null EntityRef.
        Me._Model = New EntityRef(Of Model)()
    End Sub
    
    ''' <summary>
    ''' The column has IsPrimaryKey but no IsDbGenerated or AutoSync, so the value the caller sets
    ''' is the value stored.
    ''' </summary>
    <Column(Storage:="_idMod", DbType:="Int NOT NULL", IsPrimaryKey:=true)>  _
    Public Property idMod() As Integer
        Get
            Return Me._idMod
        End Get
        Set
            If ((Me._idMod = value)  _
                        = false) Then
                ' After the Model reference is loaded or assigned, the key must move through the
                ' Model property. Setting idMod here then throws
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
    
    ''' <summary>
    ''' condExt and minVisu are plain NOT NULL integers. Nothing here checks their range, and a new
    ''' object holds 0 in both until they are set.
    ''' </summary>
    <Column(Storage:="_condExt", DbType:="Int NOT NULL")>  _
    Public Property condExt() As Integer
        Get
            Return Me._condExt
        End Get
        Set
            If ((Me._condExt = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._condExt = value
                Me.SendPropertyChanged("condExt")
            End If
        End Set
    End Property
    
    <Column(Storage:="_minVisu", DbType:="Int NOT NULL")>  _
    Public Property minVisu() As Integer
        Get
            Return Me._minVisu
        End Get
        Set
            If ((Me._minVisu = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._minVisu = value
                Me.SendPropertyChanged("minVisu")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' The three withdrawal switches are independent bits. Each starts False on a new object and is
    ''' stored as Bit NOT NULL.
    ''' </summary>
    <Column(Storage:="_retraitC2", DbType:="Bit NOT NULL")>  _
    Public Property retraitC2() As Boolean
        Get
            Return Me._retraitC2
        End Get
        Set
            If ((Me._retraitC2 = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._retraitC2 = value
                Me.SendPropertyChanged("retraitC2")
            End If
        End Set
    End Property
    
    <Column(Storage:="_retraitC3", DbType:="Bit NOT NULL")>  _
    Public Property retraitC3() As Boolean
        Get
            Return Me._retraitC3
        End Get
        Set
            If ((Me._retraitC3 = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._retraitC3 = value
                Me.SendPropertyChanged("retraitC3")
            End If
        End Set
    End Property
    
    <Column(Storage:="_retraitC4", DbType:="Bit NOT NULL")>  _
    Public Property retraitC4() As Boolean
        Get
            Return Me._retraitC4
        End Get
        Set
            If ((Me._retraitC4 = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._retraitC4 = value
                Me.SendPropertyChanged("retraitC4")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' One-to-one link on idMod = Model.id. The Model side keeps a single PS_Model reference
    ''' instead of a collection.
    ''' </summary>
    <Association(Name:="Model_PS_Model", Storage:="_Model", ThisKey:="idMod", OtherKey:="id", IsForeignKey:=true)>  _
    Public Property Model() As Model
        Get
            Return Me._Model.Entity
        End Get
        Set
            Dim previousValue As Model = Me._Model.Entity
            ' The setter also runs when the reference was never loaded, so a first assignment of
            ' Nothing still counts as assigned.
            If ((Object.Equals(previousValue, value) = false)  _
                        OrElse (Me._Model.HasLoadedOrAssignedValue = false)) Then
                Me.SendPropertyChanging
                If (Not (previousValue) Is Nothing) Then
                    Me._Model.Entity = Nothing
                    ' Clearing the old model's PS_Model stops that model from pointing at this row
                    ' once the row moves to another model.
                    previousValue.PS_Model = Nothing
                End If
                Me._Model.Entity = value
                If (Not (value) Is Nothing) Then
                    ' The reverse reference is set first, then the key is copied. For example, a
                    ' Model with id 17 gives idMod 17, and Nothing gives 0.
                    value.PS_Model = Me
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
    ''' Raised before each property change so that a tracking DataContext can record the original
    ''' values first.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging
        If (Not (Me.PropertyChangingEvent) Is Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub
    
    ''' <summary>
    ''' The name passed here is the property's own name, which data bindings use to refresh the
    ''' right field.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If (Not (Me.PropertyChangedEvent) Is Nothing) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class
