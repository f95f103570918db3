<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ucVenteAssist
    Inherits System.Windows.Forms.UserControl

    'UserControl1 remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucVenteAssist))
        Me.flPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.ttip = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'flPanel
        '
        resources.ApplyResources(Me.flPanel, "flPanel")
        Me.flPanel.Name = "flPanel"
        '
        'ucVenteAssist
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.flPanel)
        Me.Name = "ucVenteAssist"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents flPanel As FlowLayoutPanel
    Friend WithEvents ttip As ToolTip
End Class
