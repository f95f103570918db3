' Dialog for a start and end date that keeps no state of its own: every read and write, the string
' forms and the day-selector switch go straight to the embedded ucDates control.
Option Strict On
Option Explicit On

Public Class frmEnterDates

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Property StartDate() As Date
        Get
            Return ucDates.StartDate()
        End Get
        Set(ByVal Value As Date)
            ' The control takes the new date through a method call, not a property assignment.
            ucDates.StartDate(Value)
        End Set
    End Property

    Public Property EndDate() As Date
        Get
            Return ucDates.EndDate()
        End Get
        Set(ByVal Value As Date)
            ucDates.EndDate(Value)
        End Set
    End Property


    Public ReadOnly Property StartDateStr() As String
        Get
            Return ucDates.StartDateStr()
        End Get
    End Property

    Public ReadOnly Property EndDateStr() As String
        Get
            Return ucDates.EndDateStr()
        End Get
    End Property

    Public Sub SetDaySelector()
        ucDates.SetDaySelector()
    End Sub
End Class
