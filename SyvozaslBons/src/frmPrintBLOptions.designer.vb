<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintBLOptions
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

    Friend WithEvents gbPrintOpt As System.Windows.Forms.GroupBox
    Friend WithEvents chkPVM As System.Windows.Forms.CheckBox
    Friend WithEvents chkPANet As System.Windows.Forms.CheckBox
    Friend WithEvents btListeMod As System.Windows.Forms.Button
    Friend WithEvents btGrilleArt As System.Windows.Forms.Button
    Friend WithEvents chkPABrut As System.Windows.Forms.CheckBox
    Friend WithEvents btListeArt As System.Windows.Forms.Button
    Friend WithEvents tbNbrPrint As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label As System.Windows.Forms.Label
    Friend WithEvents UcPrintOrientation As Syvoza.slCommun.ucOrientation
    Friend WithEvents UcPrinterList1 As slCommun.ucPrinterList
    Friend WithEvents btCancel As System.Windows.Forms.Button

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrintBLOptions))
        Me.gbPrintOpt = New System.Windows.Forms.GroupBox
        Me.chkPABrut = New System.Windows.Forms.CheckBox
        Me.chkPVM = New System.Windows.Forms.CheckBox
        Me.chkPANet = New System.Windows.Forms.CheckBox
        Me.btListeMod = New System.Windows.Forms.Button
        Me.btGrilleArt = New System.Windows.Forms.Button
        Me.btCancel = New System.Windows.Forms.Button
        Me.btListeArt = New System.Windows.Forms.Button
        Me.tbNbrPrint = New System.Windows.Forms.NumericUpDown
        Me.Label = New System.Windows.Forms.Label
        Me.UcPrintOrientation = New Syvoza.slCommun.ucOrientation
        Me.UcPrinterList1 = New Syvoza.slCommun.ucPrinterList
        Me.gbPrintOpt.SuspendLayout()
        CType(Me.tbNbrPrint, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbPrintOpt
        '
        Me.gbPrintOpt.Controls.Add(Me.chkPABrut)
        Me.gbPrintOpt.Controls.Add(Me.chkPVM)
        Me.gbPrintOpt.Controls.Add(Me.chkPANet)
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
        'chkPANet
        '
        Me.chkPANet.Checked = True
        Me.chkPANet.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPANet.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.chkPANet, "chkPANet")
        Me.chkPANet.Name = "chkPANet"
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
        'tbNbrPrint
        '
        resources.ApplyResources(Me.tbNbrPrint, "tbNbrPrint")
        Me.tbNbrPrint.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.tbNbrPrint.Name = "tbNbrPrint"
        Me.tbNbrPrint.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label
        '
        resources.ApplyResources(Me.Label, "Label")
        Me.Label.Name = "Label"
        '
        'UcPrintOrientation
        '
        resources.ApplyResources(Me.UcPrintOrientation, "UcPrintOrientation")
        Me.UcPrintOrientation.Name = "UcPrintOrientation"
        Me.UcPrintOrientation.Orientation = Syvoza.slCommun.defs.EPrintMode.printModeL
        '
        'UcPrinterList1
        '
        resources.ApplyResources(Me.UcPrinterList1, "UcPrinterList1")
        Me.UcPrinterList1.Name = "UcPrinterList1"
        '
        'frmPrintBLOptions
        '
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.btCancel
        Me.Controls.Add(Me.UcPrintOrientation)
        Me.Controls.Add(Me.UcPrinterList1)
        Me.Controls.Add(Me.gbPrintOpt)
        Me.Controls.Add(Me.Label)
        Me.Controls.Add(Me.btListeArt)
        Me.Controls.Add(Me.tbNbrPrint)
        Me.Controls.Add(Me.btListeMod)
        Me.Controls.Add(Me.btGrilleArt)
        Me.Controls.Add(Me.btCancel)
        Me.Name = "frmPrintBLOptions"
        Me.gbPrintOpt.ResumeLayout(False)
        CType(Me.tbNbrPrint, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
