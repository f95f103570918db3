<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEchChqDiffDetail
    Inherits Syvoza.slBase.frmBaseDlg

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEchChqDiffDetail))
        Me.btCancel = New System.Windows.Forms.Button
        Me.frResult = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblPeriode = New System.Windows.Forms.Label
        CType(Me.frResult, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btCancel, "btCancel")
        Me.btCancel.Name = "btCancel"
        '
        'frResult
        '
        Me.frResult.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.frResult.AllowEditing = False
        resources.ApplyResources(Me.frResult, "frResult")
        Me.frResult.ExtendLastCol = True
        Me.frResult.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.frResult.HighLight = C1.Win.C1FlexGrid.HighLightEnum.WithFocus
        Me.frResult.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.frResult.Name = "frResult"
        Me.frResult.Rows.Count = 1
        Me.frResult.Rows.DefaultSize = 17
        Me.frResult.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'lblPeriode
        '
        resources.ApplyResources(Me.lblPeriode, "lblPeriode")
        Me.lblPeriode.Name = "lblPeriode"
        '
        'frmEchChqDiffDetail
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CancelButton = Me.btCancel
        Me.Controls.Add(Me.lblPeriode)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.frResult)
        Me.HelpIndex = Syvoza.slBase.HelpPage.groutageDetailCheques
        Me.Name = "frmEchChqDiffDetail"
        Me.VisualStyleHolder = C1.Win.C1Ribbon.VisualStyle.Office2007Blue
        CType(Me.frResult, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents frResult As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblPeriode As System.Windows.Forms.Label
End Class
