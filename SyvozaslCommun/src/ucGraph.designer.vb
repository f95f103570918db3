<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucGraph
    Inherits Syvoza.slCommun.ucBasePanelControl

    'ucBasePanelControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucGraph))
        Me.theChart = New C1.Win.C1Chart.C1Chart()
        CType(Me.theChart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'theChart
        '
        Me.theChart.BackColor = System.Drawing.Color.Snow
        resources.ApplyResources(Me.theChart, "theChart")
        Me.theChart.Name = "theChart"
        Me.theChart.PropBag = resources.GetString("theChart.PropBag")
        '
        'ucGraph
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.theChart)
        Me.Name = "ucGraph"
        CType(Me.theChart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents theChart As C1.Win.C1Chart.C1Chart

End Class
