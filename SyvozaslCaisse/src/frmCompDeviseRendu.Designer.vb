<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCompDeviseRendu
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

    Friend WithEvents rbEuro As System.Windows.Forms.RadioButton
    Friend WithEvents rbDevise As System.Windows.Forms.RadioButton
    Friend WithEvents neRendreE As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents neRendreD As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btOK As System.Windows.Forms.Button

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCompDeviseRendu))
        Me.rbEuro = New System.Windows.Forms.RadioButton()
        Me.rbDevise = New System.Windows.Forms.RadioButton()
        Me.neRendreE = New C1.Win.C1Input.C1NumericEdit()
        Me.neRendreD = New C1.Win.C1Input.C1NumericEdit()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.btOK = New System.Windows.Forms.Button()
        CType(Me.neRendreE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.neRendreD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rbEuro
        '
        Me.rbEuro.Checked = True
        resources.ApplyResources(Me.rbEuro, "rbEuro")
        Me.rbEuro.Name = "rbEuro"
        Me.rbEuro.TabStop = True
        '
        'rbDevise
        '
        resources.ApplyResources(Me.rbDevise, "rbDevise")
        Me.rbDevise.Name = "rbDevise"
        '
        'neRendreE
        '
        resources.ApplyResources(Me.neRendreE, "neRendreE")
        Me.neRendreE.Name = "neRendreE"
        Me.neRendreE.ReadOnly = True
        Me.neRendreE.Tag = Nothing
        '
        'neRendreD
        '
        resources.ApplyResources(Me.neRendreD, "neRendreD")
        Me.neRendreD.Name = "neRendreD"
        Me.neRendreD.ReadOnly = True
        Me.neRendreD.Tag = Nothing
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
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
        'frmCompDeviseRendu
        '
        Me.AcceptButton = Me.btOK
        resources.ApplyResources(Me, "$this")
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CancelButton = Me.btCancel
        Me.ControlBox = False
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.neRendreE)
        Me.Controls.Add(Me.neRendreD)
        Me.Controls.Add(Me.rbDevise)
        Me.Controls.Add(Me.rbEuro)
        Me.Name = "frmCompDeviseRendu"
        CType(Me.neRendreE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.neRendreD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
