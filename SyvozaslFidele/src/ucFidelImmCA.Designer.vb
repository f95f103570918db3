<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucFidelImmCA
    Inherits Syvoza.slFidele.ucBaseFidel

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

    Friend WithEvents tbFidMois As C1.Win.C1Input.C1TextBox
    Friend WithEvents tbFidReduc As C1.Win.C1Input.C1TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tbFidMontant As C1.Win.C1Input.C1TextBox

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucFidelImmCA))
        Me.tbFidMois = New C1.Win.C1Input.C1TextBox
        Me.tbFidMontant = New C1.Win.C1Input.C1TextBox
        Me.tbFidReduc = New C1.Win.C1Input.C1TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        CType(Me.tbFidMois, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbFidMontant, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbFidReduc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tbFidMois
        '
        resources.ApplyResources(Me.tbFidMois, "tbFidMois")
        Me.tbFidMois.AccessibleDescription = Nothing
        Me.tbFidMois.AccessibleName = Nothing
        Me.tbFidMois.BackgroundImage = Nothing
        Me.tbFidMois.DataType = GetType(Short)
        Me.tbFidMois.DisplayFormat.Inherit = CType(resources.GetObject("tbFidMois.DisplayFormat.Inherit"), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.tbFidMois.EditFormat.Inherit = CType(resources.GetObject("tbFidMois.EditFormat.Inherit"), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.tbFidMois.EditMask = Nothing
        Me.tbFidMois.ErrorInfo.BeepOnError = CType(resources.GetObject("tbFidMois.ErrorInfo.BeepOnError"), Boolean)
        Me.tbFidMois.ErrorInfo.ErrorMessage = resources.GetString("tbFidMois.ErrorInfo.ErrorMessage")
        Me.tbFidMois.ErrorInfo.ErrorMessageCaption = resources.GetString("tbFidMois.ErrorInfo.ErrorMessageCaption")
        Me.tbFidMois.ErrorInfo.ShowErrorMessage = CType(resources.GetObject("tbFidMois.ErrorInfo.ShowErrorMessage"), Boolean)
        Me.tbFidMois.Font = Nothing
        Me.tbFidMois.MaskInfo.AutoTabWhenFilled = CType(resources.GetObject("tbFidMois.MaskInfo.AutoTabWhenFilled"), Boolean)
        Me.tbFidMois.MaskInfo.CopyWithLiterals = CType(resources.GetObject("tbFidMois.MaskInfo.CopyWithLiterals"), Boolean)
        Me.tbFidMois.MaskInfo.Inherit = CType(resources.GetObject("tbFidMois.MaskInfo.Inherit"), C1.Win.C1Input.MaskInfoInheritFlags)
        Me.tbFidMois.MaskInfo.PromptChar = CType(resources.GetObject("tbFidMois.MaskInfo.PromptChar"), Char)
        Me.tbFidMois.MaskInfo.ShowLiterals = CType(resources.GetObject("tbFidMois.MaskInfo.ShowLiterals"), C1.Win.C1Input.ShowLiteralsEnum)
        Me.tbFidMois.MaskInfo.StoredEmptyChar = CType(resources.GetObject("tbFidMois.MaskInfo.StoredEmptyChar"), Char)
        Me.tbFidMois.Name = "tbFidMois"
        Me.tbFidMois.NumericInputKeys = CType(0, C1.Win.C1Input.NumericInputKeyFlags)
        Me.tbFidMois.ParseInfo.DateTimeStyle = CType(resources.GetObject("tbFidMois.ParseInfo.DateTimeStyle"), C1.Win.C1Input.DateTimeStyleFlags)
        Me.tbFidMois.ParseInfo.Inherit = CType(resources.GetObject("tbFidMois.ParseInfo.Inherit"), C1.Win.C1Input.ParseInfoInheritFlags)
        Me.tbFidMois.ParseInfo.NumberStyle = CType(resources.GetObject("tbFidMois.ParseInfo.NumberStyle"), C1.Win.C1Input.NumberStyleFlags)
        Me.tbFidMois.PostValidation.Inherit = CType(resources.GetObject("tbFidMois.PostValidation.Inherit"), C1.Win.C1Input.PostValidationInheritFlags)
        Me.tbFidMois.PostValidation.Validation = CType(resources.GetObject("tbFidMois.PostValidation.Validation"), C1.Win.C1Input.PostValidationTypeEnum)
        Me.tbFidMois.PreValidation.Inherit = CType(resources.GetObject("tbFidMois.PreValidation.Inherit"), C1.Win.C1Input.PreValidationInheritFlags)
        Me.tbFidMois.PreValidation.ItemSeparator = resources.GetString("tbFidMois.PreValidation.ItemSeparator")
        Me.tbFidMois.PreValidation.PatternString = resources.GetString("tbFidMois.PreValidation.PatternString")
        Me.tbFidMois.PreValidation.RegexOptions = CType(resources.GetObject("tbFidMois.PreValidation.RegexOptions"), C1.Win.C1Input.RegexOptionFlags)
        Me.tbFidMois.PreValidation.Validation = CType(resources.GetObject("tbFidMois.PreValidation.Validation"), C1.Win.C1Input.PreValidationTypeEnum)
        Me.tbFidMois.Tag = Nothing
        '
        'tbFidMontant
        '
        resources.ApplyResources(Me.tbFidMontant, "tbFidMontant")
        Me.tbFidMontant.AccessibleDescription = Nothing
        Me.tbFidMontant.AccessibleName = Nothing
        Me.tbFidMontant.BackgroundImage = Nothing
        Me.tbFidMontant.DataType = GetType(Decimal)
        Me.tbFidMontant.DisplayFormat.Inherit = CType(resources.GetObject("tbFidMontant.DisplayFormat.Inherit"), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.tbFidMontant.EditFormat.Inherit = CType(resources.GetObject("tbFidMontant.EditFormat.Inherit"), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.tbFidMontant.EditMask = Nothing
        Me.tbFidMontant.ErrorInfo.BeepOnError = CType(resources.GetObject("tbFidMontant.ErrorInfo.BeepOnError"), Boolean)
        Me.tbFidMontant.ErrorInfo.ErrorMessage = resources.GetString("tbFidMontant.ErrorInfo.ErrorMessage")
        Me.tbFidMontant.ErrorInfo.ErrorMessageCaption = resources.GetString("tbFidMontant.ErrorInfo.ErrorMessageCaption")
        Me.tbFidMontant.ErrorInfo.ShowErrorMessage = CType(resources.GetObject("tbFidMontant.ErrorInfo.ShowErrorMessage"), Boolean)
        Me.tbFidMontant.Font = Nothing
        Me.tbFidMontant.MaskInfo.AutoTabWhenFilled = CType(resources.GetObject("tbFidMontant.MaskInfo.AutoTabWhenFilled"), Boolean)
        Me.tbFidMontant.MaskInfo.CopyWithLiterals = CType(resources.GetObject("tbFidMontant.MaskInfo.CopyWithLiterals"), Boolean)
        Me.tbFidMontant.MaskInfo.Inherit = CType(resources.GetObject("tbFidMontant.MaskInfo.Inherit"), C1.Win.C1Input.MaskInfoInheritFlags)
        Me.tbFidMontant.MaskInfo.PromptChar = CType(resources.GetObject("tbFidMontant.MaskInfo.PromptChar"), Char)
        Me.tbFidMontant.MaskInfo.ShowLiterals = CType(resources.GetObject("tbFidMontant.MaskInfo.ShowLiterals"), C1.Win.C1Input.ShowLiteralsEnum)
        Me.tbFidMontant.MaskInfo.StoredEmptyChar = CType(resources.GetObject("tbFidMontant.MaskInfo.StoredEmptyChar"), Char)
        Me.tbFidMontant.Name = "tbFidMontant"
        Me.tbFidMontant.ParseInfo.DateTimeStyle = CType(resources.GetObject("tbFidMontant.ParseInfo.DateTimeStyle"), C1.Win.C1Input.DateTimeStyleFlags)
        Me.tbFidMontant.ParseInfo.Inherit = CType(resources.GetObject("tbFidMontant.ParseInfo.Inherit"), C1.Win.C1Input.ParseInfoInheritFlags)
        Me.tbFidMontant.ParseInfo.NumberStyle = CType(resources.GetObject("tbFidMontant.ParseInfo.NumberStyle"), C1.Win.C1Input.NumberStyleFlags)
        Me.tbFidMontant.PostValidation.Inherit = CType(resources.GetObject("tbFidMontant.PostValidation.Inherit"), C1.Win.C1Input.PostValidationInheritFlags)
        Me.tbFidMontant.PostValidation.Validation = CType(resources.GetObject("tbFidMontant.PostValidation.Validation"), C1.Win.C1Input.PostValidationTypeEnum)
        Me.tbFidMontant.PreValidation.Inherit = CType(resources.GetObject("tbFidMontant.PreValidation.Inherit"), C1.Win.C1Input.PreValidationInheritFlags)
        Me.tbFidMontant.PreValidation.ItemSeparator = resources.GetString("tbFidMontant.PreValidation.ItemSeparator")
        Me.tbFidMontant.PreValidation.PatternString = resources.GetString("tbFidMontant.PreValidation.PatternString")
        Me.tbFidMontant.PreValidation.RegexOptions = CType(resources.GetObject("tbFidMontant.PreValidation.RegexOptions"), C1.Win.C1Input.RegexOptionFlags)
        Me.tbFidMontant.PreValidation.Validation = CType(resources.GetObject("tbFidMontant.PreValidation.Validation"), C1.Win.C1Input.PreValidationTypeEnum)
        Me.tbFidMontant.Tag = Nothing
        '
        'tbFidReduc
        '
        resources.ApplyResources(Me.tbFidReduc, "tbFidReduc")
        Me.tbFidReduc.AccessibleDescription = Nothing
        Me.tbFidReduc.AccessibleName = Nothing
        Me.tbFidReduc.BackgroundImage = Nothing
        Me.tbFidReduc.DataType = GetType(Decimal)
        Me.tbFidReduc.DisplayFormat.Inherit = CType(resources.GetObject("tbFidReduc.DisplayFormat.Inherit"), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.tbFidReduc.EditFormat.Inherit = CType(resources.GetObject("tbFidReduc.EditFormat.Inherit"), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.tbFidReduc.EditMask = Nothing
        Me.tbFidReduc.ErrorInfo.BeepOnError = CType(resources.GetObject("tbFidReduc.ErrorInfo.BeepOnError"), Boolean)
        Me.tbFidReduc.ErrorInfo.ErrorMessage = resources.GetString("tbFidReduc.ErrorInfo.ErrorMessage")
        Me.tbFidReduc.ErrorInfo.ErrorMessageCaption = resources.GetString("tbFidReduc.ErrorInfo.ErrorMessageCaption")
        Me.tbFidReduc.ErrorInfo.ShowErrorMessage = CType(resources.GetObject("tbFidReduc.ErrorInfo.ShowErrorMessage"), Boolean)
        Me.tbFidReduc.Font = Nothing
        Me.tbFidReduc.MaskInfo.AutoTabWhenFilled = CType(resources.GetObject("tbFidReduc.MaskInfo.AutoTabWhenFilled"), Boolean)
        Me.tbFidReduc.MaskInfo.CopyWithLiterals = CType(resources.GetObject("tbFidReduc.MaskInfo.CopyWithLiterals"), Boolean)
        Me.tbFidReduc.MaskInfo.Inherit = CType(resources.GetObject("tbFidReduc.MaskInfo.Inherit"), C1.Win.C1Input.MaskInfoInheritFlags)
        Me.tbFidReduc.MaskInfo.PromptChar = CType(resources.GetObject("tbFidReduc.MaskInfo.PromptChar"), Char)
        Me.tbFidReduc.MaskInfo.ShowLiterals = CType(resources.GetObject("tbFidReduc.MaskInfo.ShowLiterals"), C1.Win.C1Input.ShowLiteralsEnum)
        Me.tbFidReduc.MaskInfo.StoredEmptyChar = CType(resources.GetObject("tbFidReduc.MaskInfo.StoredEmptyChar"), Char)
        Me.tbFidReduc.Name = "tbFidReduc"
        Me.tbFidReduc.ParseInfo.DateTimeStyle = CType(resources.GetObject("tbFidReduc.ParseInfo.DateTimeStyle"), C1.Win.C1Input.DateTimeStyleFlags)
        Me.tbFidReduc.ParseInfo.Inherit = CType(resources.GetObject("tbFidReduc.ParseInfo.Inherit"), C1.Win.C1Input.ParseInfoInheritFlags)
        Me.tbFidReduc.ParseInfo.NumberStyle = CType(resources.GetObject("tbFidReduc.ParseInfo.NumberStyle"), C1.Win.C1Input.NumberStyleFlags)
        Me.tbFidReduc.PostValidation.Inherit = CType(resources.GetObject("tbFidReduc.PostValidation.Inherit"), C1.Win.C1Input.PostValidationInheritFlags)
        Me.tbFidReduc.PostValidation.Validation = CType(resources.GetObject("tbFidReduc.PostValidation.Validation"), C1.Win.C1Input.PostValidationTypeEnum)
        Me.tbFidReduc.PreValidation.Inherit = CType(resources.GetObject("tbFidReduc.PreValidation.Inherit"), C1.Win.C1Input.PreValidationInheritFlags)
        Me.tbFidReduc.PreValidation.ItemSeparator = resources.GetString("tbFidReduc.PreValidation.ItemSeparator")
        Me.tbFidReduc.PreValidation.PatternString = resources.GetString("tbFidReduc.PreValidation.PatternString")
        Me.tbFidReduc.PreValidation.RegexOptions = CType(resources.GetObject("tbFidReduc.PreValidation.RegexOptions"), C1.Win.C1Input.RegexOptionFlags)
        Me.tbFidReduc.PreValidation.Validation = CType(resources.GetObject("tbFidReduc.PreValidation.Validation"), C1.Win.C1Input.PreValidationTypeEnum)
        Me.tbFidReduc.Tag = Nothing
        '
        'Label3
        '
        Me.Label3.AccessibleDescription = Nothing
        Me.Label3.AccessibleName = Nothing
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Font = Nothing
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Name = "Label3"
        '
        'Label1
        '
        Me.Label1.AccessibleDescription = Nothing
        Me.Label1.AccessibleName = Nothing
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Font = Nothing
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Name = "Label1"
        '
        'ucFidelImmCA
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.tbFidMois)
        Me.Controls.Add(Me.tbFidMontant)
        Me.Controls.Add(Me.tbFidReduc)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Font = Nothing
        Me.Name = "ucFidelImmCA"
        CType(Me.tbFidMois, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbFidMontant, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbFidReduc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
