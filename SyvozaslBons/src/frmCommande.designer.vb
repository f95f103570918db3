Partial Class frmCommande
    Inherits Syvoza.slBase.frmBaseDlg

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCommande))
        Me.DSSaisieBC = New C1.Data.C1DataSet()
        Me.dvBonCommande = New C1.Data.C1DataView()
        Me.dvLigneCom = New C1.Data.C1DataView()
        Me.DSSaisieBL = New C1.Data.C1DataSet()
        Me.dvBonLivr = New C1.Data.C1DataView()
        Me.dvLigneLivr = New C1.Data.C1DataView()
        Me.DSFourn = New C1.Data.C1DataSet()
        Me.dvFourn = New C1.Data.C1DataView()
        Me.DSSaisieBon = New C1.Data.C1DataSet()
        Me.dvArtMod2 = New C1.Data.C1DataView()
        Me.dvArt2 = New C1.Data.C1DataView()
        Me.dvArtModRetro = New C1.Data.C1DataView()
        Me.C1Sizer1 = New C1.Win.C1Sizer.C1Sizer()
        Me.tcCommande = New C1.Win.C1Command.C1DockingTab()
        Me.tpInfo = New C1.Win.C1Command.C1DockingTabPage()
        Me.C1Sizer3 = New C1.Win.C1Sizer.C1Sizer()
        Me.chkPointe = New System.Windows.Forms.CheckBox()
        Me.chkPrintBon = New System.Windows.Forms.CheckBox()
        Me.lblMagT = New System.Windows.Forms.Label()
        Me.lblMag = New System.Windows.Forms.Label()
        Me.lblFournT = New System.Windows.Forms.Label()
        Me.chkEtiq = New System.Windows.Forms.CheckBox()
        Me.gbRecap = New System.Windows.Forms.GroupBox()
        Me.C1Sizer5 = New C1.Win.C1Sizer.C1Sizer()
        Me.pnMag = New System.Windows.Forms.Panel()
        Me.lbMagasins = New System.Windows.Forms.ListBox()
        Me.lblMagList = New System.Windows.Forms.Label()
        Me.btDelLine = New System.Windows.Forms.Button()
        Me.pnTotaux = New System.Windows.Forms.Panel()
        Me.C1Sizer6 = New C1.Win.C1Sizer.C1Sizer()
        Me.lblQtt = New C1.Win.C1Input.C1Label()
        Me.lblTotal = New C1.Win.C1Input.C1Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnTotauxExp = New System.Windows.Forms.Panel()
        Me.C1Sizer7 = New C1.Win.C1Sizer.C1Sizer()
        Me.lblMarge = New C1.Win.C1Input.C1Label()
        Me.lblTotalPAExp = New C1.Win.C1Input.C1Label()
        Me.lblTPAExp = New System.Windows.Forms.Label()
        Me.lblTMarge = New System.Windows.Forms.Label()
        Me.lblTQTT = New System.Windows.Forms.Label()
        Me.lblTMontant = New System.Windows.Forms.Label()
        Me.fgRecap = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.btValidTout = New System.Windows.Forms.Button()
        Me.lblFourn = New System.Windows.Forms.Label()
        Me.gbInfo = New System.Windows.Forms.GroupBox()
        Me.C1Sizer4 = New C1.Win.C1Sizer.C1Sizer()
        Me.UcModeRetrocession1 = New Syvoza.slCommun.ucModeRetrocession()
        Me.lblDateRegl = New System.Windows.Forms.Label()
        Me.lblDateLivr = New System.Windows.Forms.Label()
        Me.lblNumero = New System.Windows.Forms.Label()
        Me.lblRemise = New System.Windows.Forms.Label()
        Me.tbRemise = New C1.Win.C1Input.C1TextBox()
        Me.tbNum = New System.Windows.Forms.TextBox()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.tbObs = New System.Windows.Forms.TextBox()
        Me.lblObs = New System.Windows.Forms.Label()
        Me.dtpDate = New C1.Win.C1Input.C1DateEdit()
        Me.dtpDateLivr = New C1.Win.C1Input.C1DateEdit()
        Me.dtpDateRegl = New C1.Win.C1Input.C1DateEdit()
        Me.tpEntreeLigne = New C1.Win.C1Command.C1DockingTabPage()
        Me.C1Sizer2 = New C1.Win.C1Sizer.C1Sizer()
        Me.pnBas = New System.Windows.Forms.Panel()
        Me.cbDisplayType = New System.Windows.Forms.ComboBox()
        Me.lblDisplay = New System.Windows.Forms.Label()
        Me.lblMissingArt = New System.Windows.Forms.Label()
        Me.btCancelEdit = New System.Windows.Forms.Button()
        Me.btAddToRecap = New System.Windows.Forms.Button()
        Me.btAnnuler = New System.Windows.Forms.Button()
        Me.modelFilter = New ucModelFilter2()
        Me.ucCTLBon1 = New ucCTLBonSaisie()
        Me.UcSaisieArt2 = New ucSaisieArt()
        CType(Me.DSSaisieBC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvBonCommande, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvLigneCom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DSSaisieBL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvBonLivr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvLigneLivr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DSFourn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvFourn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DSSaisieBon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvArtMod2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvArt2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvArtModRetro, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1Sizer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1Sizer1.SuspendLayout()
        CType(Me.tcCommande, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcCommande.SuspendLayout()
        Me.tpInfo.SuspendLayout()
        CType(Me.C1Sizer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1Sizer3.SuspendLayout()
        Me.gbRecap.SuspendLayout()
        CType(Me.C1Sizer5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1Sizer5.SuspendLayout()
        Me.pnMag.SuspendLayout()
        Me.pnTotaux.SuspendLayout()
        CType(Me.C1Sizer6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1Sizer6.SuspendLayout()
        CType(Me.lblQtt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTotal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTotauxExp.SuspendLayout()
        CType(Me.C1Sizer7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1Sizer7.SuspendLayout()
        CType(Me.lblMarge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTotalPAExp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fgRecap, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbInfo.SuspendLayout()
        CType(Me.C1Sizer4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1Sizer4.SuspendLayout()
        CType(Me.tbRemise, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDateLivr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDateRegl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpEntreeLigne.SuspendLayout()
        CType(Me.C1Sizer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1Sizer2.SuspendLayout()
        Me.pnBas.SuspendLayout()
        Me.SuspendLayout()
        '
        'DSSaisieBC
        '
        Me.DSSaisieBC.DataLibrary = "slDataLibrary"
        Me.DSSaisieBC.DataLibraryUrl = ""
        Me.DSSaisieBC.DataSetDef = "DSSaisieBC"
        Me.DSSaisieBC.EnforceConstraints = False
        Me.DSSaisieBC.FillOnRequest = False
        Me.DSSaisieBC.Locale = New System.Globalization.CultureInfo("fr-FR")
        Me.DSSaisieBC.Name = "DSSaisieBC"
        Me.DSSaisieBC.SchemaClassName = "Syvoza.slDataLibrary.DataClass"
        Me.DSSaisieBC.SchemaDef = Nothing
        '
        'dvBonCommande
        '
        Me.dvBonCommande.DataSet = Me.DSSaisieBC
        Me.dvBonCommande.TableName = ""
        Me.dvBonCommande.TableViewName = "Commande"
        '
        'dvLigneCom
        '
        Me.dvLigneCom.DataSet = Me.DSSaisieBC
        Me.dvLigneCom.Sort = "idArt, idCom"
        Me.dvLigneCom.TableName = ""
        Me.dvLigneCom.TableViewName = "LigneCom"
        '
        'DSSaisieBL
        '
        Me.DSSaisieBL.DataLibrary = "slDataLibrary"
        Me.DSSaisieBL.DataLibraryUrl = ""
        Me.DSSaisieBL.DataSetDef = "DSSaisieBL"
        Me.DSSaisieBL.EnforceConstraints = False
        Me.DSSaisieBL.FillOnRequest = False
        Me.DSSaisieBL.Locale = New System.Globalization.CultureInfo("fr-FR")
        Me.DSSaisieBL.Name = "DSSaisieBL"
        Me.DSSaisieBL.SchemaClassName = "Syvoza.slDataLibrary.DataClass"
        Me.DSSaisieBL.SchemaDef = Nothing
        '
        'dvBonLivr
        '
        Me.dvBonLivr.DataSet = Me.DSSaisieBL
        Me.dvBonLivr.TableName = ""
        Me.dvBonLivr.TableViewName = "LivraisonRetour"
        '
        'dvLigneLivr
        '
        Me.dvLigneLivr.DataSet = Me.DSSaisieBL
        Me.dvLigneLivr.Sort = "idArt, idLivr"
        Me.dvLigneLivr.TableName = ""
        Me.dvLigneLivr.TableViewName = "LigneLivr"
        '
        'DSFourn
        '
        Me.DSFourn.CaseSensitive = False
        Me.DSFourn.DataLibrary = "slDataLibrary"
        Me.DSFourn.DataLibraryUrl = ""
        Me.DSFourn.DataSetDef = "DSFournCom"
        Me.DSFourn.FillOnRequest = False
        Me.DSFourn.Locale = New System.Globalization.CultureInfo("fr-FR")
        Me.DSFourn.Name = "DSFourn"
        Me.DSFourn.SchemaClassName = "Syvoza.slDataLibrary.DataClass"
        Me.DSFourn.SchemaDef = Nothing
        '
        'dvFourn
        '
        Me.dvFourn.AllowDelete = False
        Me.dvFourn.DataSet = Me.DSFourn
        Me.dvFourn.ReadOnly = True
        Me.dvFourn.Sort = "raison_sociale"
        Me.dvFourn.TableName = ""
        Me.dvFourn.TableViewName = "FournMagCom"
        '
        'DSSaisieBon
        '
        Me.DSSaisieBon.DataLibrary = "slDataLibrary"
        Me.DSSaisieBon.DataLibraryUrl = ""
        Me.DSSaisieBon.DataSetDef = "DSSaisieBon"
        Me.DSSaisieBon.EnforceConstraints = False
        Me.DSSaisieBon.FillOnRequest = False
        Me.DSSaisieBon.Locale = New System.Globalization.CultureInfo("fr-FR")
        Me.DSSaisieBon.Name = "DSSaisieBon"
        Me.DSSaisieBon.SchemaClassName = "Syvoza.slDataLibrary.DataClass"
        Me.DSSaisieBon.SchemaDef = Nothing
        '
        'dvArtMod2
        '
        Me.dvArtMod2.DataSet = Me.DSSaisieBon
        Me.dvArtMod2.Sort = "idArt,idMag"
        Me.dvArtMod2.TableName = ""
        Me.dvArtMod2.TableViewName = "CTArtMod"
        '
        'dvArt2
        '
        Me.dvArt2.DataSet = Me.DSSaisieBon
        Me.dvArt2.Sort = "id"
        Me.dvArt2.TableName = "Article"
        Me.dvArt2.TableViewName = ""
        '
        'dvArtModRetro
        '
        Me.dvArtModRetro.DataSet = Me.DSSaisieBon
        Me.dvArtModRetro.Sort = "idArt,idMag"
        Me.dvArtModRetro.TableName = ""
        Me.dvArtModRetro.TableViewName = "CTArtModRetro"
        '
        'C1Sizer1
        '
        Me.C1Sizer1.AllowDrop = True
        Me.C1Sizer1.Controls.Add(Me.tcCommande)
        Me.C1Sizer1.Controls.Add(Me.btAnnuler)
        resources.ApplyResources(Me.C1Sizer1, "C1Sizer1")
        Me.C1Sizer1.GridDefinition = "93.4426229508197:False:False;0.546448087431694:False:False;4.18943533697632:False" & _
            ":True;" & vbTab & "86.6840731070496:False:False;12.1409921671018:False:False;"
        Me.C1Sizer1.Name = "C1Sizer1"
        Me.C1Sizer1.SplitterWidth = 1
        Me.C1Sizer1.TabStop = False
        '
        'tcCommande
        '
        Me.tcCommande.Controls.Add(Me.tpInfo)
        Me.tcCommande.Controls.Add(Me.tpEntreeLigne)
        resources.ApplyResources(Me.tcCommande, "tcCommande")
        Me.tcCommande.Name = "tcCommande"
        Me.tcCommande.SelectedTabBold = True
        Me.tcCommande.TabsSpacing = 5
        Me.tcCommande.TabStyle = C1.Win.C1Command.TabStyleEnum.RoundedRotatedAngle
        Me.tcCommande.VisualStyle = C1.Win.C1Command.VisualStyle.Office2010Blue
        Me.tcCommande.VisualStyleBase = C1.Win.C1Command.VisualStyle.Office2010Blue
        '
        'tpInfo
        '
        Me.tpInfo.Controls.Add(Me.C1Sizer3)
        resources.ApplyResources(Me.tpInfo, "tpInfo")
        Me.tpInfo.Name = "tpInfo"
        '
        'C1Sizer3
        '
        Me.C1Sizer3.AllowDrop = True
        Me.C1Sizer3.Controls.Add(Me.chkPointe)
        Me.C1Sizer3.Controls.Add(Me.chkPrintBon)
        Me.C1Sizer3.Controls.Add(Me.lblMagT)
        Me.C1Sizer3.Controls.Add(Me.lblMag)
        Me.C1Sizer3.Controls.Add(Me.lblFournT)
        Me.C1Sizer3.Controls.Add(Me.chkEtiq)
        Me.C1Sizer3.Controls.Add(Me.gbRecap)
        Me.C1Sizer3.Controls.Add(Me.btValidTout)
        Me.C1Sizer3.Controls.Add(Me.lblFourn)
        Me.C1Sizer3.Controls.Add(Me.gbInfo)
        resources.ApplyResources(Me.C1Sizer3, "C1Sizer3")
        Me.C1Sizer3.GridDefinition = resources.GetString("C1Sizer3.GridDefinition")
        Me.C1Sizer3.Name = "C1Sizer3"
        Me.C1Sizer3.SplitterWidth = 1
        Me.C1Sizer3.TabStop = False
        '
        'chkPointe
        '
        Me.chkPointe.Checked = True
        Me.chkPointe.CheckState = System.Windows.Forms.CheckState.Checked
        resources.ApplyResources(Me.chkPointe, "chkPointe")
        Me.chkPointe.Name = "chkPointe"
        Me.tTip.SetToolTip(Me.chkPointe, resources.GetString("chkPointe.ToolTip"))
        '
        'chkPrintBon
        '
        Me.chkPrintBon.Checked = True
        Me.chkPrintBon.CheckState = System.Windows.Forms.CheckState.Checked
        resources.ApplyResources(Me.chkPrintBon, "chkPrintBon")
        Me.chkPrintBon.Name = "chkPrintBon"
        '
        'lblMagT
        '
        resources.ApplyResources(Me.lblMagT, "lblMagT")
        Me.lblMagT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMagT.Name = "lblMagT"
        '
        'lblMag
        '
        Me.lblMag.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblMag, "lblMag")
        Me.lblMag.Name = "lblMag"
        '
        'lblFournT
        '
        resources.ApplyResources(Me.lblFournT, "lblFournT")
        Me.lblFournT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFournT.Name = "lblFournT"
        '
        'chkEtiq
        '
        resources.ApplyResources(Me.chkEtiq, "chkEtiq")
        Me.chkEtiq.Name = "chkEtiq"
        '
        'gbRecap
        '
        Me.gbRecap.Controls.Add(Me.C1Sizer5)
        Me.gbRecap.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.gbRecap, "gbRecap")
        Me.gbRecap.Name = "gbRecap"
        Me.gbRecap.TabStop = False
        '
        'C1Sizer5
        '
        Me.C1Sizer5.AllowDrop = True
        Me.C1Sizer5.Controls.Add(Me.pnMag)
        Me.C1Sizer5.Controls.Add(Me.btDelLine)
        Me.C1Sizer5.Controls.Add(Me.pnTotaux)
        Me.C1Sizer5.Controls.Add(Me.fgRecap)
        resources.ApplyResources(Me.C1Sizer5, "C1Sizer5")
        Me.C1Sizer5.GridDefinition = resources.GetString("C1Sizer5.GridDefinition")
        Me.C1Sizer5.Name = "C1Sizer5"
        Me.C1Sizer5.SplitterWidth = 1
        Me.C1Sizer5.TabStop = False
        '
        'pnMag
        '
        Me.pnMag.Controls.Add(Me.lbMagasins)
        Me.pnMag.Controls.Add(Me.lblMagList)
        resources.ApplyResources(Me.pnMag, "pnMag")
        Me.pnMag.Name = "pnMag"
        '
        'lbMagasins
        '
        resources.ApplyResources(Me.lbMagasins, "lbMagasins")
        Me.lbMagasins.Name = "lbMagasins"
        '
        'lblMagList
        '
        resources.ApplyResources(Me.lblMagList, "lblMagList")
        Me.lblMagList.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMagList.Name = "lblMagList"
        '
        'btDelLine
        '
        resources.ApplyResources(Me.btDelLine, "btDelLine")
        Me.btDelLine.Name = "btDelLine"
        '
        'pnTotaux
        '
        Me.pnTotaux.Controls.Add(Me.C1Sizer6)
        resources.ApplyResources(Me.pnTotaux, "pnTotaux")
        Me.pnTotaux.Name = "pnTotaux"
        '
        'C1Sizer6
        '
        Me.C1Sizer6.Controls.Add(Me.lblTotal)
        Me.C1Sizer6.Controls.Add(Me.lblQtt)
        Me.C1Sizer6.Controls.Add(Me.Label1)
        Me.C1Sizer6.Controls.Add(Me.pnTotauxExp)
        Me.C1Sizer6.Controls.Add(Me.lblTQTT)
        Me.C1Sizer6.Controls.Add(Me.lblTMontant)
        resources.ApplyResources(Me.C1Sizer6, "C1Sizer6")
        Me.C1Sizer6.GridDefinition = resources.GetString("C1Sizer6.GridDefinition")
        Me.C1Sizer6.Name = "C1Sizer6"
        Me.C1Sizer6.SplitterWidth = 1
        Me.C1Sizer6.TabStop = False
        '
        'lblQtt
        '
        Me.lblQtt.BackColor = System.Drawing.Color.Transparent
        Me.lblQtt.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.lblQtt, "lblQtt")
        Me.lblQtt.ForeColor = System.Drawing.Color.Black
        Me.lblQtt.Name = "lblQtt"
        '
        'lblTotal
        '
        Me.lblTotal.BackColor = System.Drawing.Color.Transparent
        Me.lblTotal.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblTotal.DataType = GetType(Double)
        resources.ApplyResources(Me.lblTotal, "lblTotal")
        Me.lblTotal.ForeColor = System.Drawing.Color.Black
        Me.lblTotal.Name = "lblTotal"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Name = "Label1"
        '
        'pnTotauxExp
        '
        Me.pnTotauxExp.Controls.Add(Me.C1Sizer7)
        resources.ApplyResources(Me.pnTotauxExp, "pnTotauxExp")
        Me.pnTotauxExp.Name = "pnTotauxExp"
        '
        'C1Sizer7
        '
        Me.C1Sizer7.Controls.Add(Me.lblTotalPAExp)
        Me.C1Sizer7.Controls.Add(Me.lblMarge)
        Me.C1Sizer7.Controls.Add(Me.lblTPAExp)
        Me.C1Sizer7.Controls.Add(Me.lblTMarge)
        resources.ApplyResources(Me.C1Sizer7, "C1Sizer7")
        Me.C1Sizer7.GridDefinition = resources.GetString("C1Sizer7.GridDefinition")
        Me.C1Sizer7.Name = "C1Sizer7"
        Me.C1Sizer7.SplitterWidth = 1
        Me.C1Sizer7.TabStop = False
        '
        'lblMarge
        '
        Me.lblMarge.BackColor = System.Drawing.Color.Transparent
        Me.lblMarge.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblMarge.DataType = GetType(Double)
        resources.ApplyResources(Me.lblMarge, "lblMarge")
        Me.lblMarge.ForeColor = System.Drawing.Color.Black
        Me.lblMarge.Name = "lblMarge"
        Me.tTip.SetToolTip(Me.lblMarge, resources.GetString("lblMarge.ToolTip"))
        '
        'lblTotalPAExp
        '
        Me.lblTotalPAExp.BackColor = System.Drawing.Color.Transparent
        Me.lblTotalPAExp.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblTotalPAExp.DataType = GetType(Double)
        resources.ApplyResources(Me.lblTotalPAExp, "lblTotalPAExp")
        Me.lblTotalPAExp.ForeColor = System.Drawing.Color.Black
        Me.lblTotalPAExp.Name = "lblTotalPAExp"
        Me.tTip.SetToolTip(Me.lblTotalPAExp, resources.GetString("lblTotalPAExp.ToolTip"))
        '
        'lblTPAExp
        '
        resources.ApplyResources(Me.lblTPAExp, "lblTPAExp")
        Me.lblTPAExp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTPAExp.Name = "lblTPAExp"
        Me.tTip.SetToolTip(Me.lblTPAExp, resources.GetString("lblTPAExp.ToolTip"))
        '
        'lblTMarge
        '
        resources.ApplyResources(Me.lblTMarge, "lblTMarge")
        Me.lblTMarge.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTMarge.Name = "lblTMarge"
        Me.tTip.SetToolTip(Me.lblTMarge, resources.GetString("lblTMarge.ToolTip"))
        '
        'lblTQTT
        '
        resources.ApplyResources(Me.lblTQTT, "lblTQTT")
        Me.lblTQTT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTQTT.Name = "lblTQTT"
        '
        'lblTMontant
        '
        resources.ApplyResources(Me.lblTMontant, "lblTMontant")
        Me.lblTMontant.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTMontant.Name = "lblTMontant"
        '
        'fgRecap
        '
        Me.fgRecap.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        resources.ApplyResources(Me.fgRecap, "fgRecap")
        Me.fgRecap.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.fgRecap.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fgRecap.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.fgRecap.Name = "fgRecap"
        Me.fgRecap.Rows.Count = 2
        Me.fgRecap.Rows.DefaultSize = 17
        Me.fgRecap.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.fgRecap.StyleInfo = resources.GetString("fgRecap.StyleInfo")
        '
        'btValidTout
        '
        resources.ApplyResources(Me.btValidTout, "btValidTout")
        Me.btValidTout.Name = "btValidTout"
        '
        'lblFourn
        '
        Me.lblFourn.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblFourn, "lblFourn")
        Me.lblFourn.Name = "lblFourn"
        '
        'gbInfo
        '
        Me.gbInfo.Controls.Add(Me.C1Sizer4)
        Me.gbInfo.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.gbInfo, "gbInfo")
        Me.gbInfo.Name = "gbInfo"
        Me.gbInfo.TabStop = False
        '
        'C1Sizer4
        '
        Me.C1Sizer4.AllowDrop = True
        Me.C1Sizer4.Controls.Add(Me.UcModeRetrocession1)
        Me.C1Sizer4.Controls.Add(Me.lblDateRegl)
        Me.C1Sizer4.Controls.Add(Me.lblDateLivr)
        Me.C1Sizer4.Controls.Add(Me.lblNumero)
        Me.C1Sizer4.Controls.Add(Me.lblRemise)
        Me.C1Sizer4.Controls.Add(Me.tbRemise)
        Me.C1Sizer4.Controls.Add(Me.tbNum)
        Me.C1Sizer4.Controls.Add(Me.lblDate)
        Me.C1Sizer4.Controls.Add(Me.tbObs)
        Me.C1Sizer4.Controls.Add(Me.lblObs)
        Me.C1Sizer4.Controls.Add(Me.dtpDate)
        Me.C1Sizer4.Controls.Add(Me.dtpDateLivr)
        Me.C1Sizer4.Controls.Add(Me.dtpDateRegl)
        resources.ApplyResources(Me.C1Sizer4, "C1Sizer4")
        Me.C1Sizer4.GridDefinition = resources.GetString("C1Sizer4.GridDefinition")
        Me.C1Sizer4.Name = "C1Sizer4"
        Me.C1Sizer4.SplitterWidth = 1
        Me.C1Sizer4.TabStop = False
        '
        'UcModeRetrocession1
        '
        resources.ApplyResources(Me.UcModeRetrocession1, "UcModeRetrocession1")
        Me.UcModeRetrocession1.ModeUtilisation = Syvoza.slCommun.ucModeRetrocession.ModeUtilisationRetro.AppliquéAuCommercial
        Me.UcModeRetrocession1.Name = "UcModeRetrocession1"
        Me.UcModeRetrocession1.SelectedTypeRetro = Syvoza.slBase.TypeRetro.pas_retro
        '
        'lblDateRegl
        '
        Me.lblDateRegl.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblDateRegl, "lblDateRegl")
        Me.lblDateRegl.Name = "lblDateRegl"
        '
        'lblDateLivr
        '
        Me.lblDateLivr.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblDateLivr, "lblDateLivr")
        Me.lblDateLivr.Name = "lblDateLivr"
        '
        'lblNumero
        '
        Me.lblNumero.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblNumero, "lblNumero")
        Me.lblNumero.Name = "lblNumero"
        '
        'lblRemise
        '
        Me.lblRemise.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblRemise, "lblRemise")
        Me.lblRemise.Name = "lblRemise"
        '
        'tbRemise
        '
        resources.ApplyResources(Me.tbRemise, "tbRemise")
        Me.tbRemise.DataType = GetType(Double)
        Me.tbRemise.Name = "tbRemise"
        '
        'tbNum
        '
        resources.ApplyResources(Me.tbNum, "tbNum")
        Me.tbNum.Name = "tbNum"
        '
        'lblDate
        '
        Me.lblDate.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblDate, "lblDate")
        Me.lblDate.Name = "lblDate"
        '
        'tbObs
        '
        resources.ApplyResources(Me.tbObs, "tbObs")
        Me.tbObs.Name = "tbObs"
        '
        'lblObs
        '
        Me.lblObs.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblObs, "lblObs")
        Me.lblObs.Name = "lblObs"
        '
        'dtpDate
        '
        resources.ApplyResources(Me.dtpDate, "dtpDate")
        Me.dtpDate.AutoOpen = False
        Me.dtpDate.Calendar.Font = CType(resources.GetObject("dtpDate.Calendar.Font"), System.Drawing.Font)
        Me.dtpDate.Calendar.ImeMode = CType(resources.GetObject("dtpDate.Calendar.ImeMode"), System.Windows.Forms.ImeMode)
        Me.dtpDate.Calendar.ShowClearButton = False
        Me.dtpDate.Calendar.ShowToday = True
        Me.dtpDate.Calendar.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        Me.dtpDate.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.dtpDate.Name = "dtpDate"
        '
        'dtpDateLivr
        '
        resources.ApplyResources(Me.dtpDateLivr, "dtpDateLivr")
        Me.dtpDateLivr.AutoOpen = False
        Me.dtpDateLivr.Calendar.Font = CType(resources.GetObject("dtpDateLivr.Calendar.Font"), System.Drawing.Font)
        Me.dtpDateLivr.Calendar.ImeMode = CType(resources.GetObject("dtpDateLivr.Calendar.ImeMode"), System.Windows.Forms.ImeMode)
        Me.dtpDateLivr.Calendar.ShowClearButton = False
        Me.dtpDateLivr.Calendar.ShowToday = True
        Me.dtpDateLivr.Calendar.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        Me.dtpDateLivr.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.dtpDateLivr.Name = "dtpDateLivr"
        '
        'dtpDateRegl
        '
        resources.ApplyResources(Me.dtpDateRegl, "dtpDateRegl")
        Me.dtpDateRegl.AutoOpen = False
        Me.dtpDateRegl.Calendar.Font = CType(resources.GetObject("dtpDateRegl.Calendar.Font"), System.Drawing.Font)
        Me.dtpDateRegl.Calendar.ImeMode = CType(resources.GetObject("dtpDateRegl.Calendar.ImeMode"), System.Windows.Forms.ImeMode)
        Me.dtpDateRegl.Calendar.ShowClearButton = False
        Me.dtpDateRegl.Calendar.ShowToday = True
        Me.dtpDateRegl.Calendar.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        Me.dtpDateRegl.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.dtpDateRegl.Name = "dtpDateRegl"
        '
        'tpEntreeLigne
        '
        Me.tpEntreeLigne.Controls.Add(Me.C1Sizer2)
        resources.ApplyResources(Me.tpEntreeLigne, "tpEntreeLigne")
        Me.tpEntreeLigne.Name = "tpEntreeLigne"
        '
        'C1Sizer2
        '
        Me.C1Sizer2.AllowDrop = True
        Me.C1Sizer2.Controls.Add(Me.modelFilter)
        Me.C1Sizer2.Controls.Add(Me.pnBas)
        Me.C1Sizer2.Controls.Add(Me.ucCTLBon1)
        Me.C1Sizer2.Controls.Add(Me.UcSaisieArt2)
        resources.ApplyResources(Me.C1Sizer2, "C1Sizer2")
        Me.C1Sizer2.GridDefinition = resources.GetString("C1Sizer2.GridDefinition")
        Me.C1Sizer2.Name = "C1Sizer2"
        Me.C1Sizer2.SplitterWidth = 1
        Me.C1Sizer2.TabStop = False
        '
        'pnBas
        '
        Me.pnBas.Controls.Add(Me.cbDisplayType)
        Me.pnBas.Controls.Add(Me.lblDisplay)
        Me.pnBas.Controls.Add(Me.lblMissingArt)
        Me.pnBas.Controls.Add(Me.btCancelEdit)
        Me.pnBas.Controls.Add(Me.btAddToRecap)
        resources.ApplyResources(Me.pnBas, "pnBas")
        Me.pnBas.Name = "pnBas"
        '
        'cbDisplayType
        '
        resources.ApplyResources(Me.cbDisplayType, "cbDisplayType")
        Me.cbDisplayType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDisplayType.Name = "cbDisplayType"
        '
        'lblDisplay
        '
        resources.ApplyResources(Me.lblDisplay, "lblDisplay")
        Me.lblDisplay.ForeColor = System.Drawing.Color.Blue
        Me.lblDisplay.Name = "lblDisplay"
        '
        'lblMissingArt
        '
        resources.ApplyResources(Me.lblMissingArt, "lblMissingArt")
        Me.lblMissingArt.ForeColor = System.Drawing.Color.Red
        Me.lblMissingArt.Name = "lblMissingArt"
        Me.tTip.SetToolTip(Me.lblMissingArt, resources.GetString("lblMissingArt.ToolTip"))
        '
        'btCancelEdit
        '
        resources.ApplyResources(Me.btCancelEdit, "btCancelEdit")
        Me.btCancelEdit.Name = "btCancelEdit"
        '
        'btAddToRecap
        '
        resources.ApplyResources(Me.btAddToRecap, "btAddToRecap")
        Me.btAddToRecap.Name = "btAddToRecap"
        '
        'btAnnuler
        '
        Me.btAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btAnnuler, "btAnnuler")
        Me.btAnnuler.Name = "btAnnuler"
        '
        'modelFilter
        '
        Me.modelFilter.AllowNewModel = False
        resources.ApplyResources(Me.modelFilter, "modelFilter")
        Me.modelFilter.Name = "modelFilter"
        Me.modelFilter.SimpleModelSelection = False
        Me.modelFilter.Title = "Sélection du produit"
        '
        'ucCTLBon1
        '
        resources.ApplyResources(Me.ucCTLBon1, "ucCTLBon1")
        Me.ucCTLBon1.Name = "ucCTLBon1"
        Me.ucCTLBon1.NewArtMgr = Nothing
        Me.ucCTLBon1.PrixAchat = 0R
        Me.ucCTLBon1.PrixVente = 0R
        Me.ucCTLBon1.RowFourn = Nothing
        '
        'UcSaisieArt2
        '
        resources.ApplyResources(Me.UcSaisieArt2, "UcSaisieArt2")
        Me.UcSaisieArt2.Name = "UcSaisieArt2"
        '
        'frmCommande
        '
        Me.BackgroundColor = System.Drawing.Color.DarkGray
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.C1Sizer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.MaximizeBox = True
        Me.Name = "frmCommande"
        Me.VisualStyleHolder = C1.Win.C1Ribbon.VisualStyle.Office2010Blue
        CType(Me.DSSaisieBC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvBonCommande, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvLigneCom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DSSaisieBL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvBonLivr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvLigneLivr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DSFourn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvFourn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DSSaisieBon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvArtMod2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvArt2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvArtModRetro, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1Sizer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1Sizer1.ResumeLayout(False)
        CType(Me.tcCommande, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcCommande.ResumeLayout(False)
        Me.tpInfo.ResumeLayout(False)
        CType(Me.C1Sizer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1Sizer3.ResumeLayout(False)
        Me.gbRecap.ResumeLayout(False)
        CType(Me.C1Sizer5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1Sizer5.ResumeLayout(False)
        Me.pnMag.ResumeLayout(False)
        Me.pnTotaux.ResumeLayout(False)
        CType(Me.C1Sizer6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1Sizer6.ResumeLayout(False)
        CType(Me.lblQtt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTotal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTotauxExp.ResumeLayout(False)
        CType(Me.C1Sizer7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1Sizer7.ResumeLayout(False)
        CType(Me.lblMarge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTotalPAExp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fgRecap, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbInfo.ResumeLayout(False)
        CType(Me.C1Sizer4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1Sizer4.ResumeLayout(False)
        Me.C1Sizer4.PerformLayout()
        CType(Me.tbRemise, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDateLivr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDateRegl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpEntreeLigne.ResumeLayout(False)
        CType(Me.C1Sizer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1Sizer2.ResumeLayout(False)
        Me.pnBas.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
