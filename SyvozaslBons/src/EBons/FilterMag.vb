Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.ComponentModel

Namespace EBons
''' <summary>
''' The shops a database user has picked as his filter: one row per shop id and user id.
''' </summary>
<Table(Name:="dbo.FilterMag")>  _
Public Class FilterMag
    Implements INotifyPropertyChanging, INotifyPropertyChanged
    
    ''' <summary>
    ''' Reused for all PropertyChanging events of this class, with an empty property name.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
    
    Private _id As Integer
    
    Private _uid As Integer
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' id and uid together form the key, so a user can have several shops in the filter and a shop
    ''' can be in several users' filters, but each pair only once. Neither is made by the database,
    ''' so both are set before an insert. Removing a row takes that one shop out of that user's
    ''' filter.
    ''' </summary>
    <Column(Storage:="_id", DbType:="Int NOT NULL", IsPrimaryKey:=true)>  _
    Public Property id() As Integer
        Get
            Return Me._id
        End Get
        Set
            ' Writing the value already held raises no events.
            If ((Me._id = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._id = value
                Me.SendPropertyChanged("id")
            End If
        End Set
    End Property
    
    <Column(Storage:="_uid", DbType:="Int NOT NULL", IsPrimaryKey:=true)>  _
    Public Property uid() As Integer
        Get
            Return Me._uid
        End Get
        Set
            ' The same guard applies to uid: no events unless the user id really changes.
            If ((Me._uid = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._uid = value
                Me.SendPropertyChanged("uid")
            End If
        End Set
    End Property
    
    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
    
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    
    Protected Overridable Sub SendPropertyChanging
        ' Nothing is raised while no handler is attached to PropertyChanging.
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
