<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOperations
    Inherits Syvoza.slBaseGrid.frmBaseRech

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

    Protected WithEvents ucDateSel As Syvoza.slCommun.ucDateRange
    Friend WithEvents GroupBoxFiltrage As System.Windows.Forms.GroupBox
    Friend WithEvents cbTypeOp As System.Windows.Forms.ComboBox
    Friend WithEvents lblTypeDoperation As System.Windows.Forms.Label
    Friend WithEvents lblLieuDeLoperation As System.Windows.Forms.Label
    Friend WithEvents tbLieu As System.Windows.Forms.TextBox
    Friend WithEvents tbOperation As System.Windows.Forms.TextBox
    Friend WithEvents lblOperation As System.Windows.Forms.Label
    Friend WithEvents btExportInvent As Button
    Friend WithEvents btDelete As Button
    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOperations))
        Me.ucDateSel = New Syvoza.slCommun.ucDateRange()
        Me.btDelete = New System.Windows.Forms.Button()
        Me.GroupBoxFiltrage = New System.Windows.Forms.GroupBox()
        Me.tbOperation = New System.Windows.Forms.TextBox()
        Me.lblOperation = New System.Windows.Forms.Label()
        Me.tbLieu = New System.Windows.Forms.TextBox()
        Me.lblLieuDeLoperation = New System.Windows.Forms.Label()
        Me.cbTypeOp = New System.Windows.Forms.ComboBox()
        Me.lblTypeDoperation = New System.Windows.Forms.Label()
        Me.btExportInvent = New System.Windows.Forms.Button()
        Me.gbResult.SuspendLayout
        CType(Me.fgResult,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.szDialog,System.ComponentModel.ISupportInitialize).BeginInit
        Me.szDialog.SuspendLayout
        CType(Me.C1StatusBar1,System.ComponentModel.ISupportInitialize).BeginInit
        Me.GroupBoxFiltrage.SuspendLayout
        Me.SuspendLayout
        '
        'elemSel
        '
        resources.ApplyResources(Me.elemSel, "elemSel")
        '
        'lblNoResult
        '
        resources.ApplyResources(Me.lblNoResult, "lblNoResult")
        '
        'btSearch
        '
        resources.ApplyResources(Me.btSearch, "btSearch")
        '
        'gbResult
        '
        resources.ApplyResources(Me.gbResult, "gbResult")
        '
        'fgResult
        '
        Me.fgResult.Rows.Count = 3
        Me.fgResult.Rows.DefaultSize = 17
        resources.ApplyResources(Me.fgResult, "fgResult")
        Me.fgResult.StyleInfo = resources.GetString("fgResult.StyleInfo")
        Me.fgResult.Tree.Column = 0
        Me.fgResult.Tree.Style = C1.Win.C1FlexGrid.TreeStyleFlags.None
        '
        'szDialog
        '
        Me.szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.None
        Me.szDialog.Controls.Add(Me.btExportInvent)
        Me.szDialog.Controls.Add(Me.GroupBoxFiltrage)
        Me.szDialog.Controls.Add(Me.btDelete)
        Me.szDialog.GridDefinition = resources.GetString("szDialog.GridDefinition")
        resources.ApplyResources(Me.szDialog, "szDialog")
        Me.szDialog.Controls.SetChildIndex(Me.btClose, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btPrint, 0)
        Me.szDialog.Controls.SetChildIndex(Me.gbResult, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btSearch, 0)
        Me.szDialog.Controls.SetChildIndex(Me.lblNoResult, 0)
        Me.szDialog.Controls.SetChildIndex(Me.elemSel, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btDelete, 0)
        Me.szDialog.Controls.SetChildIndex(Me.GroupBoxFiltrage, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btExportInvent, 0)
        '
        'btClose
        '
        resources.ApplyResources(Me.btClose, "btClose")
        '
        'btPrint
        '
        resources.ApplyResources(Me.btPrint, "btPrint")
        '
        'C1StatusBar1
        '
        Me.C1StatusBar1.Location = New System.Drawing.Point(0, 472)
        Me.C1StatusBar1.Size = New System.Drawing.Size(619, 23)
        '
        'ucDateSel
        '
        Me.ucDateSel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ucDateSel.IsReadOnly = false
        resources.ApplyResources(Me.ucDateSel, "ucDateSel")
        Me.ucDateSel.Name = "ucDateSel"
        Me.ucDateSel.TitleBold = false
        Me.ucDateSel.TitleText = "&Période:"
        '
        'btDelete
        '
        resources.ApplyResources(Me.btDelete, "btDelete")
        Me.btDelete.Name = "btDelete"
        '
        'GroupBoxFiltrage
        '
        Me.GroupBoxFiltrage.Controls.Add(Me.tbOperation)
        Me.GroupBoxFiltrage.Controls.Add(Me.lblOperation)
        Me.GroupBoxFiltrage.Controls.Add(Me.tbLieu)
        Me.GroupBoxFiltrage.Controls.Add(Me.lblLieuDeLoperation)
        Me.GroupBoxFiltrage.Controls.Add(Me.cbTypeOp)
        Me.GroupBoxFiltrage.Controls.Add(Me.lblTypeDoperation)
        Me.GroupBoxFiltrage.Controls.Add(Me.ucDateSel)
        resources.ApplyResources(Me.GroupBoxFiltrage, "GroupBoxFiltrage")
        Me.GroupBoxFiltrage.Name = "GroupBoxFiltrage"
        Me.GroupBoxFiltrage.TabStop = false
        '
        'tbOperation
        '
        resources.ApplyResources(Me.tbOperation, "tbOperation")
        Me.tbOperation.Name = "tbOperation"
        '
        'lblOperation
        '
        resources.ApplyResources(Me.lblOperation, "lblOperation")
        Me.lblOperation.Name = "lblOperation"
        '
        'tbLieu
        '
        resources.ApplyResources(Me.tbLieu, "tbLieu")
        Me.tbLieu.Name = "tbLieu"
        '
        'lblLieuDeLoperation
        '
        resources.ApplyResources(Me.lblLieuDeLoperation, "lblLieuDeLoperation")
        Me.lblLieuDeLoperation.Name = "lblLieuDeLoperation"
        '
        'cbTypeOp
        '
        Me.cbTypeOp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTypeOp.FormattingEnabled = true
        resources.ApplyResources(Me.cbTypeOp, "cbTypeOp")
        Me.cbTypeOp.Name = "cbTypeOp"
        '
        'lblTypeDoperation
        '
        resources.ApplyResources(Me.lblTypeDoperation, "lblTypeDoperation")
        Me.lblTypeDoperation.Name = "lblTypeDoperation"
        '
        'btExportInvent
        '
        resources.ApplyResources(Me.btExportInvent, "btExportInvent")
        Me.btExportInvent.Name = "btExportInvent"
        '
        'frmOperations
        '
        resources.ApplyResources(Me, "$this")
        Me.Name = "frmOperations"
        Me.gbResult.ResumeLayout(false)
        CType(Me.fgResult,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.szDialog,System.ComponentModel.ISupportInitialize).EndInit
        Me.szDialog.ResumeLayout(false)
        CType(Me.C1StatusBar1,System.ComponentModel.ISupportInitialize).EndInit
        Me.GroupBoxFiltrage.ResumeLayout(false)
        Me.GroupBoxFiltrage.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
End Class
