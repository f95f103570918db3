<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintRecapTicketOpt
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrintRecapTicketOpt))
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkAvAc = New System.Windows.Forms.CheckBox
        Me.chkCC = New System.Windows.Forms.CheckBox
        Me.chkChq = New System.Windows.Forms.CheckBox
        Me.chkEsp = New System.Windows.Forms.CheckBox
        Me.btCancel = New System.Windows.Forms.Button
        Me.btOK = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'chkAvAc
        '
        resources.ApplyResources(Me.chkAvAc, "chkAvAc")
        Me.chkAvAc.Name = "chkAvAc"
        Me.chkAvAc.UseVisualStyleBackColor = True
        '
        'chkCC
        '
        resources.ApplyResources(Me.chkCC, "chkCC")
        Me.chkCC.Name = "chkCC"
        Me.chkCC.UseVisualStyleBackColor = True
        '
        'chkChq
        '
        resources.ApplyResources(Me.chkChq, "chkChq")
        Me.chkChq.Name = "chkChq"
        Me.chkChq.UseVisualStyleBackColor = True
        '
        'chkEsp
        '
        resources.ApplyResources(Me.chkEsp, "chkEsp")
        Me.chkEsp.Name = "chkEsp"
        Me.chkEsp.UseVisualStyleBackColor = True
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btCancel, "btCancel")
        Me.btCancel.Name = "btCancel"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'btOK
        '
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.btOK, "btOK")
        Me.btOK.Name = "btOK"
        Me.btOK.UseVisualStyleBackColor = True
        '
        'frmPrintRecapTicketOpt
        '
        Me.AcceptButton = Me.btOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DarkGray
        Me.CancelButton = Me.btCancel
        Me.ControlBox = False
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.chkEsp)
        Me.Controls.Add(Me.chkChq)
        Me.Controls.Add(Me.chkCC)
        Me.Controls.Add(Me.chkAvAc)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmPrintRecapTicketOpt"
        Me.VisualStyleHolder = C1.Win.C1Ribbon.VisualStyle.Office2007Blue
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkAvAc As System.Windows.Forms.CheckBox
    Friend WithEvents chkCC As System.Windows.Forms.CheckBox
    Friend WithEvents chkChq As System.Windows.Forms.CheckBox
    Friend WithEvents chkEsp As System.Windows.Forms.CheckBox
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btOK As System.Windows.Forms.Button
End Class
