<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintBCOptions
	Inherits Syvoza.slBase.frmBaseDlg

	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	Private components As System.ComponentModel.IContainer

	'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
	'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
	'Ne la modifiez pas à l'aide de l'éditeur de code.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrintBCOptions))
		Me.btQtt = New System.Windows.Forms.Button()
		Me.btQttRest = New System.Windows.Forms.Button()
		Me.btQttRec = New System.Windows.Forms.Button()
		Me.btCancel = New System.Windows.Forms.Button()
		Me.GroupBox1 = New System.Windows.Forms.GroupBox()
		Me.btNoDetail = New System.Windows.Forms.Button()
		Me.pnlConsult = New System.Windows.Forms.Panel()
		Me.btListeArt = New System.Windows.Forms.Button()
		Me.pnlSaisie = New System.Windows.Forms.Panel()
		Me.btListeArt2 = New System.Windows.Forms.Button()
		Me.btQtt2 = New System.Windows.Forms.Button()
		Me.btNoDetail2 = New System.Windows.Forms.Button()
		Me.Label = New System.Windows.Forms.Label()
		Me.tbNbrPrint = New System.Windows.Forms.NumericUpDown()
		Me.chkPVM = New System.Windows.Forms.CheckBox()
		Me.chkPAM = New System.Windows.Forms.CheckBox()
		Me.chkProforma = New System.Windows.Forms.CheckBox()
		Me.UcPrinterList1 = New Syvoza.slCommun.ucPrinterList()
		Me.UcPrintOrientation = New Syvoza.slCommun.ucOrientation()
		Me.GroupBox1.SuspendLayout()
		Me.pnlConsult.SuspendLayout()
		Me.pnlSaisie.SuspendLayout()
		CType(Me.tbNbrPrint, System.ComponentModel.ISupportInitialize).BeginInit()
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
		'pnlSaisie
		'
		Me.pnlSaisie.Controls.Add(Me.btListeArt2)
		Me.pnlSaisie.Controls.Add(Me.btQtt2)
		Me.pnlSaisie.Controls.Add(Me.btNoDetail2)
		resources.ApplyResources(Me.pnlSaisie, "pnlSaisie")
		Me.pnlSaisie.Name = "pnlSaisie"
		'
		'btListeArt2
		'
		resources.ApplyResources(Me.btListeArt2, "btListeArt2")
		Me.btListeArt2.Name = "btListeArt2"
		'
		'btQtt2
		'
		resources.ApplyResources(Me.btQtt2, "btQtt2")
		Me.btQtt2.Name = "btQtt2"
		Me.tTip.SetToolTip(Me.btQtt2, resources.GetString("btQtt2.ToolTip"))
		'
		'btNoDetail2
		'
		resources.ApplyResources(Me.btNoDetail2, "btNoDetail2")
		Me.btNoDetail2.Name = "btNoDetail2"
		Me.tTip.SetToolTip(Me.btNoDetail2, resources.GetString("btNoDetail2.ToolTip"))
		'
		'Label
		'
		resources.ApplyResources(Me.Label, "Label")
		Me.Label.Name = "Label"
		'
		'tbNbrPrint
		'
		resources.ApplyResources(Me.tbNbrPrint, "tbNbrPrint")
		Me.tbNbrPrint.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
		Me.tbNbrPrint.Name = "tbNbrPrint"
		Me.tbNbrPrint.Value = New Decimal(New Integer() {1, 0, 0, 0})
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
		'chkProforma
		'
		Me.chkProforma.ForeColor = System.Drawing.SystemColors.ControlText
		resources.ApplyResources(Me.chkProforma, "chkProforma")
		Me.chkProforma.Name = "chkProforma"
		'
		'UcPrinterList1
		'
		resources.ApplyResources(Me.UcPrinterList1, "UcPrinterList1")
		Me.UcPrinterList1.Name = "UcPrinterList1"
		'
		'UcPrintOrientation
		'
		resources.ApplyResources(Me.UcPrintOrientation, "UcPrintOrientation")
		Me.UcPrintOrientation.Name = "UcPrintOrientation"
		Me.UcPrintOrientation.Orientation = Syvoza.slCommun.defs.EPrintMode.pmRowFirst
		'
		'frmPrintBCOptions
		'
		Me.BackgroundColor = Global.System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.CancelButton = Me.btCancel
		resources.ApplyResources(Me, "$this")
		Me.Controls.Add(Me.UcPrintOrientation)
		Me.Controls.Add(Me.UcPrinterList1)
		Me.Controls.Add(Me.chkProforma)
		Me.Controls.Add(Me.chkPVM)
		Me.Controls.Add(Me.chkPAM)
		Me.Controls.Add(Me.Label)
		Me.Controls.Add(Me.tbNbrPrint)
		Me.Controls.Add(Me.pnlSaisie)
		Me.Controls.Add(Me.btCancel)
		Me.Controls.Add(Me.pnlConsult)
		Me.Name = "frmPrintBCOptions"
		Me.GroupBox1.ResumeLayout(False)
		Me.pnlConsult.ResumeLayout(False)
		Me.pnlSaisie.ResumeLayout(False)
		CType(Me.tbNbrPrint, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents btQtt As System.Windows.Forms.Button
	Friend WithEvents btQttRest As System.Windows.Forms.Button
	Friend WithEvents btQttRec As System.Windows.Forms.Button
	Friend WithEvents btCancel As System.Windows.Forms.Button
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents pnlConsult As System.Windows.Forms.Panel
	Friend WithEvents pnlSaisie As System.Windows.Forms.Panel
	Friend WithEvents btNoDetail2 As System.Windows.Forms.Button
	Friend WithEvents btQtt2 As System.Windows.Forms.Button
	Friend WithEvents btListeArt As System.Windows.Forms.Button
	Friend WithEvents btListeArt2 As System.Windows.Forms.Button
	Friend WithEvents Label As System.Windows.Forms.Label
	Friend WithEvents tbNbrPrint As System.Windows.Forms.NumericUpDown
	Friend WithEvents chkPVM As System.Windows.Forms.CheckBox
	Friend WithEvents chkPAM As System.Windows.Forms.CheckBox
	Friend WithEvents chkProforma As System.Windows.Forms.CheckBox
	Friend WithEvents UcPrinterList1 As Syvoza.slCommun.ucPrinterList
	Friend WithEvents UcPrintOrientation As Syvoza.slCommun.ucOrientation
	Friend WithEvents btNoDetail As Button
End Class
