<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptionsExt
    Inherits Syvoza.slBase.frmBaseDlg

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOptionsExt))
        Me.btCancel = New System.Windows.Forms.Button
        Me.btOK = New System.Windows.Forms.Button
        Me.pnlFidel = New System.Windows.Forms.Panel
        Me.btDefaultFidel = New System.Windows.Forms.Button
        Me.chkUseFidel = New System.Windows.Forms.CheckBox
        Me.UcFormuleFidel1 = New Syvoza.slFidele.ucFormuleFidel
        Me.tbDrawerPass = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.ucMaxRemise1 = New Syvoza.slCommun.ucMaxRemise
        Me.btTVALocale = New System.Windows.Forms.Button
        Me.pnlFidel.SuspendLayout()
        Me.SuspendLayout()
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btCancel, "btCancel")
        Me.btCancel.Name = "btCancel"
        '
        'btOK
        '
        resources.ApplyResources(Me.btOK, "btOK")
        Me.btOK.Name = "btOK"
        '
        'pnlFidel
        '
        Me.pnlFidel.Controls.Add(Me.btDefaultFidel)
        Me.pnlFidel.Controls.Add(Me.chkUseFidel)
        Me.pnlFidel.Controls.Add(Me.UcFormuleFidel1)
        resources.ApplyResources(Me.pnlFidel, "pnlFidel")
        Me.pnlFidel.Name = "pnlFidel"
        '
        'btDefaultFidel
        '
        resources.ApplyResources(Me.btDefaultFidel, "btDefaultFidel")
        Me.btDefaultFidel.Name = "btDefaultFidel"
        Me.tTip.SetToolTip(Me.btDefaultFidel, resources.GetString("btDefaultFidel.ToolTip"))
        '
        'chkUseFidel
        '
        resources.ApplyResources(Me.chkUseFidel, "chkUseFidel")
        Me.chkUseFidel.Name = "chkUseFidel"
        '
        'UcFormuleFidel1
        '
        resources.ApplyResources(Me.UcFormuleFidel1, "UcFormuleFidel1")
        Me.UcFormuleFidel1.Name = "UcFormuleFidel1"
        '
        'tbDrawerPass
        '
        resources.ApplyResources(Me.tbDrawerPass, "tbDrawerPass")
        Me.tbDrawerPass.Name = "tbDrawerPass"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'ucMaxRemise1
        '
        resources.ApplyResources(Me.ucMaxRemise1, "ucMaxRemise1")
        Me.ucMaxRemise1.Name = "ucMaxRemise1"
        '
        'btTVALocale
        '
        resources.ApplyResources(Me.btTVALocale, "btTVALocale")
        Me.btTVALocale.Name = "btTVALocale"
        '
        'frmOptionsExt
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DarkGray
        Me.CancelButton = Me.btCancel
        Me.Controls.Add(Me.btTVALocale)
        Me.Controls.Add(Me.ucMaxRemise1)
        Me.Controls.Add(Me.tbDrawerPass)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.pnlFidel)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpIndex = Syvoza.slBase.HelpPage.OptionsExtendedDlg
        Me.Name = "frmOptionsExt"
        Me.VisualStyleHolder = C1.Win.C1Ribbon.VisualStyle.Custom
        Me.pnlFidel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents pnlFidel As System.Windows.Forms.Panel
    Friend WithEvents btDefaultFidel As System.Windows.Forms.Button
    Friend WithEvents chkUseFidel As System.Windows.Forms.CheckBox
    Friend WithEvents UcFormuleFidel1 As Syvoza.slFidele.ucFormuleFidel
    Friend WithEvents tbDrawerPass As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ucMaxRemise1 As New Syvoza.slCommun.ucMaxRemise
    Friend WithEvents btTVALocale As System.Windows.Forms.Button
End Class
