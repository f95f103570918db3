<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreateColis
    Inherits Syvoza.slBase.frmBaseDlg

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCreateColis))
        Me.LabelContenuDuColis = New System.Windows.Forms.Label
        Me.LabelCodeEAN = New System.Windows.Forms.Label
        Me.tbEAN = New System.Windows.Forms.TextBox
        Me.tbName = New System.Windows.Forms.TextBox
        Me.lblNomDuColis = New System.Windows.Forms.Label
        Me.Label = New System.Windows.Forms.Label
        Me.tbPV = New C1.Win.C1Input.C1NumericEdit
        Me.Label1 = New System.Windows.Forms.Label
        Me.btDelColis = New System.Windows.Forms.Button
        Me.btAddColis = New System.Windows.Forms.Button
        Me.btSaveColis = New System.Windows.Forms.Button
        Me.btCancel = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.C1Sizer1 = New C1.Win.C1Sizer.C1Sizer
        Me.fgBonColis = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.fgColis = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.lblColisExists = New System.Windows.Forms.Label
        CType(Me.tbPV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1Sizer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1Sizer1.SuspendLayout()
        CType(Me.fgBonColis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fgColis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelContenuDuColis
        '
        resources.ApplyResources(Me.LabelContenuDuColis, "LabelContenuDuColis")
        Me.LabelContenuDuColis.Name = "LabelContenuDuColis"
        '
        'LabelCodeEAN
        '
        resources.ApplyResources(Me.LabelCodeEAN, "LabelCodeEAN")
        Me.LabelCodeEAN.Name = "LabelCodeEAN"
        '
        'tbEAN
        '
        resources.ApplyResources(Me.tbEAN, "tbEAN")
        Me.tbEAN.Name = "tbEAN"
        Me.tTip.SetToolTip(Me.tbEAN, resources.GetString("tbEAN.ToolTip"))
        '
        'tbName
        '
        resources.ApplyResources(Me.tbName, "tbName")
        Me.tbName.Name = "tbName"
        '
        'lblNomDuColis
        '
        resources.ApplyResources(Me.lblNomDuColis, "lblNomDuColis")
        Me.lblNomDuColis.Name = "lblNomDuColis"
        '
        'Label
        '
        resources.ApplyResources(Me.Label, "Label")
        Me.Label.Name = "Label"
        '
        'tbPV
        '
        Me.tbPV.DisplayFormat.FormatType = CType(CType(resources.GetObject("tbPV.DisplayFormat.FormatType"), C1.Win.C1Input.FormatTypeEnum), C1.Win.C1Input.FormatTypeEnum)
        Me.tbPV.DisplayFormat.Inherit = CType(CType(resources.GetObject("tbPV.DisplayFormat.Inherit"), C1.Win.C1Input.FormatInfoInheritFlags), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.tbPV.EditFormat.FormatType = CType(CType(resources.GetObject("tbPV.EditFormat.FormatType"), C1.Win.C1Input.FormatTypeEnum), C1.Win.C1Input.FormatTypeEnum)
        Me.tbPV.EditFormat.Inherit = CType(CType(resources.GetObject("tbPV.EditFormat.Inherit"), C1.Win.C1Input.FormatInfoInheritFlags), C1.Win.C1Input.FormatInfoInheritFlags)
        resources.ApplyResources(Me.tbPV, "tbPV")
        Me.tbPV.Name = "tbPV"
        Me.tTip.SetToolTip(Me.tbPV, resources.GetString("tbPV.ToolTip"))
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'btDelColis
        '
        resources.ApplyResources(Me.btDelColis, "btDelColis")
        Me.btDelColis.Name = "btDelColis"
        '
        'btAddColis
        '
        resources.ApplyResources(Me.btAddColis, "btAddColis")
        Me.btAddColis.Name = "btAddColis"
        '
        'btSaveColis
        '
        resources.ApplyResources(Me.btSaveColis, "btSaveColis")
        Me.btSaveColis.Name = "btSaveColis"
        Me.btSaveColis.UseVisualStyleBackColor = True
        '
        'btCancel
        '
        resources.ApplyResources(Me.btCancel, "btCancel")
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Name = "btCancel"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'C1Sizer1
        '
        Me.C1Sizer1.Controls.Add(Me.lblColisExists)
        Me.C1Sizer1.Controls.Add(Me.Label2)
        Me.C1Sizer1.Controls.Add(Me.fgBonColis)
        Me.C1Sizer1.Controls.Add(Me.btCancel)
        Me.C1Sizer1.Controls.Add(Me.fgColis)
        Me.C1Sizer1.Controls.Add(Me.btSaveColis)
        Me.C1Sizer1.Controls.Add(Me.lblNomDuColis)
        Me.C1Sizer1.Controls.Add(Me.btDelColis)
        Me.C1Sizer1.Controls.Add(Me.tbName)
        Me.C1Sizer1.Controls.Add(Me.btAddColis)
        Me.C1Sizer1.Controls.Add(Me.tbEAN)
        Me.C1Sizer1.Controls.Add(Me.tbPV)
        Me.C1Sizer1.Controls.Add(Me.LabelCodeEAN)
        Me.C1Sizer1.Controls.Add(Me.Label1)
        Me.C1Sizer1.Controls.Add(Me.LabelContenuDuColis)
        Me.C1Sizer1.Controls.Add(Me.Label)
        resources.ApplyResources(Me.C1Sizer1, "C1Sizer1")
        Me.C1Sizer1.GridDefinition = resources.GetString("C1Sizer1.GridDefinition")
        Me.C1Sizer1.Name = "C1Sizer1"
        Me.C1Sizer1.SplitterWidth = 2
        '
        'fgBonColis
        '
        Me.fgBonColis.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.fgBonColis.AllowEditing = False
        Me.fgBonColis.AutoResize = True
        resources.ApplyResources(Me.fgBonColis, "fgBonColis")
        Me.fgBonColis.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Heavy
        Me.fgBonColis.Name = "fgBonColis"
        Me.fgBonColis.Rows.Count = 13
        Me.fgBonColis.Rows.DefaultSize = 19
        Me.fgBonColis.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        '
        'fgColis
        '
        Me.fgColis.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.fgColis.AllowEditing = False
        Me.fgColis.AutoResize = True
        resources.ApplyResources(Me.fgColis, "fgColis")
        Me.fgColis.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Heavy
        Me.fgColis.Name = "fgColis"
        Me.fgColis.Rows.Count = 1
        Me.fgColis.Rows.DefaultSize = 19
        Me.fgColis.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        '
        'lblColisExists
        '
        resources.ApplyResources(Me.lblColisExists, "lblColisExists")
        Me.lblColisExists.ForeColor = System.Drawing.Color.Red
        Me.lblColisExists.Name = "lblColisExists"
        '
        'frmCreateColis
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.C1Sizer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.Name = "frmCreateColis"
        CType(Me.tbPV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1Sizer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1Sizer1.ResumeLayout(False)
        Me.C1Sizer1.PerformLayout()
        CType(Me.fgBonColis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fgColis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabelContenuDuColis As System.Windows.Forms.Label
    Friend WithEvents LabelCodeEAN As System.Windows.Forms.Label
    Friend WithEvents tbEAN As System.Windows.Forms.TextBox
    Friend WithEvents tbName As System.Windows.Forms.TextBox
    Friend WithEvents lblNomDuColis As System.Windows.Forms.Label
    Friend WithEvents Label As System.Windows.Forms.Label
    Friend WithEvents tbPV As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btDelColis As System.Windows.Forms.Button
    Friend WithEvents btAddColis As System.Windows.Forms.Button
    Friend WithEvents btSaveColis As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents C1Sizer1 As C1.Win.C1Sizer.C1Sizer
    Friend WithEvents fgBonColis As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents fgColis As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents lblColisExists As System.Windows.Forms.Label
End Class
