' Maps one row of dbo.Devises for LINQ to SQL, made of a string key nom and a non-null Single
' taux. Each setter raises PropertyChanging, writes the field and raises PropertyChanged only when
' the value really differs.
Imports System
Imports System.Data
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Linq.Expressions
Imports System.ComponentModel

Namespace ECaisse
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.Devises")>  _
Public Class Devise
    Implements INotifyPropertyChanging, INotifyPropertyChanged

    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Private _nom As String

    Private _taux As Single

    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' The primary key is limited to 25 characters and is not nullable in the database; the setter
    ''' compares ordinally, so a change of case alone raises both events.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_nom", DbType:="VarChar(25) NOT NULL", CanBeNull:=false, IsPrimaryKey:=true)>  _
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

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_taux", DbType:="Real NOT NULL")>  _
    Public Property taux() As Single
        Get
            Return Me._taux
        End Get
        Set
            ' Single equality is exact, so 1.1 set over 1.1000001 counts as a change; since NaN
            ' never equals NaN, setting NaN always raises both events.
            If ((Me._taux = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._taux = value
                Me.SendPropertyChanged("taux")
            End If
        End Set
    End Property

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Reuses the one shared arguments object for every changing notification of every Devise.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        If (Not (Me.PropertyChangingEvent Is Nothing)) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If (Not (Me.PropertyChangedEvent Is Nothing)) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub

End Class

End Namespace
