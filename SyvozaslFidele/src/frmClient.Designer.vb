<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmClient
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
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cbIntitule As System.Windows.Forms.ComboBox
    Friend WithEvents tbObs As System.Windows.Forms.TextBox
    Friend WithEvents tbPrenom As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblDateCrea As C1.Win.C1Input.C1Label
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents lblNom As System.Windows.Forms.Label
    Friend WithEvents lblAdr As System.Windows.Forms.Label
    Friend WithEvents lblCP As System.Windows.Forms.Label
    Friend WithEvents lblVille As System.Windows.Forms.Label
    Friend WithEvents tbTel As System.Windows.Forms.TextBox
    Friend WithEvents tbPays As System.Windows.Forms.TextBox
    Friend WithEvents lblNumFidel As System.Windows.Forms.Label
    Friend WithEvents tbNom As C1.Win.C1Input.C1TextBox
    Friend WithEvents tbAdresse As C1.Win.C1Input.C1TextBox
    Friend WithEvents tbCodePostal As C1.Win.C1Input.C1TextBox
    Friend WithEvents tbVille As C1.Win.C1Input.C1TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbEmail As System.Windows.Forms.TextBox
    Friend WithEvents err As System.Windows.Forms.ErrorProvider
    Friend WithEvents btPrint As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tbAdresse2 As C1.Win.C1Input.C1TextBox
    Friend WithEvents tbTelMobile As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents tbAnneeNaiss As C1.Win.C1Input.C1TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents tbJourNaiss As C1.Win.C1Input.C1TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents tbNaissInvisible As C1.Win.C1Input.C1TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents tbNumInterne As System.Windows.Forms.TextBox
    Friend WithEvents cbTauxFixe As System.Windows.Forms.ComboBox
    Friend WithEvents pnlTauxFixe As System.Windows.Forms.Panel
    Friend WithEvents tbMoisNaiss As C1.Win.C1Input.C1TextBox
    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
