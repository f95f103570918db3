<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCompEsp
    Inherits Syvoza.slBase.frmBaseDlg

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

    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tbEspEncaisse As Syvoza.slCommun.cTextBoxMoneyPositif
    Friend WithEvents tbEspMontant As Syvoza.slCommun.cTextBoxMoneyPositif

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCompEsp))
        Me.btCancel = New System.Windows.Forms.Button()
        Me.btOK = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbEspEncaisse = New Syvoza.slCommun.cTextBoxMoneyPositif(Me.components)
        Me.tbEspMontant = New Syvoza.slCommun.cTextBoxMoneyPositif(Me.components)
        CType(Me.tbEspEncaisse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbEspMontant, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'tbEspEncaisse
        '
        Me.tbEspEncaisse.ErrorInfo.ErrorAction = C1.Win.C1Input.ErrorActionEnum.ResetValue
        Me.tbEspEncaisse.ErrorInfo.ErrorMessage = resources.GetString("tbEspEncaisse.ErrorInfo.ErrorMessage")
        Me.tbEspEncaisse.ErrorInfo.ErrorMessageCaption = resources.GetString("tbEspEncaisse.ErrorInfo.ErrorMessageCaption")
        Me.tbEspEncaisse.ErrorInfo.ValueOnError = resources.GetObject("tbEspEncaisse.ErrorInfo.ValueOnError")
        resources.ApplyResources(Me.tbEspEncaisse, "tbEspEncaisse")
        Me.tbEspEncaisse.Name = "tbEspEncaisse"
        Me.tbEspEncaisse.PostValidation.Intervals.AddRange(New C1.Win.C1Input.ValueInterval() {CType(resources.GetObject("tbEspEncaisse.PostValidation.Intervals"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbEspEncaisse.PostValidation.Intervals1"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbEspEncaisse.PostValidation.Intervals2"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbEspEncaisse.PostValidation.Intervals3"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbEspEncaisse.PostValidation.Intervals4"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbEspEncaisse.PostValidation.Intervals5"), C1.Win.C1Input.ValueInterval)})
        Me.tbEspEncaisse.Tag = Nothing
        Me.tbEspEncaisse.Value = 0.0R
        '
        'tbEspMontant
        '
        Me.tbEspMontant.ErrorInfo.ErrorAction = C1.Win.C1Input.ErrorActionEnum.ResetValue
        Me.tbEspMontant.ErrorInfo.ErrorMessage = resources.GetString("tbEspMontant.ErrorInfo.ErrorMessage")
        Me.tbEspMontant.ErrorInfo.ErrorMessageCaption = resources.GetString("tbEspMontant.ErrorInfo.ErrorMessageCaption")
        Me.tbEspMontant.ErrorInfo.ValueOnError = resources.GetObject("tbEspMontant.ErrorInfo.ValueOnError")
        resources.ApplyResources(Me.tbEspMontant, "tbEspMontant")
        Me.tbEspMontant.Name = "tbEspMontant"
        Me.tbEspMontant.PostValidation.Intervals.AddRange(New C1.Win.C1Input.ValueInterval() {CType(resources.GetObject("tbEspMontant.PostValidation.Intervals"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbEspMontant.PostValidation.Intervals1"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbEspMontant.PostValidation.Intervals2"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbEspMontant.PostValidation.Intervals3"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbEspMontant.PostValidation.Intervals4"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbEspMontant.PostValidation.Intervals5"), C1.Win.C1Input.ValueInterval)})
        Me.tbEspMontant.Tag = Nothing
        Me.tbEspMontant.Value = 0.0R
        '
        'frmCompEsp
        '
        resources.ApplyResources(Me, "$this")
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CancelButton = Me.btCancel
        Me.Controls.Add(Me.tbEspEncaisse)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.tbEspMontant)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmCompEsp"
        CType(Me.tbEspEncaisse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbEspMontant, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
