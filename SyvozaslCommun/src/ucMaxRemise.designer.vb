<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucMaxRemise
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucMaxRemise))
        Me.chkUseMaxRemise = New System.Windows.Forms.CheckBox
        Me.gbOpbMaxRemise = New System.Windows.Forms.GroupBox
        Me.tbPassword = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.tbMaxRemise = New C1.Win.C1Input.C1TextBox
        Me.lblMax = New System.Windows.Forms.Label
        Me.chkAllowMagChange = New System.Windows.Forms.CheckBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.gbOpbMaxRemise.SuspendLayout()
        CType(Me.tbMaxRemise, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkUseMaxRemise
        '
        resources.ApplyResources(Me.chkUseMaxRemise, "chkUseMaxRemise")
        Me.chkUseMaxRemise.Name = "chkUseMaxRemise"
        Me.ToolTip1.SetToolTip(Me.chkUseMaxRemise, resources.GetString("chkUseMaxRemise.ToolTip"))
        Me.chkUseMaxRemise.UseVisualStyleBackColor = True
        '
        'gbOpbMaxRemise
        '
        Me.gbOpbMaxRemise.Controls.Add(Me.tbPassword)
        Me.gbOpbMaxRemise.Controls.Add(Me.Label1)
        Me.gbOpbMaxRemise.Controls.Add(Me.tbMaxRemise)
        Me.gbOpbMaxRemise.Controls.Add(Me.lblMax)
        resources.ApplyResources(Me.gbOpbMaxRemise, "gbOpbMaxRemise")
        Me.gbOpbMaxRemise.Name = "gbOpbMaxRemise"
        Me.gbOpbMaxRemise.TabStop = False
        '
        'tbPassword
        '
        Me.tbPassword.CausesValidation = False
        resources.ApplyResources(Me.tbPassword, "tbPassword")
        Me.tbPassword.Name = "tbPassword"
        Me.ToolTip1.SetToolTip(Me.tbPassword, resources.GetString("tbPassword.ToolTip"))
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'tbMaxRemise
        '
        Me.tbMaxRemise.DataType = GetType(Double)
        resources.ApplyResources(Me.tbMaxRemise, "tbMaxRemise")
        Me.tbMaxRemise.Name = "tbMaxRemise"
        Me.tbMaxRemise.Tag = Nothing
        Me.ToolTip1.SetToolTip(Me.tbMaxRemise, resources.GetString("tbMaxRemise.ToolTip"))
        '
        'lblMax
        '
        resources.ApplyResources(Me.lblMax, "lblMax")
        Me.lblMax.Name = "lblMax"
        '
        'chkAllowMagChange
        '
        resources.ApplyResources(Me.chkAllowMagChange, "chkAllowMagChange")
        Me.chkAllowMagChange.Name = "chkAllowMagChange"
        Me.ToolTip1.SetToolTip(Me.chkAllowMagChange, resources.GetString("chkAllowMagChange.ToolTip"))
        Me.chkAllowMagChange.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "Options de remise"
        '
        'ucMaxRemise
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.chkAllowMagChange)
        Me.Controls.Add(Me.chkUseMaxRemise)
        Me.Controls.Add(Me.gbOpbMaxRemise)
        Me.Name = "ucMaxRemise"
        Me.gbOpbMaxRemise.ResumeLayout(False)
        Me.gbOpbMaxRemise.PerformLayout()
        CType(Me.tbMaxRemise, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkUseMaxRemise As System.Windows.Forms.CheckBox
    Friend WithEvents gbOpbMaxRemise As System.Windows.Forms.GroupBox
    Friend WithEvents lblMax As System.Windows.Forms.Label
    Friend WithEvents tbMaxRemise As C1.Win.C1Input.C1TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkAllowMagChange As System.Windows.Forms.CheckBox
    Friend WithEvents tbPassword As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
