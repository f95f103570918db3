<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmModInfo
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblMod = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbFourn = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cbCat = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbSCat = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cbGrille = New System.Windows.Forms.ComboBox()
        Me.pnlLong = New System.Windows.Forms.Panel()
        Me.chkDouble = New System.Windows.Forms.CheckBox()
        Me.cbGrilleL = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.tbPoids = New C1.Win.C1Input.C1TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.tbVolume = New C1.Win.C1Input.C1TextBox()
        Me.pnlPrix = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.tbPA = New C1.Win.C1Input.C1TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.tbPV = New C1.Win.C1Input.C1TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.tbMarge = New C1.Win.C1Input.C1TextBox()
        Me.pnlEAN = New System.Windows.Forms.Panel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.tbEAN = New System.Windows.Forms.TextBox()
        Me.btOK = New System.Windows.Forms.Button()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.pnlLong.SuspendLayout()
        Me.pnlPrix.SuspendLayout()
        Me.pnlEAN.SuspendLayout()
        CType(Me.tbPoids, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbVolume, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbPA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbPV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbMarge, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(110, 17)
        Me.Label1.Text = "Modèle"
        '
        'lblMod
        '
        Me.lblMod.Location = New System.Drawing.Point(130, 12)
        Me.lblMod.Name = "lblMod"
        Me.lblMod.Size = New System.Drawing.Size(250, 17)
        Me.lblMod.Text = ""
        Me.lblMod.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 17)
        Me.Label2.Text = "Fournisseur"
        '
        'cbFourn
        '
        Me.cbFourn.Location = New System.Drawing.Point(130, 38)
        Me.cbFourn.Name = "cbFourn"
        Me.cbFourn.Size = New System.Drawing.Size(250, 21)
        Me.cbFourn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 68)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(110, 17)
        Me.Label3.Text = "Catégorie"
        '
        'cbCat
        '
        Me.cbCat.Location = New System.Drawing.Point(130, 66)
        Me.cbCat.Name = "cbCat"
        Me.cbCat.Size = New System.Drawing.Size(250, 21)
        Me.cbCat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 96)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 17)
        Me.Label4.Text = "Sous-catégorie"
        '
        'cbSCat
        '
        Me.cbSCat.Location = New System.Drawing.Point(130, 94)
        Me.cbSCat.Name = "cbSCat"
        Me.cbSCat.Size = New System.Drawing.Size(250, 21)
        Me.cbSCat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(12, 124)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(110, 17)
        Me.Label5.Text = "Grille de tailles"
        '
        'cbGrille
        '
        Me.cbGrille.Location = New System.Drawing.Point(130, 122)
        Me.cbGrille.Name = "cbGrille"
        Me.cbGrille.Size = New System.Drawing.Size(250, 21)
        Me.cbGrille.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'pnlLong
        '
        Me.pnlLong.Location = New System.Drawing.Point(0, 148)
        Me.pnlLong.Name = "pnlLong"
        Me.pnlLong.Size = New System.Drawing.Size(400, 30)
        '
        'chkDouble
        '
        Me.chkDouble.Location = New System.Drawing.Point(12, 5)
        Me.chkDouble.Name = "chkDouble"
        Me.chkDouble.Size = New System.Drawing.Size(115, 20)
        Me.chkDouble.Text = "Grille longueurs"
        Me.pnlLong.Controls.Add(Me.chkDouble)
        '
        'cbGrilleL
        '
        Me.cbGrilleL.Location = New System.Drawing.Point(130, 4)
        Me.cbGrilleL.Name = "cbGrilleL"
        Me.cbGrilleL.Size = New System.Drawing.Size(250, 21)
        Me.cbGrilleL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbGrilleL.Enabled = False
        Me.pnlLong.Controls.Add(Me.cbGrilleL)
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(12, 186)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(110, 17)
        Me.Label6.Text = "Poids"
        '
        'tbPoids
        '
        Me.tbPoids.Location = New System.Drawing.Point(130, 184)
        Me.tbPoids.Name = "tbPoids"
        Me.tbPoids.Size = New System.Drawing.Size(90, 20)
        Me.tbPoids.DataType = GetType(Decimal)
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(230, 186)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(60, 17)
        Me.Label7.Text = "Volume"
        '
        'tbVolume
        '
        Me.tbVolume.Location = New System.Drawing.Point(290, 184)
        Me.tbVolume.Name = "tbVolume"
        Me.tbVolume.Size = New System.Drawing.Size(90, 20)
        Me.tbVolume.DataType = GetType(Decimal)
        '
        'pnlPrix
        '
        Me.pnlPrix.Location = New System.Drawing.Point(0, 212)
        Me.pnlPrix.Name = "pnlPrix"
        Me.pnlPrix.Size = New System.Drawing.Size(400, 60)
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(12, 6)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(30, 17)
        Me.Label8.Text = "PA"
        Me.pnlPrix.Controls.Add(Me.Label8)
        '
        'tbPA
        '
        Me.tbPA.Location = New System.Drawing.Point(45, 4)
        Me.tbPA.Name = "tbPA"
        Me.tbPA.Size = New System.Drawing.Size(75, 20)
        Me.tbPA.DataType = GetType(Decimal)
        Me.pnlPrix.Controls.Add(Me.tbPA)
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(130, 6)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(30, 17)
        Me.Label9.Text = "PV"
        Me.pnlPrix.Controls.Add(Me.Label9)
        '
        'tbPV
        '
        Me.tbPV.Location = New System.Drawing.Point(160, 4)
        Me.tbPV.Name = "tbPV"
        Me.tbPV.Size = New System.Drawing.Size(75, 20)
        Me.tbPV.DataType = GetType(Decimal)
        Me.pnlPrix.Controls.Add(Me.tbPV)
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(245, 6)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(50, 17)
        Me.Label10.Text = "Coef."
        Me.pnlPrix.Controls.Add(Me.Label10)
        '
        'tbMarge
        '
        Me.tbMarge.Location = New System.Drawing.Point(300, 4)
        Me.tbMarge.Name = "tbMarge"
        Me.tbMarge.Size = New System.Drawing.Size(80, 20)
        Me.tbMarge.DataType = GetType(Double)
        Me.tbMarge.ReadOnly = True
        Me.pnlPrix.Controls.Add(Me.tbMarge)
        '
        'pnlEAN
        '
        Me.pnlEAN.Location = New System.Drawing.Point(0, 30)
        Me.pnlEAN.Name = "pnlEAN"
        Me.pnlEAN.Size = New System.Drawing.Size(400, 28)
        Me.pnlEAN.Visible = False
        Me.pnlPrix.Controls.Add(Me.pnlEAN)
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(12, 6)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(110, 17)
        Me.Label11.Text = "Code EAN"
        Me.pnlEAN.Controls.Add(Me.Label11)
        '
        'tbEAN
        '
        Me.tbEAN.Location = New System.Drawing.Point(130, 4)
        Me.tbEAN.Name = "tbEAN"
        Me.tbEAN.Size = New System.Drawing.Size(250, 20)
        Me.tbEAN.MaxLength = 13
        Me.pnlEAN.Controls.Add(Me.tbEAN)
        '
        'btOK
        '
        Me.btOK.Location = New System.Drawing.Point(224, 282)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(75, 25)
        Me.btOK.Text = "OK"
        '
        'btCancel
        '
        Me.btCancel.Location = New System.Drawing.Point(305, 282)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(75, 25)
        Me.btCancel.Text = "Annuler"
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        '
        'frmModInfo
        '
        Me.AcceptButton = Me.btOK
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(400, 318)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblMod)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cbFourn)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cbCat)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cbSCat)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cbGrille)
        Me.Controls.Add(Me.pnlLong)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.tbPoids)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.tbVolume)
        Me.Controls.Add(Me.pnlPrix)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.btCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmModInfo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Modèle"
        Me.pnlEAN.ResumeLayout(False)
        Me.pnlEAN.PerformLayout()
        Me.pnlPrix.ResumeLayout(False)
        Me.pnlPrix.PerformLayout()
        Me.pnlLong.ResumeLayout(False)
        Me.pnlLong.PerformLayout()
        CType(Me.tbPoids, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbVolume, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbPA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbPV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbMarge, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblMod As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbFourn As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbCat As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbSCat As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cbGrille As System.Windows.Forms.ComboBox
    Friend WithEvents pnlLong As System.Windows.Forms.Panel
    Friend WithEvents chkDouble As System.Windows.Forms.CheckBox
    Friend WithEvents cbGrilleL As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents tbPoids As C1.Win.C1Input.C1TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents tbVolume As C1.Win.C1Input.C1TextBox
    Friend WithEvents pnlPrix As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents tbPA As C1.Win.C1Input.C1TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents tbPV As C1.Win.C1Input.C1TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents tbMarge As C1.Win.C1Input.C1TextBox
    Friend WithEvents pnlEAN As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents tbEAN As System.Windows.Forms.TextBox
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
End Class
