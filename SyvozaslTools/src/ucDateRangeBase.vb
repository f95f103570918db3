' A user control holding a start picker and an end picker, with helpers that read the range as
' dates, short date strings, a SQL Server condition or a week count. Letter keys typed in either
' picker go to ProcessKey, which jumps to the year, month, week or day. Each picker change raises
' ValueChanged and checks that the start is not after the end. InitValues suspends both while it
' sets the pair, and leaving the control raises QuittingControl.
Imports System.ComponentModel
Imports C1.Win.C1Input

Partial Public Class ucDateRangeBase
    Inherits System.Windows.Forms.UserControl

    Public Event QuittingControl As EventHandler(Of EventArgs)
    Public Event ValueChanged As EventHandler(Of EventArgs)
    ''' <summary>
    ''' True only inside InitValues, where it silences both ValueChanged handlers.
    ''' </summary>
    Private initializing As Boolean

    Public Sub New()
        MyBase.New()

        'Cet appel est requis par le concepteur.
        InitializeComponent()

    End Sub

    'Initialisation du contrôle
    '---------------------------
    Public Sub InitValues(ByVal du As Date, ByVal au As Date)
        ' Muting the handlers across both assignments avoids a spurious ValueChanged, and a
        ' passing order error when the new start lies after the old end. The single CheckInterval
        ' afterwards checks only the final pair.
        Me.initializing = True
        Me.dtpDu.Value = du
        Me.dtpAu.Value = au
        Me.initializing = False
        Me.CheckInterval()
    End Sub

    Protected Sub SetToolTip(ByVal ttText As String)
        tt.SetToolTip(Me, ttText)
        tt.SetToolTip(dtpAu, ttText)
        tt.SetToolTip(dtpDu, ttText)
        tt.SetToolTip(Me.lblAu, ttText)
        tt.SetToolTip(Me.lblDu, ttText)
    End Sub

    'Outils
    '------------
    Public Function StartDateStr() As String
        Return CDate(dtpDu.Value).ToShortDateString
    End Function

    Public Function EndDateStr() As String
        Return EndDateStr(False)
    End Function

    Public Function EndDateStr(ByVal includeTime As Boolean) As String
        If includeTime Then
            Return CDate(dtpAu.Value).AddDays(1).ToShortDateString
        Else
            Return CDate(dtpAu.Value).ToShortDateString
        End If
    End Function

    Public Function StartDate() As Date
        Return CDate(dtpDu.Value)
    End Function

    Public Sub StartDate(ByVal Value As Date)
        dtpDu.Value = Value
    End Sub

    Public Function EndDate() As Date
        Return CDate(dtpAu.Value)
    End Function

    Public Sub EndDate(ByVal Value As Date)
        dtpAu.Value = Value
    End Sub

    Public Function SearchInterval(ByVal colLbl As String) As String
        Return SearchInterval(colLbl, False)
    End Function

    Public Function SearchInterval(ByVal colLbl As String, ByVal includeTime As Boolean) As String
        ' Style 103 makes SQL Server read both literals as dd/mm/yyyy, and colLbl is inserted as
        ' given. With includeTime the upper bound moves on a day: an end of 15/03 gives <=
        ' '16/03', which takes values with a time later on the 15th.
        Return String.Format("{0} >= CONVERT(DATETIME, '{1}', 103) AND {0} <= CONVERT(DATETIME, '{2}', 103)", colLbl, StartDateStr(), EndDateStr(includeTime))
    End Function

    Public Function NbrSem() As Integer
        ' Whole days are divided by 7 and CInt rounds to the nearest integer: 10 days gives 1.43,
        ' so 1, and 11 days gives 1.57, so 2.
        Return CInt((EndDate() - StartDate()).Days / 7)
    End Function

    ' Gestion des raccourcis clavier
    '-------------------------------
    Public Overridable Function ProcessKey(ByVal code As Char) As Boolean
        ' Callers pass the key lowercased. True means the key set a range and the caller should
        ' mark it handled, while False leaves the key to the picker. Derived controls can override
        ' this to add keys.
        Select Case code
            Case "a"c
                ' The year range is built from strings that CDate parses under the current
                ' culture, with the end made from a resource prefix plus the year.
                Me.dtpDu.Value = CDate("1/1/" & Today.Year)
                Me.dtpAu.Value = CDate(My.Resources.TxtLastDayOfYear & Today.Year)

            Case "m"c
                Me.dtpDu.Value = cTools.FirstDayOfMonth(Today)
                Me.dtpAu.Value = cTools.LastDayOfMonth(Today)

            Case "s"c
                ' DayOfWeek counts from Sunday = 0. For a Wednesday (3), the start is 3 days back
                ' and the end is 3 days ahead.
                Dim iDay As Integer = Today.DayOfWeek
                Me.dtpDu.Value = Today.AddDays(-iDay)
                Me.dtpAu.Value = Today.AddDays(6 - iDay)

            Case "j"c
                Me.dtpDu.Value = Today
                Me.dtpAu.Value = Today

            Case Else
                Return False
        End Select
        Return True
    End Function

    ' Interprétation des dates.
    ' Utiliser SetMonthSelector pour mettre en place
    ' un selecteur par mois ou SetDaySelector
    ' pour selectionner par jour
    '--------------------------------------------------------------
    Public Sub SetMonthSelector()
        ' Both pickers start on the first of the current month and show only month and year. The
        ' values are assigned directly, so ValueChanged fires for each.
        ChangeDateFormat("MMM yyyy")
        lblDu.Text = My.Resources.TxtDe
        lblAu.Text = My.Resources.TxtFinDePeriode
        dtpDu.Value = New Date(Now.Year, Now.Month, 1)
        dtpAu.Value = New Date(Now.Year, Now.Month, 1)
    End Sub

    Public Sub SetDaySelector()
        ChangeDateFormat(My.Resources.TxtFormatddMMM)
        ' Both pickers are set to today with no time part. Unlike InitValues this raises
        ' ValueChanged twice.
        dtpDu.Value = New Date(Now.Year, Now.Month, Now.Day)
        dtpAu.Value = New Date(Now.Year, Now.Month, Now.Day)
    End Sub

    Private Sub ChangeDateFormat(ByVal format As String)
        dtpDu.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        dtpDu.CustomFormat = format
        dtpAu.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        dtpAu.CustomFormat = format
    End Sub

    'Gestion des controles
    '------------------
    <Category("Syvoza"), _
    Description("Texte affiché en en-tête de la période."), _
    Browsable(True)> _
    Public Overridable Property TitleText() As String
        Get
            Return Me.lblPeriode.Text()
        End Get
        Set(ByVal Value As String)
            Me.lblPeriode.Text = Value
        End Set
    End Property

    <Category("Syvoza"), _
    Description("Texte gras en en-tête de la période."), _
    Browsable(True)> _
    Public Overridable Property TitleBold() As Boolean
        Get
            Return Me.lblPeriode.Font.Bold()
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                ' New Font(font, style) replaces the whole style, so choosing bold or regular also
                ' drops any italic or underline.
                Me.lblPeriode.Font = New Font(Me.lblPeriode.Font, FontStyle.Bold)
            Else
                Me.lblPeriode.Font = New Font(Me.lblPeriode.Font, FontStyle.Regular)
            End If
        End Set
    End Property

    'Gestion des évenements
    '----------------------
    Private Sub CheckInterval()
        Try
            ' An end date earlier than the start puts the error icon on the end picker, and equal
            ' dates pass. A failed conversion is caught and leaves the icon as it was.
            If CDate(dtpDu.Value).CompareTo(CDate(dtpAu.Value)) > 0 Then
                err.SetError(dtpAu, My.Resources.TxtLaDateDeFinEstAnterieureALaDateDeDebut)
            Else
                err.SetError(dtpAu, "")
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub dtpDu_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtpDu.KeyPress
        ' Only letters reach ProcessKey, lowercased so that Shift or Caps Lock still match. Keys
        ' it accepts are marked handled and never reach the picker's own input.
        If Char.IsLetter(e.KeyChar) AndAlso Me.ProcessKey(Char.ToLower(e.KeyChar)) Then
            e.Handled = True
        End If
    End Sub

    Private Sub dtpAu_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtpAu.KeyPress
        If Char.IsLetter(e.KeyChar) AndAlso Me.ProcessKey(Char.ToLower(e.KeyChar)) Then
            e.Handled = True
        End If
    End Sub

    Private Sub ucDateRange_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        RaiseEvent QuittingControl(sender, e)
    End Sub

    Private Sub dtpDu_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpDu.ValueChanged
        If Me.initializing Then Exit Sub
        ' The event is raised before CheckInterval runs, so listeners see the new value while the
        ' error icon still reflects the previous check.
        RaiseEvent ValueChanged(sender, e)
        Me.CheckInterval()
    End Sub

    Private Sub dtpAu_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpAu.ValueChanged
        If Me.initializing Then Exit Sub
        RaiseEvent ValueChanged(sender, e)
        Me.CheckInterval()
    End Sub

End Class
