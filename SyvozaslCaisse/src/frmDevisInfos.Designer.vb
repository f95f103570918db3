<System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Naming", "CA1726")> _
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDevisInfos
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDevisInfos))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkTicket = New System.Windows.Forms.CheckBox()
        Me.chkPrinter = New System.Windows.Forms.CheckBox()
        Me.chkMail = New System.Windows.Forms.CheckBox()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.btOK = New System.Windows.Forms.Button()
        Me.tbMail = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'chkTicket
        '
        resources.ApplyResources(Me.chkTicket, "chkTicket")
        Me.chkTicket.Name = "chkTicket"
        Me.chkTicket.UseVisualStyleBackColor = True
        '
        'chkPrinter
        '
        resources.ApplyResources(Me.chkPrinter, "chkPrinter")
        Me.chkPrinter.Name = "chkPrinter"
        Me.chkPrinter.UseVisualStyleBackColor = True
        '
        'chkMail
        '
        resources.ApplyResources(Me.chkMail, "chkMail")
        Me.chkMail.Name = "chkMail"
        Me.chkMail.UseVisualStyleBackColor = True
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btCancel, "btCancel")
        Me.btCancel.Name = "btCancel"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'btOK
        '
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.btOK, "btOK")
        Me.btOK.Name = "btOK"
        Me.btOK.UseVisualStyleBackColor = True
        '
        'tbMail
        '
        resources.ApplyResources(Me.tbMail, "tbMail")
        Me.tbMail.Name = "tbMail"
        Me.tbMail.ReadOnly = True
        '
        'frmDevisInfos
        '
        Me.AcceptButton = Me.btOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btCancel
        Me.Controls.Add(Me.tbMail)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.chkMail)
        Me.Controls.Add(Me.chkPrinter)
        Me.Controls.Add(Me.chkTicket)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmDevisInfos"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkTicket As System.Windows.Forms.CheckBox
    Friend WithEvents chkPrinter As System.Windows.Forms.CheckBox
    Friend WithEvents chkMail As System.Windows.Forms.CheckBox
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents tbMail As System.Windows.Forms.TextBox
End Class
