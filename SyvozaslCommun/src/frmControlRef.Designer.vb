<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmControlRef
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmControlRef))
        Me.neText = New C1.Win.C1Input.C1NumericEdit
        Me.Label1 = New System.Windows.Forms.Label
        Me.tbEch1 = New C1.Win.C1Input.C1NumericEdit
        Me.Label2 = New System.Windows.Forms.Label
        CType(Me.neText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbEch1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'neText
        '
        resources.ApplyResources(Me.neText, "neText")
        Me.neText.Name = "neText"
        Me.neText.Tag = Nothing
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'tbEch1
        '
        Me.tbEch1.ErrorInfo.ErrorAction = CType(1, C1.Win.C1Input.ErrorActionEnum)
        Me.tbEch1.ErrorInfo.ErrorMessage = resources.GetString("tbEch1.ErrorInfo.ErrorMessage")
        Me.tbEch1.ErrorInfo.ErrorMessageCaption = resources.GetString("tbEch1.ErrorInfo.ErrorMessageCaption")
        Me.tbEch1.ErrorInfo.ValueOnError = resources.GetObject("tbEch1.ErrorInfo.ValueOnError")
        resources.ApplyResources(Me.tbEch1, "tbEch1")
        Me.tbEch1.Name = "tbEch1"
        Me.tbEch1.PostValidation.Intervals.AddRange(New C1.Win.C1Input.ValueInterval() {CType(resources.GetObject("tbEch1.PostValidation.Intervals"), C1.Win.C1Input.ValueInterval)})
        Me.tbEch1.Tag = Nothing
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'frmControlRef
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.tbEch1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.neText)
        Me.Name = "frmControlRef"
        CType(Me.neText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbEch1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents neText As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents tbEch1 As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
