<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrepareCloture
    Inherits Syvoza.slBase.frmBaseDlg

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrepareCloture))
        Me.btOK = New System.Windows.Forms.Button()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.fgDevises = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.fgCB = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.btSave = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.neNbrChq = New C1.Win.C1Input.C1NumericEdit()
        Me.neMontantChq = New C1.Win.C1Input.C1NumericEdit()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.neEspBillets = New C1.Win.C1Input.C1NumericEdit()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.neEspPieces = New C1.Win.C1Input.C1NumericEdit()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.neFondCaisse = New C1.Win.C1Input.C1NumericEdit()
        Me.lblFondCaisseDebut = New System.Windows.Forms.Label()
        CType(Me.fgDevises, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fgCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.neNbrChq, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.neMontantChq, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.neEspBillets, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.neEspPieces, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.neFondCaisse, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btOK
        '
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.btOK, "btOK")
        Me.btOK.Name = "btOK"
        Me.tTip.SetToolTip(Me.btOK, resources.GetString("btOK.ToolTip"))
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btCancel, "btCancel")
        Me.btCancel.Name = "btCancel"
        '
        'fgDevises
        '
        Me.fgDevises.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.fgDevises.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        resources.ApplyResources(Me.fgDevises, "fgDevises")
        Me.fgDevises.ExtendLastCol = True
        Me.fgDevises.HighLight = C1.Win.C1FlexGrid.HighLightEnum.WithFocus
        Me.fgDevises.Name = "fgDevises"
        Me.fgDevises.Rows.Count = 1
        Me.fgDevises.Rows.DefaultSize = 17
        Me.fgDevises.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.fgDevises.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        '
        'fgCB
        '
        Me.fgCB.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.fgCB.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        resources.ApplyResources(Me.fgCB, "fgCB")
        Me.fgCB.ExtendLastCol = True
        Me.fgCB.HighLight = C1.Win.C1FlexGrid.HighLightEnum.WithFocus
        Me.fgCB.Name = "fgCB"
        Me.fgCB.Rows.Count = 1
        Me.fgCB.Rows.DefaultSize = 17
        Me.fgCB.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.fgCB.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        '
        'btSave
        '
        Me.btSave.DialogResult = System.Windows.Forms.DialogResult.Yes
        resources.ApplyResources(Me.btSave, "btSave")
        Me.btSave.Name = "btSave"
        Me.tTip.SetToolTip(Me.btSave, resources.GetString("btSave.ToolTip"))
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'neNbrChq
        '
        Me.neNbrChq.AutoOpen = False
        resources.ApplyResources(Me.neNbrChq, "neNbrChq")
        '
        '
        '
        Me.neNbrChq.Calculator.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.neNbrChq.Calculator.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.neNbrChq.Calculator.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.neNbrChq.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.neNbrChq.Name = "neNbrChq"
        Me.neNbrChq.PostValidation.Inherit = CType(resources.GetObject("neNbrChq.PostValidation.Inherit"), C1.Win.C1Input.PostValidationInheritFlags)
        '
        'neMontantChq
        '
        Me.neMontantChq.AutoOpen = False
        resources.ApplyResources(Me.neMontantChq, "neMontantChq")
        '
        '
        '
        Me.neMontantChq.Calculator.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.neMontantChq.Calculator.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.neMontantChq.Calculator.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.neMontantChq.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.neMontantChq.Name = "neMontantChq"
        Me.neMontantChq.PostValidation.Inherit = CType(resources.GetObject("neMontantChq.PostValidation.Inherit"), C1.Win.C1Input.PostValidationInheritFlags)
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'neEspBillets
        '
        Me.neEspBillets.AutoOpen = False
        resources.ApplyResources(Me.neEspBillets, "neEspBillets")
        '
        '
        '
        Me.neEspBillets.Calculator.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.neEspBillets.Calculator.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.neEspBillets.Calculator.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.neEspBillets.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.neEspBillets.Name = "neEspBillets"
        Me.neEspBillets.PostValidation.Inherit = CType(resources.GetObject("neEspBillets.PostValidation.Inherit"), C1.Win.C1Input.PostValidationInheritFlags)
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'neEspPieces
        '
        Me.neEspPieces.AutoOpen = False
        resources.ApplyResources(Me.neEspPieces, "neEspPieces")
        '
        '
        '
        Me.neEspPieces.Calculator.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.neEspPieces.Calculator.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.neEspPieces.Calculator.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.neEspPieces.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.neEspPieces.Name = "neEspPieces"
        Me.neEspPieces.PostValidation.Inherit = CType(resources.GetObject("neEspPieces.PostValidation.Inherit"), C1.Win.C1Input.PostValidationInheritFlags)
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.neNbrChq)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.neMontantChq)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.neEspBillets)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.neEspPieces)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.fgDevises)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.fgCB)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.neFondCaisse)
        Me.GroupBox4.Controls.Add(Me.lblFondCaisseDebut)
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'neFondCaisse
        '
        Me.neFondCaisse.AutoOpen = False
        resources.ApplyResources(Me.neFondCaisse, "neFondCaisse")
        '
        '
        '
        Me.neFondCaisse.Calculator.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.neFondCaisse.Calculator.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.neFondCaisse.Calculator.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.neFondCaisse.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.neFondCaisse.Name = "neFondCaisse"
        Me.neFondCaisse.PostValidation.Inherit = CType(resources.GetObject("neFondCaisse.PostValidation.Inherit"), C1.Win.C1Input.PostValidationInheritFlags)
        Me.tTip.SetToolTip(Me.neFondCaisse, resources.GetString("neFondCaisse.ToolTip"))
        '
        'lblFondCaisseDebut
        '
        resources.ApplyResources(Me.lblFondCaisseDebut, "lblFondCaisseDebut")
        Me.lblFondCaisseDebut.Name = "lblFondCaisseDebut"
        '
        'frmPrepareCloture
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btCancel
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btSave)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.btCancel)
        Me.Name = "frmPrepareCloture"
        CType(Me.fgDevises, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fgCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.neNbrChq, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.neMontantChq, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.neEspBillets, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.neEspPieces, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.neFondCaisse, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Private WithEvents fgDevises As C1.Win.C1FlexGrid.C1FlexGrid
    Private WithEvents fgCB As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btSave As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents neNbrChq As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents neMontantChq As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents neEspBillets As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents neEspPieces As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents neFondCaisse As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents lblFondCaisseDebut As System.Windows.Forms.Label
End Class
