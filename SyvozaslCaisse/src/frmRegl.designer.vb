<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegl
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents btEsp As System.Windows.Forms.Button
    Friend WithEvents btChq As System.Windows.Forms.Button
    Friend WithEvents btCarte As System.Windows.Forms.Button
    Friend WithEvents btDiff As System.Windows.Forms.Button
    Friend WithEvents btCompose As System.Windows.Forms.Button
    Friend WithEvents btDevis As System.Windows.Forms.Button
    Friend WithEvents btDevise As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRegl))
        Me.btEsp = New System.Windows.Forms.Button
        Me.btChq = New System.Windows.Forms.Button
        Me.btCarte = New System.Windows.Forms.Button
        Me.btDiff = New System.Windows.Forms.Button
        Me.btCompose = New System.Windows.Forms.Button
        Me.btDevise = New System.Windows.Forms.Button
        Me.btDevis = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'btEsp
        '
        Me.btEsp.Image = My.Resources.Resources.money_32
        resources.ApplyResources(Me.btEsp, "btEsp")
        Me.btEsp.Name = "btEsp"
        Me.btEsp.UseVisualStyleBackColor = True
        '
        'btChq
        '
        Me.btChq.Image = My.Resources.Resources.cheque_32
        resources.ApplyResources(Me.btChq, "btChq")
        Me.btChq.Name = "btChq"
        Me.btChq.UseVisualStyleBackColor = True
        '
        'btCarte
        '
        resources.ApplyResources(Me.btCarte, "btCarte")
        Me.btCarte.Name = "btCarte"
        Me.btCarte.UseVisualStyleBackColor = True
        '
        'btDiff
        '
        Me.btDiff.Image = My.Resources.Resources.baskey_full
        resources.ApplyResources(Me.btDiff, "btDiff")
        Me.btDiff.Name = "btDiff"
        Me.btDiff.UseVisualStyleBackColor = True
        '
        'btCompose
        '
        Me.btCompose.Image = My.Resources.Resources.ReglComp_32
        resources.ApplyResources(Me.btCompose, "btCompose")
        Me.btCompose.Name = "btCompose"
        Me.btCompose.UseVisualStyleBackColor = True
        '
        'btDevise
        '
        Me.btDevise.Image = My.Resources.Resources.Dollar
        resources.ApplyResources(Me.btDevise, "btDevise")
        Me.btDevise.Name = "btDevise"
        Me.btDevise.UseVisualStyleBackColor = True
        '
        'btDevis
        '
        Me.btDevis.Image = My.Resources.Resources.Devis_32
        resources.ApplyResources(Me.btDevis, "btDevis")
        Me.btDevis.Name = "btDevis"
        Me.btDevis.UseVisualStyleBackColor = True
        '
        'frmRegl
        '
        resources.ApplyResources(Me, "$this")
        Me.ControlBox = False
        Me.Controls.Add(Me.btDevis)
        Me.Controls.Add(Me.btDiff)
        Me.Controls.Add(Me.btCompose)
        Me.Controls.Add(Me.btDevise)
        Me.Controls.Add(Me.btCarte)
        Me.Controls.Add(Me.btChq)
        Me.Controls.Add(Me.btEsp)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmRegl"
        Me.ResumeLayout(False)

    End Sub

End Class
