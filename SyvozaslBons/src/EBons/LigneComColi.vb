' Maps each row of the dbo.LigneComColis table to one LigneComColi object through LINQ to SQL
' attributes. Every column is held in a private field and exposed by a property whose setter
' reports edits. Each setter compares the new value with the stored one. Only when they differ
' does it raise PropertyChanging, write the field and then raise PropertyChanged with the
' property's name, so a listener such as the LINQ to SQL change tracker sees the old state before
' the write. The class holds no associations: idCom and idColis are plain column values with no
' related object kept beside them.
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.ComponentModel

Namespace EBons
<Table(Name:="dbo.LigneComColis")>  _
Public Class LigneComColi
    Implements INotifyPropertyChanging, INotifyPropertyChanged
    
    ''' <summary>
    ''' One shared instance with an empty property name serves every PropertyChanging raise, so no
    ''' argument object is allocated per edit. Listeners therefore cannot tell from it which
    ''' property is about to change.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
    
    Private _id As Long
    
    Private _idCom As Integer
    
    Private _idColis As Long
    
    Private _quantite As Integer
    
    Private _quantiteRest As Integer
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' The IDENTITY column is filled by the database. IsDbGenerated keeps the value out of the
    ''' insert, and AutoSync.OnInsert copies the new key back into _id after the insert, so until
    ''' then it holds the Long default of 0.
    ''' </summary>
    <Column(Storage:="_id", AutoSync:=AutoSync.OnInsert, DbType:="BigInt NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)>  _
    Public Property id() As Long
        Get
            Return Me._id
        End Get
        Set
            ' Equal values return without raising either event, so assigning the number already
            ' stored is not recorded as an edit.
            If ((Me._id = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._id = value
                Me.SendPropertyChanged("id")
            End If
        End Set
    End Property
    
    <Column(Storage:="_idCom", DbType:="Int NOT NULL")>  _
    Public Property idCom() As Integer
        Get
            Return Me._idCom
        End Get
        Set
            If ((Me._idCom = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._idCom = value
                Me.SendPropertyChanged("idCom")
            End If
        End Set
    End Property
    
    <Column(Storage:="_idColis", DbType:="BigInt NOT NULL")>  _
    Public Property idColis() As Long
        Get
            Return Me._idColis
        End Get
        Set
            If ((Me._idColis = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._idColis = value
                Me.SendPropertyChanged("idColis")
            End If
        End Set
    End Property
    
    <Column(Storage:="_quantite", DbType:="Int NOT NULL")>  _
    Public Property quantite() As Integer
        Get
            Return Me._quantite
        End Get
        Set
            If ((Me._quantite = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._quantite = value
                Me.SendPropertyChanged("quantite")
            End If
        End Set
    End Property
    
    <Column(Storage:="_quantiteRest", DbType:="Int NOT NULL")>  _
    Public Property quantiteRest() As Integer
        Get
            Return Me._quantiteRest
        End Get
        Set
            If ((Me._quantiteRest = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._quantiteRest = value
                Me.SendPropertyChanged("quantiteRest")
            End If
        End Set
    End Property
    
    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
    
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    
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
End Namespace
