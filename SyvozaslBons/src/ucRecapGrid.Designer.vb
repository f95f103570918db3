<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucRecapGrid
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Public WithEvents fgRecap As C1.Win.C1FlexGrid.C1FlexGrid


    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucRecapGrid))
        Me.fgRecap = New C1.Win.C1FlexGrid.C1FlexGrid()
        CType(Me.fgRecap, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'fgRecap
        '
        Me.fgRecap.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.fgRecap.AllowEditing = False
        resources.ApplyResources(Me.fgRecap, "fgRecap")
        Me.fgRecap.Cursor = System.Windows.Forms.Cursors.Default
        Me.fgRecap.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.fgRecap.HighLight = C1.Win.C1FlexGrid.HighLightEnum.WithFocus
        Me.fgRecap.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.fgRecap.Name = "fgRecap"
        Me.fgRecap.Rows.Count = 2
        Me.fgRecap.Rows.DefaultSize = 17
        Me.fgRecap.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.fgRecap.StyleInfo = resources.GetString("fgRecap.StyleInfo")
        '
        'ucRecapGrid
        '
        Me.Controls.Add(Me.fgRecap)
        Me.Name = "ucRecapGrid"
        resources.ApplyResources(Me, "$this")
        CType(Me.fgRecap, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
