<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBCIGInfo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBCIGInfo))
        Me.btValider = New System.Windows.Forms.Button()
        Me.lblNumero = New System.Windows.Forms.Label()
        Me.tbRef = New System.Windows.Forms.TextBox()
        Me.lblObservations = New System.Windows.Forms.Label()
        Me.tbObs = New System.Windows.Forms.TextBox()
        Me.chkImpressionDuBonGroupe = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'btValider
        '
        resources.ApplyResources(Me.btValider, "btValider")
        Me.btValider.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btValider.Name = "btValider"
        Me.btValider.UseVisualStyleBackColor = True
        '
        'lblNumero
        '
        resources.ApplyResources(Me.lblNumero, "lblNumero")
        Me.lblNumero.Name = "lblNumero"
        '
        'tbRef
        '
        resources.ApplyResources(Me.tbRef, "tbRef")
        Me.tbRef.Name = "tbRef"
        '
        'lblObservations
        '
        resources.ApplyResources(Me.lblObservations, "lblObservations")
        Me.lblObservations.Name = "lblObservations"
        '
        'tbObs
        '
        resources.ApplyResources(Me.tbObs, "tbObs")
        Me.tbObs.Name = "tbObs"
        '
        'chkImpressionDuBonGroupe
        '
        resources.ApplyResources(Me.chkImpressionDuBonGroupe, "chkImpressionDuBonGroupe")
        Me.chkImpressionDuBonGroupe.Name = "chkImpressionDuBonGroupe"
        Me.chkImpressionDuBonGroupe.UseVisualStyleBackColor = True
        '
        'frmBCIGInfo
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.chkImpressionDuBonGroupe)
        Me.Controls.Add(Me.tbObs)
        Me.Controls.Add(Me.lblObservations)
        Me.Controls.Add(Me.tbRef)
        Me.Controls.Add(Me.lblNumero)
        Me.Controls.Add(Me.btValider)
        Me.Name = "frmBCIGInfo"
        Me.VisualStyleHolder = C1.Win.C1Ribbon.VisualStyle.Office2007Blue
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btValider As System.Windows.Forms.Button
    Friend WithEvents lblNumero As Label
    Friend WithEvents tbRef As TextBox
    Friend WithEvents lblObservations As Label
    Friend WithEvents tbObs As TextBox
    Friend WithEvents chkImpressionDuBonGroupe As CheckBox
End Class
