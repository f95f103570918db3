<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucFidelImmArt
    Inherits slFidele.ucBaseFidel

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents tbFidMois As C1.Win.C1Input.C1TextBox
    Friend WithEvents tbFidNb As C1.Win.C1Input.C1TextBox
    Friend WithEvents tbFidReduc As C1.Win.C1Input.C1TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucFidelImmArt))
        Me.tbFidMois = New C1.Win.C1Input.C1TextBox
        Me.tbFidNb = New C1.Win.C1Input.C1TextBox
        Me.tbFidReduc = New C1.Win.C1Input.C1TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        CType(Me.tbFidMois, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbFidNb, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'tbFidNb
        '
        resources.ApplyResources(Me.tbFidNb, "tbFidNb")
        Me.tbFidNb.AccessibleDescription = Nothing
        Me.tbFidNb.AccessibleName = Nothing
        Me.tbFidNb.BackgroundImage = Nothing
        Me.tbFidNb.DataType = GetType(Integer)
        Me.tbFidNb.DisplayFormat.Inherit = CType(resources.GetObject("tbFidNb.DisplayFormat.Inherit"), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.tbFidNb.EditFormat.Inherit = CType(resources.GetObject("tbFidNb.EditFormat.Inherit"), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.tbFidNb.EditMask = Nothing
        Me.tbFidNb.ErrorInfo.BeepOnError = CType(resources.GetObject("tbFidNb.ErrorInfo.BeepOnError"), Boolean)
        Me.tbFidNb.ErrorInfo.ErrorMessage = resources.GetString("tbFidNb.ErrorInfo.ErrorMessage")
        Me.tbFidNb.ErrorInfo.ErrorMessageCaption = resources.GetString("tbFidNb.ErrorInfo.ErrorMessageCaption")
        Me.tbFidNb.ErrorInfo.ShowErrorMessage = CType(resources.GetObject("tbFidNb.ErrorInfo.ShowErrorMessage"), Boolean)
        Me.tbFidNb.Font = Nothing
        Me.tbFidNb.MaskInfo.AutoTabWhenFilled = CType(resources.GetObject("tbFidNb.MaskInfo.AutoTabWhenFilled"), Boolean)
        Me.tbFidNb.MaskInfo.CopyWithLiterals = CType(resources.GetObject("tbFidNb.MaskInfo.CopyWithLiterals"), Boolean)
        Me.tbFidNb.MaskInfo.Inherit = CType(resources.GetObject("tbFidNb.MaskInfo.Inherit"), C1.Win.C1Input.MaskInfoInheritFlags)
        Me.tbFidNb.MaskInfo.PromptChar = CType(resources.GetObject("tbFidNb.MaskInfo.PromptChar"), Char)
        Me.tbFidNb.MaskInfo.ShowLiterals = CType(resources.GetObject("tbFidNb.MaskInfo.ShowLiterals"), C1.Win.C1Input.ShowLiteralsEnum)
        Me.tbFidNb.MaskInfo.StoredEmptyChar = CType(resources.GetObject("tbFidNb.MaskInfo.StoredEmptyChar"), Char)
        Me.tbFidNb.Name = "tbFidNb"
        Me.tbFidNb.ParseInfo.DateTimeStyle = CType(resources.GetObject("tbFidNb.ParseInfo.DateTimeStyle"), C1.Win.C1Input.DateTimeStyleFlags)
        Me.tbFidNb.ParseInfo.Inherit = CType(resources.GetObject("tbFidNb.ParseInfo.Inherit"), C1.Win.C1Input.ParseInfoInheritFlags)
        Me.tbFidNb.ParseInfo.NumberStyle = CType(resources.GetObject("tbFidNb.ParseInfo.NumberStyle"), C1.Win.C1Input.NumberStyleFlags)
        Me.tbFidNb.PostValidation.Inherit = CType(resources.GetObject("tbFidNb.PostValidation.Inherit"), C1.Win.C1Input.PostValidationInheritFlags)
        Me.tbFidNb.PostValidation.Validation = CType(resources.GetObject("tbFidNb.PostValidation.Validation"), C1.Win.C1Input.PostValidationTypeEnum)
        Me.tbFidNb.PreValidation.Inherit = CType(resources.GetObject("tbFidNb.PreValidation.Inherit"), C1.Win.C1Input.PreValidationInheritFlags)
        Me.tbFidNb.PreValidation.ItemSeparator = resources.GetString("tbFidNb.PreValidation.ItemSeparator")
        Me.tbFidNb.PreValidation.PatternString = resources.GetString("tbFidNb.PreValidation.PatternString")
        Me.tbFidNb.PreValidation.RegexOptions = CType(resources.GetObject("tbFidNb.PreValidation.RegexOptions"), C1.Win.C1Input.RegexOptionFlags)
        Me.tbFidNb.PreValidation.Validation = CType(resources.GetObject("tbFidNb.PreValidation.Validation"), C1.Win.C1Input.PreValidationTypeEnum)
        Me.tbFidNb.Tag = Nothing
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
        'ucFidelImmArt
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.tbFidMois)
        Me.Controls.Add(Me.tbFidNb)
        Me.Controls.Add(Me.tbFidReduc)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Font = Nothing
        Me.Name = "ucFidelImmArt"
        CType(Me.tbFidMois, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbFidNb, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbFidReduc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
