<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSaveBCOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSaveBCOptions))
        Me.btQtt = New System.Windows.Forms.Button()
        Me.btQttRest = New System.Windows.Forms.Button()
        Me.btQttRec = New System.Windows.Forms.Button()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btNoDetail = New System.Windows.Forms.Button()
        Me.pnlConsult = New System.Windows.Forms.Panel()
        Me.btListeArt = New System.Windows.Forms.Button()
        Me.chkPVM = New System.Windows.Forms.CheckBox()
        Me.chkPAM = New System.Windows.Forms.CheckBox()
        Me.UcPrintOrientation = New slCommun.ucOrientation()
        Me.chkProforma = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.pnlConsult.SuspendLayout()
        Me.SuspendLayout()
        '
        'btQtt
        '
        resources.ApplyResources(Me.btQtt, "btQtt")
        Me.btQtt.Name = "btQtt"
        Me.tTip.SetToolTip(Me.btQtt, resources.GetString("btQtt.ToolTip"))
        '
        'btQttRest
        '
        resources.ApplyResources(Me.btQttRest, "btQttRest")
        Me.btQttRest.Name = "btQttRest"
        Me.tTip.SetToolTip(Me.btQttRest, resources.GetString("btQttRest.ToolTip"))
        '
        'btQttRec
        '
        resources.ApplyResources(Me.btQttRec, "btQttRec")
        Me.btQttRec.Name = "btQttRec"
        Me.tTip.SetToolTip(Me.btQttRec, resources.GetString("btQttRec.ToolTip"))
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btCancel, "btCancel")
        Me.btCancel.Name = "btCancel"
        Me.tTip.SetToolTip(Me.btCancel, resources.GetString("btCancel.ToolTip"))
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btQtt)
        Me.GroupBox1.Controls.Add(Me.btQttRest)
        Me.GroupBox1.Controls.Add(Me.btQttRec)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'btNoDetail
        '
        resources.ApplyResources(Me.btNoDetail, "btNoDetail")
        Me.btNoDetail.Name = "btNoDetail"
        Me.tTip.SetToolTip(Me.btNoDetail, resources.GetString("btNoDetail.ToolTip"))
        '
        'pnlConsult
        '
        Me.pnlConsult.Controls.Add(Me.btListeArt)
        Me.pnlConsult.Controls.Add(Me.btNoDetail)
        Me.pnlConsult.Controls.Add(Me.GroupBox1)
        resources.ApplyResources(Me.pnlConsult, "pnlConsult")
        Me.pnlConsult.Name = "pnlConsult"
        '
        'btListeArt
        '
        resources.ApplyResources(Me.btListeArt, "btListeArt")
        Me.btListeArt.Name = "btListeArt"
        '
        'chkPVM
        '
        Me.chkPVM.Checked = True
        Me.chkPVM.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPVM.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.chkPVM, "chkPVM")
        Me.chkPVM.Name = "chkPVM"
        '
        'chkPAM
        '
        Me.chkPAM.Checked = True
        Me.chkPAM.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPAM.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.chkPAM, "chkPAM")
        Me.chkPAM.Name = "chkPAM"
        '
        'UcPrintOrientation
        '
        resources.ApplyResources(Me.UcPrintOrientation, "UcPrintOrientation")
        Me.UcPrintOrientation.Name = "UcPrintOrientation"
        Me.UcPrintOrientation.Orientation = slCommun.defs.EPrintMode.Landscape
        '
        'chkProforma
        '
        Me.chkProforma.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.chkProforma, "chkProforma")
        Me.chkProforma.Name = "chkProforma"
        '
        'frmSaveBCOptions
        '
        Me.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CancelButton = Me.btCancel
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.chkProforma)
        Me.Controls.Add(Me.UcPrintOrientation)
        Me.Controls.Add(Me.chkPVM)
        Me.Controls.Add(Me.chkPAM)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.pnlConsult)
        Me.Name = "frmSaveBCOptions"
        Me.GroupBox1.ResumeLayout(False)
        Me.pnlConsult.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btQtt As System.Windows.Forms.Button
    Friend WithEvents btQttRest As System.Windows.Forms.Button
    Friend WithEvents btQttRec As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents pnlConsult As System.Windows.Forms.Panel
    Friend WithEvents btListeArt As System.Windows.Forms.Button
    Friend WithEvents chkPVM As System.Windows.Forms.CheckBox
    Friend WithEvents chkPAM As System.Windows.Forms.CheckBox
    Friend WithEvents UcPrintOrientation As slCommun.ucOrientation
    Friend WithEvents chkProforma As System.Windows.Forms.CheckBox
    Friend WithEvents btNoDetail As System.Windows.Forms.Button
End Class
