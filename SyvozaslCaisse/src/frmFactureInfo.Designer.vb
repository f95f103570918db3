<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFactureInfo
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

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tbNom As System.Windows.Forms.TextBox
    Friend WithEvents tbAdresse As System.Windows.Forms.TextBox
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents chkA4 As System.Windows.Forms.CheckBox
    Friend WithEvents tbObs As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tbMail As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chkMail As System.Windows.Forms.CheckBox
    Friend WithEvents btEditFidel As System.Windows.Forms.Button
    Friend WithEvents chkTicket As System.Windows.Forms.CheckBox
    Friend WithEvents tbPrenom As System.Windows.Forms.TextBox
    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFactureInfo))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tbNom = New System.Windows.Forms.TextBox()
        Me.tbPrenom = New System.Windows.Forms.TextBox()
        Me.tbAdresse = New System.Windows.Forms.TextBox()
        Me.btOK = New System.Windows.Forms.Button()
        Me.chkA4 = New System.Windows.Forms.CheckBox()
        Me.tbObs = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tbMail = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkMail = New System.Windows.Forms.CheckBox()
        Me.btEditFidel = New System.Windows.Forms.Button()
        Me.chkTicket = New System.Windows.Forms.CheckBox()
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
        'tbNom
        '
        resources.ApplyResources(Me.tbNom, "tbNom")
        Me.tbNom.Name = "tbNom"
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
        'btOK
        '
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.btOK, "btOK")
        Me.btOK.Name = "btOK"
        '
        'chkA4
        '
        resources.ApplyResources(Me.chkA4, "chkA4")
        Me.chkA4.Name = "chkA4"
        Me.chkA4.UseVisualStyleBackColor = True
        '
        'tbObs
        '
        resources.ApplyResources(Me.tbObs, "tbObs")
        Me.tbObs.Name = "tbObs"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'tbMail
        '
        resources.ApplyResources(Me.tbMail, "tbMail")
        Me.tbMail.Name = "tbMail"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'chkMail
        '
        resources.ApplyResources(Me.chkMail, "chkMail")
        Me.chkMail.Name = "chkMail"
        Me.chkMail.UseVisualStyleBackColor = True
        '
        'btEditFidel
        '
        resources.ApplyResources(Me.btEditFidel, "btEditFidel")
        Me.btEditFidel.Name = "btEditFidel"
        '
        'chkTicket
        '
        resources.ApplyResources(Me.chkTicket, "chkTicket")
        Me.chkTicket.Name = "chkTicket"
        Me.chkTicket.UseVisualStyleBackColor = True
        '
        'frmFactureInfo
        '
        resources.ApplyResources(Me, "$this")
        Me.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Controls.Add(Me.chkTicket)
        Me.Controls.Add(Me.btEditFidel)
        Me.Controls.Add(Me.chkMail)
        Me.Controls.Add(Me.tbMail)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.tbObs)
        Me.Controls.Add(Me.chkA4)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.tbAdresse)
        Me.Controls.Add(Me.tbPrenom)
        Me.Controls.Add(Me.tbNom)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.HelpIndex = Syvoza.slBase.HelpPage.gestionClient
        Me.Name = "frmFactureInfo"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
