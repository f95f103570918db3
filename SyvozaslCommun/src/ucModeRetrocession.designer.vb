<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucModeRetrocession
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucModeRetrocession))
        Me.cbTypeRetro = New System.Windows.Forms.ComboBox
        Me.lblTypeRetro = New System.Windows.Forms.Label
        Me.tbMarge = New C1.Win.C1Input.C1TextBox
        Me.lblMarge = New System.Windows.Forms.Label
        CType(Me.tbMarge, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cbTypeRetro
        '
        Me.cbTypeRetro.AccessibleDescription = Nothing
        Me.cbTypeRetro.AccessibleName = Nothing
        resources.ApplyResources(Me.cbTypeRetro, "cbTypeRetro")
        Me.cbTypeRetro.BackgroundImage = Nothing
        Me.cbTypeRetro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTypeRetro.Font = Nothing
        Me.cbTypeRetro.FormattingEnabled = True
        Me.cbTypeRetro.Name = "cbTypeRetro"
        '
        'lblTypeRetro
        '
        Me.lblTypeRetro.AccessibleDescription = Nothing
        Me.lblTypeRetro.AccessibleName = Nothing
        resources.ApplyResources(Me.lblTypeRetro, "lblTypeRetro")
        Me.lblTypeRetro.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblTypeRetro.Font = Nothing
        Me.lblTypeRetro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTypeRetro.Name = "lblTypeRetro"
        '
        'tbMarge
        '
        resources.ApplyResources(Me.tbMarge, "tbMarge")
        Me.tbMarge.AccessibleDescription = Nothing
        Me.tbMarge.AccessibleName = Nothing
        Me.tbMarge.BackgroundImage = Nothing
        Me.tbMarge.DataType = GetType(System.Double)
        Me.tbMarge.DisplayFormat.Inherit = CType(resources.GetObject("tbMarge.DisplayFormat.Inherit"), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.tbMarge.EditFormat.Inherit = CType(resources.GetObject("tbMarge.EditFormat.Inherit"), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.tbMarge.EditMask = Nothing
        Me.tbMarge.ErrorInfo.BeepOnError = CType(resources.GetObject("tbMarge.ErrorInfo.BeepOnError"), Boolean)
        Me.tbMarge.ErrorInfo.ErrorMessage = resources.GetString("tbMarge.ErrorInfo.ErrorMessage")
        Me.tbMarge.ErrorInfo.ErrorMessageCaption = resources.GetString("tbMarge.ErrorInfo.ErrorMessageCaption")
        Me.tbMarge.ErrorInfo.ShowErrorMessage = CType(resources.GetObject("tbMarge.ErrorInfo.ShowErrorMessage"), Boolean)
        Me.tbMarge.Font = Nothing
        Me.tbMarge.MaskInfo.AutoTabWhenFilled = CType(resources.GetObject("tbMarge.MaskInfo.AutoTabWhenFilled"), Boolean)
        Me.tbMarge.MaskInfo.CopyWithLiterals = CType(resources.GetObject("tbMarge.MaskInfo.CopyWithLiterals"), Boolean)
        Me.tbMarge.MaskInfo.Inherit = CType(resources.GetObject("tbMarge.MaskInfo.Inherit"), C1.Win.C1Input.MaskInfoInheritFlags)
        Me.tbMarge.MaskInfo.PromptChar = CType(resources.GetObject("tbMarge.MaskInfo.PromptChar"), Char)
        Me.tbMarge.MaskInfo.ShowLiterals = CType(resources.GetObject("tbMarge.MaskInfo.ShowLiterals"), C1.Win.C1Input.ShowLiteralsEnum)
        Me.tbMarge.MaskInfo.StoredEmptyChar = CType(resources.GetObject("tbMarge.MaskInfo.StoredEmptyChar"), Char)
        Me.tbMarge.Name = "tbMarge"
        Me.tbMarge.ParseInfo.DateTimeStyle = CType(resources.GetObject("tbMarge.ParseInfo.DateTimeStyle"), C1.Win.C1Input.DateTimeStyleFlags)
        Me.tbMarge.ParseInfo.Inherit = CType(resources.GetObject("tbMarge.ParseInfo.Inherit"), C1.Win.C1Input.ParseInfoInheritFlags)
        Me.tbMarge.ParseInfo.NumberStyle = CType(resources.GetObject("tbMarge.ParseInfo.NumberStyle"), C1.Win.C1Input.NumberStyleFlags)
        Me.tbMarge.PostValidation.Inherit = CType(resources.GetObject("tbMarge.PostValidation.Inherit"), C1.Win.C1Input.PostValidationInheritFlags)
        Me.tbMarge.PostValidation.Validation = CType(resources.GetObject("tbMarge.PostValidation.Validation"), C1.Win.C1Input.PostValidationTypeEnum)
        Me.tbMarge.PreValidation.Inherit = CType(resources.GetObject("tbMarge.PreValidation.Inherit"), C1.Win.C1Input.PreValidationInheritFlags)
        Me.tbMarge.PreValidation.ItemSeparator = resources.GetString("tbMarge.PreValidation.ItemSeparator")
        Me.tbMarge.PreValidation.PatternString = resources.GetString("tbMarge.PreValidation.PatternString")
        Me.tbMarge.PreValidation.RegexOptions = CType(resources.GetObject("tbMarge.PreValidation.RegexOptions"), C1.Win.C1Input.RegexOptionFlags)
        Me.tbMarge.PreValidation.Validation = CType(resources.GetObject("tbMarge.PreValidation.Validation"), C1.Win.C1Input.PreValidationTypeEnum)
        Me.tbMarge.Tag = Nothing
        '
        'lblMarge
        '
        Me.lblMarge.AccessibleDescription = Nothing
        Me.lblMarge.AccessibleName = Nothing
        resources.ApplyResources(Me.lblMarge, "lblMarge")
        Me.lblMarge.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblMarge.Font = Nothing
        Me.lblMarge.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMarge.Name = "lblMarge"
        '
        'ucModeRetrocession
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.tbMarge)
        Me.Controls.Add(Me.lblMarge)
        Me.Controls.Add(Me.lblTypeRetro)
        Me.Controls.Add(Me.cbTypeRetro)
        Me.Font = Nothing
        Me.Name = "ucModeRetrocession"
        CType(Me.tbMarge, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cbTypeRetro As System.Windows.Forms.ComboBox
    Friend WithEvents lblTypeRetro As System.Windows.Forms.Label
    Friend WithEvents tbMarge As C1.Win.C1Input.C1TextBox
    Friend WithEvents lblMarge As System.Windows.Forms.Label
End Class
