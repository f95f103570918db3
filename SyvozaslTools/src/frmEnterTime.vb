' Shows a modal time picker set to today's date at the caller's hour and minute, with seconds
' zeroed, and Result returns the picked value.
Imports System.Windows.Forms
Public Class frmEnterTime

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ReadOnly Property Result() As DateTime
        Get
            Return Me.DateTimePicker1.Value
        End Get
    End Property

    Overloads Function ShowDialog(ByVal currentTime As DateTime) As DialogResult
        ' E.g. 14:37:52 on any date becomes today at 14:37:00.
        Me.DateTimePicker1.Value = New DateTime(Now.Year, Now.Month, Now.Day, currentTime.Hour, currentTime.Minute, 0)
        Return MyBase.ShowDialog()
    End Function
End Class
