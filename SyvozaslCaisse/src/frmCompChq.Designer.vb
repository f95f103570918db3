<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCompChq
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

    Friend WithEvents btRepart As System.Windows.Forms.Button
    Friend WithEvents gbEcheances As System.Windows.Forms.GroupBox
    Public WithEvents tbEch5 As C1.Win.C1Input.C1NumericEdit
    Public WithEvents tbEch4 As C1.Win.C1Input.C1NumericEdit
    Public WithEvents tbEch3 As C1.Win.C1Input.C1NumericEdit
    Public WithEvents tbEch2 As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents tbEch1 As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Protected Friend WithEvents dtp5 As C1.Win.C1Input.C1DateEdit
    Protected Friend WithEvents dtp4 As C1.Win.C1Input.C1DateEdit
    Protected Friend WithEvents dtp3 As C1.Win.C1Input.C1DateEdit
    Protected Friend WithEvents dtp2 As C1.Win.C1Input.C1DateEdit
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblMontantMax As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblMontantRest As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Protected Friend WithEvents dtp1 As C1.Win.C1Input.C1DateEdit
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCompChq))
        Me.btRepart = New System.Windows.Forms.Button()
        Me.gbEcheances = New System.Windows.Forms.GroupBox()
        Me.dtp5 = New C1.Win.C1Input.C1DateEdit()
        Me.dtp4 = New C1.Win.C1Input.C1DateEdit()
        Me.dtp3 = New C1.Win.C1Input.C1DateEdit()
        Me.dtp2 = New C1.Win.C1Input.C1DateEdit()
        Me.dtp1 = New C1.Win.C1Input.C1DateEdit()
        Me.tbEch5 = New C1.Win.C1Input.C1NumericEdit()
        Me.tbEch4 = New C1.Win.C1Input.C1NumericEdit()
        Me.tbEch3 = New C1.Win.C1Input.C1NumericEdit()
        Me.tbEch2 = New C1.Win.C1Input.C1NumericEdit()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tbEch1 = New C1.Win.C1Input.C1NumericEdit()
        Me.btOK = New System.Windows.Forms.Button()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblMontantMax = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblMontantRest = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.gbEcheances.SuspendLayout()
        CType(Me.dtp5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtp4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtp3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtp2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtp1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbEch5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbEch4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbEch3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbEch2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbEch1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btRepart
        '
        resources.ApplyResources(Me.btRepart, "btRepart")
        Me.btRepart.Name = "btRepart"
        '
        'gbEcheances
        '
        Me.gbEcheances.Controls.Add(Me.dtp5)
        Me.gbEcheances.Controls.Add(Me.dtp4)
        Me.gbEcheances.Controls.Add(Me.dtp3)
        Me.gbEcheances.Controls.Add(Me.dtp2)
        Me.gbEcheances.Controls.Add(Me.dtp1)
        Me.gbEcheances.Controls.Add(Me.tbEch5)
        Me.gbEcheances.Controls.Add(Me.tbEch4)
        Me.gbEcheances.Controls.Add(Me.tbEch3)
        Me.gbEcheances.Controls.Add(Me.tbEch2)
        Me.gbEcheances.Controls.Add(Me.Label7)
        Me.gbEcheances.Controls.Add(Me.Label6)
        Me.gbEcheances.Controls.Add(Me.Label4)
        Me.gbEcheances.Controls.Add(Me.Label5)
        Me.gbEcheances.Controls.Add(Me.Label3)
        Me.gbEcheances.Controls.Add(Me.tbEch1)
        Me.gbEcheances.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbEcheances.ForeColor = System.Drawing.Color.Blue
        resources.ApplyResources(Me.gbEcheances, "gbEcheances")
        Me.gbEcheances.Name = "gbEcheances"
        Me.gbEcheances.TabStop = False
        '
        'dtp5
        '
        resources.ApplyResources(Me.dtp5, "dtp5")
        '
        '
        '
        Me.dtp5.Calendar.ImeMode = CType(resources.GetObject("dtp5.Calendar.ImeMode"), System.Windows.Forms.ImeMode)
        Me.dtp5.Calendar.ShowClearButton = CType(resources.GetObject("dtp5.Calendar.ShowClearButton"), Boolean)
        Me.dtp5.Calendar.ShowToday = True
        Me.dtp5.Name = "dtp5"
        Me.dtp5.Tag = Nothing
        '
        'dtp4
        '
        resources.ApplyResources(Me.dtp4, "dtp4")
        '
        '
        '
        Me.dtp4.Calendar.ImeMode = CType(resources.GetObject("dtp4.Calendar.ImeMode"), System.Windows.Forms.ImeMode)
        Me.dtp4.Calendar.ShowClearButton = CType(resources.GetObject("dtp4.Calendar.ShowClearButton"), Boolean)
        Me.dtp4.Calendar.ShowToday = True
        Me.dtp4.Name = "dtp4"
        Me.dtp4.Tag = Nothing
        '
        'dtp3
        '
        resources.ApplyResources(Me.dtp3, "dtp3")
        '
        '
        '
        Me.dtp3.Calendar.ImeMode = CType(resources.GetObject("dtp3.Calendar.ImeMode"), System.Windows.Forms.ImeMode)
        Me.dtp3.Calendar.ShowClearButton = CType(resources.GetObject("dtp3.Calendar.ShowClearButton"), Boolean)
        Me.dtp3.Calendar.ShowToday = True
        Me.dtp3.Name = "dtp3"
        Me.dtp3.Tag = Nothing
        '
        'dtp2
        '
        resources.ApplyResources(Me.dtp2, "dtp2")
        '
        '
        '
        Me.dtp2.Calendar.ImeMode = CType(resources.GetObject("dtp2.Calendar.ImeMode"), System.Windows.Forms.ImeMode)
        Me.dtp2.Calendar.ShowClearButton = CType(resources.GetObject("dtp2.Calendar.ShowClearButton"), Boolean)
        Me.dtp2.Calendar.ShowToday = True
        Me.dtp2.Name = "dtp2"
        Me.dtp2.Tag = Nothing
        '
        'dtp1
        '
        resources.ApplyResources(Me.dtp1, "dtp1")
        '
        '
        '
        Me.dtp1.Calendar.ImeMode = CType(resources.GetObject("dtp1.Calendar.ImeMode"), System.Windows.Forms.ImeMode)
        Me.dtp1.Calendar.ShowClearButton = CType(resources.GetObject("dtp1.Calendar.ShowClearButton"), Boolean)
        Me.dtp1.Calendar.ShowToday = True
        Me.dtp1.Name = "dtp1"
        Me.dtp1.Tag = Nothing
        '
        'tbEch5
        '
        Me.tbEch5.ErrorInfo.ErrorAction = C1.Win.C1Input.ErrorActionEnum.Beep
        Me.tbEch5.ErrorInfo.ErrorMessage = resources.GetString("tbEch5.ErrorInfo.ErrorMessage")
        Me.tbEch5.ErrorInfo.ErrorMessageCaption = resources.GetString("tbEch5.ErrorInfo.ErrorMessageCaption")
        Me.tbEch5.ErrorInfo.ValueOnError = resources.GetObject("tbEch5.ErrorInfo.ValueOnError")
        resources.ApplyResources(Me.tbEch5, "tbEch5")
        Me.tbEch5.Name = "tbEch5"
        Me.tbEch5.PostValidation.Intervals.AddRange(New C1.Win.C1Input.ValueInterval() {CType(resources.GetObject("tbEch5.PostValidation.Intervals"), C1.Win.C1Input.ValueInterval)})
        Me.tbEch5.Tag = Nothing
        '
        'tbEch4
        '
        Me.tbEch4.ErrorInfo.ErrorAction = C1.Win.C1Input.ErrorActionEnum.Beep
        Me.tbEch4.ErrorInfo.ErrorMessage = resources.GetString("tbEch4.ErrorInfo.ErrorMessage")
        Me.tbEch4.ErrorInfo.ErrorMessageCaption = resources.GetString("tbEch4.ErrorInfo.ErrorMessageCaption")
        Me.tbEch4.ErrorInfo.ValueOnError = resources.GetObject("tbEch4.ErrorInfo.ValueOnError")
        resources.ApplyResources(Me.tbEch4, "tbEch4")
        Me.tbEch4.Name = "tbEch4"
        Me.tbEch4.PostValidation.Intervals.AddRange(New C1.Win.C1Input.ValueInterval() {CType(resources.GetObject("tbEch4.PostValidation.Intervals"), C1.Win.C1Input.ValueInterval)})
        Me.tbEch4.Tag = Nothing
        '
        'tbEch3
        '
        Me.tbEch3.ErrorInfo.ErrorAction = C1.Win.C1Input.ErrorActionEnum.Beep
        Me.tbEch3.ErrorInfo.ErrorMessage = resources.GetString("tbEch3.ErrorInfo.ErrorMessage")
        Me.tbEch3.ErrorInfo.ErrorMessageCaption = resources.GetString("tbEch3.ErrorInfo.ErrorMessageCaption")
        Me.tbEch3.ErrorInfo.ValueOnError = resources.GetObject("tbEch3.ErrorInfo.ValueOnError")
        resources.ApplyResources(Me.tbEch3, "tbEch3")
        Me.tbEch3.Name = "tbEch3"
        Me.tbEch3.PostValidation.Intervals.AddRange(New C1.Win.C1Input.ValueInterval() {CType(resources.GetObject("tbEch3.PostValidation.Intervals"), C1.Win.C1Input.ValueInterval)})
        Me.tbEch3.Tag = Nothing
        '
        'tbEch2
        '
        Me.tbEch2.ErrorInfo.ErrorAction = C1.Win.C1Input.ErrorActionEnum.Beep
        Me.tbEch2.ErrorInfo.ErrorMessage = resources.GetString("tbEch2.ErrorInfo.ErrorMessage")
        Me.tbEch2.ErrorInfo.ErrorMessageCaption = resources.GetString("tbEch2.ErrorInfo.ErrorMessageCaption")
        Me.tbEch2.ErrorInfo.ValueOnError = resources.GetObject("tbEch2.ErrorInfo.ValueOnError")
        resources.ApplyResources(Me.tbEch2, "tbEch2")
        Me.tbEch2.Name = "tbEch2"
        Me.tbEch2.PostValidation.Intervals.AddRange(New C1.Win.C1Input.ValueInterval() {CType(resources.GetObject("tbEch2.PostValidation.Intervals"), C1.Win.C1Input.ValueInterval)})
        Me.tbEch2.Tag = Nothing
        '
        'Label7
        '
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'Label6
        '
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label4
        '
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label5
        '
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'tbEch1
        '
        Me.tbEch1.ErrorInfo.ErrorAction = C1.Win.C1Input.ErrorActionEnum.Beep
        Me.tbEch1.ErrorInfo.ErrorMessage = resources.GetString("tbEch1.ErrorInfo.ErrorMessage")
        Me.tbEch1.ErrorInfo.ErrorMessageCaption = resources.GetString("tbEch1.ErrorInfo.ErrorMessageCaption")
        Me.tbEch1.ErrorInfo.ValueOnError = resources.GetObject("tbEch1.ErrorInfo.ValueOnError")
        resources.ApplyResources(Me.tbEch1, "tbEch1")
        Me.tbEch1.Name = "tbEch1"
        Me.tbEch1.PostValidation.Intervals.AddRange(New C1.Win.C1Input.ValueInterval() {CType(resources.GetObject("tbEch1.PostValidation.Intervals"), C1.Win.C1Input.ValueInterval)})
        Me.tbEch1.Tag = Nothing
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
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'lblMontantMax
        '
        Me.lblMontantMax.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblMontantMax, "lblMontantMax")
        Me.lblMontantMax.Name = "lblMontantMax"
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'lblMontantRest
        '
        Me.lblMontantRest.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblMontantRest, "lblMontantRest")
        Me.lblMontantRest.Name = "lblMontantRest"
        '
        'Label8
        '
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'frmCompChq
        '
        resources.ApplyResources(Me, "$this")
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CancelButton = Me.btCancel
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.lblMontantRest)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblMontantMax)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.btRepart)
        Me.Controls.Add(Me.gbEcheances)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmCompChq"
        Me.VisualStyleHolder = C1.Win.C1Ribbon.VisualStyle.Office2007Blue
        Me.gbEcheances.ResumeLayout(False)
        CType(Me.dtp5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtp4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtp3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtp2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtp1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbEch5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbEch4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbEch3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbEch2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbEch1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
