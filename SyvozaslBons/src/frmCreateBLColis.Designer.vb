<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreateBLColis
    Inherits slBase.frmBaseDlg

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCreateBLColis))
        Me.fgColis = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.ColisBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.btClose = New System.Windows.Forms.Button()
        Me.btOK = New System.Windows.Forms.Button()
        Me.fgBonColis = New C1.Win.C1FlexGrid.C1FlexGrid()
        CType(Me.fgColis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColisBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fgBonColis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'fgColis
        '
        Me.fgColis.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.fgColis.AllowEditing = False
        Me.fgColis.AutoResize = True
        resources.ApplyResources(Me.fgColis, "fgColis")
        Me.fgColis.DataSource = Me.ColisBindingSource
        Me.fgColis.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.fgColis.Name = "fgColis"
        Me.fgColis.Rows.Count = 1
        Me.fgColis.Rows.DefaultSize = 19
        Me.fgColis.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        '
        'btClose
        '
        resources.ApplyResources(Me.btClose, "btClose")
        Me.btClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btClose.Name = "btClose"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'btOK
        '
        resources.ApplyResources(Me.btOK, "btOK")
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btOK.Name = "btOK"
        Me.btOK.UseVisualStyleBackColor = True
        '
        'fgBonColis
        '
        Me.fgBonColis.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.fgBonColis.AutoResize = True
        resources.ApplyResources(Me.fgBonColis, "fgBonColis")
        Me.fgBonColis.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.fgBonColis.Name = "fgBonColis"
        Me.fgBonColis.Rows.Count = 13
        Me.fgBonColis.Rows.DefaultSize = 19
        Me.fgBonColis.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        '
        'frmCreateBLColis
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.btClose)
        Me.Controls.Add(Me.fgColis)
        Me.Controls.Add(Me.fgBonColis)
        Me.Name = "frmCreateBLColis"
        CType(Me.fgColis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColisBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fgBonColis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents fgColis As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents ColisBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents fgBonColis As C1.Win.C1FlexGrid.C1FlexGrid

End Class
