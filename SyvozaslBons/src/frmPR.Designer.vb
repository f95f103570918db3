<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPR
    Inherits slBase.frmBaseDlg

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPR))
        Me.btCancel = New System.Windows.Forms.Button
        Me.btOK = New System.Windows.Forms.Button
        Me.lblPrixDeRevente1 = New System.Windows.Forms.Label
        Me.tbPR1 = New C1.Win.C1Input.C1TextBox
        Me.lblDesc = New System.Windows.Forms.Label
        Me.tbPR2 = New C1.Win.C1Input.C1TextBox
        Me.lblPrixDeRevente2 = New System.Windows.Forms.Label
        Me.tbPR3 = New C1.Win.C1Input.C1TextBox
        Me.lblPrixDeRevente3 = New System.Windows.Forms.Label
        Me.tbPR4 = New C1.Win.C1Input.C1TextBox
        Me.lblPrixDeRevente4 = New System.Windows.Forms.Label
        Me.tbPR5 = New C1.Win.C1Input.C1TextBox
        Me.lblPrixDeRevente5 = New System.Windows.Forms.Label
        CType(Me.tbPR1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbPR2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbPR3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbPR4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbPR5, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'lblPrixDeRevente1
        '
        resources.ApplyResources(Me.lblPrixDeRevente1, "lblPrixDeRevente1")
        Me.lblPrixDeRevente1.Name = "lblPrixDeRevente1"
        '
        'tbPR1
        '
        resources.ApplyResources(Me.tbPR1, "tbPR1")
        Me.tbPR1.DataType = GetType(Double)
        Me.tbPR1.ErrorInfo.ErrorMessage = resources.GetString("tbPR1.ErrorInfo.ErrorMessage")
        Me.tbPR1.ErrorInfo.ErrorMessageCaption = resources.GetString("tbPR1.ErrorInfo.ErrorMessageCaption")
        Me.tbPR1.Name = "tbPR1"
        Me.tbPR1.Tag = Nothing
        '
        'lblDesc
        '
        resources.ApplyResources(Me.lblDesc, "lblDesc")
        Me.lblDesc.Name = "lblDesc"
        '
        'tbPR2
        '
        resources.ApplyResources(Me.tbPR2, "tbPR2")
        Me.tbPR2.DataType = GetType(Double)
        Me.tbPR2.ErrorInfo.ErrorMessage = resources.GetString("tbPR2.ErrorInfo.ErrorMessage")
        Me.tbPR2.ErrorInfo.ErrorMessageCaption = resources.GetString("tbPR2.ErrorInfo.ErrorMessageCaption")
        Me.tbPR2.Name = "tbPR2"
        Me.tbPR2.Tag = Nothing
        '
        'lblPrixDeRevente2
        '
        resources.ApplyResources(Me.lblPrixDeRevente2, "lblPrixDeRevente2")
        Me.lblPrixDeRevente2.Name = "lblPrixDeRevente2"
        '
        'tbPR3
        '
        resources.ApplyResources(Me.tbPR3, "tbPR3")
        Me.tbPR3.DataType = GetType(Double)
        Me.tbPR3.ErrorInfo.ErrorMessage = resources.GetString("tbPR3.ErrorInfo.ErrorMessage")
        Me.tbPR3.ErrorInfo.ErrorMessageCaption = resources.GetString("tbPR3.ErrorInfo.ErrorMessageCaption")
        Me.tbPR3.Name = "tbPR3"
        Me.tbPR3.Tag = Nothing
        '
        'lblPrixDeRevente3
        '
        resources.ApplyResources(Me.lblPrixDeRevente3, "lblPrixDeRevente3")
        Me.lblPrixDeRevente3.Name = "lblPrixDeRevente3"
        '
        'tbPR4
        '
        resources.ApplyResources(Me.tbPR4, "tbPR4")
        Me.tbPR4.DataType = GetType(Double)
        Me.tbPR4.ErrorInfo.ErrorMessage = resources.GetString("tbPR4.ErrorInfo.ErrorMessage")
        Me.tbPR4.ErrorInfo.ErrorMessageCaption = resources.GetString("tbPR4.ErrorInfo.ErrorMessageCaption")
        Me.tbPR4.Name = "tbPR4"
        Me.tbPR4.Tag = Nothing
        '
        'lblPrixDeRevente4
        '
        resources.ApplyResources(Me.lblPrixDeRevente4, "lblPrixDeRevente4")
        Me.lblPrixDeRevente4.Name = "lblPrixDeRevente4"
        '
        'tbPR5
        '
        resources.ApplyResources(Me.tbPR5, "tbPR5")
        Me.tbPR5.DataType = GetType(Double)
        Me.tbPR5.ErrorInfo.ErrorMessage = resources.GetString("tbPR5.ErrorInfo.ErrorMessage")
        Me.tbPR5.ErrorInfo.ErrorMessageCaption = resources.GetString("tbPR5.ErrorInfo.ErrorMessageCaption")
        Me.tbPR5.Name = "tbPR5"
        Me.tbPR5.Tag = Nothing
        '
        'lblPrixDeRevente5
        '
        resources.ApplyResources(Me.lblPrixDeRevente5, "lblPrixDeRevente5")
        Me.lblPrixDeRevente5.Name = "lblPrixDeRevente5"
        '
        'frmPR
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btCancel
        Me.Controls.Add(Me.tbPR5)
        Me.Controls.Add(Me.lblPrixDeRevente5)
        Me.Controls.Add(Me.tbPR4)
        Me.Controls.Add(Me.lblPrixDeRevente4)
        Me.Controls.Add(Me.tbPR3)
        Me.Controls.Add(Me.lblPrixDeRevente3)
        Me.Controls.Add(Me.tbPR2)
        Me.Controls.Add(Me.lblPrixDeRevente2)
        Me.Controls.Add(Me.lblDesc)
        Me.Controls.Add(Me.tbPR1)
        Me.Controls.Add(Me.lblPrixDeRevente1)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btOK)
        Me.Name = "frmPR"
        CType(Me.tbPR1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbPR2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbPR3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbPR4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbPR5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents lblPrixDeRevente1 As System.Windows.Forms.Label
    Friend WithEvents tbPR1 As C1.Win.C1Input.C1TextBox
    Friend WithEvents lblDesc As System.Windows.Forms.Label
    Friend WithEvents tbPR2 As C1.Win.C1Input.C1TextBox
    Friend WithEvents lblPrixDeRevente2 As System.Windows.Forms.Label
    Friend WithEvents tbPR3 As C1.Win.C1Input.C1TextBox
    Friend WithEvents lblPrixDeRevente3 As System.Windows.Forms.Label
    Friend WithEvents tbPR4 As C1.Win.C1Input.C1TextBox
    Friend WithEvents lblPrixDeRevente4 As System.Windows.Forms.Label
    Friend WithEvents tbPR5 As C1.Win.C1Input.C1TextBox
    Friend WithEvents lblPrixDeRevente5 As System.Windows.Forms.Label
End Class
