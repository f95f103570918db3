<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRenduCarteCadeau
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRenduCarteCadeau))
    Me.pbMessage = New System.Windows.Forms.PictureBox()
    Me.lblMessage = New System.Windows.Forms.Label()
    Me.btAvoir = New System.Windows.Forms.Button()
    Me.btEspeces = New System.Windows.Forms.Button()
    Me.btCarteCadeau = New System.Windows.Forms.Button()
    Me.btCancel = New System.Windows.Forms.Button()
    CType(Me.pbMessage, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'pbMessage
    '
    Me.pbMessage.Image = Global.Syvoza.slCaisse.My.Resources.Resources.Question
    resources.ApplyResources(Me.pbMessage, "pbMessage")
    Me.pbMessage.Name = "pbMessage"
    Me.pbMessage.TabStop = False
    '
    'lblMessage
    '
    resources.ApplyResources(Me.lblMessage, "lblMessage")
    Me.lblMessage.Name = "lblMessage"
    '
    'btAvoir
    '
    Me.btAvoir.DialogResult = System.Windows.Forms.DialogResult.Yes
    resources.ApplyResources(Me.btAvoir, "btAvoir")
    Me.btAvoir.Name = "btAvoir"
    Me.btAvoir.UseVisualStyleBackColor = True
    '
    'btEspeces
    '
    Me.btEspeces.DialogResult = System.Windows.Forms.DialogResult.No
    resources.ApplyResources(Me.btEspeces, "btEspeces")
    Me.btEspeces.Name = "btEspeces"
    Me.btEspeces.UseVisualStyleBackColor = True
    '
    'btCarteCadeau
    '
    Me.btCarteCadeau.DialogResult = System.Windows.Forms.DialogResult.Ignore
    resources.ApplyResources(Me.btCarteCadeau, "btCarteCadeau")
    Me.btCarteCadeau.Name = "btCarteCadeau"
    Me.btCarteCadeau.UseVisualStyleBackColor = True
    '
    'btCancel
    '
    Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    resources.ApplyResources(Me.btCancel, "btCancel")
    Me.btCancel.Name = "btCancel"
    Me.btCancel.UseVisualStyleBackColor = True
    '
    'frmRenduCarteCadeau
    '
    resources.ApplyResources(Me, "$this")
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.CancelButton = Me.btCancel
    Me.Controls.Add(Me.btCancel)
    Me.Controls.Add(Me.btCarteCadeau)
    Me.Controls.Add(Me.btEspeces)
    Me.Controls.Add(Me.btAvoir)
    Me.Controls.Add(Me.pbMessage)
    Me.Controls.Add(Me.lblMessage)
    Me.Name = "frmRenduCarteCadeau"
    CType(Me.pbMessage, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents pbMessage As System.Windows.Forms.PictureBox
  Friend WithEvents lblMessage As System.Windows.Forms.Label
  Friend WithEvents btAvoir As System.Windows.Forms.Button
  Friend WithEvents btEspeces As System.Windows.Forms.Button
  Friend WithEvents btCarteCadeau As System.Windows.Forms.Button
  Friend WithEvents btCancel As System.Windows.Forms.Button
End Class
