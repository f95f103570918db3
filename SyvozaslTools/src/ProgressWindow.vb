Imports System.Threading

''' <summary>
''' Worker side of a progress display: the worker calls Begin, then SetText and StepTo as it goes,
''' stops when IsAborting, and calls End when done.
''' </summary>
Public Interface IProgressCallback
    Sub Begin(ByVal minimum As Integer, ByVal maximum As Integer)
    Sub SetText(ByVal text As String)
    Sub StepTo(ByVal value As Integer)
    ReadOnly Property IsAborting() As Boolean
    Sub [End]()
End Interface

''' <summary>
''' Modal progress dialog driven by a worker thread through IProgressCallback: the caller queues
''' the worker with this window as its state, then calls ShowDialog, which returns once the worker
''' calls End. Cancel asks the worker to stop (IsAborting). The worker only sets fields; a timer
''' shows them on the window's own thread.
''' </summary>
Public Class ProgressWindow
    Inherits Form
    Implements IProgressCallback

    Public Enum progressIcon
        Prix
        Print
    End Enum

    Private ReadOnly lockObj As New Object
    Private minimum, maximum, current As Integer
    Private message As String = ""
    Private ended As Boolean
    Private aborting As Boolean

    Private ReadOnly pbIcon As New PictureBox
    Private ReadOnly lblText As New Label
    Private ReadOnly pbProgress As New ProgressBar
    Private ReadOnly btCancel As New Button
    Private WithEvents tmRefresh As New Windows.Forms.Timer

    Public Sub New()
        FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        ControlBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(380, 110)
        BackColor = defs.gDialogsBackColor
        pbIcon.SetBounds(12, 12, 32, 32)
        pbIcon.SizeMode = PictureBoxSizeMode.Zoom
        lblText.SetBounds(56, 12, 312, 32)
        pbProgress.SetBounds(12, 50, 356, 18)
        btCancel.SetBounds(288, 76, 80, 26)
        btCancel.Text = My.Resources.TxtAnnuler
        AddHandler btCancel.Click, AddressOf btCancel_Click
        Controls.AddRange(New Control() {pbIcon, lblText, pbProgress, btCancel})
        tmRefresh.Interval = 100
    End Sub

    Public Sub DisplayIcon(ByVal icon As progressIcon)
        pbIcon.Image = If(icon = progressIcon.Print, My.Resources.Print, My.Resources.Calc)
    End Sub

    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)
        tmRefresh.Start()
    End Sub

    Private Sub tmRefresh_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmRefresh.Tick
        SyncLock lockObj
            If ended Then
                tmRefresh.Stop()
                Close()
                Return
            End If
            pbProgress.Minimum = minimum
            pbProgress.Maximum = Math.Max(minimum, maximum)
            pbProgress.Value = Math.Max(pbProgress.Minimum, Math.Min(pbProgress.Maximum, current))
            lblText.Text = message
        End SyncLock
    End Sub

    Private Sub btCancel_Click(ByVal sender As Object, ByVal e As EventArgs)
        SyncLock lockObj
            aborting = True
        End SyncLock
        btCancel.Enabled = False
    End Sub

    Public Sub Begin(ByVal minimum As Integer, ByVal maximum As Integer) Implements IProgressCallback.Begin
        SyncLock lockObj
            Me.minimum = minimum
            Me.maximum = maximum
            current = minimum
        End SyncLock
    End Sub

    Public Sub SetText(ByVal text As String) Implements IProgressCallback.SetText
        SyncLock lockObj
            message = text
        End SyncLock
    End Sub

    Public Sub StepTo(ByVal value As Integer) Implements IProgressCallback.StepTo
        SyncLock lockObj
            current = value
        End SyncLock
    End Sub

    Public ReadOnly Property IsAborting() As Boolean Implements IProgressCallback.IsAborting
        Get
            SyncLock lockObj
                Return aborting
            End SyncLock
        End Get
    End Property

    ''' <summary>Closes the window, even when called before it is shown.</summary>
    Public Sub [End]() Implements IProgressCallback.End
        SyncLock lockObj
            ended = True
        End SyncLock
    End Sub
End Class
