<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintStockOpt
    Inherits Syvoza.slBase.frmBaseDlg

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents btCancel As System.Windows.Forms.Button

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbOrAuto As System.Windows.Forms.RadioButton
    Friend WithEvents rbOrPortrait As System.Windows.Forms.RadioButton
    Friend WithEvents rbOrLand As System.Windows.Forms.RadioButton
    Friend WithEvents btPrint As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrintStockOpt))
        Me.btCancel = New System.Windows.Forms.Button
        Me.btPrint = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.rbOrLand = New System.Windows.Forms.RadioButton
        Me.rbOrPortrait = New System.Windows.Forms.RadioButton
        Me.rbOrAuto = New System.Windows.Forms.RadioButton
        Me.btPrintDetailMod = New System.Windows.Forms.Button
        Me.btPrintDetailMag = New System.Windows.Forms.Button
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btCancel, "btCancel")
        Me.btCancel.Name = "btCancel"
        '
        'btPrint
        '
        Me.btPrint.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.btPrint, "btPrint")
        Me.btPrint.Name = "btPrint"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbOrLand)
        Me.GroupBox2.Controls.Add(Me.rbOrPortrait)
        Me.GroupBox2.Controls.Add(Me.rbOrAuto)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.ForeColor = System.Drawing.Color.Blue
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'rbOrLand
        '
        resources.ApplyResources(Me.rbOrLand, "rbOrLand")
        Me.rbOrLand.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rbOrLand.Name = "rbOrLand"
        '
        'rbOrPortrait
        '
        resources.ApplyResources(Me.rbOrPortrait, "rbOrPortrait")
        Me.rbOrPortrait.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rbOrPortrait.Name = "rbOrPortrait"
        '
        'rbOrAuto
        '
        Me.rbOrAuto.Checked = True
        resources.ApplyResources(Me.rbOrAuto, "rbOrAuto")
        Me.rbOrAuto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rbOrAuto.Name = "rbOrAuto"
        Me.rbOrAuto.TabStop = True
        '
        'btPrintDetailMod
        '
        Me.btPrintDetailMod.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.btPrintDetailMod, "btPrintDetailMod")
        Me.btPrintDetailMod.Name = "btPrintDetailMod"
        '
        'btPrintDetailMag
        '
        Me.btPrintDetailMag.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.btPrintDetailMag, "btPrintDetailMag")
        Me.btPrintDetailMag.Name = "btPrintDetailMag"
        '
        'frmPrintStockOpt
        '
        Me.AcceptButton = Me.btPrint
        resources.ApplyResources(Me, "$this")
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CancelButton = Me.btCancel
        Me.Controls.Add(Me.btPrintDetailMag)
        Me.Controls.Add(Me.btPrintDetailMod)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btPrint)
        Me.Controls.Add(Me.btCancel)
        Me.Name = "frmPrintStockOpt"
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btPrintDetailMod As System.Windows.Forms.Button
    Friend WithEvents btPrintDetailMag As System.Windows.Forms.Button
End Class
