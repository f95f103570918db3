Imports Syvoza.slBase
Imports Syvoza.slCommun


Partial Class frmSaveBLOptions
    Inherits frmBaseDlg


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

    Friend WithEvents gbPrintOpt As System.Windows.Forms.GroupBox
    Friend WithEvents chkPVM As System.Windows.Forms.CheckBox
    Friend WithEvents chkPAM As System.Windows.Forms.CheckBox
    Friend WithEvents btListeMod As System.Windows.Forms.Button
    Friend WithEvents btGrilleArt As System.Windows.Forms.Button
    Friend WithEvents chkPABrut As System.Windows.Forms.CheckBox
    Friend WithEvents btListeArt As System.Windows.Forms.Button
    Friend WithEvents UcPrintOrientation As slCommun.ucOrientation
    Friend WithEvents btCancel As System.Windows.Forms.Button
    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSaveBLOptions))
        Me.gbPrintOpt = New System.Windows.Forms.GroupBox
        Me.chkPABrut = New System.Windows.Forms.CheckBox
        Me.chkPVM = New System.Windows.Forms.CheckBox
        Me.chkPAM = New System.Windows.Forms.CheckBox
        Me.btListeMod = New System.Windows.Forms.Button
        Me.btGrilleArt = New System.Windows.Forms.Button
        Me.btCancel = New System.Windows.Forms.Button
        Me.btListeArt = New System.Windows.Forms.Button
        Me.UcPrintOrientation = New slCommun.ucOrientation
        Me.gbPrintOpt.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbPrintOpt
        '
        Me.gbPrintOpt.Controls.Add(Me.chkPABrut)
        Me.gbPrintOpt.Controls.Add(Me.chkPVM)
        Me.gbPrintOpt.Controls.Add(Me.chkPAM)
        Me.gbPrintOpt.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbPrintOpt.ForeColor = System.Drawing.Color.Blue
        resources.ApplyResources(Me.gbPrintOpt, "gbPrintOpt")
        Me.gbPrintOpt.Name = "gbPrintOpt"
        Me.gbPrintOpt.TabStop = False
        '
        'chkPABrut
        '
        Me.chkPABrut.Checked = True
        Me.chkPABrut.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPABrut.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.chkPABrut, "chkPABrut")
        Me.chkPABrut.Name = "chkPABrut"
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
        'btListeMod
        '
        resources.ApplyResources(Me.btListeMod, "btListeMod")
        Me.btListeMod.Name = "btListeMod"
        '
        'btGrilleArt
        '
        resources.ApplyResources(Me.btGrilleArt, "btGrilleArt")
        Me.btGrilleArt.Name = "btGrilleArt"
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btCancel, "btCancel")
        Me.btCancel.Name = "btCancel"
        '
        'btListeArt
        '
        resources.ApplyResources(Me.btListeArt, "btListeArt")
        Me.btListeArt.Name = "btListeArt"
        '
        'UcPrintOrientation
        '
        resources.ApplyResources(Me.UcPrintOrientation, "UcPrintOrientation")
        Me.UcPrintOrientation.Name = "UcPrintOrientation"
        Me.UcPrintOrientation.Orientation = slCommun.defs.EPrintMode.BMPProgLC3J
        '
        'frmSaveBLOptions
        '
        Me.CancelButton = Me.btCancel
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.UcPrintOrientation)
        Me.Controls.Add(Me.gbPrintOpt)
        Me.Controls.Add(Me.btListeArt)
        Me.Controls.Add(Me.btListeMod)
        Me.Controls.Add(Me.btGrilleArt)
        Me.Controls.Add(Me.btCancel)
        Me.Name = "frmSaveBLOptions"
        Me.gbPrintOpt.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
