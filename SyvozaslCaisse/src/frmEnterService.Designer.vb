Imports System.Windows.Forms
Imports c1.Win.C1Input

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEnterService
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEnterService))
        Me.btCancel = New System.Windows.Forms.Button
        Me.btOK = New System.Windows.Forms.Button
        Me.tbObs = New C1.Win.C1Input.C1TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.dtpLivr = New C1.Win.C1Input.C1DateEdit
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblLibelle = New System.Windows.Forms.Label
        Me.tbClient = New System.Windows.Forms.TextBox
        Me.tbCodeBarre = New C1.Win.C1Input.C1TextBox
        Me.lblPV = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        CType(Me.tbObs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpLivr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbCodeBarre, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'tbObs
        '
        resources.ApplyResources(Me.tbObs, "tbObs")
        Me.tbObs.Name = "tbObs"
        Me.tbObs.Tag = Nothing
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
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'dtpLivr
        '
        Me.dtpLivr.Calendar.ImeMode = CType(resources.GetObject("dtpLivr.Calendar.ImeMode"), System.Windows.Forms.ImeMode)
        Me.dtpLivr.Calendar.ShowClearButton = CType(resources.GetObject("dtpLivr.Calendar.ShowClearButton"), Boolean)
        Me.dtpLivr.Calendar.ShowToday = True
        resources.ApplyResources(Me.dtpLivr, "dtpLivr")
        Me.dtpLivr.Name = "dtpLivr"
        Me.dtpLivr.Tag = Nothing
        '
        'Label4
        '
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'lblLibelle
        '
        resources.ApplyResources(Me.lblLibelle, "lblLibelle")
        Me.lblLibelle.Name = "lblLibelle"
        '
        'tbClient
        '
        resources.ApplyResources(Me.tbClient, "tbClient")
        Me.tbClient.Name = "tbClient"
        '
        'tbCodeBarre
        '
        Me.tbCodeBarre.DataType = GetType(Long)
        resources.ApplyResources(Me.tbCodeBarre, "tbCodeBarre")
        Me.tbCodeBarre.ErrorInfo.BeepOnError = CType(resources.GetObject("tbCodeBarre.ErrorInfo.BeepOnError"), Boolean)
        Me.tbCodeBarre.ErrorInfo.ErrorMessage = resources.GetString("tbCodeBarre.ErrorInfo.ErrorMessage")
        Me.tbCodeBarre.ErrorInfo.ErrorMessageCaption = resources.GetString("tbCodeBarre.ErrorInfo.ErrorMessageCaption")
        Me.tbCodeBarre.Name = "tbCodeBarre"
        Me.tbCodeBarre.NumericInputKeys = CType(0, C1.Win.C1Input.NumericInputKeyFlags)
        Me.tbCodeBarre.Tag = Nothing
        '
        'lblPV
        '
        resources.ApplyResources(Me.lblPV, "lblPV")
        Me.lblPV.Name = "lblPV"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'frmEnterService
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btCancel
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lblPV)
        Me.Controls.Add(Me.tbCodeBarre)
        Me.Controls.Add(Me.tbClient)
        Me.Controls.Add(Me.lblLibelle)
        Me.Controls.Add(Me.dtpLivr)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.tbObs)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btOK)
        Me.Name = "frmEnterService"
        CType(Me.tbObs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpLivr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbCodeBarre, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents tbObs As c1.Win.C1Input.C1TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Protected Friend WithEvents dtpLivr As c1.Win.C1Input.C1DateEdit
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblLibelle As System.Windows.Forms.Label
    Friend WithEvents tbClient As System.Windows.Forms.TextBox
    Protected Friend WithEvents tbCodeBarre As c1.Win.C1Input.C1TextBox
    Friend WithEvents lblPV As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
End Class
