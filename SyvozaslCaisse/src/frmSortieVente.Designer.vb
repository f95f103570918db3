<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSortieVente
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

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSortieVente))
        Me.Label1 = New System.Windows.Forms.Label
        Me.btOK = New System.Windows.Forms.Button
        Me.btCancel = New System.Windows.Forms.Button
        Me.btSave = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AccessibleDescription = Nothing
        Me.Label1.AccessibleName = Nothing
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label1.Name = "Label1"
        Me.tTip.SetToolTip(Me.Label1, resources.GetString("Label1.ToolTip"))
        '
        'btOK
        '
        Me.btOK.AccessibleDescription = Nothing
        Me.btOK.AccessibleName = Nothing
        resources.ApplyResources(Me.btOK, "btOK")
        Me.btOK.BackgroundImage = Nothing
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btOK.Font = Nothing
        Me.btOK.Name = "btOK"
        Me.tTip.SetToolTip(Me.btOK, resources.GetString("btOK.ToolTip"))
        '
        'btCancel
        '
        Me.btCancel.AccessibleDescription = Nothing
        Me.btCancel.AccessibleName = Nothing
        resources.ApplyResources(Me.btCancel, "btCancel")
        Me.btCancel.BackgroundImage = Nothing
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Font = Nothing
        Me.btCancel.Name = "btCancel"
        Me.tTip.SetToolTip(Me.btCancel, resources.GetString("btCancel.ToolTip"))
        '
        'btSave
        '
        Me.btSave.AccessibleDescription = Nothing
        Me.btSave.AccessibleName = Nothing
        resources.ApplyResources(Me.btSave, "btSave")
        Me.btSave.BackgroundImage = Nothing
        Me.btSave.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.btSave.Font = Nothing
        Me.btSave.Name = "btSave"
        Me.tTip.SetToolTip(Me.btSave, resources.GetString("btSave.ToolTip"))
        '
        'frmSortieVente
        '
        Me.AcceptButton = Me.btOK
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.BackgroundImage = Nothing
        Me.CancelButton = Me.btCancel
        Me.ControlBox = false
        Me.Controls.Add(Me.btSave)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.Label1)
        Me.Font = Nothing
        Me.Icon = Nothing
        Me.KeepDialogPosition = false
        Me.Name = "frmSortieVente"
        Me.tTip.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.ResumeLayout(false)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btSave As System.Windows.Forms.Button
End Class
