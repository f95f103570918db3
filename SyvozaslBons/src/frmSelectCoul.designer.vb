<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectCoul
    Inherits Syvoza.slBase.frmBaseDlg

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Protected Friend WithEvents btOK As System.Windows.Forms.Button
    Protected Friend WithEvents chkAll As System.Windows.Forms.CheckBox
    Protected Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents lstItems As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents lblBlueInfo As System.Windows.Forms.Label
    Friend WithEvents chkPreselectColors As System.Windows.Forms.CheckBox
    Protected Friend WithEvents btAddCoul As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectCoul))
        Me.btCancel = New System.Windows.Forms.Button()
        Me.btOK = New System.Windows.Forms.Button()
        Me.chkAll = New System.Windows.Forms.CheckBox()
        Me.lstItems = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.lblBlueInfo = New System.Windows.Forms.Label()
        Me.btAddCoul = New System.Windows.Forms.Button()
        Me.chkPreselectColors = New System.Windows.Forms.CheckBox()
        CType(Me.lstItems, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btCancel, "btCancel")
        Me.btCancel.Name = "btCancel"
        '
        'btOK
        '
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.btOK, "btOK")
        Me.btOK.Name = "btOK"
        '
        'chkAll
        '
        resources.ApplyResources(Me.chkAll, "chkAll")
        Me.chkAll.Name = "chkAll"
        '
        'lstItems
        '
        Me.lstItems.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.lstItems.AllowEditing = False
        Me.lstItems.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.lstItems.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        resources.ApplyResources(Me.lstItems, "lstItems")
        Me.lstItems.ExtendLastCol = True
        Me.lstItems.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.lstItems.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.lstItems.Name = "lstItems"
        Me.lstItems.Rows.Count = 2
        Me.lstItems.Rows.DefaultSize = 17
        Me.lstItems.Rows.Fixed = 0
        Me.lstItems.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.lstItems.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.lstItems.StyleInfo = resources.GetString("lstItems.StyleInfo")
        '
        'lblBlueInfo
        '
        resources.ApplyResources(Me.lblBlueInfo, "lblBlueInfo")
        Me.lblBlueInfo.Name = "lblBlueInfo"
        '
        'btAddCoul
        '
        resources.ApplyResources(Me.btAddCoul, "btAddCoul")
        Me.btAddCoul.Name = "btAddCoul"
        '
        'chkPreselectColors
        '
        resources.ApplyResources(Me.chkPreselectColors, "chkPreselectColors")
        Me.chkPreselectColors.Name = "chkPreselectColors"
        Me.chkPreselectColors.UseVisualStyleBackColor = True
        '
        'frmSelectCoul
        '
        Me.AcceptButton = Me.btOK
        resources.ApplyResources(Me, "$this")
        Me.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CancelButton = Me.btCancel
        Me.Controls.Add(Me.chkPreselectColors)
        Me.Controls.Add(Me.btAddCoul)
        Me.Controls.Add(Me.lblBlueInfo)
        Me.Controls.Add(Me.lstItems)
        Me.Controls.Add(Me.chkAll)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btOK)
        Me.KeepDialogPosition = False
        Me.Name = "frmSelectCoul"
        CType(Me.lstItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
