<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCompCC
    Inherits Syvoza.slBase.frmBaseDlg

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents tbCCMontant As slCommun.cTextBoxMoneyPositif

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCompCC))
        Me.lblMontant = New System.Windows.Forms.Label()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.btOK = New System.Windows.Forms.Button()
        Me.tbCCMontant = New Syvoza.slCommun.cTextBoxMoneyPositif(Me.components)
        Me.fgCreditCard = New C1.Win.C1FlexGrid.C1FlexGrid()
        CType(Me.tbCCMontant, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fgCreditCard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblMontant
        '
        resources.ApplyResources(Me.lblMontant, "lblMontant")
        Me.lblMontant.Name = "lblMontant"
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
        'tbCCMontant
        '
        Me.tbCCMontant.ErrorInfo.ErrorAction = C1.Win.C1Input.ErrorActionEnum.ResetValue
        Me.tbCCMontant.ErrorInfo.ErrorMessage = resources.GetString("tbCCMontant.ErrorInfo.ErrorMessage")
        Me.tbCCMontant.ErrorInfo.ErrorMessageCaption = resources.GetString("tbCCMontant.ErrorInfo.ErrorMessageCaption")
        Me.tbCCMontant.ErrorInfo.ValueOnError = resources.GetObject("tbCCMontant.ErrorInfo.ValueOnError")
        resources.ApplyResources(Me.tbCCMontant, "tbCCMontant")
        Me.tbCCMontant.Name = "tbCCMontant"
        Me.tbCCMontant.PostValidation.Intervals.AddRange(New C1.Win.C1Input.ValueInterval() {CType(resources.GetObject("tbCCMontant.PostValidation.Intervals"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbCCMontant.PostValidation.Intervals1"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbCCMontant.PostValidation.Intervals2"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbCCMontant.PostValidation.Intervals3"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbCCMontant.PostValidation.Intervals4"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbCCMontant.PostValidation.Intervals5"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbCCMontant.PostValidation.Intervals6"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbCCMontant.PostValidation.Intervals7"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbCCMontant.PostValidation.Intervals8"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbCCMontant.PostValidation.Intervals9"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbCCMontant.PostValidation.Intervals10"), C1.Win.C1Input.ValueInterval)})
        Me.tbCCMontant.Tag = Nothing
        Me.tbCCMontant.Value = 0.0R
        '
        'fgCreditCard
        '
        Me.fgCreditCard.AllowEditing = False
        Me.fgCreditCard.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.fgCreditCard.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        resources.ApplyResources(Me.fgCreditCard, "fgCreditCard")
        Me.fgCreditCard.ExtendLastCol = True
        Me.fgCreditCard.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.fgCreditCard.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.fgCreditCard.Name = "fgCreditCard"
        Me.fgCreditCard.Rows.Count = 3
        Me.fgCreditCard.Rows.DefaultSize = 19
        Me.fgCreditCard.Rows.Fixed = 0
        Me.fgCreditCard.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.fgCreditCard.StyleInfo = resources.GetString("fgCreditCard.StyleInfo")
        '
        'frmCompCC
        '
        resources.ApplyResources(Me, "$this")
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CancelButton = Me.btCancel
        Me.Controls.Add(Me.fgCreditCard)
        Me.Controls.Add(Me.tbCCMontant)
        Me.Controls.Add(Me.lblMontant)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmCompCC"
        Me.VisualStyleHolder = C1.Win.C1Ribbon.VisualStyle.Office2007Blue
        CType(Me.tbCCMontant, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fgCreditCard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents fgCreditCard As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents lblMontant As Label
End Class
