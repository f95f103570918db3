<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucFormuleFidel
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents gbFidelite As System.Windows.Forms.GroupBox
    Friend WithEvents cbTypeFormuleFidel As System.Windows.Forms.ComboBox
    Friend WithEvents pnlFormuleFidel As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucFormuleFidel))
        Me.gbFidelite = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.pnlFormuleFidel = New System.Windows.Forms.Panel
        Me.cbTypeFormuleFidel = New System.Windows.Forms.ComboBox
        Me.gbFidelite.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbFidelite
        '
        Me.gbFidelite.AccessibleDescription = Nothing
        Me.gbFidelite.AccessibleName = Nothing
        resources.ApplyResources(Me.gbFidelite, "gbFidelite")
        Me.gbFidelite.BackgroundImage = Nothing
        Me.gbFidelite.Controls.Add(Me.Label1)
        Me.gbFidelite.Controls.Add(Me.pnlFormuleFidel)
        Me.gbFidelite.Controls.Add(Me.cbTypeFormuleFidel)
        Me.gbFidelite.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbFidelite.Font = Nothing
        Me.gbFidelite.ForeColor = System.Drawing.SystemColors.ControlText
        Me.gbFidelite.Name = "gbFidelite"
        Me.gbFidelite.TabStop = False
        '
        'Label1
        '
        Me.Label1.AccessibleDescription = Nothing
        Me.Label1.AccessibleName = Nothing
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Font = Nothing
        Me.Label1.Name = "Label1"
        '
        'pnlFormuleFidel
        '
        Me.pnlFormuleFidel.AccessibleDescription = Nothing
        Me.pnlFormuleFidel.AccessibleName = Nothing
        resources.ApplyResources(Me.pnlFormuleFidel, "pnlFormuleFidel")
        Me.pnlFormuleFidel.BackgroundImage = Nothing
        Me.pnlFormuleFidel.Font = Nothing
        Me.pnlFormuleFidel.Name = "pnlFormuleFidel"
        '
        'cbTypeFormuleFidel
        '
        Me.cbTypeFormuleFidel.AccessibleDescription = Nothing
        Me.cbTypeFormuleFidel.AccessibleName = Nothing
        resources.ApplyResources(Me.cbTypeFormuleFidel, "cbTypeFormuleFidel")
        Me.cbTypeFormuleFidel.BackgroundImage = Nothing
        Me.cbTypeFormuleFidel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTypeFormuleFidel.Font = Nothing
        Me.cbTypeFormuleFidel.Name = "cbTypeFormuleFidel"
        '
        'ucFormuleFidel
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.gbFidelite)
        Me.Font = Nothing
        Me.Name = "ucFormuleFidel"
        Me.gbFidelite.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
