' A date-range input control that starts from the last range saved in shared state. Shortcut keys
' defined by defs.gDateShortcutMgr fill both dates, and their help text is shown as a tooltip.
' Store writes the range through the SetDateFilter procedure for the current user and then caches
' it in defs. InitStore sends the cached range again and ignores any error.
Imports Microsoft.Win32
Imports Syvoza.slConnect

Public Class ucDateRange

    Public Sub New()
        InitializeComponent()
        InitValues(defs.gLastStartDate, defs.gLastEndDate)
    End Sub

    Private Sub ucDateRange_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim gDateRangeToolTipText As String = defs.gDateShortcutMgr.ToolTipString
        tt.ToolTipTitle = My.Resources.TxtPlageDeDate
        SetToolTip(gDateRangeToolTipText)
    End Sub

    Public Overrides Function ProcessKey(ByVal code As Char) As Boolean
        If defs.gDateShortcutMgr.IsValid(code) Then
            ' The base class gets the key first. Only when it does not handle the key are both
            ' dates set from the shortcut. A valid shortcut is reported as handled in either case.
            If Not MyBase.ProcessKey(code) Then
                StartDate(defs.gDateShortcutMgr.GetStartDate(code))
                EndDate(defs.gDateShortcutMgr.GetEndDate(code))
            End If
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>The dates are shown and cannot be edited.</summary>
    Public Property IsReadOnly() As Boolean
        Get
            ' All returns True when the control contains no date editors.
            Return Controls.OfType(Of C1.Win.C1Input.C1DateEdit)().All(Function(d) d.ReadOnly)
        End Get
        Set(ByVal value As Boolean)
            For Each d As C1.Win.C1Input.C1DateEdit In Controls.OfType(Of C1.Win.C1Input.C1DateEdit)()
                d.ReadOnly = value
            Next
        End Set
    End Property

    Private _isValid As Boolean = True
    ''' <summary>The range can be used: not set invalid, and its start is not after its end.</summary>
    Public Property IsValid() As Boolean
        Get
            ' A start date equal to the end date still counts as valid.
            Return _isValid AndAlso StartDate() <= EndDate()
        End Get
        Set(ByVal value As Boolean)
            _isValid = value
        End Set
    End Property

    Public Sub Store()
        ' The database call is skipped when the range matches the cache. If Exec throws, the cache
        ' is not updated, so the next Store tries the call again.
        If defs.gLastStartDate <> StartDate() OrElse defs.gLastEndDate <> EndDate() Then
            Using p As New cProcExec("SetDateFilter")
                p.AddParam("uid", slConnect.defs.gDBConfigMgr.userId)
                p.AddParam("fromD", StartDateStr())
                p.AddParam("toD", EndDateStr(True))
                p.Exec()
            End Using
            defs.gLastStartDate = StartDate()
            defs.gLastEndDate = EndDate()
        End If
    End Sub

    Public Sub InitStore()
        Try
            Using p As New cProcExec("SetDateFilter")
                p.AddParam("uid", slConnect.defs.gDBConfigMgr.userId)
                p.AddParam("fromD", defs.gLastStartDate.ToShortDateString)
                ' The day after the cached end date is sent as the upper limit.
                p.AddParam("toD", defs.gLastEndDate.AddDays(1).ToShortDateString)
                p.Exec()
            End Using
        Catch ex As Exception
            'Do nothing
        End Try
    End Sub

End Class
