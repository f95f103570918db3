<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmModCrit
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmModCrit))
        Me.lstCrit = New Syvoza.slCommun.cListAutoComplete(Me.components)
        Me.btRemoveCrit = New System.Windows.Forms.Button()
        Me.btAddCrit = New System.Windows.Forms.Button()
        Me.lblModele = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.btOK = New System.Windows.Forms.Button()
        Me.lstModCrit = New System.Windows.Forms.ListBox()
        Me.btAddCritere = New System.Windows.Forms.Button()
        Me.lblTModèle = New System.Windows.Forms.Label()
        Me.C1Sizer1 = New C1.Win.C1Sizer.C1Sizer()
        CType(Me.lstCrit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1Sizer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1Sizer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstCrit
        '
        Me.lstCrit.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.lstCrit.AutoCompletion = True
        Me.lstCrit.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lstCrit, "lstCrit")
        Me.lstCrit.CaptionHeight = 17
        Me.lstCrit.CaptionVisible = False
        Me.lstCrit.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.lstCrit.ColumnCaptionHeight = 17
        Me.lstCrit.ColumnFooterHeight = 17
        Me.lstCrit.ColumnHeaders = False
        Me.lstCrit.ComboStyle = C1.Win.C1List.ComboStyleEnum.SimpleCombo
        Me.lstCrit.ContentHeight = 15
        Me.lstCrit.DeadAreaBackColor = System.Drawing.Color.Empty
        Me.lstCrit.EditorBackColor = System.Drawing.SystemColors.Window
        Me.lstCrit.EditorFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstCrit.EditorForeColor = System.Drawing.SystemColors.WindowText
        Me.lstCrit.EditorHeight = 15
        Me.lstCrit.ExtCol = ""
        Me.lstCrit.ExtendRightColumn = True
        Me.lstCrit.Images.Add(CType(resources.GetObject("lstCrit.Images"), System.Drawing.Image))
        Me.lstCrit.ItemHeight = 15
        Me.lstCrit.LimitToList = True
        Me.lstCrit.MatchEntryTimeout = CType(2000, Long)
        Me.lstCrit.MaxDropDownItems = CType(5, Short)
        Me.lstCrit.MaxLength = 32767
        Me.lstCrit.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.lstCrit.Name = "lstCrit"
        Me.lstCrit.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
        Me.lstCrit.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.lstCrit.RowTracking = False
        Me.lstCrit.SuperBack = True
        Me.lstCrit.PropBag = resources.GetString("lstCrit.PropBag")
        '
        'btRemoveCrit
        '
        resources.ApplyResources(Me.btRemoveCrit, "btRemoveCrit")
        Me.btRemoveCrit.Name = "btRemoveCrit"
        '
        'btAddCrit
        '
        resources.ApplyResources(Me.btAddCrit, "btAddCrit")
        Me.btAddCrit.Name = "btAddCrit"
        '
        'lblModele
        '
        resources.ApplyResources(Me.lblModele, "lblModele")
        Me.lblModele.Name = "lblModele"
        '
        'GroupBox4
        '
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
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
        'lstModCrit
        '
        Me.lstModCrit.DisplayMember = "nomCrit"
        resources.ApplyResources(Me.lstModCrit, "lstModCrit")
        Me.lstModCrit.Name = "lstModCrit"
        Me.lstModCrit.ValueMember = "idCrit"
        '
        'btAddCritere
        '
        resources.ApplyResources(Me.btAddCritere, "btAddCritere")
        Me.btAddCritere.Name = "btAddCritere"
        '
        'lblTModèle
        '
        resources.ApplyResources(Me.lblTModèle, "lblTModèle")
        Me.lblTModèle.Name = "lblTModèle"
        '
        'C1Sizer1
        '
        Me.C1Sizer1.Controls.Add(Me.lblTModèle)
        Me.C1Sizer1.Controls.Add(Me.lstCrit)
        Me.C1Sizer1.Controls.Add(Me.btAddCritere)
        Me.C1Sizer1.Controls.Add(Me.btRemoveCrit)
        Me.C1Sizer1.Controls.Add(Me.lstModCrit)
        Me.C1Sizer1.Controls.Add(Me.btAddCrit)
        Me.C1Sizer1.Controls.Add(Me.btOK)
        Me.C1Sizer1.Controls.Add(Me.lblModele)
        Me.C1Sizer1.Controls.Add(Me.btCancel)
        Me.C1Sizer1.Controls.Add(Me.GroupBox4)
        resources.ApplyResources(Me.C1Sizer1, "C1Sizer1")
        Me.C1Sizer1.GridDefinition = resources.GetString("C1Sizer1.GridDefinition")
        Me.C1Sizer1.Name = "C1Sizer1"
        Me.C1Sizer1.SplitterWidth = 1
        '
        'frmModCrit
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundColor = System.Drawing.Color.DarkGray
        Me.CancelButton = Me.btCancel
        Me.Controls.Add(Me.C1Sizer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.Name = "frmModCrit"
        Me.VisualStyleHolder = C1.Win.C1Ribbon.VisualStyle.Office2007Blue
        CType(Me.lstCrit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1Sizer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1Sizer1.ResumeLayout(False)
        Me.C1Sizer1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstCrit As Syvoza.slCommun.cListAutoComplete
    Friend WithEvents btRemoveCrit As System.Windows.Forms.Button
    Friend WithEvents btAddCrit As System.Windows.Forms.Button
    Friend WithEvents lblModele As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents lstModCrit As System.Windows.Forms.ListBox
    Friend WithEvents btAddCritere As System.Windows.Forms.Button
    Friend WithEvents lblTModèle As System.Windows.Forms.Label
    Friend WithEvents C1Sizer1 As C1.Win.C1Sizer.C1Sizer
End Class