<Global.System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Globalization", "CA1303:Do Not Pass Literals As Localized Parameters", MessageId:="System.Windows.Forms.ComboBox.set_DisplayMember(System.String)"), _
 Global.System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Globalization", "CA1303:Do Not Pass Literals As Localized Parameters", MessageId:="System.Windows.Forms.ComboBox.set_ValueMember(System.String)"), _
 Global.System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Globalization", "CA1303:Do Not Pass Literals As Localized Parameters", MessageId:="System.Windows.Forms.DateTimePicker.set_CustomFormat(System.String)"), _
 Global.System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Globalization", "CA1303:Do Not Pass Literals As Localized Parameters", MessageId:="System.Windows.Forms.Control.set_Text(System.String)")> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmClient))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblNom = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblAdr = New System.Windows.Forms.Label()
        Me.lblCP = New System.Windows.Forms.Label()
        Me.lblVille = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cbIntitule = New System.Windows.Forms.ComboBox()
        Me.tbObs = New System.Windows.Forms.TextBox()
        Me.tbPrenom = New System.Windows.Forms.TextBox()
        Me.tbPays = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblDateCrea = New C1.Win.C1Input.C1Label()
        Me.tbTel = New System.Windows.Forms.TextBox()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.btOK = New System.Windows.Forms.Button()
        Me.lblNumFidel = New System.Windows.Forms.Label()
        Me.tbNom = New C1.Win.C1Input.C1TextBox()
        Me.tbAdresse = New C1.Win.C1Input.C1TextBox()
        Me.tbCodePostal = New C1.Win.C1Input.C1TextBox()
        Me.tbVille = New C1.Win.C1Input.C1TextBox()
        Me.tbEmail = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.err = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.btPrint = New System.Windows.Forms.Button()
        Me.tbAdresse2 = New C1.Win.C1Input.C1TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tbTelMobile = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.tbAnneeNaiss = New C1.Win.C1Input.C1TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.tbJourNaiss = New C1.Win.C1Input.C1TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.tbMoisNaiss = New C1.Win.C1Input.C1TextBox()
        Me.tbNaissInvisible = New C1.Win.C1Input.C1TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.tbNumInterne = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cbTauxFixe = New System.Windows.Forms.ComboBox()
        Me.pnlTauxFixe = New System.Windows.Forms.Panel()
        CType(Me.lblDateCrea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbNom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbAdresse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbCodePostal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbVille, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.err, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbAdresse2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbAnneeNaiss, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbJourNaiss, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbMoisNaiss, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbNaissInvisible, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTauxFixe.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'lblNom
        '
        resources.ApplyResources(Me.lblNom, "lblNom")
        Me.lblNom.Name = "lblNom"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'lblAdr
        '
        resources.ApplyResources(Me.lblAdr, "lblAdr")
        Me.lblAdr.Name = "lblAdr"
        '
        'lblCP
        '
        resources.ApplyResources(Me.lblCP, "lblCP")
        Me.lblCP.Name = "lblCP"
        '
        'lblVille
        '
        resources.ApplyResources(Me.lblVille, "lblVille")
        Me.lblVille.Name = "lblVille"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'cbIntitule
        '
        Me.cbIntitule.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cbIntitule, "cbIntitule")
        Me.cbIntitule.Name = "cbIntitule"
        '
        'tbObs
        '
        resources.ApplyResources(Me.tbObs, "tbObs")
        Me.tbObs.Name = "tbObs"
        '
        'tbPrenom
        '
        resources.ApplyResources(Me.tbPrenom, "tbPrenom")
        Me.tbPrenom.Name = "tbPrenom"
        '
        'tbPays
        '
        resources.ApplyResources(Me.tbPays, "tbPays")
        Me.tbPays.Name = "tbPays"
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'lblDateCrea
        '
        Me.lblDateCrea.DataType = GetType(Date)
        resources.ApplyResources(Me.lblDateCrea, "lblDateCrea")
        Me.lblDateCrea.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDateCrea.Name = "lblDateCrea"
        '
        'tbTel
        '
        resources.ApplyResources(Me.tbTel, "tbTel")
        Me.tbTel.Name = "tbTel"
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btCancel, "btCancel")
        Me.btCancel.Name = "btCancel"
        '
        'btOK
        '
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.btOK, "btOK")
        Me.btOK.Name = "btOK"
        '
        'lblNumFidel
        '
        resources.ApplyResources(Me.lblNumFidel, "lblNumFidel")
        Me.lblNumFidel.Name = "lblNumFidel"
        '
        'tbNom
        '
        resources.ApplyResources(Me.tbNom, "tbNom")
        Me.tbNom.ErrorInfo.ShowErrorMessage = CType(resources.GetObject("tbNom.ErrorInfo.ShowErrorMessage"), Boolean)
        Me.tbNom.Name = "tbNom"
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
        'tbEmail
        '
        resources.ApplyResources(Me.tbEmail, "tbEmail")
        Me.tbEmail.Name = "tbEmail"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'err
        '
        Me.err.ContainerControl = Me
        '
        'btPrint
        '
        resources.ApplyResources(Me.btPrint, "btPrint")
        Me.btPrint.Name = "btPrint"
        '
        'tbAdresse2
        '
        resources.ApplyResources(Me.tbAdresse2, "tbAdresse2")
        Me.tbAdresse2.Name = "tbAdresse2"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'tbTelMobile
        '
        resources.ApplyResources(Me.tbTelMobile, "tbTelMobile")
        Me.tbTelMobile.Name = "tbTelMobile"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'tbAnneeNaiss
        '
        Me.tbAnneeNaiss.DataType = GetType(Short)
        resources.ApplyResources(Me.tbAnneeNaiss, "tbAnneeNaiss")
        Me.tbAnneeNaiss.Name = "tbAnneeNaiss"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        '
        'tbJourNaiss
        '
        Me.tbJourNaiss.DataType = GetType(Short)
        resources.ApplyResources(Me.tbJourNaiss, "tbJourNaiss")
        Me.tbJourNaiss.Name = "tbJourNaiss"
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        '
        'tbMoisNaiss
        '
        Me.tbMoisNaiss.DataType = GetType(Short)
        resources.ApplyResources(Me.tbMoisNaiss, "tbMoisNaiss")
        Me.tbMoisNaiss.Name = "tbMoisNaiss"
        '
        'tbNaissInvisible
        '
        Me.tbNaissInvisible.DataType = GetType(Short)
        resources.ApplyResources(Me.tbNaissInvisible, "tbNaissInvisible")
        Me.tbNaissInvisible.Name = "tbNaissInvisible"
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.Name = "Label15"
        '
        'tbNumInterne
        '
        resources.ApplyResources(Me.tbNumInterne, "tbNumInterne")
        Me.tbNumInterne.Name = "tbNumInterne"
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.Name = "Label16"
        '
        'cbTauxFixe
        '
        Me.cbTauxFixe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTauxFixe.FormattingEnabled = True
        resources.ApplyResources(Me.cbTauxFixe, "cbTauxFixe")
        Me.cbTauxFixe.Name = "cbTauxFixe"
        '
        'pnlTauxFixe
        '
        Me.pnlTauxFixe.Controls.Add(Me.cbTauxFixe)
        Me.pnlTauxFixe.Controls.Add(Me.Label16)
        resources.ApplyResources(Me.pnlTauxFixe, "pnlTauxFixe")
        Me.pnlTauxFixe.Name = "pnlTauxFixe"
        '
        'frmClient
        '
        resources.ApplyResources(Me, "$this")
        Me.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CancelButton = Me.btCancel
        Me.Controls.Add(Me.pnlTauxFixe)
        Me.Controls.Add(Me.tbNumInterne)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.tbMoisNaiss)
        Me.Controls.Add(Me.tbJourNaiss)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.tbAnneeNaiss)
        Me.Controls.Add(Me.tbTelMobile)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.tbAdresse2)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btPrint)
        Me.Controls.Add(Me.tbEmail)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.tbVille)
        Me.Controls.Add(Me.tbCodePostal)
        Me.Controls.Add(Me.tbAdresse)
        Me.Controls.Add(Me.tbNom)
        Me.Controls.Add(Me.lblNumFidel)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.tbTel)
        Me.Controls.Add(Me.lblDateCrea)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.tbPays)
        Me.Controls.Add(Me.tbObs)
        Me.Controls.Add(Me.tbPrenom)
        Me.Controls.Add(Me.cbIntitule)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.lblVille)
        Me.Controls.Add(Me.lblCP)
        Me.Controls.Add(Me.lblAdr)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblNom)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.tbNaissInvisible)
        Me.Name = "frmClient"
        Me.VisualStyleHolder = C1.Win.C1Ribbon.VisualStyle.Custom
        CType(Me.lblDateCrea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbNom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbAdresse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbCodePostal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbVille, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.err, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbAdresse2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbAnneeNaiss, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbJourNaiss, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbMoisNaiss, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbNaissInvisible, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTauxFixe.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
