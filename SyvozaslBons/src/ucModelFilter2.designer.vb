<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucModelFilter2
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents gbSelect As System.Windows.Forms.GroupBox
    Friend WithEvents cbCat As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cbSCat As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents btStartLine As System.Windows.Forms.Button
    Friend WithEvents panFourn As System.Windows.Forms.Panel
    Friend WithEvents lblFourn As System.Windows.Forms.Label
    Friend WithEvents panMod As System.Windows.Forms.Panel
    Friend WithEvents lblGamme As System.Windows.Forms.Label
    Friend WithEvents cbGamme As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btNewModel As System.Windows.Forms.Button
    Friend WithEvents dvFourn As C1.Data.C1DataView
    Friend WithEvents dvCat As C1.Data.C1DataView
    Friend WithEvents dvSCat As C1.Data.C1DataView
    Friend WithEvents dvGam As C1.Data.C1DataView
    Friend WithEvents cbCrit As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dvCrit As C1.Data.C1DataView
    Friend WithEvents dvModCrit As C1.Data.C1DataView
    Friend WithEvents chkSelectCoul As System.Windows.Forms.CheckBox
    Friend WithEvents C1Sizer1 As C1.Win.C1Sizer.C1Sizer
    Friend WithEvents lblSelection As System.Windows.Forms.Label
    Friend WithEvents panFilter As System.Windows.Forms.Panel
    Friend WithEvents lblModDesc As System.Windows.Forms.Label
    Friend WithEvents DSModBonFilter As C1.Data.C1DataSet
    Friend WithEvents DSFourn As C1.Data.C1DataSet
    Friend WithEvents cbMod As C1.Win.C1List.C1Combo
    Friend WithEvents szMod As C1.Win.C1Sizer.C1Sizer
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblComment As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cbFourn As Syvoza.slCommun.cComboAutoComplete
    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'Éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucModelFilter2))
        Me.gbSelect = New System.Windows.Forms.GroupBox()
        Me.C1Sizer1 = New C1.Win.C1Sizer.C1Sizer()
        Me.panFilter = New System.Windows.Forms.Panel()
        Me.cbCrit = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cbSCat = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cbCat = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.panFourn = New System.Windows.Forms.Panel()
        Me.cbFourn = New Syvoza.slCommun.cComboAutoComplete(Me.components)
        Me.lblFourn = New System.Windows.Forms.Label()
        Me.panMod = New System.Windows.Forms.Panel()
        Me.szMod = New C1.Win.C1Sizer.C1Sizer()
        Me.cbMod = New C1.Win.C1List.C1Combo()
        Me.btNewModel = New System.Windows.Forms.Button()
        Me.lblModDesc = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkSelectCoul = New System.Windows.Forms.CheckBox()
        Me.cbGamme = New System.Windows.Forms.ComboBox()
        Me.lblGamme = New System.Windows.Forms.Label()
        Me.btStartLine = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblSelection = New System.Windows.Forms.Label()
        Me.lblComment = New System.Windows.Forms.Label()
        Me.dvFourn = New C1.Data.C1DataView()
        Me.DSFourn = New C1.Data.C1DataSet()
        Me.dvCat = New C1.Data.C1DataView()
        Me.DSModBonFilter = New C1.Data.C1DataSet()
        Me.dvSCat = New C1.Data.C1DataView()
        Me.dvGam = New C1.Data.C1DataView()
        Me.dvCrit = New C1.Data.C1DataView()
        Me.dvModCrit = New C1.Data.C1DataView()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.gbSelect.SuspendLayout()
        CType(Me.C1Sizer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1Sizer1.SuspendLayout()
        Me.panFilter.SuspendLayout()
        Me.panFourn.SuspendLayout()
        CType(Me.cbFourn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMod.SuspendLayout()
        CType(Me.szMod, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.szMod.SuspendLayout()
        CType(Me.cbMod, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.dvFourn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DSFourn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvCat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DSModBonFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvSCat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvGam, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvCrit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvModCrit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbSelect
        '
        Me.gbSelect.Controls.Add(Me.C1Sizer1)
        Me.gbSelect.Controls.Add(Me.Panel1)
        resources.ApplyResources(Me.gbSelect, "gbSelect")
        Me.gbSelect.ForeColor = System.Drawing.SystemColors.ControlText
        Me.gbSelect.Name = "gbSelect"
        Me.gbSelect.TabStop = False
        '
        'C1Sizer1
        '
        Me.C1Sizer1.AllowDrop = True
        Me.C1Sizer1.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.None
        Me.C1Sizer1.Controls.Add(Me.panFilter)
        Me.C1Sizer1.Controls.Add(Me.panFourn)
        Me.C1Sizer1.Controls.Add(Me.panMod)
        Me.C1Sizer1.Controls.Add(Me.btStartLine)
        Me.C1Sizer1.Controls.Add(Me.chkSelectCoul)
        resources.ApplyResources(Me.C1Sizer1, "C1Sizer1")
        Me.C1Sizer1.GridDefinition = "100:False:False;" & Global.Microsoft.VisualBasic.ChrW(9) & "1.125:False:True;"
        Me.C1Sizer1.Name = "C1Sizer1"
        Me.C1Sizer1.SplitterWidth = 1
        Me.C1Sizer1.TabStop = False
        '
        'panFilter
        '
        Me.panFilter.Controls.Add(Me.cbCrit)
        Me.panFilter.Controls.Add(Me.Label9)
        Me.panFilter.Controls.Add(Me.cbSCat)
        Me.panFilter.Controls.Add(Me.Label10)
        Me.panFilter.Controls.Add(Me.cbCat)
        Me.panFilter.Controls.Add(Me.Label1)
        resources.ApplyResources(Me.panFilter, "panFilter")
        Me.panFilter.Name = "panFilter"
        '
        'cbCrit
        '
        Me.cbCrit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cbCrit, "cbCrit")
        Me.cbCrit.Name = "cbCrit"
        '
        'Label9
        '
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'cbSCat
        '
        Me.cbSCat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cbSCat, "cbSCat")
        Me.cbSCat.Name = "cbSCat"
        '
        'Label10
        '
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'cbCat
        '
        Me.cbCat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cbCat, "cbCat")
        Me.cbCat.Name = "cbCat"
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'panFourn
        '
        Me.panFourn.Controls.Add(Me.cbFourn)
        Me.panFourn.Controls.Add(Me.lblFourn)
        resources.ApplyResources(Me.panFourn, "panFourn")
        Me.panFourn.Name = "panFourn"
        '
        'cbFourn
        '
        Me.cbFourn.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.cbFourn.AutoCompletion = True
        resources.ApplyResources(Me.cbFourn, "cbFourn")
        Me.cbFourn.CaptionVisible = False
        Me.cbFourn.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cbFourn.ColumnHeaders = False
        Me.cbFourn.DeadAreaBackColor = System.Drawing.Color.Empty
        Me.cbFourn.EditorBackColor = System.Drawing.SystemColors.Window
        Me.cbFourn.EditorFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbFourn.EditorForeColor = System.Drawing.SystemColors.WindowText
        Me.cbFourn.ExtendRightColumn = True
        Me.cbFourn.Images.Add(CType(resources.GetObject("cbFourn.Images"), System.Drawing.Image))
        Me.cbFourn.LimitToList = True
        Me.cbFourn.MatchEntryTimeout = CType(2000, Long)
        Me.cbFourn.MaxDropDownItems = CType(5, Short)
        Me.cbFourn.MaxLength = 32767
        Me.cbFourn.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.cbFourn.Name = "cbFourn"
        Me.cbFourn.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
        Me.cbFourn.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.cbFourn.RowTracking = False
        Me.cbFourn.SuperBack = True
        Me.cbFourn.PropBag = resources.GetString("cbFourn.PropBag")
        '
        'lblFourn
        '
        Me.lblFourn.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblFourn, "lblFourn")
        Me.lblFourn.Name = "lblFourn"
        '
        'panMod
        '
        resources.ApplyResources(Me.panMod, "panMod")
        Me.panMod.Controls.Add(Me.szMod)
        Me.panMod.Name = "panMod"
        '
        'szMod
        '
        Me.szMod.Controls.Add(Me.cbMod)
        Me.szMod.Controls.Add(Me.btNewModel)
        Me.szMod.Controls.Add(Me.lblModDesc)
        Me.szMod.Controls.Add(Me.Label2)
        Me.szMod.Controls.Add(Me.cbGamme)
        Me.szMod.Controls.Add(Me.lblGamme)
        resources.ApplyResources(Me.szMod, "szMod")
        Me.szMod.GridDefinition = resources.GetString("szMod.GridDefinition")
        Me.szMod.Name = "szMod"
        Me.szMod.SplitterWidth = 0
        Me.szMod.TabStop = False
        '
        'cbMod
        '
        Me.cbMod.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.cbMod.AllowColMove = False
        Me.cbMod.AutoCompletion = True
        Me.cbMod.AutoDropDown = True
        resources.ApplyResources(Me.cbMod, "cbMod")
        Me.cbMod.CaptionVisible = False
        Me.cbMod.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cbMod.ColumnHeaders = False
        Me.cbMod.DeadAreaBackColor = System.Drawing.Color.Empty
        Me.cbMod.EditorBackColor = System.Drawing.SystemColors.Window
        Me.cbMod.EditorFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbMod.EditorForeColor = System.Drawing.SystemColors.WindowText
        Me.cbMod.Images.Add(CType(resources.GetObject("cbMod.Images"), System.Drawing.Image))
        Me.cbMod.MatchEntryTimeout = CType(2000, Long)
        Me.cbMod.MaxDropDownItems = CType(5, Short)
        Me.cbMod.MaxLength = 32767
        Me.cbMod.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.cbMod.Name = "cbMod"
        Me.cbMod.RowDivider.Color = System.Drawing.Color.Empty
        Me.cbMod.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
        Me.cbMod.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.cbMod.RowTracking = False
        Me.cbMod.PropBag = resources.GetString("cbMod.PropBag")
        '
        'btNewModel
        '
        resources.ApplyResources(Me.btNewModel, "btNewModel")
        Me.btNewModel.Name = "btNewModel"
        Me.ToolTip1.SetToolTip(Me.btNewModel, resources.GetString("btNewModel.ToolTip"))
        '
        'lblModDesc
        '
        resources.ApplyResources(Me.lblModDesc, "lblModDesc")
        Me.lblModDesc.Name = "lblModDesc"
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'chkSelectCoul
        '
        resources.ApplyResources(Me.chkSelectCoul, "chkSelectCoul")
        Me.chkSelectCoul.Checked = True
        Me.chkSelectCoul.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSelectCoul.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSelectCoul.Name = "chkSelectCoul"
        '
        'cbGamme
        '
        Me.cbGamme.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cbGamme, "cbGamme")
        Me.cbGamme.Name = "cbGamme"
        '
        'lblGamme
        '
        Me.lblGamme.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblGamme, "lblGamme")
        Me.lblGamme.Name = "lblGamme"
        '
        'btStartLine
        '
        resources.ApplyResources(Me.btStartLine, "btStartLine")
        Me.btStartLine.Name = "btStartLine"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblSelection)
        Me.Panel1.Controls.Add(Me.lblComment)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'lblSelection
        '
        resources.ApplyResources(Me.lblSelection, "lblSelection")
        Me.lblSelection.ForeColor = System.Drawing.Color.Blue
        Me.lblSelection.Name = "lblSelection"
        '
        'lblComment
        '
        resources.ApplyResources(Me.lblComment, "lblComment")
        Me.lblComment.ForeColor = System.Drawing.Color.Blue
        Me.lblComment.Name = "lblComment"
        '
        'dvFourn
        '
        Me.dvFourn.AllowAddNew = False
        Me.dvFourn.AllowDelete = False
        Me.dvFourn.BindingContextCtrl = Me
        Me.dvFourn.DataSet = Me.DSFourn
        Me.dvFourn.ReadOnly = True
        Me.dvFourn.Sort = "raison_sociale"
        Me.dvFourn.TableName = ""
        Me.dvFourn.TableViewName = "FournMagSimple"
        '
        'DSFourn
        '
        Me.DSFourn.BindingContextCtrl = Me
        Me.DSFourn.CaseSensitive = False
        Me.DSFourn.DataLibrary = "slDataLibrary"
        Me.DSFourn.DataLibraryUrl = ""
        Me.DSFourn.DataSetDef = "DSFournSimple"
        Me.DSFourn.FillOnRequest = False
        Me.DSFourn.Locale = New System.Globalization.CultureInfo("fr-FR")
        Me.DSFourn.Name = "DSFourn"
        Me.DSFourn.SchemaClassName = "Syvoza.slDataLibrary.DataClass"
        Me.DSFourn.SchemaDef = Nothing
        '
        'dvCat
        '
        Me.dvCat.AllowDelete = False
        Me.dvCat.BindingContextCtrl = Me
        Me.dvCat.DataSet = Me.DSModBonFilter
        Me.dvCat.Sort = "nomCat"
        Me.dvCat.TableName = ""
        Me.dvCat.TableViewName = "FournCat"
        '
        'DSModBonFilter
        '
        Me.DSModBonFilter.BindingContextCtrl = Me
        Me.DSModBonFilter.CaseSensitive = False
        Me.DSModBonFilter.DataLibrary = "slDataLibrary"
        Me.DSModBonFilter.DataLibraryUrl = ""
        Me.DSModBonFilter.DataSetDef = "DSModBonFilter"
        Me.DSModBonFilter.FillOnRequest = False
        Me.DSModBonFilter.Locale = New System.Globalization.CultureInfo("fr-FR")
        Me.DSModBonFilter.Name = "DSModBonFilter"
        Me.DSModBonFilter.SchemaClassName = "Syvoza.slDataLibrary.DataClass"
        Me.DSModBonFilter.SchemaDef = Nothing
        '
        'dvSCat
        '
        Me.dvSCat.AllowDelete = False
        Me.dvSCat.BindingContextCtrl = Me
        Me.dvSCat.DataSet = Me.DSModBonFilter
        Me.dvSCat.Sort = "nomSCat"
        Me.dvSCat.TableName = ""
        Me.dvSCat.TableViewName = "FournSCat"
        '
        'dvGam
        '
        Me.dvGam.AllowAddNew = False
        Me.dvGam.AllowDelete = False
        Me.dvGam.BindingContextCtrl = Me
        Me.dvGam.DataSet = Me.DSModBonFilter
        Me.dvGam.ReadOnly = True
        Me.dvGam.Sort = "nomGam"
        Me.dvGam.TableName = ""
        Me.dvGam.TableViewName = "ModGam"
        '
        'dvCrit
        '
        Me.dvCrit.AllowDelete = False
        Me.dvCrit.BindingContextCtrl = Me
        Me.dvCrit.DataSet = Me.DSModBonFilter
        Me.dvCrit.Sort = "nomCrit"
        Me.dvCrit.TableName = ""
        Me.dvCrit.TableViewName = "FournCrit"
        '
        'dvModCrit
        '
        Me.dvModCrit.AllowAddNew = False
        Me.dvModCrit.AllowDelete = False
        Me.dvModCrit.BindingContextCtrl = Me
        Me.dvModCrit.DataSet = Me.DSModBonFilter
        Me.dvModCrit.ReadOnly = True
        Me.dvModCrit.Sort = "nom"
        Me.dvModCrit.TableName = ""
        Me.dvModCrit.TableViewName = "ModelCrit"
        '
        'ucModelFilter2
        '
        Me.Controls.Add(Me.gbSelect)
        Me.Name = "ucModelFilter2"
        resources.ApplyResources(Me, "$this")
        Me.gbSelect.ResumeLayout(False)
        CType(Me.C1Sizer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1Sizer1.ResumeLayout(False)
        Me.panFilter.ResumeLayout(False)
        Me.panFourn.ResumeLayout(False)
        Me.panFourn.PerformLayout()
        CType(Me.cbFourn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMod.ResumeLayout(False)
        CType(Me.szMod, System.ComponentModel.ISupportInitialize).EndInit()
        Me.szMod.ResumeLayout(False)
        Me.szMod.PerformLayout()
        CType(Me.cbMod, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.dvFourn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DSFourn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvCat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DSModBonFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvSCat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvGam, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvCrit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvModCrit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
