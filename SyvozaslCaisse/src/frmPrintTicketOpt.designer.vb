Partial Class frmPrintTicketOpt
    Inherits Syvoza.slBase.frmBaseDlg

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrintTicketOpt))
        Me.btNormal = New System.Windows.Forms.Button
        Me.btFacture = New System.Windows.Forms.Button
        Me.btCadeau = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'btNormal
        '
        Me.btNormal.BackColor = System.Drawing.SystemColors.Control
        Me.btNormal.DialogResult = System.Windows.Forms.DialogResult.Yes
        resources.ApplyResources(Me.btNormal, "btNormal")
        Me.btNormal.Name = "btNormal"
        Me.btNormal.UseVisualStyleBackColor = False
        '
        'btFacture
        '
        Me.btFacture.DialogResult = System.Windows.Forms.DialogResult.Yes
        resources.ApplyResources(Me.btFacture, "btFacture")
        Me.btFacture.Name = "btFacture"
        '
        'btCadeau
        '
        Me.btCadeau.DialogResult = System.Windows.Forms.DialogResult.Yes
        resources.ApplyResources(Me.btCadeau, "btCadeau")
        Me.btCadeau.Name = "btCadeau"
        '
        'frmPrintTicketOpt
        '
        resources.ApplyResources(Me, "$this")
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Controls.Add(Me.btCadeau)
        Me.Controls.Add(Me.btFacture)
        Me.Controls.Add(Me.btNormal)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeepDialogPosition = False
        Me.Name = "frmPrintTicketOpt"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btNormal As System.Windows.Forms.Button
    Friend WithEvents btFacture As System.Windows.Forms.Button
    Friend WithEvents btCadeau As System.Windows.Forms.Button
End Class
