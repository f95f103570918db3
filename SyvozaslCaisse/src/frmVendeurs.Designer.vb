<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVendeurs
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

    Friend WithEvents DSVendeurs As C1.Data.C1DataSet
    Friend WithEvents chkDisplayInactive As System.Windows.Forms.CheckBox
    Friend WithEvents btEdit As System.Windows.Forms.Button
    Friend WithEvents btAdd As System.Windows.Forms.Button
    Friend WithEvents btDelete As System.Windows.Forms.Button
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents dvVendeurs As C1.Data.C1DataView
    Friend WithEvents lstVendeurs As C1.Win.C1List.C1List
    Friend WithEvents btTransfer As System.Windows.Forms.Button
    Friend WithEvents btActivate As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVendeurs))
        Me.DSVendeurs = New C1.Data.C1DataSet()
        Me.lstVendeurs = New C1.Win.C1List.C1List()
        Me.dvVendeurs = New C1.Data.C1DataView()
        Me.chkDisplayInactive = New System.Windows.Forms.CheckBox()
        Me.btEdit = New System.Windows.Forms.Button()
        Me.btAdd = New System.Windows.Forms.Button()
        Me.btDelete = New System.Windows.Forms.Button()
        Me.btOK = New System.Windows.Forms.Button()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.btTransfer = New System.Windows.Forms.Button()
        Me.btActivate = New System.Windows.Forms.Button()
        CType(Me.DSVendeurs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lstVendeurs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvVendeurs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DSVendeurs
        '
        Me.DSVendeurs.BindingContextCtrl = Me
        Me.DSVendeurs.DataLibrary = "slDataLibrary"
        Me.DSVendeurs.DataLibraryUrl = ""
        Me.DSVendeurs.DataSetDef = "DSVendeurs"
        Me.DSVendeurs.FillOnRequest = False
        Me.DSVendeurs.Locale = New System.Globalization.CultureInfo("fr-FR")
        Me.DSVendeurs.Name = "DSVendeurs"
        Me.DSVendeurs.SchemaClassName = "Syvoza.slDataLibrary.DataClass"
        Me.DSVendeurs.SchemaDef = Nothing
        '
        'lstVendeurs
        '
        Me.lstVendeurs.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.lstVendeurs.AllowColMove = False
        Me.lstVendeurs.AllowColSelect = False
        resources.ApplyResources(Me.lstVendeurs, "lstVendeurs")
        Me.lstVendeurs.CaptionHeight = 17
        Me.lstVendeurs.ColumnCaptionHeight = 17
        Me.lstVendeurs.ColumnFooterHeight = 17
        Me.lstVendeurs.DataSource = Me.dvVendeurs
        Me.lstVendeurs.DeadAreaBackColor = System.Drawing.Color.White
        Me.lstVendeurs.Images.Add(CType(resources.GetObject("lstVendeurs.Images"), System.Drawing.Image))
        Me.lstVendeurs.ItemHeight = 15
        Me.lstVendeurs.MatchEntryTimeout = CType(2000, Long)
        Me.lstVendeurs.Name = "lstVendeurs"
        Me.lstVendeurs.RowDivider.Color = System.Drawing.Color.Empty
        Me.lstVendeurs.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
        Me.lstVendeurs.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.lstVendeurs.ValueMember = "id"
        Me.lstVendeurs.PropBag = resources.GetString("lstVendeurs.PropBag")
        '
        'dvVendeurs
        '
        Me.dvVendeurs.BindingContextCtrl = Me
        Me.dvVendeurs.DataSet = Me.DSVendeurs
        Me.dvVendeurs.TableName = ""
        Me.dvVendeurs.TableViewName = "Vendeur"
        '
        'chkDisplayInactive
        '
        resources.ApplyResources(Me.chkDisplayInactive, "chkDisplayInactive")
        Me.chkDisplayInactive.Name = "chkDisplayInactive"
        '
        'btEdit
        '
        resources.ApplyResources(Me.btEdit, "btEdit")
        Me.btEdit.Name = "btEdit"
        '
        'btAdd
        '
        resources.ApplyResources(Me.btAdd, "btAdd")
        Me.btAdd.Name = "btAdd"
        '
        'btDelete
        '
        resources.ApplyResources(Me.btDelete, "btDelete")
        Me.btDelete.Name = "btDelete"
        '
        'btOK
        '
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.btOK, "btOK")
        Me.btOK.Name = "btOK"
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btCancel, "btCancel")
        Me.btCancel.Name = "btCancel"
        '
        'btTransfer
        '
        resources.ApplyResources(Me.btTransfer, "btTransfer")
        Me.btTransfer.Name = "btTransfer"
        Me.tTip.SetToolTip(Me.btTransfer, resources.GetString("btTransfer.ToolTip"))
        '
        'btActivate
        '
        resources.ApplyResources(Me.btActivate, "btActivate")
        Me.btActivate.Name = "btActivate"
        '
        'frmVendeurs
        '
        Me.AcceptButton = Me.btOK
        resources.ApplyResources(Me, "$this")
        Me.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CancelButton = Me.btCancel
        Me.Controls.Add(Me.btActivate)
        Me.Controls.Add(Me.btTransfer)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.btDelete)
        Me.Controls.Add(Me.btAdd)
        Me.Controls.Add(Me.btEdit)
        Me.Controls.Add(Me.chkDisplayInactive)
        Me.Controls.Add(Me.lstVendeurs)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpIndex = Syvoza.slBase.HelpPage.gestionVendeurs
        Me.Name = "frmVendeurs"
        Me.VisualStyleHolder = C1.Win.C1Ribbon.VisualStyle.Office2007Blue
        CType(Me.DSVendeurs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstVendeurs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvVendeurs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
