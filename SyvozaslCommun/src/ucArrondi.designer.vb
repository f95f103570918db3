Partial Class ucArrondi
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents cbSens As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cbType As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents tbUnite As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents gbArrondi As System.Windows.Forms.GroupBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucArrondi))
        Me.gbArrondi = New System.Windows.Forms.GroupBox
        Me.tbUnite = New C1.Win.C1Input.C1NumericEdit
        Me.Label23 = New System.Windows.Forms.Label
        Me.cbSens = New System.Windows.Forms.ComboBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.cbType = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.gbArrondi.SuspendLayout()
        CType(Me.tbUnite, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbArrondi
        '
        Me.gbArrondi.AccessibleDescription = Nothing
        Me.gbArrondi.AccessibleName = Nothing
        resources.ApplyResources(Me.gbArrondi, "gbArrondi")
        Me.gbArrondi.BackgroundImage = Nothing
        Me.gbArrondi.Controls.Add(Me.tbUnite)
        Me.gbArrondi.Controls.Add(Me.Label23)
        Me.gbArrondi.Controls.Add(Me.cbSens)
        Me.gbArrondi.Controls.Add(Me.Label11)
        Me.gbArrondi.Controls.Add(Me.cbType)
        Me.gbArrondi.Controls.Add(Me.Label10)
        Me.gbArrondi.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbArrondi.Font = Nothing
        Me.gbArrondi.ForeColor = System.Drawing.Color.Blue
        Me.gbArrondi.Name = "gbArrondi"
        Me.gbArrondi.TabStop = False
        Me.ToolTip1.SetToolTip(Me.gbArrondi, resources.GetString("gbArrondi.ToolTip"))
        '
        'tbUnite
        '
        resources.ApplyResources(Me.tbUnite, "tbUnite")
        Me.tbUnite.AccessibleDescription = Nothing
        Me.tbUnite.AccessibleName = Nothing
        Me.tbUnite.BackgroundImage = Nothing
        '
        'tbUnite.Calculator
        '
        Me.tbUnite.Calculator.AccessibleDescription = Nothing
        Me.tbUnite.Calculator.AccessibleName = Nothing
        Me.tbUnite.Calculator.BackgroundImage = Nothing
        Me.tbUnite.Calculator.BackgroundImageLayout = CType(resources.GetObject("tbUnite.Calculator.BackgroundImageLayout"), System.Windows.Forms.ImageLayout)
        Me.tbUnite.Calculator.ButtonFlatStyle = CType(resources.GetObject("tbUnite.Calculator.ButtonFlatStyle"), System.Windows.Forms.FlatStyle)
        Me.tbUnite.Calculator.DisplayFormat = resources.GetString("tbUnite.Calculator.DisplayFormat")
        Me.tbUnite.Calculator.Font = Nothing
        Me.tbUnite.Calculator.FormatOnClose = CType(resources.GetObject("tbUnite.Calculator.FormatOnClose"), Boolean)
        Me.tbUnite.Calculator.RightToLeft = CType(resources.GetObject("tbUnite.Calculator.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.tbUnite.Calculator.StoredFormat = resources.GetString("tbUnite.Calculator.StoredFormat")
        Me.tbUnite.Calculator.UIStrings.Content = CType(resources.GetObject("tbUnite.Calculator.UIStrings.Content"), String())
        Me.tbUnite.DisplayFormat.Inherit = CType(resources.GetObject("tbUnite.DisplayFormat.Inherit"), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.tbUnite.EditFormat.Inherit = CType(resources.GetObject("tbUnite.EditFormat.Inherit"), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.tbUnite.ErrorInfo.BeepOnError = CType(resources.GetObject("tbUnite.ErrorInfo.BeepOnError"), Boolean)
        Me.tbUnite.ErrorInfo.ErrorMessage = resources.GetString("tbUnite.ErrorInfo.ErrorMessage")
        Me.tbUnite.ErrorInfo.ErrorMessageCaption = resources.GetString("tbUnite.ErrorInfo.ErrorMessageCaption")
        Me.tbUnite.ErrorInfo.ShowErrorMessage = CType(resources.GetObject("tbUnite.ErrorInfo.ShowErrorMessage"), Boolean)
        Me.tbUnite.ErrorInfo.ValueOnError = resources.GetObject("tbUnite.ErrorInfo.ValueOnError")
        Me.tbUnite.Font = Nothing
        Me.tbUnite.MaskInfo.AutoTabWhenFilled = CType(resources.GetObject("tbUnite.MaskInfo.AutoTabWhenFilled"), Boolean)
        Me.tbUnite.MaskInfo.CopyWithLiterals = CType(resources.GetObject("tbUnite.MaskInfo.CopyWithLiterals"), Boolean)
        Me.tbUnite.MaskInfo.Inherit = CType(resources.GetObject("tbUnite.MaskInfo.Inherit"), C1.Win.C1Input.MaskInfoInheritFlags)
        Me.tbUnite.MaskInfo.PromptChar = CType(resources.GetObject("tbUnite.MaskInfo.PromptChar"), Char)
        Me.tbUnite.MaskInfo.ShowLiterals = CType(resources.GetObject("tbUnite.MaskInfo.ShowLiterals"), C1.Win.C1Input.ShowLiteralsEnum)
        Me.tbUnite.MaskInfo.StoredEmptyChar = CType(resources.GetObject("tbUnite.MaskInfo.StoredEmptyChar"), Char)
        Me.tbUnite.Name = "tbUnite"
        Me.tbUnite.NumericInputKeys = C1.Win.C1Input.NumericInputKeyFlags.None
        Me.tbUnite.ParseInfo.Inherit = CType(resources.GetObject("tbUnite.ParseInfo.Inherit"), C1.Win.C1Input.ParseInfoInheritFlags)
        Me.tbUnite.ParseInfo.NumberStyle = CType(resources.GetObject("tbUnite.ParseInfo.NumberStyle"), C1.Win.C1Input.NumberStyleFlags)
        Me.tbUnite.PostValidation.ErrorMessage = resources.GetString("tbUnite.PostValidation.ErrorMessage")
        Me.tbUnite.PostValidation.Inherit = CType(resources.GetObject("tbUnite.PostValidation.Inherit"), C1.Win.C1Input.PostValidationInheritFlags)
        Me.tbUnite.PostValidation.Intervals.AddRange(New C1.Win.C1Input.ValueInterval() {CType(resources.GetObject("tbUnite.PostValidation.Intervals"), C1.Win.C1Input.ValueInterval)})
        Me.tbUnite.PostValidation.Validation = CType(resources.GetObject("tbUnite.PostValidation.Validation"), C1.Win.C1Input.PostValidationTypeEnum)
        Me.tbUnite.PreValidation.Inherit = CType(resources.GetObject("tbUnite.PreValidation.Inherit"), C1.Win.C1Input.PreValidationInheritFlags)
        Me.tbUnite.PreValidation.ItemSeparator = resources.GetString("tbUnite.PreValidation.ItemSeparator")
        Me.tbUnite.PreValidation.PatternString = resources.GetString("tbUnite.PreValidation.PatternString")
        Me.tbUnite.PreValidation.RegexOptions = CType(resources.GetObject("tbUnite.PreValidation.RegexOptions"), C1.Win.C1Input.RegexOptionFlags)
        Me.tbUnite.PreValidation.Validation = CType(resources.GetObject("tbUnite.PreValidation.Validation"), C1.Win.C1Input.PreValidationTypeEnum)
        Me.tbUnite.Tag = Nothing
        Me.ToolTip1.SetToolTip(Me.tbUnite, resources.GetString("tbUnite.ToolTip"))
        '
        'Label23
        '
        Me.Label23.AccessibleDescription = Nothing
        Me.Label23.AccessibleName = Nothing
        resources.ApplyResources(Me.Label23, "Label23")
        Me.Label23.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label23.Font = Nothing
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Name = "Label23"
        Me.ToolTip1.SetToolTip(Me.Label23, resources.GetString("Label23.ToolTip"))
        '
        'cbSens
        '
        Me.cbSens.AccessibleDescription = Nothing
        Me.cbSens.AccessibleName = Nothing
        resources.ApplyResources(Me.cbSens, "cbSens")
        Me.cbSens.BackgroundImage = Nothing
        Me.cbSens.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSens.Font = Nothing
        Me.cbSens.Name = "cbSens"
        Me.ToolTip1.SetToolTip(Me.cbSens, resources.GetString("cbSens.ToolTip"))
        '
        'Label11
        '
        Me.Label11.AccessibleDescription = Nothing
        Me.Label11.AccessibleName = Nothing
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label11.Font = Nothing
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Name = "Label11"
        Me.ToolTip1.SetToolTip(Me.Label11, resources.GetString("Label11.ToolTip"))
        '
        'cbType
        '
        Me.cbType.AccessibleDescription = Nothing
        Me.cbType.AccessibleName = Nothing
        resources.ApplyResources(Me.cbType, "cbType")
        Me.cbType.BackgroundImage = Nothing
        Me.cbType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbType.Font = Nothing
        Me.cbType.Name = "cbType"
        Me.ToolTip1.SetToolTip(Me.cbType, resources.GetString("cbType.ToolTip"))
        '
        'Label10
        '
        Me.Label10.AccessibleDescription = Nothing
        Me.Label10.AccessibleName = Nothing
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label10.Font = Nothing
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Name = "Label10"
        Me.ToolTip1.SetToolTip(Me.Label10, resources.GetString("Label10.ToolTip"))
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "Calcul de l'arrondi"
        '
        'ucArrondi
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.gbArrondi)
        Me.Font = Nothing
        Me.Name = "ucArrondi"
        Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.gbArrondi.ResumeLayout(False)
        CType(Me.tbUnite, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
