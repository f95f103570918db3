Imports Syvoza.slCommun

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCaisseTB
  Inherits Syvoza.slBase.frmBaseDlg

#Region "Windows Form Designer generated code "
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCaisseTB))
    Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
    Me.btRefresh = New System.Windows.Forms.Button
    Me.btSwitchToGraph = New System.Windows.Forms.Button
    Me.btSwitchToGrid = New System.Windows.Forms.Button
    Me.pnlGrid = New System.Windows.Forms.Panel
    Me.UcCaisseTBGrid1 = New Syvoza.slCaisse.ucCaisseTBGrid
    Me.Panel1 = New System.Windows.Forms.Panel
    Me.ucCaisseTBGraph1 = New Syvoza.slCaisse.ucCaisseTBGraph
    Me.pnlGrid.SuspendLayout()
    Me.SuspendLayout()
    '
    'btRefresh
    '
    resources.ApplyResources(Me.btRefresh, "btRefresh")
    Me.btRefresh.Name = "btRefresh"
    Me.tTip.SetToolTip(Me.btRefresh, resources.GetString("btRefresh.ToolTip"))
    '
    'btSwitchToGraph
    '
    resources.ApplyResources(Me.btSwitchToGraph, "btSwitchToGraph")
    Me.btSwitchToGraph.Name = "btSwitchToGraph"
    Me.tTip.SetToolTip(Me.btSwitchToGraph, resources.GetString("btSwitchToGraph.ToolTip"))
    '
    'btSwitchToGrid
    '
    resources.ApplyResources(Me.btSwitchToGrid, "btSwitchToGrid")
    Me.btSwitchToGrid.Name = "btSwitchToGrid"
    Me.tTip.SetToolTip(Me.btSwitchToGrid, resources.GetString("btSwitchToGrid.ToolTip"))
    '
    'pnlGrid
    '
    Me.pnlGrid.Controls.Add(Me.UcCaisseTBGrid1)
    Me.pnlGrid.Controls.Add(Me.Panel1)
    resources.ApplyResources(Me.pnlGrid, "pnlGrid")
    Me.pnlGrid.Name = "pnlGrid"
    '
    'UcCaisseTBGrid1
    '
    resources.ApplyResources(Me.UcCaisseTBGrid1, "UcCaisseTBGrid1")
    Me.UcCaisseTBGrid1.Name = "UcCaisseTBGrid1"
    '
    'Panel1
    '
    resources.ApplyResources(Me.Panel1, "Panel1")
    Me.Panel1.Name = "Panel1"
    '
    'ucCaisseTBGraph1
    '
    resources.ApplyResources(Me.ucCaisseTBGraph1, "ucCaisseTBGraph1")
    Me.ucCaisseTBGraph1.Name = "ucCaisseTBGraph1"
    '
    'frmCaisseTB
    '
    resources.ApplyResources(Me, "$this")
    Me.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
    Me.Controls.Add(Me.btRefresh)
    Me.Controls.Add(Me.btSwitchToGrid)
    Me.Controls.Add(Me.btSwitchToGraph)
    Me.Controls.Add(Me.pnlGrid)
    Me.Controls.Add(Me.ucCaisseTBGraph1)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
    Me.Name = "frmCaisseTB"
    Me.pnlGrid.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub
  Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      If Not components Is Nothing Then
        components.Dispose()
      End If
    End If
    MyBase.Dispose(disposing)
  End Sub
  'Requise par le Concepteur Windows Form
  Private components As System.ComponentModel.IContainer
  Friend WithEvents Timer1 As System.Windows.Forms.Timer
#End Region
  Friend WithEvents btRefresh As System.Windows.Forms.Button
  Friend WithEvents btSwitchToGraph As System.Windows.Forms.Button
  Friend WithEvents btSwitchToGrid As System.Windows.Forms.Button
  Friend WithEvents pnlGrid As System.Windows.Forms.Panel
  Friend WithEvents Panel1 As System.Windows.Forms.Panel
  Friend WithEvents UcCaisseTBGrid1 As Syvoza.slCaisse.ucCaisseTBGrid
  Friend WithEvents ucCaisseTBGraph1 As Syvoza.slCaisse.ucCaisseTBGraph
End Class
