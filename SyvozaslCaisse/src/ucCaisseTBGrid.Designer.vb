Imports C1.Win.C1FlexGrid
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucCaisseTBGrid
    Inherits Syvoza.slCommun.ucBasePanelControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucCaisseTBGrid))
        Me.fgResult = New C1.Win.C1FlexGrid.C1FlexGrid()
        CType(Me.fgResult, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'fgResult
        '
        Me.fgResult.AllowEditing = False
        resources.ApplyResources(Me.fgResult, "fgResult")
        Me.fgResult.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.fgResult.Name = "fgResult"
        Me.fgResult.Rows.Count = 1
        Me.fgResult.Rows.DefaultSize = 20
        Me.fgResult.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.fgResult.StyleInfo = resources.GetString("fgResult.StyleInfo")
        Me.fgResult.SubtotalPosition = C1.Win.C1FlexGrid.SubtotalPositionEnum.BelowData
        '
        'ucCaisseTBGrid
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.fgResult)
        Me.Name = "ucCaisseTBGrid"
        CType(Me.fgResult, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents fgResult As C1.Win.C1FlexGrid.C1FlexGrid

End Class
