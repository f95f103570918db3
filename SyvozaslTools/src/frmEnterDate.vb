''' <summary>
''' Dialog that preloads its date picker with the date part of a given date and returns whatever
''' date is picked.
''' </summary>
Public Class frmEnterDate

    Public ReadOnly Property Result() As Date
        Get
            Return DateTimePicker1.Value
        End Get
    End Property

    Public Overloads Function ShowDialog(ByVal currentDate As Date) As DialogResult
        ' Rebuilding the date from year, month and day drops the time of day, so 14:30 on a day
        ' preloads as midnight.
        DateTimePicker1.Value = New Date(currentDate.Year, currentDate.Month, currentDate.Day)
        Return MyBase.ShowDialog()
    End Function

End Class
