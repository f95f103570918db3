Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.ComponentModel

''' <summary>
''' Which size grids a category may use: one row per category and grid.
''' </summary>
<Table(Name:="dbo.Cat_Gri")>  _
Public Class Cat_Gri
    Implements INotifyPropertyChanging, INotifyPropertyChanged
    
    ''' <summary>
    ''' One shared args object with an empty property name is reused for every PropertyChanging this
    ''' class raises, so nothing is allocated per change and listeners are not told which property
    ''' is about to change.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
    
    Private _idCat As Integer
    
    Private _idGri As Integer
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' With both idCat and idGri marked IsPrimaryKey, a row is identified by the pair. A category
    ''' can be listed with several grids and a grid with several categories, but each pair only
    ''' once. Neither value is made by the database, so both must be set before an insert.
    ''' </summary>
    <Column(Storage:="_idCat", DbType:="Int NOT NULL", IsPrimaryKey:=true)>  _
    Public Property idCat() As Integer
        Get
            Return Me._idCat
        End Get
        Set
            ' Events fire only on a real change; writing the value already held raises neither
            ' event.
            If ((Me._idCat = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._idCat = value
                Me.SendPropertyChanged("idCat")
            End If
        End Set
    End Property
    
    <Column(Storage:="_idGri", DbType:="Int NOT NULL", IsPrimaryKey:=true)>  _
    Public Property idGri() As Integer
        Get
            Return Me._idGri
        End Get
        Set
            If ((Me._idGri = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._idGri = value
                Me.SendPropertyChanged("idGri")
            End If
        End Set
    End Property
    
    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
    
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    
    Protected Overridable Sub SendPropertyChanging
        ' PropertyChangingEvent is the hidden delegate field Visual Basic creates for the
        ' PropertyChanging event, and it is Nothing while no handler is attached.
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
