<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UcModelDetail
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
                If _myImage IsNot Nothing Then
                    _myImage.Dispose()
                End If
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UcModelDetail))
        Me.pnlCritObs = New System.Windows.Forms.Panel()
        Me.tbReference = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.btChangeModCrit = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblCrit = New System.Windows.Forms.Label()
        Me.tbObs = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.pnlLong = New System.Windows.Forms.Panel()
        Me.cbGrilleL = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkDouble = New System.Windows.Forms.CheckBox()
        Me.cbSCat = New System.Windows.Forms.ComboBox()
        Me.cbCat = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbGrille = New System.Windows.Forms.ComboBox()
        Me.cbFourn = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbUniteVente = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.tbVolume = New C1.Win.C1Input.C1TextBox()
        Me.tbPoids = New C1.Win.C1Input.C1TextBox()
        Me.tbMarge = New C1.Win.C1Input.C1TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.tbPV = New C1.Win.C1Input.C1TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.gbPhoto = New System.Windows.Forms.GroupBox()
        Me.btRemoveImage = New System.Windows.Forms.Button()
        Me.pbImage = New Syvoza.slCommun.ucImage()
        Me.btFindImage = New System.Windows.Forms.Button()
        Me.tbPhotoFile = New C1.Win.C1Input.C1TextBox()
        Me.tTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.tbPSCondExt = New C1.Win.C1Input.C1TextBox()
        Me.tbPSMiniVisu = New C1.Win.C1Input.C1TextBox()
        Me.tbQttMat = New C1.Win.C1Input.C1TextBox()
        Me.tbConditionnementModel = New C1.Win.C1Input.C1TextBox()
        Me.gbModMonoArt = New System.Windows.Forms.GroupBox()
        Me.chkAutoCreateArt = New System.Windows.Forms.CheckBox()
        Me.UcConditionnementE = New ucConditionnement()
        Me.UcConditionnementI = New ucConditionnement()
        Me.tbEAN = New C1.Win.C1Input.C1TextBox()
        Me.erp = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.lblChangeWarning = New System.Windows.Forms.Label()
        Me.tbNom = New C1.Win.C1Input.C1TextBox()
        Me.tlpModelInfo = New System.Windows.Forms.TableLayoutPanel()
        Me.tbPA = New C1.Win.C1Input.C1TextBox()
        Me.gbPetitSouk = New System.Windows.Forms.GroupBox()
        Me.chkPSRetraitC2 = New System.Windows.Forms.CheckBox()
        Me.chkPSRetraitC3 = New System.Windows.Forms.CheckBox()
        Me.chkPSRetraitC4 = New System.Windows.Forms.CheckBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.gbToto = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.pnlCritObs.SuspendLayout()
        Me.pnlLong.SuspendLayout()
        CType(Me.tbVolume, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbPoids, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbMarge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbPV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbPhoto.SuspendLayout()
        CType(Me.tbPhotoFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbPSCondExt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbPSMiniVisu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbQttMat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbConditionnementModel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbModMonoArt.SuspendLayout()
        CType(Me.tbEAN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.erp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbNom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpModelInfo.SuspendLayout()
        CType(Me.tbPA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbPetitSouk.SuspendLayout()
        Me.gbToto.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlCritObs
        '
        Me.pnlCritObs.Controls.Add(Me.tbReference)
        Me.pnlCritObs.Controls.Add(Me.Label21)
        Me.pnlCritObs.Controls.Add(Me.btChangeModCrit)
        Me.pnlCritObs.Controls.Add(Me.Label6)
        Me.pnlCritObs.Controls.Add(Me.lblCrit)
        Me.pnlCritObs.Controls.Add(Me.tbObs)
        Me.pnlCritObs.Controls.Add(Me.Label8)
        resources.ApplyResources(Me.pnlCritObs, "pnlCritObs")
        Me.pnlCritObs.Name = "pnlCritObs"
        '
        'tbReference
        '
        resources.ApplyResources(Me.tbReference, "tbReference")
        Me.tbReference.Name = "tbReference"
        '
        'Label21
        '
        Me.Label21.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Label21, "Label21")
        Me.Label21.Name = "Label21"
        '
        'btChangeModCrit
        '
        resources.ApplyResources(Me.btChangeModCrit, "btChangeModCrit")
        Me.btChangeModCrit.Name = "btChangeModCrit"
        Me.btChangeModCrit.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'lblCrit
        '
        Me.lblCrit.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.lblCrit, "lblCrit")
        Me.lblCrit.Name = "lblCrit"
        '
        'tbObs
        '
        resources.ApplyResources(Me.tbObs, "tbObs")
        Me.tbObs.Name = "tbObs"
        '
        'Label8
        '
        Me.Label8.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'Label4
        '
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'pnlLong
        '
        Me.pnlLong.Controls.Add(Me.cbGrilleL)
        Me.pnlLong.Controls.Add(Me.Label7)
        Me.pnlLong.Controls.Add(Me.chkDouble)
        resources.ApplyResources(Me.pnlLong, "pnlLong")
        Me.pnlLong.Name = "pnlLong"
        '
        'cbGrilleL
        '
        resources.ApplyResources(Me.cbGrilleL, "cbGrilleL")
        Me.cbGrilleL.DisplayMember = "idGri"
        Me.cbGrilleL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbGrilleL.Name = "cbGrilleL"
        Me.cbGrilleL.ValueMember = "idGri"
        '
        'Label7
        '
        Me.Label7.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'chkDouble
        '
        resources.ApplyResources(Me.chkDouble, "chkDouble")
        Me.chkDouble.Name = "chkDouble"
        '
        'cbSCat
        '
        Me.cbSCat.DisplayMember = "id"
        Me.cbSCat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cbSCat, "cbSCat")
        Me.cbSCat.Name = "cbSCat"
        Me.cbSCat.ValueMember = "id"
        '
        'cbCat
        '
        Me.cbCat.DisplayMember = "id"
        Me.cbCat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cbCat, "cbCat")
        Me.cbCat.Name = "cbCat"
        Me.cbCat.ValueMember = "id"
        '
        'Label3
        '
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label2
        '
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'cbGrille
        '
        Me.cbGrille.DisplayMember = "idGri"
        Me.cbGrille.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cbGrille, "cbGrille")
        Me.cbGrille.Name = "cbGrille"
        Me.cbGrille.ValueMember = "idGri"
        '
        'cbFourn
        '
        Me.cbFourn.DisplayMember = "id"
        Me.cbFourn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cbFourn, "cbFourn")
        Me.cbFourn.Name = "cbFourn"
        Me.cbFourn.ValueMember = "id"
        '
        'Label5
        '
        Me.Label5.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label1
        '
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'cbUniteVente
        '
        Me.cbUniteVente.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbUniteVente.FormattingEnabled = True
        resources.ApplyResources(Me.cbUniteVente, "cbUniteVente")
        Me.cbUniteVente.Name = "cbUniteVente"
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        '
        'tbVolume
        '
        Me.tbVolume.DataType = GetType(Double)
        Me.tbVolume.ErrorInfo.ErrorMessage = resources.GetString("tbVolume.ErrorInfo.ErrorMessage")
        Me.tbVolume.ErrorInfo.ErrorMessageCaption = resources.GetString("tbVolume.ErrorInfo.ErrorMessageCaption")
        resources.ApplyResources(Me.tbVolume, "tbVolume")
        Me.tbVolume.Name = "tbVolume"
        Me.tTip.SetToolTip(Me.tbVolume, resources.GetString("tbVolume.ToolTip"))
        Me.tbVolume.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'tbPoids
        '
        Me.tbPoids.DataType = GetType(Double)
        Me.tbPoids.ErrorInfo.ErrorMessage = resources.GetString("tbPoids.ErrorInfo.ErrorMessage")
        Me.tbPoids.ErrorInfo.ErrorMessageCaption = resources.GetString("tbPoids.ErrorInfo.ErrorMessageCaption")
        resources.ApplyResources(Me.tbPoids, "tbPoids")
        Me.tbPoids.Name = "tbPoids"
        Me.tTip.SetToolTip(Me.tbPoids, resources.GetString("tbPoids.ToolTip"))
        Me.tbPoids.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'tbMarge
        '
        Me.tbMarge.DataType = GetType(Double)
        resources.ApplyResources(Me.tbMarge, "tbMarge")
        Me.tbMarge.Name = "tbMarge"
        Me.tbMarge.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'tbPV
        '
        Me.tbPV.DataType = GetType(Double)
        Me.tbPV.ErrorInfo.ErrorMessage = resources.GetString("tbPV.ErrorInfo.ErrorMessage")
        Me.tbPV.ErrorInfo.ErrorMessageCaption = resources.GetString("tbPV.ErrorInfo.ErrorMessageCaption")
        resources.ApplyResources(Me.tbPV, "tbPV")
        Me.tbPV.Name = "tbPV"
        Me.tbPV.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'gbPhoto
        '
        Me.gbPhoto.Controls.Add(Me.btRemoveImage)
        Me.gbPhoto.Controls.Add(Me.pbImage)
        Me.gbPhoto.Controls.Add(Me.btFindImage)
        Me.gbPhoto.Controls.Add(Me.tbPhotoFile)
        Me.gbPhoto.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.gbPhoto, "gbPhoto")
        Me.gbPhoto.Name = "gbPhoto"
        Me.gbPhoto.TabStop = False
        '
        'btRemoveImage
        '
        Me.btRemoveImage.BackColor = System.Drawing.SystemColors.Control
        Me.btRemoveImage.Image = My.Resources.button_cancel
        resources.ApplyResources(Me.btRemoveImage, "btRemoveImage")
        Me.btRemoveImage.Name = "btRemoveImage"
        Me.btRemoveImage.UseVisualStyleBackColor = False
        '
        'pbImage
        '
        Me.pbImage.BackColor = System.Drawing.Color.Gainsboro
        Me.pbImage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbImage.Image = Nothing
        resources.ApplyResources(Me.pbImage, "pbImage")
        Me.pbImage.Name = "pbImage"
        '
        'btFindImage
        '
        Me.btFindImage.BackColor = System.Drawing.SystemColors.Control
        Me.btFindImage.Image = My.Resources.find
        resources.ApplyResources(Me.btFindImage, "btFindImage")
        Me.btFindImage.Name = "btFindImage"
        Me.btFindImage.UseVisualStyleBackColor = False
        '
        'tbPhotoFile
        '
        resources.ApplyResources(Me.tbPhotoFile, "tbPhotoFile")
        Me.tbPhotoFile.Name = "tbPhotoFile"
        Me.tbPhotoFile.ReadOnly = True
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.Name = "Label17"
        Me.tTip.SetToolTip(Me.Label17, resources.GetString("Label17.ToolTip"))
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.Name = "Label16"
        Me.tTip.SetToolTip(Me.Label16, resources.GetString("Label16.ToolTip"))
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.Name = "Label15"
        Me.tTip.SetToolTip(Me.Label15, resources.GetString("Label15.ToolTip"))
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.about_16
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        Me.tTip.SetToolTip(Me.PictureBox1, resources.GetString("PictureBox1.ToolTip"))
        '
        'tbPSCondExt
        '
        Me.tbPSCondExt.DataType = GetType(Short)
        Me.tbPSCondExt.ErrorInfo.ErrorMessage = resources.GetString("tbPSCondExt.ErrorInfo.ErrorMessage")
        Me.tbPSCondExt.ErrorInfo.ErrorMessageCaption = resources.GetString("tbPSCondExt.ErrorInfo.ErrorMessageCaption")
        resources.ApplyResources(Me.tbPSCondExt, "tbPSCondExt")
        Me.tbPSCondExt.Name = "tbPSCondExt"
        Me.tTip.SetToolTip(Me.tbPSCondExt, resources.GetString("tbPSCondExt.ToolTip"))
        Me.tbPSCondExt.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'tbPSMiniVisu
        '
        Me.tbPSMiniVisu.DataType = GetType(Short)
        Me.tbPSMiniVisu.ErrorInfo.ErrorMessage = resources.GetString("tbPSMiniVisu.ErrorInfo.ErrorMessage")
        Me.tbPSMiniVisu.ErrorInfo.ErrorMessageCaption = resources.GetString("tbPSMiniVisu.ErrorInfo.ErrorMessageCaption")
        resources.ApplyResources(Me.tbPSMiniVisu, "tbPSMiniVisu")
        Me.tbPSMiniVisu.Name = "tbPSMiniVisu"
        Me.tTip.SetToolTip(Me.tbPSMiniVisu, resources.GetString("tbPSMiniVisu.ToolTip"))
        Me.tbPSMiniVisu.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'tbQttMat
        '
        Me.tbQttMat.DataType = GetType(Double)
        Me.tbQttMat.ErrorInfo.ErrorMessage = resources.GetString("tbQttMat.ErrorInfo.ErrorMessage")
        Me.tbQttMat.ErrorInfo.ErrorMessageCaption = resources.GetString("tbQttMat.ErrorInfo.ErrorMessageCaption")
        resources.ApplyResources(Me.tbQttMat, "tbQttMat")
        Me.tbQttMat.Name = "tbQttMat"
        Me.tTip.SetToolTip(Me.tbQttMat, resources.GetString("tbQttMat.ToolTip"))
        Me.tbQttMat.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'tbConditionnementModel
        '
        Me.tbConditionnementModel.DataType = GetType(Double)
        Me.tbConditionnementModel.ErrorInfo.ErrorMessage = resources.GetString("tbConditionnementModel.ErrorInfo.ErrorMessage")
        Me.tbConditionnementModel.ErrorInfo.ErrorMessageCaption = resources.GetString("tbConditionnementModel.ErrorInfo.ErrorMessageCaption")
        resources.ApplyResources(Me.tbConditionnementModel, "tbConditionnementModel")
        Me.tbConditionnementModel.Name = "tbConditionnementModel"
        Me.tTip.SetToolTip(Me.tbConditionnementModel, resources.GetString("tbConditionnementModel.ToolTip"))
        Me.tbConditionnementModel.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'gbModMonoArt
        '
        Me.gbModMonoArt.Controls.Add(Me.chkAutoCreateArt)
        Me.gbModMonoArt.Controls.Add(Me.PictureBox1)
        Me.gbModMonoArt.Controls.Add(Me.Label17)
        Me.gbModMonoArt.Controls.Add(Me.Label16)
        Me.gbModMonoArt.Controls.Add(Me.UcConditionnementE)
        Me.gbModMonoArt.Controls.Add(Me.UcConditionnementI)
        Me.gbModMonoArt.Controls.Add(Me.tbEAN)
        Me.gbModMonoArt.Controls.Add(Me.Label15)
        resources.ApplyResources(Me.gbModMonoArt, "gbModMonoArt")
        Me.gbModMonoArt.Name = "gbModMonoArt"
        Me.gbModMonoArt.TabStop = False
        '
        'chkAutoCreateArt
        '
        resources.ApplyResources(Me.chkAutoCreateArt, "chkAutoCreateArt")
        Me.chkAutoCreateArt.Name = "chkAutoCreateArt"
        Me.chkAutoCreateArt.UseVisualStyleBackColor = True
        '
        'UcConditionnementE
        '
        resources.ApplyResources(Me.UcConditionnementE, "UcConditionnementE")
        Me.UcConditionnementE.Name = "UcConditionnementE"
        Me.UcConditionnementE.ReadOnlyMode = False
        '
        'UcConditionnementI
        '
        resources.ApplyResources(Me.UcConditionnementI, "UcConditionnementI")
        Me.UcConditionnementI.Name = "UcConditionnementI"
        Me.UcConditionnementI.ReadOnlyMode = False
        '
        'tbEAN
        '
        resources.ApplyResources(Me.tbEAN, "tbEAN")
        Me.tbEAN.Name = "tbEAN"
        Me.tbEAN.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'erp
        '
        Me.erp.ContainerControl = Me
        '
        'lblChangeWarning
        '
        Me.lblChangeWarning.BackColor = System.Drawing.SystemColors.Info
        resources.ApplyResources(Me.lblChangeWarning, "lblChangeWarning")
        Me.lblChangeWarning.Name = "lblChangeWarning"
        '
        'tbNom
        '
        resources.ApplyResources(Me.tbNom, "tbNom")
        Me.tbNom.Name = "tbNom"
        Me.tbNom.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'tlpModelInfo
        '
        resources.ApplyResources(Me.tlpModelInfo, "tlpModelInfo")
        Me.tlpModelInfo.Controls.Add(Me.tbMarge, 3, 2)
        Me.tlpModelInfo.Controls.Add(Me.cbUniteVente, 1, 2)
        Me.tlpModelInfo.Controls.Add(Me.Label9, 0, 0)
        Me.tlpModelInfo.Controls.Add(Me.Label14, 0, 2)
        Me.tlpModelInfo.Controls.Add(Me.Label13, 2, 2)
        Me.tlpModelInfo.Controls.Add(Me.tbPoids, 1, 0)
        Me.tlpModelInfo.Controls.Add(Me.tbVolume, 1, 1)
        Me.tlpModelInfo.Controls.Add(Me.Label11, 2, 0)
        Me.tlpModelInfo.Controls.Add(Me.tbPV, 3, 1)
        Me.tlpModelInfo.Controls.Add(Me.Label12, 2, 1)
        Me.tlpModelInfo.Controls.Add(Me.tbPA, 3, 0)
        Me.tlpModelInfo.Controls.Add(Me.Label10, 0, 1)
        Me.tlpModelInfo.Name = "tlpModelInfo"
        '
        'tbPA
        '
        Me.tbPA.DataType = GetType(Double)
        Me.tbPA.ErrorInfo.ErrorMessage = resources.GetString("tbPA.ErrorInfo.ErrorMessage")
        Me.tbPA.ErrorInfo.ErrorMessageCaption = resources.GetString("tbPA.ErrorInfo.ErrorMessageCaption")
        resources.ApplyResources(Me.tbPA, "tbPA")
        Me.tbPA.Name = "tbPA"
        Me.tbPA.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'gbPetitSouk
        '
        Me.gbPetitSouk.Controls.Add(Me.chkPSRetraitC2)
        Me.gbPetitSouk.Controls.Add(Me.chkPSRetraitC3)
        Me.gbPetitSouk.Controls.Add(Me.chkPSRetraitC4)
        Me.gbPetitSouk.Controls.Add(Me.tbPSMiniVisu)
        Me.gbPetitSouk.Controls.Add(Me.Label19)
        Me.gbPetitSouk.Controls.Add(Me.tbPSCondExt)
        Me.gbPetitSouk.Controls.Add(Me.Label18)
        resources.ApplyResources(Me.gbPetitSouk, "gbPetitSouk")
        Me.gbPetitSouk.Name = "gbPetitSouk"
        Me.gbPetitSouk.TabStop = False
        '
        'chkPSRetraitC2
        '
        resources.ApplyResources(Me.chkPSRetraitC2, "chkPSRetraitC2")
        Me.chkPSRetraitC2.Name = "chkPSRetraitC2"
        Me.chkPSRetraitC2.UseVisualStyleBackColor = True
        '
        'chkPSRetraitC3
        '
        resources.ApplyResources(Me.chkPSRetraitC3, "chkPSRetraitC3")
        Me.chkPSRetraitC3.Name = "chkPSRetraitC3"
        Me.chkPSRetraitC3.UseVisualStyleBackColor = True
        '
        'chkPSRetraitC4
        '
        resources.ApplyResources(Me.chkPSRetraitC4, "chkPSRetraitC4")
        Me.chkPSRetraitC4.Name = "chkPSRetraitC4"
        Me.chkPSRetraitC4.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Label19, "Label19")
        Me.Label19.Name = "Label19"
        '
        'Label18
        '
        Me.Label18.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.Name = "Label18"
        '
        'gbToto
        '
        Me.gbToto.Controls.Add(Me.TableLayoutPanel1)
        resources.ApplyResources(Me.gbToto, "gbToto")
        Me.gbToto.Name = "gbToto"
        Me.gbToto.TabStop = False
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.tbConditionnementModel, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label20, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label22, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.tbQttMat, 1, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'Label20
        '
        resources.ApplyResources(Me.Label20, "Label20")
        Me.Label20.Name = "Label20"
        '
        'Label22
        '
        resources.ApplyResources(Me.Label22, "Label22")
        Me.Label22.Name = "Label22"
        '
        'UcModelDetail
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.gbToto)
        Me.Controls.Add(Me.gbPetitSouk)
        Me.Controls.Add(Me.gbModMonoArt)
        Me.Controls.Add(Me.tlpModelInfo)
        Me.Controls.Add(Me.tbNom)
        Me.Controls.Add(Me.lblChangeWarning)
        Me.Controls.Add(Me.gbPhoto)
        Me.Controls.Add(Me.pnlCritObs)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.pnlLong)
        Me.Controls.Add(Me.cbSCat)
        Me.Controls.Add(Me.cbCat)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cbGrille)
        Me.Controls.Add(Me.cbFourn)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label1)
        Me.Name = "UcModelDetail"
        Me.pnlCritObs.ResumeLayout(False)
        Me.pnlCritObs.PerformLayout()
        Me.pnlLong.ResumeLayout(False)
        CType(Me.tbVolume, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbPoids, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbMarge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbPV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbPhoto.ResumeLayout(False)
        CType(Me.tbPhotoFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbPSCondExt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbPSMiniVisu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbQttMat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbConditionnementModel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbModMonoArt.ResumeLayout(False)
        Me.gbModMonoArt.PerformLayout()
        CType(Me.tbEAN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.erp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbNom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpModelInfo.ResumeLayout(False)
        Me.tlpModelInfo.PerformLayout()
        CType(Me.tbPA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbPetitSouk.ResumeLayout(False)
        Me.gbPetitSouk.PerformLayout()
        Me.gbToto.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnlCritObs As System.Windows.Forms.Panel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btChangeModCrit As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblCrit As System.Windows.Forms.Label
    Friend WithEvents tbObs As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents pnlLong As System.Windows.Forms.Panel
    Friend WithEvents cbGrilleL As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chkDouble As System.Windows.Forms.CheckBox
    Friend WithEvents cbSCat As System.Windows.Forms.ComboBox
    Friend WithEvents cbCat As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbGrille As System.Windows.Forms.ComboBox
    Friend WithEvents cbFourn As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents tbPV As C1.Win.C1Input.C1TextBox
    Friend WithEvents tbMarge As C1.Win.C1Input.C1TextBox
    Friend WithEvents gbPhoto As System.Windows.Forms.GroupBox
    Friend WithEvents btRemoveImage As System.Windows.Forms.Button
    Friend WithEvents pbImage As Syvoza.slCommun.ucImage
    Friend WithEvents btFindImage As System.Windows.Forms.Button
    Friend WithEvents tbPhotoFile As C1.Win.C1Input.C1TextBox
    Friend WithEvents tTip As System.Windows.Forms.ToolTip
    Friend WithEvents tbVolume As C1.Win.C1Input.C1TextBox
    Friend WithEvents tbPoids As C1.Win.C1Input.C1TextBox
    Friend WithEvents erp As System.Windows.Forms.ErrorProvider
    Friend WithEvents lblChangeWarning As System.Windows.Forms.Label
    Friend WithEvents cbUniteVente As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents tbNom As C1.Win.C1Input.C1TextBox
    Friend WithEvents tbEAN As C1.Win.C1Input.C1TextBox
    Friend WithEvents gbModMonoArt As System.Windows.Forms.GroupBox
    Friend WithEvents tlpModelInfo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tbPA As C1.Win.C1Input.C1TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents UcConditionnementE As ucConditionnement
    Friend WithEvents UcConditionnementI As ucConditionnement
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents gbPetitSouk As System.Windows.Forms.GroupBox
    Friend WithEvents tbPSCondExt As C1.Win.C1Input.C1TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents chkAutoCreateArt As System.Windows.Forms.CheckBox
    Friend WithEvents tbPSMiniVisu As C1.Win.C1Input.C1TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents chkPSRetraitC2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkPSRetraitC3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkPSRetraitC4 As System.Windows.Forms.CheckBox
    Friend WithEvents gbToto As System.Windows.Forms.GroupBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents tbQttMat As C1.Win.C1Input.C1TextBox
    Friend WithEvents tbReference As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tbConditionnementModel As C1.Win.C1Input.C1TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label

End Class
