<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVenteSortieTicket
    Inherits Syvoza.slBase.frmBaseDlg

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVenteSortieTicket))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btTicket = New System.Windows.Forms.Button()
        Me.btMail = New System.Windows.Forms.Button()
        Me.btTicketAndMail = New System.Windows.Forms.Button()
        Me.lblMail = New System.Windows.Forms.Label()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'btTicket
        '
        resources.ApplyResources(Me.btTicket, "btTicket")
        Me.btTicket.Name = "btTicket"
        Me.btTicket.UseVisualStyleBackColor = True
        '
        'btMail
        '
        resources.ApplyResources(Me.btMail, "btMail")
        Me.btMail.Name = "btMail"
        Me.btMail.UseVisualStyleBackColor = True
        '
        'btTicketAndMail
        '
        resources.ApplyResources(Me.btTicketAndMail, "btTicketAndMail")
        Me.btTicketAndMail.Name = "btTicketAndMail"
        Me.btTicketAndMail.UseVisualStyleBackColor = True
        '
        'lblMail
        '
        resources.ApplyResources(Me.lblMail, "lblMail")
        Me.lblMail.Name = "lblMail"
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btCancel, "btCancel")
        Me.btCancel.Name = "btCancel"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'frmVenteSortieTicket
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btCancel
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.lblMail)
        Me.Controls.Add(Me.btTicketAndMail)
        Me.Controls.Add(Me.btMail)
        Me.Controls.Add(Me.btTicket)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmVenteSortieTicket"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents btTicket As Button
    Friend WithEvents btMail As Button
    Friend WithEvents btTicketAndMail As Button
    Friend WithEvents lblMail As Label
    Friend WithEvents btCancel As Button
End Class
