<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptEtiqSort
    Inherits Syvoza.slBase.frmBaseDlg

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rbId = New System.Windows.Forms.RadioButton
        Me.rbIdArt = New System.Windows.Forms.RadioButton
        Me.rbModel = New System.Windows.Forms.RadioButton
        Me.rbCat = New System.Windows.Forms.RadioButton
        Me.rbFourn = New System.Windows.Forms.RadioButton
        Me.chkGroupByMag = New System.Windows.Forms.CheckBox
        Me.btOK = New System.Windows.Forms.Button
        Me.btCancel = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbId)
        Me.GroupBox1.Controls.Add(Me.rbIdArt)
        Me.GroupBox1.Controls.Add(Me.rbModel)
        Me.GroupBox1.Controls.Add(Me.rbCat)
        Me.GroupBox1.Controls.Add(Me.rbFourn)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(276, 150)
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Trier les étiquettes par"
        '
        'rbId
        '
        Me.rbId.Location = New System.Drawing.Point(12, 20)
        Me.rbId.Name = "rbId"
        Me.rbId.Size = New System.Drawing.Size(250, 22)
        Me.rbId.Text = "Ordre d'ajout dans la liste"
        '
        'rbIdArt
        '
        Me.rbIdArt.Location = New System.Drawing.Point(12, 45)
        Me.rbIdArt.Name = "rbIdArt"
        Me.rbIdArt.Size = New System.Drawing.Size(250, 22)
        Me.rbIdArt.Text = "Numéro d'article"
        '
        'rbModel
        '
        Me.rbModel.Location = New System.Drawing.Point(12, 70)
        Me.rbModel.Name = "rbModel"
        Me.rbModel.Size = New System.Drawing.Size(250, 22)
        Me.rbModel.Text = "Modèle, couleur, taille"
        '
        'rbCat
        '
        Me.rbCat.Location = New System.Drawing.Point(12, 95)
        Me.rbCat.Name = "rbCat"
        Me.rbCat.Size = New System.Drawing.Size(250, 22)
        Me.rbCat.Text = "Catégorie, modèle"
        '
        'rbFourn
        '
        Me.rbFourn.Location = New System.Drawing.Point(12, 120)
        Me.rbFourn.Name = "rbFourn"
        Me.rbFourn.Size = New System.Drawing.Size(250, 22)
        Me.rbFourn.Text = "Fournisseur, catégorie, modèle"
        '
        'chkGroupByMag
        '
        Me.chkGroupByMag.Location = New System.Drawing.Point(12, 166)
        Me.chkGroupByMag.Name = "chkGroupByMag"
        Me.chkGroupByMag.Size = New System.Drawing.Size(276, 22)
        Me.chkGroupByMag.Text = "Grouper par magasin"
        '
        'btOK
        '
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btOK.Location = New System.Drawing.Point(132, 198)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(75, 25)
        Me.btOK.Text = "OK"
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(213, 198)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(75, 25)
        Me.btCancel.Text = "Annuler"
        '
        'frmOptEtiqSort
        '
        Me.AcceptButton = Me.btOK
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(300, 235)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.chkGroupByMag)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.btCancel)
        Me.Name = "frmOptEtiqSort"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ordre d'impression des étiquettes"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbId As System.Windows.Forms.RadioButton
    Friend WithEvents rbIdArt As System.Windows.Forms.RadioButton
    Friend WithEvents rbModel As System.Windows.Forms.RadioButton
    Friend WithEvents rbCat As System.Windows.Forms.RadioButton
    Friend WithEvents rbFourn As System.Windows.Forms.RadioButton
    Friend WithEvents chkGroupByMag As System.Windows.Forms.CheckBox
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
End Class
