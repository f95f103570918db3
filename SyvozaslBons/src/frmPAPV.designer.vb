<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPAPV
    Inherits slBase.frmBaseDlg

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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPAPV))
        Me.tbPA = New C1.Win.C1Input.C1TextBox()
        Me.btOK1 = New System.Windows.Forms.Button()
        Me.tbPV = New C1.Win.C1Input.C1TextBox()
        Me.pnlVariablePrice = New System.Windows.Forms.Panel()
        Me.btCancel2 = New System.Windows.Forms.Button()
        Me.btComputePV1 = New System.Windows.Forms.Button()
        Me.rbForceNew = New System.Windows.Forms.RadioButton()
        Me.rbKeepPrices = New System.Windows.Forms.RadioButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btOK2 = New System.Windows.Forms.Button()
        Me.pnlNewCoul = New System.Windows.Forms.Panel()
        Me.tbMargeNewCoul = New C1.Win.C1Input.C1TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.tbPVNewCoul = New C1.Win.C1Input.C1TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.tbPANewCoul = New C1.Win.C1Input.C1TextBox()
        Me.pnlForcePrice = New System.Windows.Forms.Panel()
        Me.tbMargeForce = New C1.Win.C1Input.C1TextBox()
        Me.lblMargeForce = New System.Windows.Forms.Label()
        Me.lblPAForce = New System.Windows.Forms.Label()
        Me.lblWarn2 = New System.Windows.Forms.Label()
        Me.tbPAForce = New C1.Win.C1Input.C1TextBox()
        Me.lblPVForce = New System.Windows.Forms.Label()
        Me.tbPVForce = New C1.Win.C1Input.C1TextBox()
        Me.pnlSamePrice = New System.Windows.Forms.Panel()
        Me.tbMarge = New C1.Win.C1Input.C1TextBox()
        Me.lblMarge = New System.Windows.Forms.Label()
        Me.lblWarn1 = New System.Windows.Forms.Label()
        Me.btCancel1 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblPA = New System.Windows.Forms.Label()
        Me.btComputePV2 = New System.Windows.Forms.Button()
        CType(Me.tbPA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbPV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlVariablePrice.SuspendLayout()
        Me.pnlNewCoul.SuspendLayout()
        CType(Me.tbMargeNewCoul, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbPVNewCoul, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbPANewCoul, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlForcePrice.SuspendLayout()
        CType(Me.tbMargeForce, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbPAForce, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbPVForce, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSamePrice.SuspendLayout()
        CType(Me.tbMarge, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        resources.ApplyResources(Me.tbPA, "tbPA")
        Me.tbPA.DataType = GetType(Double)
        Me.tbPA.ErrorInfo.ErrorMessage = resources.GetString("tbPA.ErrorInfo.ErrorMessage")
        Me.tbPA.ErrorInfo.ErrorMessageCaption = resources.GetString("tbPA.ErrorInfo.ErrorMessageCaption")
        Me.tbPA.Name = "tbPA"
        Me.tTip.SetToolTip(Me.tbPA, resources.GetString("tbPA.ToolTip"))
        resources.ApplyResources(Me.btOK1, "btOK1")
        Me.btOK1.Name = "btOK1"
        resources.ApplyResources(Me.tbPV, "tbPV")
        Me.tbPV.DataType = GetType(Double)
        Me.tbPV.ErrorInfo.ErrorMessage = resources.GetString("tbPV.ErrorInfo.ErrorMessage")
        Me.tbPV.ErrorInfo.ErrorMessageCaption = resources.GetString("tbPV.ErrorInfo.ErrorMessageCaption")
        Me.tbPV.Name = "tbPV"
        Me.tTip.SetToolTip(Me.tbPV, resources.GetString("tbPV.ToolTip"))
        Me.pnlVariablePrice.Controls.Add(Me.btCancel2)
        Me.pnlVariablePrice.Controls.Add(Me.btComputePV1)
        Me.pnlVariablePrice.Controls.Add(Me.rbForceNew)
        Me.pnlVariablePrice.Controls.Add(Me.rbKeepPrices)
        Me.pnlVariablePrice.Controls.Add(Me.Label5)
        Me.pnlVariablePrice.Controls.Add(Me.btOK2)
        Me.pnlVariablePrice.Controls.Add(Me.pnlNewCoul)
        Me.pnlVariablePrice.Controls.Add(Me.pnlForcePrice)
        resources.ApplyResources(Me.pnlVariablePrice, "pnlVariablePrice")
        Me.pnlVariablePrice.Name = "pnlVariablePrice"
        Me.btCancel2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btCancel2, "btCancel2")
        Me.btCancel2.Name = "btCancel2"
        resources.ApplyResources(Me.btComputePV1, "btComputePV1")
        Me.btComputePV1.Name = "btComputePV1"
        Me.tTip.SetToolTip(Me.btComputePV1, resources.GetString("btComputePV1.ToolTip"))
        resources.ApplyResources(Me.rbForceNew, "rbForceNew")
        Me.rbForceNew.Name = "rbForceNew"
        resources.ApplyResources(Me.rbKeepPrices, "rbKeepPrices")
        Me.rbKeepPrices.Name = "rbKeepPrices"
        Me.Label5.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        resources.ApplyResources(Me.btOK2, "btOK2")
        Me.btOK2.Name = "btOK2"
        Me.pnlNewCoul.Controls.Add(Me.tbMargeNewCoul)
        Me.pnlNewCoul.Controls.Add(Me.Label8)
        Me.pnlNewCoul.Controls.Add(Me.Label11)
        Me.pnlNewCoul.Controls.Add(Me.tbPVNewCoul)
        Me.pnlNewCoul.Controls.Add(Me.Label6)
        Me.pnlNewCoul.Controls.Add(Me.Label7)
        Me.pnlNewCoul.Controls.Add(Me.tbPANewCoul)
        resources.ApplyResources(Me.pnlNewCoul, "pnlNewCoul")
        Me.pnlNewCoul.Name = "pnlNewCoul"
        resources.ApplyResources(Me.tbMargeNewCoul, "tbMargeNewCoul")
        Me.tbMargeNewCoul.DataType = GetType(Decimal)
        Me.tbMargeNewCoul.Name = "tbMargeNewCoul"
        Me.tbMargeNewCoul.ReadOnly = True
        Me.Label8.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        resources.ApplyResources(Me.tbPVNewCoul, "tbPVNewCoul")
        Me.tbPVNewCoul.DataType = GetType(Double)
        Me.tbPVNewCoul.ErrorInfo.ErrorMessage = resources.GetString("tbPVNewCoul.ErrorInfo.ErrorMessage")
        Me.tbPVNewCoul.ErrorInfo.ErrorMessageCaption = resources.GetString("tbPVNewCoul.ErrorInfo.ErrorMessageCaption")
        Me.tbPVNewCoul.Label = Me.Label6
        Me.tbPVNewCoul.Name = "tbPVNewCoul"
        Me.tTip.SetToolTip(Me.tbPVNewCoul, resources.GetString("tbPVNewCoul.ToolTip"))
        Me.Label6.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        Me.Label7.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        resources.ApplyResources(Me.tbPANewCoul, "tbPANewCoul")
        Me.tbPANewCoul.DataType = GetType(Double)
        Me.tbPANewCoul.ErrorInfo.ErrorMessage = resources.GetString("tbPANewCoul.ErrorInfo.ErrorMessage")
        Me.tbPANewCoul.ErrorInfo.ErrorMessageCaption = resources.GetString("tbPANewCoul.ErrorInfo.ErrorMessageCaption")
        Me.tbPANewCoul.Label = Me.Label7
        Me.tbPANewCoul.Name = "tbPANewCoul"
        Me.tTip.SetToolTip(Me.tbPANewCoul, resources.GetString("tbPANewCoul.ToolTip"))
        Me.pnlForcePrice.Controls.Add(Me.tbMargeForce)
        Me.pnlForcePrice.Controls.Add(Me.lblMargeForce)
        Me.pnlForcePrice.Controls.Add(Me.lblPAForce)
        Me.pnlForcePrice.Controls.Add(Me.lblWarn2)
        Me.pnlForcePrice.Controls.Add(Me.tbPAForce)
        Me.pnlForcePrice.Controls.Add(Me.lblPVForce)
        Me.pnlForcePrice.Controls.Add(Me.tbPVForce)
        resources.ApplyResources(Me.pnlForcePrice, "pnlForcePrice")
        Me.pnlForcePrice.Name = "pnlForcePrice"
        resources.ApplyResources(Me.tbMargeForce, "tbMargeForce")
        Me.tbMargeForce.DataType = GetType(Decimal)
        Me.tbMargeForce.Name = "tbMargeForce"
        Me.tbMargeForce.ReadOnly = True
        resources.ApplyResources(Me.lblMargeForce, "lblMargeForce")
        Me.lblMargeForce.Name = "lblMargeForce"
        Me.lblPAForce.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.lblPAForce, "lblPAForce")
        Me.lblPAForce.Name = "lblPAForce"
        Me.lblWarn2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblWarn2.ForeColor = System.Drawing.Color.Red
        resources.ApplyResources(Me.lblWarn2, "lblWarn2")
        Me.lblWarn2.Name = "lblWarn2"
        resources.ApplyResources(Me.tbPAForce, "tbPAForce")
        Me.tbPAForce.DataType = GetType(Double)
        Me.tbPAForce.ErrorInfo.ErrorMessage = resources.GetString("tbPAForce.ErrorInfo.ErrorMessage")
        Me.tbPAForce.ErrorInfo.ErrorMessageCaption = resources.GetString("tbPAForce.ErrorInfo.ErrorMessageCaption")
        Me.tbPAForce.Name = "tbPAForce"
        Me.tTip.SetToolTip(Me.tbPAForce, resources.GetString("tbPAForce.ToolTip"))
        Me.lblPVForce.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.lblPVForce, "lblPVForce")
        Me.lblPVForce.Name = "lblPVForce"
        resources.ApplyResources(Me.tbPVForce, "tbPVForce")
        Me.tbPVForce.DataType = GetType(Double)
        Me.tbPVForce.ErrorInfo.ErrorMessage = resources.GetString("tbPVForce.ErrorInfo.ErrorMessage")
        Me.tbPVForce.ErrorInfo.ErrorMessageCaption = resources.GetString("tbPVForce.ErrorInfo.ErrorMessageCaption")
        Me.tbPVForce.Label = Me.lblPVForce
        Me.tbPVForce.Name = "tbPVForce"
        Me.tTip.SetToolTip(Me.tbPVForce, resources.GetString("tbPVForce.ToolTip"))
        Me.pnlSamePrice.Controls.Add(Me.tbMarge)
        Me.pnlSamePrice.Controls.Add(Me.lblMarge)
        Me.pnlSamePrice.Controls.Add(Me.lblWarn1)
        Me.pnlSamePrice.Controls.Add(Me.btCancel1)
        Me.pnlSamePrice.Controls.Add(Me.Label3)
        Me.pnlSamePrice.Controls.Add(Me.lblPA)
        Me.pnlSamePrice.Controls.Add(Me.btOK1)
        Me.pnlSamePrice.Controls.Add(Me.tbPA)
        Me.pnlSamePrice.Controls.Add(Me.tbPV)
        Me.pnlSamePrice.Controls.Add(Me.btComputePV2)
        resources.ApplyResources(Me.pnlSamePrice, "pnlSamePrice")
        Me.pnlSamePrice.Name = "pnlSamePrice"
        resources.ApplyResources(Me.tbMarge, "tbMarge")
        Me.tbMarge.DataType = GetType(Decimal)
        Me.tbMarge.Name = "tbMarge"
        Me.tbMarge.ReadOnly = True
        resources.ApplyResources(Me.lblMarge, "lblMarge")
        Me.lblMarge.Name = "lblMarge"
        Me.lblWarn1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblWarn1.ForeColor = System.Drawing.Color.Red
        resources.ApplyResources(Me.lblWarn1, "lblWarn1")
        Me.lblWarn1.Name = "lblWarn1"
        Me.btCancel1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btCancel1, "btCancel1")
        Me.btCancel1.Name = "btCancel1"
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        Me.lblPA.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.lblPA, "lblPA")
        Me.lblPA.Name = "lblPA"
        resources.ApplyResources(Me.btComputePV2, "btComputePV2")
        Me.btComputePV2.Name = "btComputePV2"
        Me.tTip.SetToolTip(Me.btComputePV2, resources.GetString("btComputePV2.ToolTip"))
        resources.ApplyResources(Me, "$this")
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlSamePrice)
        Me.Controls.Add(Me.pnlVariablePrice)
        Me.KeepDialogPosition = False
        Me.Name = "frmPAPV"
        Me.VisualStyleHolder = C1.Win.C1Ribbon.VisualStyle.Office2007Blue
        CType(Me.tbPA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbPV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlVariablePrice.ResumeLayout(False)
        Me.pnlNewCoul.ResumeLayout(False)
        Me.pnlNewCoul.PerformLayout()
        CType(Me.tbMargeNewCoul, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbPVNewCoul, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbPANewCoul, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlForcePrice.ResumeLayout(False)
        Me.pnlForcePrice.PerformLayout()
        CType(Me.tbMargeForce, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbPAForce, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbPVForce, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSamePrice.ResumeLayout(False)
        Me.pnlSamePrice.PerformLayout()
        CType(Me.tbMarge, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents tbPA As C1.Win.C1Input.C1TextBox
    Friend WithEvents tbPV As C1.Win.C1Input.C1TextBox
    Friend WithEvents pnlVariablePrice As System.Windows.Forms.Panel
    Friend WithEvents pnlSamePrice As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblPVForce As System.Windows.Forms.Label
    Friend WithEvents btOK1 As System.Windows.Forms.Button
    Friend WithEvents btOK2 As System.Windows.Forms.Button
    Friend WithEvents pnlNewCoul As System.Windows.Forms.Panel
    Friend WithEvents tbPVNewCoul As C1.Win.C1Input.C1TextBox
    Friend WithEvents tbPANewCoul As C1.Win.C1Input.C1TextBox
    Friend WithEvents tbPVForce As C1.Win.C1Input.C1TextBox
    Friend WithEvents tbPAForce As C1.Win.C1Input.C1TextBox
    Friend WithEvents pnlForcePrice As System.Windows.Forms.Panel
    Friend WithEvents rbForceNew As System.Windows.Forms.RadioButton
    Friend WithEvents rbKeepPrices As System.Windows.Forms.RadioButton
    Friend WithEvents lblPA As System.Windows.Forms.Label
    Friend WithEvents btComputePV1 As System.Windows.Forms.Button
    Friend WithEvents btCancel2 As System.Windows.Forms.Button
    Friend WithEvents btCancel1 As System.Windows.Forms.Button
    Friend WithEvents lblWarn1 As System.Windows.Forms.Label
    Friend WithEvents lblWarn2 As System.Windows.Forms.Label
    Friend WithEvents lblPAForce As System.Windows.Forms.Label
    Friend WithEvents tbMargeNewCoul As C1.Win.C1Input.C1TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents tbMargeForce As C1.Win.C1Input.C1TextBox
    Friend WithEvents lblMargeForce As System.Windows.Forms.Label
    Friend WithEvents tbMarge As C1.Win.C1Input.C1TextBox
    Friend WithEvents lblMarge As System.Windows.Forms.Label
    Friend WithEvents btComputePV2 As System.Windows.Forms.Button
End Class
