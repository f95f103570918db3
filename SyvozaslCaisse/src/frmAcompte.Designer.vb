Partial Class frmAcompte
    Inherits Syvoza.slBase.frmBaseDlg

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tbCodeBarre As System.Windows.Forms.TextBox
    Friend WithEvents tbMontant As C1.Win.C1Input.C1TextBox
    Friend WithEvents tbObs As System.Windows.Forms.TextBox
    Friend WithEvents chkCarteCadeau As System.Windows.Forms.CheckBox
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btOK As System.Windows.Forms.Button
    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAcompte))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.tbCodeBarre = New System.Windows.Forms.TextBox
        Me.tbMontant = New C1.Win.C1Input.C1TextBox
        Me.tbObs = New System.Windows.Forms.TextBox
        Me.chkCarteCadeau = New System.Windows.Forms.CheckBox
        Me.btCancel = New System.Windows.Forms.Button
        Me.btOK = New System.Windows.Forms.Button
        CType(Me.tbMontant, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'tbCodeBarre
        '
        resources.ApplyResources(Me.tbCodeBarre, "tbCodeBarre")
        Me.tbCodeBarre.Name = "tbCodeBarre"
        '
        'tbMontant
        '
        Me.tbMontant.DataType = GetType(Decimal)
        resources.ApplyResources(Me.tbMontant, "tbMontant")
        Me.tbMontant.Name = "tbMontant"
        Me.tbMontant.NumericInputKeys = CType(72, C1.Win.C1Input.NumericInputKeyFlags)
        Me.tbMontant.Tag = Nothing
        '
        'tbObs
        '
        resources.ApplyResources(Me.tbObs, "tbObs")
        Me.tbObs.Name = "tbObs"
        '
        'chkCarteCadeau
        '
        resources.ApplyResources(Me.chkCarteCadeau, "chkCarteCadeau")
        Me.chkCarteCadeau.Name = "chkCarteCadeau"
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btCancel, "btCancel")
        Me.btCancel.Name = "btCancel"
        '
        'btOK
        '
        resources.ApplyResources(Me.btOK, "btOK")
        Me.btOK.Name = "btOK"
        '
        'frmAcompte
        '
        resources.ApplyResources(Me, "$this")
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CancelButton = Me.btCancel
        Me.Controls.Add(Me.chkCarteCadeau)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.tbObs)
        Me.Controls.Add(Me.tbMontant)
        Me.Controls.Add(Me.tbCodeBarre)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpIndex = Syvoza.slBase.HelpPage.Saisie_d_un_acompte
        Me.Name = "frmAcompte"
        Me.VisualStyleHolder = C1.Win.C1Ribbon.VisualStyle.Office2007Blue
        CType(Me.tbMontant, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
