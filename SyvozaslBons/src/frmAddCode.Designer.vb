<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddCode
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddCode))
        Me.lblTCode = New System.Windows.Forms.Label
        Me.tbPA = New C1.Win.C1Input.C1NumericEdit
        Me.lblPA = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.tbPV = New C1.Win.C1Input.C1NumericEdit
        Me.chkUpdateStockStat = New System.Windows.Forms.CheckBox
        Me.btCancel = New System.Windows.Forms.Button
        Me.btOK = New System.Windows.Forms.Button
        Me.lblCode = New System.Windows.Forms.Label
        Me.tbQtt = New C1.Win.C1Input.C1NumericEdit
        Me.Label2 = New System.Windows.Forms.Label
        CType(Me.tbPA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbPV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbQtt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTCode
        '
        resources.ApplyResources(Me.lblTCode, "lblTCode")
        Me.lblTCode.Name = "lblTCode"
        '
        'tbPA
        '
        Me.tbPA.AutoOpen = False
        resources.ApplyResources(Me.tbPA, "tbPA")
        Me.tbPA.Calculator.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tbPA.Calculator.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.tbPA.Calculator.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.tbPA.ErrorInfo.ErrorAction = C1.Win.C1Input.ErrorActionEnum.ResetValue
        Me.tbPA.ErrorInfo.ErrorMessage = resources.GetString("tbPA.ErrorInfo.ErrorMessage")
        Me.tbPA.ErrorInfo.ErrorMessageCaption = resources.GetString("tbPA.ErrorInfo.ErrorMessageCaption")
        Me.tbPA.ErrorInfo.ValueOnError = resources.GetObject("tbPA.ErrorInfo.ValueOnError")
        Me.tbPA.ImagePadding = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Me.tbPA.Name = "tbPA"
        Me.tbPA.PostValidation.Intervals.AddRange(New C1.Win.C1Input.ValueInterval() {CType(resources.GetObject("tbPA.PostValidation.Intervals"), C1.Win.C1Input.ValueInterval)})
        '
        'lblPA
        '
        resources.ApplyResources(Me.lblPA, "lblPA")
        Me.lblPA.Name = "lblPA"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'tbPV
        '
        Me.tbPV.AutoOpen = False
        resources.ApplyResources(Me.tbPV, "tbPV")
        Me.tbPV.Calculator.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tbPV.Calculator.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.tbPV.Calculator.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.tbPV.ErrorInfo.ErrorAction = C1.Win.C1Input.ErrorActionEnum.ResetValue
        Me.tbPV.ErrorInfo.ErrorMessage = resources.GetString("tbPV.ErrorInfo.ErrorMessage")
        Me.tbPV.ErrorInfo.ErrorMessageCaption = resources.GetString("tbPV.ErrorInfo.ErrorMessageCaption")
        Me.tbPV.ErrorInfo.ValueOnError = resources.GetObject("tbPV.ErrorInfo.ValueOnError")
        Me.tbPV.ImagePadding = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Me.tbPV.Name = "tbPV"
        Me.tbPV.PostValidation.Intervals.AddRange(New C1.Win.C1Input.ValueInterval() {CType(resources.GetObject("tbPV.PostValidation.Intervals"), C1.Win.C1Input.ValueInterval)})
        '
        'chkUpdateStockStat
        '
        resources.ApplyResources(Me.chkUpdateStockStat, "chkUpdateStockStat")
        Me.chkUpdateStockStat.Checked = True
        Me.chkUpdateStockStat.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUpdateStockStat.Name = "chkUpdateStockStat"
        Me.chkUpdateStockStat.UseVisualStyleBackColor = True
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btCancel, "btCancel")
        Me.btCancel.Name = "btCancel"
        '
        'btOK
        '
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.btOK, "btOK")
        Me.btOK.Name = "btOK"
        '
        'lblCode
        '
        resources.ApplyResources(Me.lblCode, "lblCode")
        Me.lblCode.Name = "lblCode"
        '
        'tbQtt
        '
        Me.tbQtt.AutoOpen = False
        resources.ApplyResources(Me.tbQtt, "tbQtt")
        Me.tbQtt.Calculator.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tbQtt.Calculator.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.tbQtt.Calculator.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.tbQtt.ErrorInfo.ErrorAction = C1.Win.C1Input.ErrorActionEnum.ResetValue
        Me.tbQtt.ErrorInfo.ErrorMessage = resources.GetString("tbQtt.ErrorInfo.ErrorMessage")
        Me.tbQtt.ErrorInfo.ErrorMessageCaption = resources.GetString("tbQtt.ErrorInfo.ErrorMessageCaption")
        Me.tbQtt.ErrorInfo.ValueOnError = resources.GetObject("tbQtt.ErrorInfo.ValueOnError")
        Me.tbQtt.ImagePadding = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Me.tbQtt.Name = "tbQtt"
        Me.tbQtt.PostValidation.ErrorMessage = resources.GetString("tbQtt.PostValidation.ErrorMessage")
        Me.tbQtt.PostValidation.Inherit = CType(resources.GetObject("tbQtt.PostValidation.Inherit"), C1.Win.C1Input.PostValidationInheritFlags)
        Me.tbQtt.PostValidation.Intervals.AddRange(New C1.Win.C1Input.ValueInterval() {CType(resources.GetObject("tbQtt.PostValidation.Intervals"), C1.Win.C1Input.ValueInterval)})
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'frmAddCode
        '
        Me.AcceptButton = Me.btOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btCancel
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.tbQtt)
        Me.Controls.Add(Me.lblCode)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.chkUpdateStockStat)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.tbPV)
        Me.Controls.Add(Me.lblPA)
        Me.Controls.Add(Me.tbPA)
        Me.Controls.Add(Me.lblTCode)
        Me.Name = "frmAddCode"
        CType(Me.tbPA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbPV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbQtt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTCode As System.Windows.Forms.Label
    Public WithEvents tbPA As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents lblPA As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents tbPV As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents chkUpdateStockStat As System.Windows.Forms.CheckBox
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents lblCode As System.Windows.Forms.Label
    Public WithEvents tbQtt As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
