' Maps one row of the dbo.LivrChange table for LINQ to SQL, keyed on the pair idLivr and idArt,
' with two decimal quantities. Each property setter does nothing when the new value equals the
' stored one. Otherwise it raises PropertyChanging before writing the field and PropertyChanged,
' with the property name, after it. A LINQ to SQL change tracker can therefore see each property
' before and after it changes.
Imports System.Data.Linq.Mapping
Imports System.ComponentModel

Namespace EBons

    <Table(name:="dbo.LivrChange")> Public Class LivrChange

        Implements INotifyPropertyChanging, INotifyPropertyChanged

        Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' One shared instance is reused for every PropertyChanging raise, so setters allocate
        ''' nothing for that event.
        ''' </summary>
        Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)
        Private _idLivr As Integer

        Private _idArt As Long

        Private _qttChange As Decimal

        Private _qttInitiale As Decimal

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Half of a composite key: a row is identified by idLivr together with idArt, so the same
        ''' idLivr can appear once per idArt.
        ''' </summary>
        <Column(storage:="_idLivr", dbType:="Int NOT NULL", IsPrimaryKey:=True)>
        Public Property idLivr As Integer
            Get
                Return Me._idLivr
            End Get
            Set
                ' Assigning the current value raises neither event, so listeners only hear of real
                ' changes.
                If (Me._idLivr <> value) Then

                    ' This must run before the field is overwritten, so a listener can still read
                    ' the old value.
                    Me.SendPropertyChanging()
                    Me._idLivr = value
                    Me.SendPropertyChanged("idLivr")
                End If
            End Set
        End Property
        <Column(storage:="_idArt", dbType:="BigInt NOT NULL", IsPrimaryKey:=True)>
        Public Property idArt As Long
            Get
                Return Me._idArt
            End Get
            Set
                If (Me._idArt <> value) Then

                    Me.SendPropertyChanging()
                    Me._idArt = value
                    Me.SendPropertyChanged("idArt")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Decimal(9,2) leaves seven digits before the point and two after, so a quantity such as
        ''' 12345678.5 does not fit the column.
        ''' </summary>
        <Column(storage:="_qttChange", dbType:="Decimal(9,2) NOT NULL")>
        Public Property qttChange As Decimal
            Get
                Return Me._qttChange
            End Get
            Set
                If (Me._qttChange <> value) Then

                    Me.SendPropertyChanging()
                    Me._qttChange = value
                    Me.SendPropertyChanged("qttChange")
                End If
            End Set
        End Property
        <Column(storage:="_qttInitiale", dbType:="Decimal(9,2) NOT NULL")>
        Public Property qttInitiale As Decimal
            Get
                Return Me._qttInitiale
            End Get
            Set
                If (Me._qttInitiale <> value) Then

                    Me.SendPropertyChanging()
                    Me._qttInitiale = value
                    Me.SendPropertyChanged("qttInitiale")
                End If
            End Set
        End Property
        Protected Overridable Sub SendPropertyChanging()
            ' PropertyChangingEvent is the delegate field Visual Basic generates for the event; it
            ' is Nothing while no handler is attached.
            If (Not (PropertyChangingEvent) Is Nothing) Then

                RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
            End If
        End Sub

        Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
            If (Not (PropertyChangedEvent) Is Nothing) Then

                ' Unlike PropertyChanging, a new argument object is built on each call because it
                ' carries the changed property's name.
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
            End If
        End Sub

    End Class

End Namespace
