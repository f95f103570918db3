<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditArtSpe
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditArtSpe))
        Me.gbTypeDarticle = New System.Windows.Forms.GroupBox()
        Me.rbService = New System.Windows.Forms.RadioButton()
        Me.rbCarteCadeau = New System.Windows.Forms.RadioButton()
        Me.lblLibelle = New System.Windows.Forms.Label()
        Me.lblPrixVente = New System.Windows.Forms.Label()
        Me.lblPrixAchat = New System.Windows.Forms.Label()
        Me.tbPV = New Syvoza.slCommun.cTextBoxMoneyPositif(Me.components)
        Me.tbPA = New Syvoza.slCommun.cTextBoxMoneyPositif(Me.components)
        Me.tbLabel = New System.Windows.Forms.TextBox()
        Me.chkGestionDuCompteCarteCadeau = New System.Windows.Forms.CheckBox()
        Me.btOK = New System.Windows.Forms.Button()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.cbTVA = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkInclusDansLesCalculsDeMarge = New System.Windows.Forms.CheckBox()
        Me.chkImpressionTicketEnFinDeVente = New System.Windows.Forms.CheckBox()
        Me.chkAutoCloseService = New System.Windows.Forms.CheckBox()
        Me.gbTypeDarticle.SuspendLayout()
        CType(Me.tbPV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbPA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbTypeDarticle
        '
        Me.gbTypeDarticle.Controls.Add(Me.rbService)
        Me.gbTypeDarticle.Controls.Add(Me.rbCarteCadeau)
        resources.ApplyResources(Me.gbTypeDarticle, "gbTypeDarticle")
        Me.gbTypeDarticle.Name = "gbTypeDarticle"
        Me.gbTypeDarticle.TabStop = False
        '
        'rbService
        '
        resources.ApplyResources(Me.rbService, "rbService")
        Me.rbService.Name = "rbService"
        Me.rbService.UseVisualStyleBackColor = True
        '
        'rbCarteCadeau
        '
        resources.ApplyResources(Me.rbCarteCadeau, "rbCarteCadeau")
        Me.rbCarteCadeau.Name = "rbCarteCadeau"
        Me.rbCarteCadeau.UseVisualStyleBackColor = True
        '
        'lblLibelle
        '
        resources.ApplyResources(Me.lblLibelle, "lblLibelle")
        Me.lblLibelle.Name = "lblLibelle"
        '
        'lblPrixVente
        '
        resources.ApplyResources(Me.lblPrixVente, "lblPrixVente")
        Me.lblPrixVente.Name = "lblPrixVente"
        '
        'lblPrixAchat
        '
        resources.ApplyResources(Me.lblPrixAchat, "lblPrixAchat")
        Me.lblPrixAchat.Name = "lblPrixAchat"
        '
        'tbPV
        '
        Me.tbPV.AutoOpen = False
        resources.ApplyResources(Me.tbPV, "tbPV")
        Me.tbPV.Calculator.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tbPV.Calculator.VisualStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        Me.tbPV.Calculator.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        Me.tbPV.ErrorInfo.ErrorAction = C1.Win.C1Input.ErrorActionEnum.SetValueOnError
        Me.tbPV.ErrorInfo.ErrorMessage = resources.GetString("tbPV.ErrorInfo.ErrorMessage")
        Me.tbPV.ErrorInfo.ErrorMessageCaption = resources.GetString("tbPV.ErrorInfo.ErrorMessageCaption")
        Me.tbPV.ErrorInfo.ValueOnError = CType(resources.GetObject("tbPV.ErrorInfo.ValueOnError"), Object)
        Me.tbPV.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.tbPV.Name = "tbPV"
        Me.tbPV.PostValidation.Intervals.AddRange(New C1.Win.C1Input.ValueInterval() {CType(resources.GetObject("tbPV.PostValidation.Intervals"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbPV.PostValidation.Intervals1"), C1.Win.C1Input.ValueInterval)})
        Me.tbPV.Value = 0R
        Me.tbPV.ValueDec = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'tbPA
        '
        Me.tbPA.AutoOpen = False
        resources.ApplyResources(Me.tbPA, "tbPA")
        Me.tbPA.Calculator.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tbPA.Calculator.VisualStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        Me.tbPA.Calculator.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        Me.tbPA.ErrorInfo.ErrorAction = C1.Win.C1Input.ErrorActionEnum.SetValueOnError
        Me.tbPA.ErrorInfo.ErrorMessage = resources.GetString("tbPA.ErrorInfo.ErrorMessage")
        Me.tbPA.ErrorInfo.ErrorMessageCaption = resources.GetString("tbPA.ErrorInfo.ErrorMessageCaption")
        Me.tbPA.ErrorInfo.ValueOnError = CType(resources.GetObject("tbPA.ErrorInfo.ValueOnError"), Object)
        Me.tbPA.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.tbPA.Name = "tbPA"
        Me.tbPA.PostValidation.Intervals.AddRange(New C1.Win.C1Input.ValueInterval() {CType(resources.GetObject("tbPA.PostValidation.Intervals"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbPA.PostValidation.Intervals1"), C1.Win.C1Input.ValueInterval)})
        Me.tbPA.Value = 0R
        Me.tbPA.ValueDec = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'tbLabel
        '
        resources.ApplyResources(Me.tbLabel, "tbLabel")
        Me.tbLabel.Name = "tbLabel"
        '
        'chkGestionDuCompteCarteCadeau
        '
        resources.ApplyResources(Me.chkGestionDuCompteCarteCadeau, "chkGestionDuCompteCarteCadeau")
        Me.chkGestionDuCompteCarteCadeau.Name = "chkGestionDuCompteCarteCadeau"
        Me.chkGestionDuCompteCarteCadeau.UseVisualStyleBackColor = True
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
        'cbTVA
        '
        Me.cbTVA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTVA.FormattingEnabled = True
        resources.ApplyResources(Me.cbTVA, "cbTVA")
        Me.cbTVA.Name = "cbTVA"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'chkInclusDansLesCalculsDeMarge
        '
        resources.ApplyResources(Me.chkInclusDansLesCalculsDeMarge, "chkInclusDansLesCalculsDeMarge")
        Me.chkInclusDansLesCalculsDeMarge.Name = "chkInclusDansLesCalculsDeMarge"
        Me.chkInclusDansLesCalculsDeMarge.UseVisualStyleBackColor = True
        '
        'chkImpressionTicketEnFinDeVente
        '
        resources.ApplyResources(Me.chkImpressionTicketEnFinDeVente, "chkImpressionTicketEnFinDeVente")
        Me.chkImpressionTicketEnFinDeVente.Name = "chkImpressionTicketEnFinDeVente"
        Me.chkImpressionTicketEnFinDeVente.UseVisualStyleBackColor = True
        '
        'chkAutoCloseService
        '
        resources.ApplyResources(Me.chkAutoCloseService, "chkAutoCloseService")
        Me.chkAutoCloseService.Name = "chkAutoCloseService"
        Me.chkAutoCloseService.UseVisualStyleBackColor = True
        '
        'frmEditArtSpe
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btCancel
        Me.Controls.Add(Me.chkAutoCloseService)
        Me.Controls.Add(Me.chkImpressionTicketEnFinDeVente)
        Me.Controls.Add(Me.chkInclusDansLesCalculsDeMarge)
        Me.Controls.Add(Me.cbTVA)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.chkGestionDuCompteCarteCadeau)
        Me.Controls.Add(Me.tbLabel)
        Me.Controls.Add(Me.tbPA)
        Me.Controls.Add(Me.tbPV)
        Me.Controls.Add(Me.lblPrixAchat)
        Me.Controls.Add(Me.lblPrixVente)
        Me.Controls.Add(Me.lblLibelle)
        Me.Controls.Add(Me.gbTypeDarticle)
        Me.Name = "frmEditArtSpe"
        Me.gbTypeDarticle.ResumeLayout(False)
        Me.gbTypeDarticle.PerformLayout()
        CType(Me.tbPV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbPA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gbTypeDarticle As System.Windows.Forms.GroupBox
    Friend WithEvents rbService As System.Windows.Forms.RadioButton
    Friend WithEvents rbCarteCadeau As System.Windows.Forms.RadioButton
    Friend WithEvents lblLibelle As System.Windows.Forms.Label
    Friend WithEvents lblPrixVente As System.Windows.Forms.Label
    Friend WithEvents lblPrixAchat As System.Windows.Forms.Label
    Friend WithEvents tbPV As Syvoza.slCommun.cTextBoxMoneyPositif
    Friend WithEvents tbPA As Syvoza.slCommun.cTextBoxMoneyPositif
    Friend WithEvents tbLabel As System.Windows.Forms.TextBox
    Friend WithEvents chkGestionDuCompteCarteCadeau As System.Windows.Forms.CheckBox
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents cbTVA As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkInclusDansLesCalculsDeMarge As System.Windows.Forms.CheckBox
    Friend WithEvents chkImpressionTicketEnFinDeVente As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutoCloseService As System.Windows.Forms.CheckBox
End Class
