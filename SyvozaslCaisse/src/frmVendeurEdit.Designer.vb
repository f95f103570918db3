<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVendeurEdit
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVendeurEdit))
        Me.lblNom = New System.Windows.Forms.Label()
        Me.tbNom = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btOK = New System.Windows.Forms.Button()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.tbPrenom = New System.Windows.Forms.TextBox()
        Me.tbAdresse = New System.Windows.Forms.TextBox()
        Me.tbCodePostal = New System.Windows.Forms.TextBox()
        Me.tbVille = New System.Windows.Forms.TextBox()
        Me.tbTel1 = New System.Windows.Forms.TextBox()
        Me.tbTel2 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkActif = New System.Windows.Forms.CheckBox()
        Me.ucElemSel = New Syvoza.slCommun.ucBaseElemSel()
        Me.chkMultimag = New System.Windows.Forms.CheckBox()
        Me.tbAdresse2 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblPointagePassword = New System.Windows.Forms.Label()
        Me.tbPointagePassword = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'lblNom
        '
        Me.lblNom.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.lblNom, "lblNom")
        Me.lblNom.Name = "lblNom"
        '
        'tbNom
        '
        resources.ApplyResources(Me.tbNom, "tbNom")
        Me.tbNom.Name = "tbNom"
        '
        'Label1
        '
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label3
        '
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label4
        '
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label6
        '
        Me.Label6.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'btOK
        '
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.btOK, "btOK")
        Me.btOK.Name = "btOK"
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btCancel, "btCancel")
        Me.btCancel.Name = "btCancel"
        '
        'tbPrenom
        '
        resources.ApplyResources(Me.tbPrenom, "tbPrenom")
        Me.tbPrenom.Name = "tbPrenom"
        '
        'tbAdresse
        '
        resources.ApplyResources(Me.tbAdresse, "tbAdresse")
        Me.tbAdresse.Name = "tbAdresse"
        '
        'tbCodePostal
        '
        resources.ApplyResources(Me.tbCodePostal, "tbCodePostal")
        Me.tbCodePostal.Name = "tbCodePostal"
        '
        'tbVille
        '
        resources.ApplyResources(Me.tbVille, "tbVille")
        Me.tbVille.Name = "tbVille"
        '
        'tbTel1
        '
        resources.ApplyResources(Me.tbTel1, "tbTel1")
        Me.tbTel1.Name = "tbTel1"
        '
        'tbTel2
        '
        resources.ApplyResources(Me.tbTel2, "tbTel2")
        Me.tbTel2.Name = "tbTel2"
        '
        'Label7
        '
        Me.Label7.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'chkActif
        '
        resources.ApplyResources(Me.chkActif, "chkActif")
        Me.chkActif.Name = "chkActif"
        '
        'ucElemSel
        '
        Me.ucElemSel.LabelVisibility = True
        resources.ApplyResources(Me.ucElemSel, "ucElemSel")
        Me.ucElemSel.MonoSelectionId = 0
        Me.ucElemSel.Name = "ucElemSel"
        Me.ucElemSel.SingleSelection = True
        Me.ucElemSel.Title = "&Magasin:"
        '
        'chkMultimag
        '
        resources.ApplyResources(Me.chkMultimag, "chkMultimag")
        Me.chkMultimag.Name = "chkMultimag"
        '
        'tbAdresse2
        '
        resources.ApplyResources(Me.tbAdresse2, "tbAdresse2")
        Me.tbAdresse2.Name = "tbAdresse2"
        '
        'Label5
        '
        Me.Label5.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'lblPointagePassword
        '
        Me.lblPointagePassword.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.lblPointagePassword, "lblPointagePassword")
        Me.lblPointagePassword.Name = "lblPointagePassword"
        '
        'tbPointagePassword
        '
        resources.ApplyResources(Me.tbPointagePassword, "tbPointagePassword")
        Me.tbPointagePassword.Name = "tbPointagePassword"
        Me.tTip.SetToolTip(Me.tbPointagePassword, resources.GetString("tbPointagePassword.ToolTip"))
        '
        'frmVendeurEdit
        '
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.btCancel
        Me.ControlBox = False
        Me.Controls.Add(Me.tbPointagePassword)
        Me.Controls.Add(Me.lblPointagePassword)
        Me.Controls.Add(Me.tbAdresse2)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.chkMultimag)
        Me.Controls.Add(Me.ucElemSel)
        Me.Controls.Add(Me.chkActif)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.tbTel2)
        Me.Controls.Add(Me.tbTel1)
        Me.Controls.Add(Me.tbVille)
        Me.Controls.Add(Me.tbCodePostal)
        Me.Controls.Add(Me.tbAdresse)
        Me.Controls.Add(Me.tbPrenom)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.tbNom)
        Me.Controls.Add(Me.lblNom)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpIndex = Syvoza.slBase.HelpPage.EditionVendeur
        Me.Name = "frmVendeurEdit"
        Me.VisualStyleHolder = C1.Win.C1Ribbon.VisualStyle.Office2007Blue
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblNom As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents tbNom As System.Windows.Forms.TextBox
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents tbPrenom As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ucElemSel As Syvoza.slCommun.ucBaseElemSel
    Friend WithEvents tbAdresse As System.Windows.Forms.TextBox
    Friend WithEvents tbCodePostal As System.Windows.Forms.TextBox
    Friend WithEvents tbVille As System.Windows.Forms.TextBox
    Friend WithEvents tbTel1 As System.Windows.Forms.TextBox
    Friend WithEvents tbTel2 As System.Windows.Forms.TextBox
    Friend WithEvents chkActif As System.Windows.Forms.CheckBox
    Friend WithEvents chkMultimag As System.Windows.Forms.CheckBox
    Friend WithEvents tbAdresse2 As System.Windows.Forms.TextBox
    Friend WithEvents lblPointagePassword As System.Windows.Forms.Label
    Friend WithEvents tbPointagePassword As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
