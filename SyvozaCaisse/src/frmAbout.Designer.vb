<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbout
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pbLogo = New System.Windows.Forms.PictureBox
        Me.lblTitle = New System.Windows.Forms.Label
        Me.lblVersion = New System.Windows.Forms.Label
        Me.lblCopyright = New System.Windows.Forms.Label
        Me.lblServer = New System.Windows.Forms.Label
        Me.lblBase = New System.Windows.Forms.Label
        Me.btWebUpdate = New System.Windows.Forms.Button
        Me.btTeamViewer = New System.Windows.Forms.Button
        Me.btOK = New System.Windows.Forms.Button
        CType(Me.pbLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pbLogo
        '
        Me.pbLogo.Image = My.Resources.Resources.about_32
        Me.pbLogo.Location = New System.Drawing.Point(12, 12)
        Me.pbLogo.Name = "pbLogo"
        Me.pbLogo.Size = New System.Drawing.Size(32, 32)
        Me.pbLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbLogo.TabStop = False
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.Location = New System.Drawing.Point(56, 12)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(402, 24)
        '
        'lblVersion
        '
        Me.lblVersion.Location = New System.Drawing.Point(56, 40)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(402, 20)
        '
        'lblCopyright
        '
        Me.lblCopyright.Location = New System.Drawing.Point(56, 62)
        Me.lblCopyright.Name = "lblCopyright"
        Me.lblCopyright.Size = New System.Drawing.Size(402, 20)
        '
        'lblServer
        '
        Me.lblServer.Location = New System.Drawing.Point(56, 92)
        Me.lblServer.Name = "lblServer"
        Me.lblServer.Size = New System.Drawing.Size(402, 20)
        '
        'lblBase
        '
        Me.lblBase.Location = New System.Drawing.Point(56, 114)
        Me.lblBase.Name = "lblBase"
        Me.lblBase.Size = New System.Drawing.Size(402, 20)
        '
        'btWebUpdate
        '
        Me.btWebUpdate.DialogResult = System.Windows.Forms.DialogResult.Retry
        Me.btWebUpdate.Location = New System.Drawing.Point(12, 148)
        Me.btWebUpdate.Name = "btWebUpdate"
        Me.btWebUpdate.Size = New System.Drawing.Size(180, 28)
        Me.btWebUpdate.Text = "Mise à jour par internet"
        '
        'btTeamViewer
        '
        Me.btTeamViewer.DialogResult = System.Windows.Forms.DialogResult.Ignore
        Me.btTeamViewer.Location = New System.Drawing.Point(198, 148)
        Me.btTeamViewer.Name = "btTeamViewer"
        Me.btTeamViewer.Size = New System.Drawing.Size(180, 28)
        Me.btTeamViewer.Text = "Télécharger TeamViewer"
        '
        'btOK
        '
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btOK.Location = New System.Drawing.Point(384, 148)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(74, 28)
        Me.btOK.Text = "OK"
        '
        'frmAbout
        '
        Me.AcceptButton = Me.btOK
        Me.CancelButton = Me.btOK
        Me.ClientSize = New System.Drawing.Size(470, 188)
        Me.Controls.Add(Me.pbLogo)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblCopyright)
        Me.Controls.Add(Me.lblServer)
        Me.Controls.Add(Me.lblBase)
        Me.Controls.Add(Me.btWebUpdate)
        Me.Controls.Add(Me.btTeamViewer)
        Me.Controls.Add(Me.btOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAbout"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.pbLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pbLogo As System.Windows.Forms.PictureBox
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
    Friend WithEvents lblServer As System.Windows.Forms.Label
    Friend WithEvents lblBase As System.Windows.Forms.Label
    Friend WithEvents btWebUpdate As System.Windows.Forms.Button
    Friend WithEvents btTeamViewer As System.Windows.Forms.Button
    Friend WithEvents btOK As System.Windows.Forms.Button

End Class
