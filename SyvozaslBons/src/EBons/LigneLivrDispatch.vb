Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.ComponentModel

Namespace EBons
''' <summary>
''' Marks a model and colour of a delivery note as already put into parcels. mod_coul holds
''' "{idMod}_{idCoul}", as frmDetailBL writes and reads it.
''' </summary>
<Table(Name:="dbo.LigneLivrDispatch")>  _
Public Class LigneLivrDispatch
    Implements INotifyPropertyChanging, INotifyPropertyChanged
    
    ''' <summary>
    ''' A single shared PropertyChangingEventArgs with an empty name serves every change, so no new
    ''' args object is built per assignment. Listeners learn that something is about to change, not
    ''' which property.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
    
    Private _IdBon As Integer
    
    Private _mod_coul As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' IdBon and mod_coul together form the primary key, so there is one row per delivery note and
    ''' model-colour pair. A second row for the same pair would repeat the key.
    ''' </summary>
    <Column(Storage:="_IdBon", DbType:="Int NOT NULL", IsPrimaryKey:=true)>  _
    Public Property IdBon() As Integer
        Get
            Return Me._IdBon
        End Get
        Set
            ' Assigning the value already held does nothing, so neither change event fires.
            If ((Me._IdBon = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._IdBon = value
                Me.SendPropertyChanged("IdBon")
            End If
        End Set
    End Property
    
    <Column(Storage:="_mod_coul", DbType:="VarChar(50) NOT NULL", CanBeNull:=false, IsPrimaryKey:=true)>  _
    Public Property mod_coul() As String
        Get
            Return Me._mod_coul
        End Get
        Set
            ' String.Equals compares ordinally and case-sensitively, so "12_3" and "12_03" count
            ' as different values and do raise the events.
            If (String.Equals(Me._mod_coul, value) = false) Then
                Me.SendPropertyChanging
                Me._mod_coul = value
                Me.SendPropertyChanged("mod_coul")
            End If
        End Set
    End Property
    
    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
    
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    
    Protected Overridable Sub SendPropertyChanging
        ' With no handler attached the event is skipped. Raising it before the field is written
        ' lets a listener still read the old value.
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
