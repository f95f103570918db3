' Cash-register dashboard that shows the same data either as a graph control or as a grid panel,
' switched by two buttons. Data reloads on the refresh button, on F5, or on a timer that runs only
' on a central post. Each reload refreshes both views and stamps the current date and time into
' the title. The chosen view is saved and restored through the dialog options manager.
Imports Syvoza.slCommun
Imports Syvoza.slConnect
Imports Syvoza.slBase

Public Class frmCaisseTB

  Private Enum DisplayModeEnum
    graph
    grid
  End Enum
  Public Sub New()
    MyBase.New()
    InitializeComponent()
    Me.HelpIndex = HelpPage.TbdbCaisses
    If Syvoza.slBase.defs.MyPoste.IsCentral Then
      ' On a central post the form demands both access flags combined. Elsewhere RequiredAccess
      ' keeps whatever the base form sets.
      Me.RequiredAccess = UserAccess.acRightMagasin Or UserAccess.acGestionVentes
    End If

  End Sub
  Public Function CheckRightsBeforeShow() As Boolean
    Return Me.CheckRights(False)
  End Function
  Private Sub frmCaisseTB_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Me.SetIcon(My.Resources.Caisse_TB_16)
    Me.Timer1.Interval = 600000 'Toutes les 10mn
    Me.ucCaisseTBGraph1.Dock = DockStyle.Fill
    Me.pnlGrid.Dock = DockStyle.Fill
    Me.ucCaisseTBGraph1.HideHeader()
    Me.Text = String.Format(My.Resources.TitleTableauDeBordDesCaisses01, Now.ToShortDateString, Now.ToShortTimeString)
    ' The periodic reload runs only on a central post. Other posts refresh only through the button
    ' or F5.
    If Syvoza.slBase.defs.MyPoste.IsCentral Then
      Me.Timer1.Start()
    End If
  End Sub
  Private Sub SetDisplayMode(ByVal displayMode As DisplayModeEnum)
    ' Every control is bound to the same mode, so exactly one view shows, along with the button
    ' that leads to the other view.
    pnlGrid.Visible = (displayMode = DisplayModeEnum.grid)
    Me.ucCaisseTBGraph1.Visible = (displayMode = DisplayModeEnum.graph)
    Me.btSwitchToGraph.Visible = (displayMode = DisplayModeEnum.grid)
    Me.btSwitchToGrid.Visible = (displayMode = DisplayModeEnum.graph)
  End Sub
  Private Sub RefreshData()
    Me.ucCaisseTBGraph1.RefreshData()
    Me.UcCaisseTBGrid1.RefreshData()
    Me.Text = String.Format(My.Resources.TitleTableauDeBordDesCaisses01, Now.ToShortDateString, Now.ToShortTimeString)
  End Sub
  Private Sub ZoomCaisse(ByVal idMag As Integer) Handles UcCaisseTBGrid1.ZoomCaisse
    Using F As New frmCaisseEdit
      F.ShowDialog(idMag, Now.ToShortDateString)
    End Using
  End Sub


  Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
    ' A tick that comes while a transaction is open is skipped, not queued, so the next reload
    ' waits a full timer interval.
    If Not Syvoza.slConnect.defs.gTxMgr.HasTransactionInProgress() Then
      RefreshData()
    End If
  End Sub

  Private Sub frmCaisseTB_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
    ' Stopping the timer keeps ticks from reloading controls after the form has closed.
    Me.Timer1.Stop()
  End Sub

  Private Sub btRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRefresh.Click
    RefreshData()
  End Sub

  Private Sub frmCaisseTB_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    If e.KeyCode = Keys.F5 Then
      RefreshData()
    End If
  End Sub

  Private Sub btSwitchToGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSwitchToGrid.Click
    SetDisplayMode(DisplayModeEnum.grid)
  End Sub

  Private Sub btSwitchToGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSwitchToGraph.Click
    SetDisplayMode(DisplayModeEnum.graph)
  End Sub
  Protected Overrides Sub SaveDialogOptions()
    ' btSwitchToGraph is visible only in grid mode, so this stores "True" for grid and "False" for
    ' graph.
    Syvoza.slBase.defs.gDialogOptMgr.SetOption(Me, "GridView", Me.btSwitchToGraph.Visible.ToString)
  End Sub
  Protected Overrides Sub LoadDialogOptions()
    Dim showGrid As String = Syvoza.slBase.defs.gDialogOptMgr.GetOption(Me, "GridView", False.ToString)
    ' Only the exact string "False" selects the graph. The default False.ToString also gives
    ' "False", so graph is the first-run view, and any other stored value selects the grid.
    If showGrid = "False" Then
      SetDisplayMode(DisplayModeEnum.graph)
    Else
      SetDisplayMode(DisplayModeEnum.grid)
    End If
  End Sub
End Class
