Partial Class frmAvAc
    Inherits frmAvoirs

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'frmAvAc
        '
        Me.Name = "frmAvAc"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
