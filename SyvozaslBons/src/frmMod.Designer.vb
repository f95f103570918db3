<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMod
    Inherits slBase.frmBaseDlg

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents C1Sizer1 As C1.Win.C1Sizer.C1Sizer
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btRename As System.Windows.Forms.Button
    Friend WithEvents lbModel As System.Windows.Forms.ListBox
    Friend WithEvents btAddModel As System.Windows.Forms.Button
    Friend WithEvents tbModelFilter As System.Windows.Forms.TextBox
    Friend WithEvents tbCrit As C1.Win.C1Input.C1TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents tbObs As C1.Win.C1Input.C1TextBox
    Friend WithEvents gbPhoto As System.Windows.Forms.GroupBox
    Friend WithEvents btRemoveImage As System.Windows.Forms.Button
    Friend WithEvents pbImage As Syvoza.slCommun.ucImage
    Friend WithEvents btFindImage As System.Windows.Forms.Button
    Friend WithEvents tbPhotoFile As C1.Win.C1Input.C1TextBox
    Friend WithEvents gbInfo As System.Windows.Forms.GroupBox
    Friend WithEvents btChange As System.Windows.Forms.Button
    Friend WithEvents tbSCat As C1.Win.C1Input.C1TextBox
    Friend WithEvents lblGrLongT As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tbGriTail As C1.Win.C1Input.C1TextBox
    Friend WithEvents tbGrLong As C1.Win.C1Input.C1TextBox
    Friend WithEvents tbFourn As C1.Win.C1Input.C1TextBox
    Friend WithEvents tbCat As C1.Win.C1Input.C1TextBox
    Friend WithEvents tbIdCat As C1.Win.C1Input.C1TextBox
    Friend WithEvents lblCrit As System.Windows.Forms.Label
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents btObs As System.Windows.Forms.Button
    Friend WithEvents btCrit As System.Windows.Forms.Button
    Friend WithEvents dvModel As C1.Data.C1DataView
    Friend WithEvents DSModel As C1.Data.C1DataSet
    Friend WithEvents erp As System.Windows.Forms.ErrorProvider
    Friend WithEvents btDelete As System.Windows.Forms.Button
    Friend WithEvents btPrint As System.Windows.Forms.Button
    Friend WithEvents tbVolume As C1.Win.C1Input.C1TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents tbPoids As C1.Win.C1Input.C1TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btTestCreate As System.Windows.Forms.Button
    Friend WithEvents tbMarge As C1.Win.C1Input.C1TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents tbPV As C1.Win.C1Input.C1TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents tbPA As C1.Win.C1Input.C1TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Protected Friend WithEvents btextDataExtension As System.Windows.Forms.Button
    Friend WithEvents btTestEdit As System.Windows.Forms.Button
    Friend WithEvents cbUniteVente As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblUniteVente As System.Windows.Forms.Label

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
            If Not (myImage Is Nothing) Then
                myImage.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMod))
        Me.C1Sizer1 = New C1.Win.C1Sizer.C1Sizer
        Me.lblUniteVente = New System.Windows.Forms.Label
        Me.DSModel = New C1.Data.C1DataSet
        Me.cbUniteVente = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.btTestEdit = New System.Windows.Forms.Button
        Me.btextDataExtension = New System.Windows.Forms.Button
        Me.tbMarge = New C1.Win.C1Input.C1TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.tbPV = New C1.Win.C1Input.C1TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.tbPA = New C1.Win.C1Input.C1TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.btTestCreate = New System.Windows.Forms.Button
        Me.tbVolume = New C1.Win.C1Input.C1TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.tbPoids = New C1.Win.C1Input.C1TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.btPrint = New System.Windows.Forms.Button
        Me.btDelete = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.btRename = New System.Windows.Forms.Button
        Me.lbModel = New System.Windows.Forms.ListBox
        Me.btAddModel = New System.Windows.Forms.Button
        Me.tbModelFilter = New System.Windows.Forms.TextBox
        Me.tbCrit = New C1.Win.C1Input.C1TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.tbObs = New C1.Win.C1Input.C1TextBox
        Me.gbPhoto = New System.Windows.Forms.GroupBox
        Me.btRemoveImage = New System.Windows.Forms.Button
        Me.pbImage = New Syvoza.slCommun.ucImage
        Me.btFindImage = New System.Windows.Forms.Button
        Me.tbPhotoFile = New C1.Win.C1Input.C1TextBox
        Me.gbInfo = New System.Windows.Forms.GroupBox
        Me.btChange = New System.Windows.Forms.Button
        Me.tbSCat = New C1.Win.C1Input.C1TextBox
        Me.lblGrLongT = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.tbGriTail = New C1.Win.C1Input.C1TextBox
        Me.tbGrLong = New C1.Win.C1Input.C1TextBox
        Me.tbFourn = New C1.Win.C1Input.C1TextBox
        Me.tbCat = New C1.Win.C1Input.C1TextBox
        Me.tbIdCat = New C1.Win.C1Input.C1TextBox
        Me.lblCrit = New System.Windows.Forms.Label
        Me.btOK = New System.Windows.Forms.Button
        Me.btObs = New System.Windows.Forms.Button
        Me.btCrit = New System.Windows.Forms.Button
        Me.dvModel = New C1.Data.C1DataView
        Me.erp = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.C1Sizer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1Sizer1.SuspendLayout()
        CType(Me.DSModel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbMarge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbPV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbPA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbVolume, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbPoids, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbCrit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbObs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbPhoto.SuspendLayout()
        CType(Me.tbPhotoFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbInfo.SuspendLayout()
        CType(Me.tbSCat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbGriTail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbGrLong, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbFourn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbCat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbIdCat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvModel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.erp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'C1Sizer1
        '
        Me.C1Sizer1.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.None
        Me.C1Sizer1.Controls.Add(Me.gbInfo)
        Me.C1Sizer1.Controls.Add(Me.cbUniteVente)
        Me.C1Sizer1.Controls.Add(Me.Label12)
        Me.C1Sizer1.Controls.Add(Me.btTestEdit)
        Me.C1Sizer1.Controls.Add(Me.btextDataExtension)
        Me.C1Sizer1.Controls.Add(Me.tbMarge)
        Me.C1Sizer1.Controls.Add(Me.Label11)
        Me.C1Sizer1.Controls.Add(Me.tbPV)
        Me.C1Sizer1.Controls.Add(Me.Label7)
        Me.C1Sizer1.Controls.Add(Me.tbPA)
        Me.C1Sizer1.Controls.Add(Me.Label4)
        Me.C1Sizer1.Controls.Add(Me.btTestCreate)
        Me.C1Sizer1.Controls.Add(Me.tbVolume)
        Me.C1Sizer1.Controls.Add(Me.Label10)
        Me.C1Sizer1.Controls.Add(Me.tbPoids)
        Me.C1Sizer1.Controls.Add(Me.Label9)
        Me.C1Sizer1.Controls.Add(Me.btPrint)
        Me.C1Sizer1.Controls.Add(Me.btDelete)
        Me.C1Sizer1.Controls.Add(Me.Label8)
        Me.C1Sizer1.Controls.Add(Me.btRename)
        Me.C1Sizer1.Controls.Add(Me.lbModel)
        Me.C1Sizer1.Controls.Add(Me.btAddModel)
        Me.C1Sizer1.Controls.Add(Me.tbModelFilter)
        Me.C1Sizer1.Controls.Add(Me.tbCrit)
        Me.C1Sizer1.Controls.Add(Me.Label6)
        Me.C1Sizer1.Controls.Add(Me.tbObs)
        Me.C1Sizer1.Controls.Add(Me.gbPhoto)
        Me.C1Sizer1.Controls.Add(Me.lblCrit)
        Me.C1Sizer1.Controls.Add(Me.btOK)
        Me.C1Sizer1.Controls.Add(Me.btObs)
        Me.C1Sizer1.Controls.Add(Me.btCrit)
        Me.C1Sizer1.Controls.Add(Me.lblUniteVente)
        resources.ApplyResources(Me.C1Sizer1, "C1Sizer1")
        Me.C1Sizer1.GridDefinition = resources.GetString("C1Sizer1.GridDefinition")
        Me.C1Sizer1.Name = "C1Sizer1"
        Me.C1Sizer1.SplitterWidth = 1
        Me.C1Sizer1.TabStop = False
        '
        'lblUniteVente
        '
        resources.ApplyResources(Me.lblUniteVente, "lblUniteVente")
        Me.lblUniteVente.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.DSModel, "_Model.unite", True))
        Me.lblUniteVente.Name = "lblUniteVente"
        '
        'DSModel
        '
        Me.DSModel.CaseSensitive = False
        Me.DSModel.DataLibrary = "slDataLibrary"
        Me.DSModel.DataLibraryUrl = ""
        Me.DSModel.DataSetDef = "DSMod"
        Me.DSModel.EnforceConstraints = False
        Me.DSModel.FillOnRequest = False
        Me.DSModel.Locale = New System.Globalization.CultureInfo("fr-FR")
        Me.DSModel.Name = "DSModel"
        Me.DSModel.SchemaClassName = "Syvoza.slDataLibrary.DataClass"
        Me.DSModel.SchemaDef = Nothing
        '
        'cbUniteVente
        '
        Me.cbUniteVente.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbUniteVente.FormattingEnabled = True
        resources.ApplyResources(Me.cbUniteVente, "cbUniteVente")
        Me.cbUniteVente.Name = "cbUniteVente"
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'btTestEdit
        '
        resources.ApplyResources(Me.btTestEdit, "btTestEdit")
        Me.btTestEdit.Name = "btTestEdit"
        Me.btTestEdit.UseVisualStyleBackColor = True
        '
        'btextDataExtension
        '
        resources.ApplyResources(Me.btextDataExtension, "btextDataExtension")
        Me.btextDataExtension.Name = "btextDataExtension"
        '
        'tbMarge
        '
        resources.ApplyResources(Me.tbMarge, "tbMarge")
        Me.tbMarge.DataType = GetType(Decimal)
        Me.tbMarge.Name = "tbMarge"
        Me.tbMarge.ReadOnly = True
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'tbPV
        '
        resources.ApplyResources(Me.tbPV, "tbPV")
        Me.tbPV.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.DSModel, "_Model.PV", True))
        Me.tbPV.DataType = GetType(Decimal)
        Me.tbPV.Name = "tbPV"
        Me.tTip.SetToolTip(Me.tbPV, resources.GetString("tbPV.ToolTip"))
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'tbPA
        '
        resources.ApplyResources(Me.tbPA, "tbPA")
        Me.tbPA.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.DSModel, "_Model.PA", True))
        Me.tbPA.DataType = GetType(Decimal)
        Me.tbPA.Name = "tbPA"
        Me.tTip.SetToolTip(Me.tbPA, resources.GetString("tbPA.ToolTip"))
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'btTestCreate
        '
        resources.ApplyResources(Me.btTestCreate, "btTestCreate")
        Me.btTestCreate.Name = "btTestCreate"
        Me.btTestCreate.UseVisualStyleBackColor = True
        '
        'tbVolume
        '
        resources.ApplyResources(Me.tbVolume, "tbVolume")
        Me.tbVolume.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.DSModel, "_Model.volume", True))
        Me.tbVolume.DataType = GetType(Decimal)
        Me.tbVolume.ErrorInfo.ErrorMessage = resources.GetString("tbVolume.ErrorInfo.ErrorMessage")
        Me.tbVolume.ErrorInfo.ErrorMessageCaption = resources.GetString("tbVolume.ErrorInfo.ErrorMessageCaption")
        Me.tbVolume.Name = "tbVolume"
        Me.tTip.SetToolTip(Me.tbVolume, resources.GetString("tbVolume.ToolTip"))
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'tbPoids
        '
        resources.ApplyResources(Me.tbPoids, "tbPoids")
        Me.tbPoids.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.DSModel, "_Model.poids", True))
        Me.tbPoids.DataType = GetType(Decimal)
        Me.tbPoids.ErrorInfo.ErrorMessage = resources.GetString("tbPoids.ErrorInfo.ErrorMessage")
        Me.tbPoids.ErrorInfo.ErrorMessageCaption = resources.GetString("tbPoids.ErrorInfo.ErrorMessageCaption")
        Me.tbPoids.Name = "tbPoids"
        Me.tTip.SetToolTip(Me.tbPoids, resources.GetString("tbPoids.ToolTip"))
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'btPrint
        '
        resources.ApplyResources(Me.btPrint, "btPrint")
        Me.btPrint.Name = "btPrint"
        Me.btPrint.UseVisualStyleBackColor = True
        '
        'btDelete
        '
        resources.ApplyResources(Me.btDelete, "btDelete")
        Me.btDelete.Name = "btDelete"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'btRename
        '
        resources.ApplyResources(Me.btRename, "btRename")
        Me.btRename.Name = "btRename"
        '
        'lbModel
        '
        Me.lbModel.DataSource = Me.DSModel
        Me.lbModel.DisplayMember = "_Model.nom"
        resources.ApplyResources(Me.lbModel, "lbModel")
        Me.lbModel.Name = "lbModel"
        Me.lbModel.ValueMember = "_Model.id"
        '
        'btAddModel
        '
        resources.ApplyResources(Me.btAddModel, "btAddModel")
        Me.btAddModel.Name = "btAddModel"
        '
        'tbModelFilter
        '
        resources.ApplyResources(Me.tbModelFilter, "tbModelFilter")
        Me.tbModelFilter.Name = "tbModelFilter"
        '
        'tbCrit
        '
        resources.ApplyResources(Me.tbCrit, "tbCrit")
        Me.tbCrit.Name = "tbCrit"
        Me.tbCrit.ReadOnly = True
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'tbObs
        '
        resources.ApplyResources(Me.tbObs, "tbObs")
        Me.tbObs.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.DSModel, "_Model.observations", True))
        Me.tbObs.Name = "tbObs"
        Me.tbObs.ReadOnly = True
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
        Me.btRemoveImage.Image = My.Resources.Resources.button_cancel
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
        Me.btFindImage.Image = My.Resources.Resources.find
        resources.ApplyResources(Me.btFindImage, "btFindImage")
        Me.btFindImage.Name = "btFindImage"
        Me.btFindImage.UseVisualStyleBackColor = False
        '
        'tbPhotoFile
        '
        resources.ApplyResources(Me.tbPhotoFile, "tbPhotoFile")
        Me.tbPhotoFile.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.DSModel, "_Model.imageFile", True))
        Me.tbPhotoFile.Name = "tbPhotoFile"
        Me.tbPhotoFile.ReadOnly = True
        '
        'gbInfo
        '
        Me.gbInfo.Controls.Add(Me.btChange)
        Me.gbInfo.Controls.Add(Me.tbSCat)
        Me.gbInfo.Controls.Add(Me.lblGrLongT)
        Me.gbInfo.Controls.Add(Me.Label2)
        Me.gbInfo.Controls.Add(Me.Label3)
        Me.gbInfo.Controls.Add(Me.Label5)
        Me.gbInfo.Controls.Add(Me.Label1)
        Me.gbInfo.Controls.Add(Me.tbGriTail)
        Me.gbInfo.Controls.Add(Me.tbGrLong)
        Me.gbInfo.Controls.Add(Me.tbFourn)
        Me.gbInfo.Controls.Add(Me.tbCat)
        Me.gbInfo.Controls.Add(Me.tbIdCat)
        resources.ApplyResources(Me.gbInfo, "gbInfo")
        Me.gbInfo.Name = "gbInfo"
        Me.gbInfo.TabStop = False
        '
        'btChange
        '
        resources.ApplyResources(Me.btChange, "btChange")
        Me.btChange.Name = "btChange"
        '
        'tbSCat
        '
        resources.ApplyResources(Me.tbSCat, "tbSCat")
        Me.tbSCat.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.DSModel, "_Model.SousCategorie - Model.nom", True))
        Me.tbSCat.Name = "tbSCat"
        Me.tbSCat.ReadOnly = True
        '
        'lblGrLongT
        '
        resources.ApplyResources(Me.lblGrLongT, "lblGrLongT")
        Me.lblGrLongT.Name = "lblGrLongT"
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
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'tbGriTail
        '
        resources.ApplyResources(Me.tbGriTail, "tbGriTail")
        Me.tbGriTail.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.DSModel, "_Model.Grille - Model.nom", True))
        Me.tbGriTail.Name = "tbGriTail"
        Me.tbGriTail.ReadOnly = True
        '
        'tbGrLong
        '
        resources.ApplyResources(Me.tbGrLong, "tbGrLong")
        Me.tbGrLong.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.DSModel, "_Model.Grille - Model_1.nom", True))
        Me.tbGrLong.Name = "tbGrLong"
        Me.tbGrLong.ReadOnly = True
        '
        'tbFourn
        '
        resources.ApplyResources(Me.tbFourn, "tbFourn")
        Me.tbFourn.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.DSModel, "_Model._FournMagSimple - Model.raison_sociale", True))
        Me.tbFourn.Name = "tbFourn"
        Me.tbFourn.ReadOnly = True
        '
        'tbCat
        '
        resources.ApplyResources(Me.tbCat, "tbCat")
        Me.tbCat.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.DSModel, "_Model.SousCategorie - Model.Categorie - SousCategorie.nom", True))
        Me.tbCat.Name = "tbCat"
        Me.tbCat.ReadOnly = True
        '
        'tbIdCat
        '
        resources.ApplyResources(Me.tbIdCat, "tbIdCat")
        Me.tbIdCat.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.DSModel, "_Model.SousCategorie - Model.idCat", True))
        Me.tbIdCat.DataType = GetType(Integer)
        Me.tbIdCat.Name = "tbIdCat"
        Me.tbIdCat.ReadOnly = True
        '
        'lblCrit
        '
        resources.ApplyResources(Me.lblCrit, "lblCrit")
        Me.lblCrit.Name = "lblCrit"
        '
        'btOK
        '
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.btOK, "btOK")
        Me.btOK.Name = "btOK"
        '
        'btObs
        '
        resources.ApplyResources(Me.btObs, "btObs")
        Me.btObs.Name = "btObs"
        '
        'btCrit
        '
        resources.ApplyResources(Me.btCrit, "btCrit")
        Me.btCrit.Name = "btCrit"
        '
        'dvModel
        '
        Me.dvModel.DataSet = Me.DSModel
        Me.dvModel.IsDefault = True
        Me.dvModel.Sort = "nom"
        Me.dvModel.TableName = ""
        Me.dvModel.TableViewName = "Model"
        '
        'erp
        '
        Me.erp.ContainerControl = Me
        '
        'frmMod
        '
        Me.CancelButton = Me.btOK
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.C1Sizer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.Name = "frmMod"
        Me.VisualStyleHolder = C1.Win.C1Ribbon.VisualStyle.Office2010Blue
        CType(Me.C1Sizer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1Sizer1.ResumeLayout(False)
        Me.C1Sizer1.PerformLayout()
        CType(Me.DSModel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbMarge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbPV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbPA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbVolume, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbPoids, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbCrit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbObs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbPhoto.ResumeLayout(False)
        CType(Me.tbPhotoFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbInfo.ResumeLayout(False)
        CType(Me.tbSCat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbGriTail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbGrLong, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbFourn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbCat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbIdCat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvModel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.erp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
