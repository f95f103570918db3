<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCombo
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

    Protected Friend WithEvents lblText As System.Windows.Forms.Label
    Protected Friend WithEvents btCancel As System.Windows.Forms.Button
    Protected Friend WithEvents btOK As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCombo))
        Dim Style7 As C1.Win.C1List.Style = New C1.Win.C1List.Style()
        Dim Style8 As C1.Win.C1List.Style = New C1.Win.C1List.Style()
        Dim Style9 As C1.Win.C1List.Style = New C1.Win.C1List.Style()
        Dim Style10 As C1.Win.C1List.Style = New C1.Win.C1List.Style()
        Dim Style11 As C1.Win.C1List.Style = New C1.Win.C1List.Style()
        Dim Style12 As C1.Win.C1List.Style = New C1.Win.C1List.Style()
        Dim Style13 As C1.Win.C1List.Style = New C1.Win.C1List.Style()
        Dim Style14 As C1.Win.C1List.Style = New C1.Win.C1List.Style()
        Me.lblText = New System.Windows.Forms.Label()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.btOK = New System.Windows.Forms.Button()
        Me.cbList = New Syvoza.slCommun.cListAutoComplete(Me.components)
        CType(Me.cbList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblText
        '
        resources.ApplyResources(Me.lblText, "lblText")
        Me.lblText.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblText.Name = "lblText"
        '
        'btCancel
        '
        resources.ApplyResources(Me.btCancel, "btCancel")
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Name = "btCancel"
        '
        'btOK
        '
        resources.ApplyResources(Me.btOK, "btOK")
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btOK.Name = "btOK"
        '
        'cbList
        '
        Me.cbList.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        resources.ApplyResources(Me.cbList, "cbList")
        Me.cbList.AutoCompletion = True
        Me.cbList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.cbList.Caption = ""
        Me.cbList.CaptionHeight = 17
        Me.cbList.CaptionStyle = Style7
        Me.cbList.CaptionVisible = False
        Me.cbList.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cbList.ColumnCaptionHeight = 17
        Me.cbList.ColumnFooterHeight = 17
        Me.cbList.ColumnHeaders = False
        Me.cbList.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
        Me.cbList.ContentHeight = 15
        Me.cbList.DeadAreaBackColor = System.Drawing.Color.Empty
        Me.cbList.EditorBackColor = System.Drawing.SystemColors.Window
        Me.cbList.EditorFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbList.EditorForeColor = System.Drawing.SystemColors.WindowText
        Me.cbList.EditorHeight = 15
        Me.cbList.EvenRowStyle = Style8
        Me.cbList.ExtCol = ""
        Me.cbList.ExtendRightColumn = True
        Me.cbList.FooterStyle = Style9
        Me.cbList.HeadingStyle = Style10
        Me.cbList.HighLightRowStyle = Style11
        Me.cbList.Images.Add(CType(resources.GetObject("cbList.Images"), System.Drawing.Image))
        Me.cbList.ItemHeight = 15
        Me.cbList.LimitToList = True
        Me.cbList.MatchEntryTimeout = CType(2000, Long)
        Me.cbList.MaxDropDownItems = CType(5, Short)
        Me.cbList.MaxLength = 32767
        Me.cbList.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.cbList.Name = "cbList"
        Me.cbList.OddRowStyle = Style12
        Me.cbList.RowDivider.Color = CType(resources.GetObject("resource.Color"), System.Drawing.Color)
        Me.cbList.RowDivider.Style = CType(resources.GetObject("resource.Style"), C1.Win.C1List.LineStyleEnum)
        Me.cbList.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.cbList.RowTracking = False
        Me.cbList.SelectedStyle = Style13
        Me.cbList.Style = Style14
        Me.cbList.SuperBack = True
        Me.cbList.PropBag = resources.GetString("cbList.PropBag")
        '
        'frmCombo
        '
        Me.AcceptButton = Me.btOK
        resources.ApplyResources(Me, "$this")
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CancelButton = Me.btCancel
        Me.ControlBox = False
        Me.Controls.Add(Me.cbList)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.lblText)
        Me.KeepDialogPosition = False
        Me.Name = "frmCombo"
        Me.VisualStyleHolder = C1.Win.C1Ribbon.VisualStyle.Custom
        CType(Me.cbList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Protected Friend WithEvents cbList As Syvoza.slCommun.cListAutoComplete

End Class
