<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCaisseStatPrint
    Inherits Syvoza.slBase.frmBaseDlg

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCaisseStatPrint))
        Me.chkPrintAllMags = New System.Windows.Forms.CheckBox()
        Me.grpDest = New System.Windows.Forms.GroupBox()
        Me.rbPDF = New System.Windows.Forms.RadioButton()
        Me.rbExcel = New System.Windows.Forms.RadioButton()
        Me.rbPrinter = New System.Windows.Forms.RadioButton()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.btOK = New System.Windows.Forms.Button()
        Me.lblDirInfo = New System.Windows.Forms.Label()
        Me.grpDest.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkPrintAllMags
        '
        resources.ApplyResources(Me.chkPrintAllMags, "chkPrintAllMags")
        Me.chkPrintAllMags.Name = "chkPrintAllMags"
        Me.chkPrintAllMags.UseVisualStyleBackColor = True
        '
        'grpDest
        '
        Me.grpDest.Controls.Add(Me.rbPDF)
        Me.grpDest.Controls.Add(Me.rbExcel)
        Me.grpDest.Controls.Add(Me.rbPrinter)
        resources.ApplyResources(Me.grpDest, "grpDest")
        Me.grpDest.Name = "grpDest"
        Me.grpDest.TabStop = False
        '
        'rbPDF
        '
        resources.ApplyResources(Me.rbPDF, "rbPDF")
        Me.rbPDF.Name = "rbPDF"
        Me.rbPDF.TabStop = True
        Me.rbPDF.UseVisualStyleBackColor = True
        '
        'rbExcel
        '
        resources.ApplyResources(Me.rbExcel, "rbExcel")
        Me.rbExcel.Name = "rbExcel"
        Me.rbExcel.TabStop = True
        Me.rbExcel.UseVisualStyleBackColor = True
        '
        'rbPrinter
        '
        resources.ApplyResources(Me.rbPrinter, "rbPrinter")
        Me.rbPrinter.Checked = True
        Me.rbPrinter.Name = "rbPrinter"
        Me.rbPrinter.TabStop = True
        Me.rbPrinter.UseVisualStyleBackColor = True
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
        'lblDirInfo
        '
        resources.ApplyResources(Me.lblDirInfo, "lblDirInfo")
        Me.lblDirInfo.ForeColor = System.Drawing.Color.Black
        Me.lblDirInfo.Name = "lblDirInfo"
        '
        'frmCaisseStatPrint
        '
        Me.AcceptButton = Me.btOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btCancel
        Me.Controls.Add(Me.lblDirInfo)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.grpDest)
        Me.Controls.Add(Me.chkPrintAllMags)
        Me.Name = "frmCaisseStatPrint"
        Me.grpDest.ResumeLayout(False)
        Me.grpDest.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
	Friend WithEvents chkPrintAllMags As System.Windows.Forms.CheckBox
    Friend WithEvents grpDest As System.Windows.Forms.GroupBox
    Friend WithEvents rbPrinter As System.Windows.Forms.RadioButton
    Friend WithEvents rbPDF As System.Windows.Forms.RadioButton
    Friend WithEvents rbExcel As System.Windows.Forms.RadioButton
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents lblDirInfo As System.Windows.Forms.Label
End Class
