Partial Class frmVente
    Inherits Syvoza.slBase.frmBaseDlg

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVente))
        Me.C1Sizer1 = New C1.Win.C1Sizer.C1Sizer()
        Me.lblBonAchatAuto = New System.Windows.Forms.Label()
        Me.rtbError = New System.Windows.Forms.Label()
        Me.pbBonAchat = New System.Windows.Forms.PictureBox()
        Me.UcNumpad1 = New Syvoza.slCaisse.ucNumpad()
        Me.fgTicket = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.UcVenteAssist1 = New Syvoza.slCaisse.ucVenteAssist()
        Me.lblImageError = New System.Windows.Forms.Label()
        Me.pbImage = New Syvoza.slCommun.ucImage()
        Me.rtbArtInfo = New System.Windows.Forms.RichTextBox()
        Me.btExpressOrder = New System.Windows.Forms.Button()
        Me.lblNbrArt = New System.Windows.Forms.Label()
        Me.lblTNbrArt = New System.Windows.Forms.Label()
        Me.lblInfoClient = New System.Windows.Forms.Label()
        Me.gbRendu = New System.Windows.Forms.GroupBox()
        Me.neARendre = New C1.Win.C1Input.C1NumericEdit()
        Me.neVerse = New C1.Win.C1Input.C1NumericEdit()
        Me.lblVerse = New System.Windows.Forms.Label()
        Me.lblARendre = New System.Windows.Forms.Label()
        Me.gbRemise = New System.Windows.Forms.GroupBox()
        Me.lblBonAchat = New System.Windows.Forms.Label()
        Me.pnFidelite = New System.Windows.Forms.Panel()
        Me.tbRemiseFidelite = New C1.Win.C1Input.C1NumericEdit()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblRemiseP = New System.Windows.Forms.Label()
        Me.tbRemise = New C1.Win.C1Input.C1NumericEdit()
        Me.tbPrixVente = New C1.Win.C1Input.C1NumericEdit()
        Me.pnBottom = New System.Windows.Forms.Panel()
        Me.pnButtonsVente = New System.Windows.Forms.Panel()
        Me.szBasVente = New C1.Win.C1Sizer.C1Sizer()
        Me.btBonsAchat = New System.Windows.Forms.Button()
        Me.btReglement = New System.Windows.Forms.Button()
        Me.btObs1 = New System.Windows.Forms.Button()
        Me.btFidel = New System.Windows.Forms.Button()
        Me.btLoad = New System.Windows.Forms.Button()
        Me.btArtHorsStocks = New System.Windows.Forms.Button()
        Me.btStockArticle = New System.Windows.Forms.Button()
        Me.btRetour = New System.Windows.Forms.Button()
        Me.btRemise = New System.Windows.Forms.Button()
        Me.btQuantite = New System.Windows.Forms.Button()
        Me.btDeleteLine = New System.Windows.Forms.Button()
        Me.pnReglVente = New System.Windows.Forms.Panel()
        Me.szBasRegl = New C1.Win.C1Sizer.C1Sizer()
        Me.btValidate = New System.Windows.Forms.Button()
        Me.btTicketCadeau = New System.Windows.Forms.Button()
        Me.btFacture = New System.Windows.Forms.Button()
        Me.btObs2 = New System.Windows.Forms.Button()
        Me.btDetaxe = New System.Windows.Forms.Button()
        Me.btRetourReglement = New System.Windows.Forms.Button()
        Me.lblTot = New System.Windows.Forms.Label()
        Me.tbTotal = New C1.Win.C1Input.C1NumericEdit()
        Me.gbReglementChange = New System.Windows.Forms.GroupBox()
        Me.lblReglCompose = New C1.Win.C1Input.C1Label()
        Me.lblTReglCompose = New System.Windows.Forms.Label()
        Me.lblReglLib = New System.Windows.Forms.Label()
        Me.rbCC = New System.Windows.Forms.RadioButton()
        Me.rbChq = New System.Windows.Forms.RadioButton()
        Me.rbEsp = New System.Windows.Forms.RadioButton()
        Me.gbReglement = New System.Windows.Forms.GroupBox()
        Me.lblReglAvAc = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tbReglAvAc = New C1.Win.C1Input.C1NumericEdit()
        Me.tbReglCC = New C1.Win.C1Input.C1NumericEdit()
        Me.tbReglChq = New C1.Win.C1Input.C1NumericEdit()
        Me.tbReglEsp = New C1.Win.C1Input.C1NumericEdit()
        Me.lblReglEsp = New System.Windows.Forms.Label()
        CType(Me.C1Sizer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1Sizer1.SuspendLayout()
        CType(Me.pbBonAchat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fgTicket, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbRendu.SuspendLayout()
        CType(Me.neARendre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.neVerse, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbRemise.SuspendLayout()
        Me.pnFidelite.SuspendLayout()
        CType(Me.tbRemiseFidelite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbRemise, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbPrixVente, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnBottom.SuspendLayout()
        Me.pnButtonsVente.SuspendLayout()
        CType(Me.szBasVente, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.szBasVente.SuspendLayout()
        Me.pnReglVente.SuspendLayout()
        CType(Me.szBasRegl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.szBasRegl.SuspendLayout()
        CType(Me.tbTotal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbReglementChange.SuspendLayout()
        CType(Me.lblReglCompose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbReglement.SuspendLayout()
        CType(Me.tbReglAvAc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbReglCC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbReglChq, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbReglEsp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'C1Sizer1
        '
        Me.C1Sizer1.AllowDrop = True
        Me.C1Sizer1.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.None
        Me.C1Sizer1.Controls.Add(Me.lblBonAchatAuto)
        Me.C1Sizer1.Controls.Add(Me.rtbError)
        Me.C1Sizer1.Controls.Add(Me.pbBonAchat)
        Me.C1Sizer1.Controls.Add(Me.UcNumpad1)
        Me.C1Sizer1.Controls.Add(Me.fgTicket)
        Me.C1Sizer1.Controls.Add(Me.UcVenteAssist1)
        Me.C1Sizer1.Controls.Add(Me.lblImageError)
        Me.C1Sizer1.Controls.Add(Me.pbImage)
        Me.C1Sizer1.Controls.Add(Me.rtbArtInfo)
        Me.C1Sizer1.Controls.Add(Me.btExpressOrder)
        Me.C1Sizer1.Controls.Add(Me.lblNbrArt)
        Me.C1Sizer1.Controls.Add(Me.lblTNbrArt)
        Me.C1Sizer1.Controls.Add(Me.lblInfoClient)
        Me.C1Sizer1.Controls.Add(Me.gbRendu)
        Me.C1Sizer1.Controls.Add(Me.gbRemise)
        Me.C1Sizer1.Controls.Add(Me.pnBottom)
        Me.C1Sizer1.Controls.Add(Me.lblTot)
        Me.C1Sizer1.Controls.Add(Me.tbTotal)
        Me.C1Sizer1.Controls.Add(Me.gbReglementChange)
        Me.C1Sizer1.Controls.Add(Me.gbReglement)
        resources.ApplyResources(Me.C1Sizer1, "C1Sizer1")
        Me.C1Sizer1.GridDefinition = resources.GetString("C1Sizer1.GridDefinition")
        Me.C1Sizer1.Name = "C1Sizer1"
        Me.C1Sizer1.SplitterWidth = 2
        Me.C1Sizer1.TabStop = False
        '
        'lblBonAchatAuto
        '
        resources.ApplyResources(Me.lblBonAchatAuto, "lblBonAchatAuto")
        Me.lblBonAchatAuto.Name = "lblBonAchatAuto"
        '
        'rtbError
        '
        resources.ApplyResources(Me.rtbError, "rtbError")
        Me.rtbError.ForeColor = System.Drawing.Color.Brown
        Me.rtbError.Name = "rtbError"
        '
        'pbBonAchat
        '
        Me.pbBonAchat.BackgroundImage = My.Resources.Resources.BonAchat_32
        resources.ApplyResources(Me.pbBonAchat, "pbBonAchat")
        Me.pbBonAchat.InitialImage = My.Resources.Resources.BonAchat_32
        Me.pbBonAchat.Name = "pbBonAchat"
        Me.pbBonAchat.TabStop = False
        Me.tTip.SetToolTip(Me.pbBonAchat, resources.GetString("pbBonAchat.ToolTip"))
        '
        'UcNumpad1
        '
        Me.UcNumpad1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.UcNumpad1, "UcNumpad1")
        Me.UcNumpad1.Name = "UcNumpad1"
        '
        'fgTicket
        '
        Me.fgTicket.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.fgTicket.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.fgTicket.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.fgTicket.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        resources.ApplyResources(Me.fgTicket, "fgTicket")
        Me.fgTicket.Cursor = System.Windows.Forms.Cursors.Default
        Me.fgTicket.ExtendLastCol = True
        Me.fgTicket.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.fgTicket.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fgTicket.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.fgTicket.Name = "fgTicket"
        Me.fgTicket.Rows.Count = 6
        Me.fgTicket.Rows.DefaultSize = 19
        Me.fgTicket.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.fgTicket.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.fgTicket.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.fgTicket.StyleInfo = resources.GetString("fgTicket.StyleInfo")
        '
        'UcVenteAssist1
        '
        Me.UcVenteAssist1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.UcVenteAssist1, "UcVenteAssist1")
        Me.UcVenteAssist1.Name = "UcVenteAssist1"
        '
        'lblImageError
        '
        Me.lblImageError.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        resources.ApplyResources(Me.lblImageError, "lblImageError")
        Me.lblImageError.ForeColor = System.Drawing.Color.Red
        Me.lblImageError.Name = "lblImageError"
        '
        'pbImage
        '
        Me.pbImage.BackColor = System.Drawing.Color.Gainsboro
        Me.pbImage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbImage.Image = Nothing
        resources.ApplyResources(Me.pbImage, "pbImage")
        Me.pbImage.Name = "pbImage"
        Me.pbImage.TabStop = False
        '
        'rtbArtInfo
        '
        Me.rtbArtInfo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtbArtInfo.Cursor = System.Windows.Forms.Cursors.Arrow
        resources.ApplyResources(Me.rtbArtInfo, "rtbArtInfo")
        Me.rtbArtInfo.Name = "rtbArtInfo"
        Me.rtbArtInfo.ReadOnly = True
        Me.rtbArtInfo.TabStop = False
        '
        'btExpressOrder
        '
        resources.ApplyResources(Me.btExpressOrder, "btExpressOrder")
        Me.btExpressOrder.Name = "btExpressOrder"
        Me.btExpressOrder.UseVisualStyleBackColor = True
        '
        'lblNbrArt
        '
        resources.ApplyResources(Me.lblNbrArt, "lblNbrArt")
        Me.lblNbrArt.Name = "lblNbrArt"
        '
        'lblTNbrArt
        '
        resources.ApplyResources(Me.lblTNbrArt, "lblTNbrArt")
        Me.lblTNbrArt.Name = "lblTNbrArt"
        '
        'lblInfoClient
        '
        resources.ApplyResources(Me.lblInfoClient, "lblInfoClient")
        Me.lblInfoClient.Name = "lblInfoClient"
        '
        'gbRendu
        '
        Me.gbRendu.Controls.Add(Me.neARendre)
        Me.gbRendu.Controls.Add(Me.neVerse)
        Me.gbRendu.Controls.Add(Me.lblVerse)
        Me.gbRendu.Controls.Add(Me.lblARendre)
        resources.ApplyResources(Me.gbRendu, "gbRendu")
        Me.gbRendu.ForeColor = System.Drawing.Color.DarkBlue
        Me.gbRendu.Name = "gbRendu"
        Me.gbRendu.TabStop = False
        '
        'neARendre
        '
        Me.neARendre.AutoOpen = False
        resources.ApplyResources(Me.neARendre, "neARendre")
        Me.neARendre.Calculator.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.neARendre.Calculator.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Black
        Me.neARendre.Calculator.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Black
        Me.neARendre.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.neARendre.Name = "neARendre"
        Me.neARendre.ReadOnly = True
        '
        'neVerse
        '
        Me.neVerse.AutoOpen = False
        resources.ApplyResources(Me.neVerse, "neVerse")
        Me.neVerse.Calculator.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.neVerse.Calculator.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Black
        Me.neVerse.Calculator.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Black
        Me.neVerse.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.neVerse.Name = "neVerse"
        '
        'lblVerse
        '
        resources.ApplyResources(Me.lblVerse, "lblVerse")
        Me.lblVerse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVerse.Name = "lblVerse"
        '
        'lblARendre
        '
        resources.ApplyResources(Me.lblARendre, "lblARendre")
        Me.lblARendre.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblARendre.Name = "lblARendre"
        '
        'gbRemise
        '
        Me.gbRemise.Controls.Add(Me.lblBonAchat)
        Me.gbRemise.Controls.Add(Me.pnFidelite)
        Me.gbRemise.Controls.Add(Me.Label1)
        Me.gbRemise.Controls.Add(Me.Label2)
        Me.gbRemise.Controls.Add(Me.lblRemiseP)
        Me.gbRemise.Controls.Add(Me.tbRemise)
        Me.gbRemise.Controls.Add(Me.tbPrixVente)
        resources.ApplyResources(Me.gbRemise, "gbRemise")
        Me.gbRemise.ForeColor = System.Drawing.Color.DarkBlue
        Me.gbRemise.Name = "gbRemise"
        Me.gbRemise.TabStop = False
        '
        'lblBonAchat
        '
        resources.ApplyResources(Me.lblBonAchat, "lblBonAchat")
        Me.lblBonAchat.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBonAchat.Name = "lblBonAchat"
        '
        'pnFidelite
        '
        Me.pnFidelite.Controls.Add(Me.tbRemiseFidelite)
        Me.pnFidelite.Controls.Add(Me.Label6)
        resources.ApplyResources(Me.pnFidelite, "pnFidelite")
        Me.pnFidelite.Name = "pnFidelite"
        '
        'tbRemiseFidelite
        '
        Me.tbRemiseFidelite.AutoOpen = False
        resources.ApplyResources(Me.tbRemiseFidelite, "tbRemiseFidelite")
        Me.tbRemiseFidelite.Calculator.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.tbRemiseFidelite.Calculator.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Black
        Me.tbRemiseFidelite.Calculator.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Black
        Me.tbRemiseFidelite.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.tbRemiseFidelite.Name = "tbRemiseFidelite"
        Me.tbRemiseFidelite.ReadOnly = True
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Name = "Label6"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Name = "Label2"
        '
        'lblRemiseP
        '
        resources.ApplyResources(Me.lblRemiseP, "lblRemiseP")
        Me.lblRemiseP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRemiseP.Name = "lblRemiseP"
        '
        'tbRemise
        '
        Me.tbRemise.AutoOpen = False
        resources.ApplyResources(Me.tbRemise, "tbRemise")
        Me.tbRemise.Calculator.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.tbRemise.Calculator.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Black
        Me.tbRemise.Calculator.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Black
        Me.tbRemise.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.tbRemise.Name = "tbRemise"
        Me.tbRemise.ReadOnly = True
        '
        'tbPrixVente
        '
        Me.tbPrixVente.AutoOpen = False
        resources.ApplyResources(Me.tbPrixVente, "tbPrixVente")
        Me.tbPrixVente.Calculator.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.tbPrixVente.Calculator.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Black
        Me.tbPrixVente.Calculator.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Black
        Me.tbPrixVente.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.tbPrixVente.Name = "tbPrixVente"
        Me.tbPrixVente.ReadOnly = True
        '
        'pnBottom
        '
        Me.pnBottom.Controls.Add(Me.pnButtonsVente)
        Me.pnBottom.Controls.Add(Me.pnReglVente)
        resources.ApplyResources(Me.pnBottom, "pnBottom")
        Me.pnBottom.Name = "pnBottom"
        '
        'pnButtonsVente
        '
        Me.pnButtonsVente.Controls.Add(Me.szBasVente)
        resources.ApplyResources(Me.pnButtonsVente, "pnButtonsVente")
        Me.pnButtonsVente.Name = "pnButtonsVente"
        '
        'szBasVente
        '
        Me.szBasVente.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.None
        Me.szBasVente.Controls.Add(Me.btBonsAchat)
        Me.szBasVente.Controls.Add(Me.btReglement)
        Me.szBasVente.Controls.Add(Me.btObs1)
        Me.szBasVente.Controls.Add(Me.btFidel)
        Me.szBasVente.Controls.Add(Me.btLoad)
        Me.szBasVente.Controls.Add(Me.btArtHorsStocks)
        Me.szBasVente.Controls.Add(Me.btStockArticle)
        Me.szBasVente.Controls.Add(Me.btRetour)
        Me.szBasVente.Controls.Add(Me.btRemise)
        Me.szBasVente.Controls.Add(Me.btQuantite)
        Me.szBasVente.Controls.Add(Me.btDeleteLine)
        resources.ApplyResources(Me.szBasVente, "szBasVente")
        Me.szBasVente.GridDefinition = "100:False:False;" & Global.Microsoft.VisualBasic.ChrW(9) & "100:False:False;"
        Me.szBasVente.Name = "szBasVente"
        Me.szBasVente.SplitterWidth = 2
        Me.szBasVente.TabStop = False
        '
        'btBonsAchat
        '
        resources.ApplyResources(Me.btBonsAchat, "btBonsAchat")
        Me.btBonsAchat.Name = "btBonsAchat"
        Me.btBonsAchat.UseVisualStyleBackColor = True
        '
        'btReglement
        '
        resources.ApplyResources(Me.btReglement, "btReglement")
        Me.btReglement.Name = "btReglement"
        Me.btReglement.UseVisualStyleBackColor = True
        '
        'btObs1
        '
        resources.ApplyResources(Me.btObs1, "btObs1")
        Me.btObs1.Name = "btObs1"
        Me.btObs1.UseVisualStyleBackColor = True
        '
        'btFidel
        '
        resources.ApplyResources(Me.btFidel, "btFidel")
        Me.btFidel.Name = "btFidel"
        Me.btFidel.UseVisualStyleBackColor = True
        '
        'btLoad
        '
        resources.ApplyResources(Me.btLoad, "btLoad")
        Me.btLoad.Name = "btLoad"
        Me.btLoad.UseVisualStyleBackColor = True
        '
        'btArtHorsStocks
        '
        resources.ApplyResources(Me.btArtHorsStocks, "btArtHorsStocks")
        Me.btArtHorsStocks.Name = "btArtHorsStocks"
        Me.btArtHorsStocks.UseVisualStyleBackColor = True
        '
        'btStockArticle
        '
        resources.ApplyResources(Me.btStockArticle, "btStockArticle")
        Me.btStockArticle.Name = "btStockArticle"
        Me.btStockArticle.UseVisualStyleBackColor = True
        '
        'btRetour
        '
        resources.ApplyResources(Me.btRetour, "btRetour")
        Me.btRetour.Name = "btRetour"
        Me.btRetour.UseVisualStyleBackColor = True
        '
        'btRemise
        '
        resources.ApplyResources(Me.btRemise, "btRemise")
        Me.btRemise.Name = "btRemise"
        Me.btRemise.UseVisualStyleBackColor = True
        '
        'btQuantite
        '
        resources.ApplyResources(Me.btQuantite, "btQuantite")
        Me.btQuantite.Name = "btQuantite"
        Me.btQuantite.UseVisualStyleBackColor = True
        '
        'btDeleteLine
        '
        resources.ApplyResources(Me.btDeleteLine, "btDeleteLine")
        Me.btDeleteLine.Name = "btDeleteLine"
        Me.btDeleteLine.UseVisualStyleBackColor = True
        '
        'pnReglVente
        '
        Me.pnReglVente.Controls.Add(Me.szBasRegl)
        resources.ApplyResources(Me.pnReglVente, "pnReglVente")
        Me.pnReglVente.Name = "pnReglVente"
        '
        'szBasRegl
        '
        Me.szBasRegl.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.None
        Me.szBasRegl.Controls.Add(Me.btValidate)
        Me.szBasRegl.Controls.Add(Me.btTicketCadeau)
        Me.szBasRegl.Controls.Add(Me.btFacture)
        Me.szBasRegl.Controls.Add(Me.btObs2)
        Me.szBasRegl.Controls.Add(Me.btDetaxe)
        Me.szBasRegl.Controls.Add(Me.btRetourReglement)
        resources.ApplyResources(Me.szBasRegl, "szBasRegl")
        Me.szBasRegl.GridDefinition = "92.5925925925926:False:False;" & Global.Microsoft.VisualBasic.ChrW(9) & "99.4374120956399:False:False;"
        Me.szBasRegl.Name = "szBasRegl"
        Me.szBasRegl.SplitterWidth = 2
        Me.szBasRegl.TabStop = False
        '
        'btValidate
        '
        resources.ApplyResources(Me.btValidate, "btValidate")
        Me.btValidate.Name = "btValidate"
        Me.btValidate.UseVisualStyleBackColor = True
        '
        'btTicketCadeau
        '
        resources.ApplyResources(Me.btTicketCadeau, "btTicketCadeau")
        Me.btTicketCadeau.Name = "btTicketCadeau"
        Me.btTicketCadeau.UseVisualStyleBackColor = True
        '
        'btFacture
        '
        resources.ApplyResources(Me.btFacture, "btFacture")
        Me.btFacture.Name = "btFacture"
        Me.btFacture.UseVisualStyleBackColor = True
        '
        'btObs2
        '
        resources.ApplyResources(Me.btObs2, "btObs2")
        Me.btObs2.Name = "btObs2"
        Me.btObs2.UseVisualStyleBackColor = True
        '
        'btDetaxe
        '
        resources.ApplyResources(Me.btDetaxe, "btDetaxe")
        Me.btDetaxe.Name = "btDetaxe"
        Me.btDetaxe.UseVisualStyleBackColor = True
        '
        'btRetourReglement
        '
        resources.ApplyResources(Me.btRetourReglement, "btRetourReglement")
        Me.btRetourReglement.Name = "btRetourReglement"
        Me.btRetourReglement.UseVisualStyleBackColor = True
        '
        'lblTot
        '
        resources.ApplyResources(Me.lblTot, "lblTot")
        Me.lblTot.Name = "lblTot"
        '
        'tbTotal
        '
        Me.tbTotal.AutoOpen = False
        resources.ApplyResources(Me.tbTotal, "tbTotal")
        Me.tbTotal.Calculator.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.tbTotal.Calculator.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Black
        Me.tbTotal.Calculator.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Black
        Me.tbTotal.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.tbTotal.Name = "tbTotal"
        '
        'gbReglementChange
        '
        Me.gbReglementChange.Controls.Add(Me.lblReglCompose)
        Me.gbReglementChange.Controls.Add(Me.lblTReglCompose)
        Me.gbReglementChange.Controls.Add(Me.lblReglLib)
        Me.gbReglementChange.Controls.Add(Me.rbCC)
        Me.gbReglementChange.Controls.Add(Me.rbChq)
        Me.gbReglementChange.Controls.Add(Me.rbEsp)
        resources.ApplyResources(Me.gbReglementChange, "gbReglementChange")
        Me.gbReglementChange.ForeColor = System.Drawing.Color.DarkBlue
        Me.gbReglementChange.Name = "gbReglementChange"
        Me.gbReglementChange.TabStop = False
        '
        'lblReglCompose
        '
        resources.ApplyResources(Me.lblReglCompose, "lblReglCompose")
        Me.lblReglCompose.BackColor = System.Drawing.Color.Transparent
        Me.lblReglCompose.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblReglCompose.ForeColor = System.Drawing.Color.Black
        Me.lblReglCompose.Name = "lblReglCompose"
        '
        'lblTReglCompose
        '
        resources.ApplyResources(Me.lblTReglCompose, "lblTReglCompose")
        Me.lblTReglCompose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTReglCompose.Name = "lblTReglCompose"
        '
        'lblReglLib
        '
        resources.ApplyResources(Me.lblReglLib, "lblReglLib")
        Me.lblReglLib.Name = "lblReglLib"
        '
        'rbCC
        '
        resources.ApplyResources(Me.rbCC, "rbCC")
        Me.rbCC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rbCC.Name = "rbCC"
        Me.rbCC.TabStop = True
        Me.rbCC.UseVisualStyleBackColor = True
        '
        'rbChq
        '
        resources.ApplyResources(Me.rbChq, "rbChq")
        Me.rbChq.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rbChq.Name = "rbChq"
        Me.rbChq.TabStop = True
        Me.rbChq.UseVisualStyleBackColor = True
        '
        'rbEsp
        '
        resources.ApplyResources(Me.rbEsp, "rbEsp")
        Me.rbEsp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rbEsp.Name = "rbEsp"
        Me.rbEsp.TabStop = True
        Me.rbEsp.UseVisualStyleBackColor = True
        '
        'gbReglement
        '
        Me.gbReglement.Controls.Add(Me.lblReglAvAc)
        Me.gbReglement.Controls.Add(Me.Label4)
        Me.gbReglement.Controls.Add(Me.Label3)
        Me.gbReglement.Controls.Add(Me.tbReglAvAc)
        Me.gbReglement.Controls.Add(Me.tbReglCC)
        Me.gbReglement.Controls.Add(Me.tbReglChq)
        Me.gbReglement.Controls.Add(Me.tbReglEsp)
        Me.gbReglement.Controls.Add(Me.lblReglEsp)
        resources.ApplyResources(Me.gbReglement, "gbReglement")
        Me.gbReglement.ForeColor = System.Drawing.Color.DarkBlue
        Me.gbReglement.Name = "gbReglement"
        Me.gbReglement.TabStop = False
        '
        'lblReglAvAc
        '
        Me.lblReglAvAc.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblReglAvAc, "lblReglAvAc")
        Me.lblReglAvAc.Name = "lblReglAvAc"
        Me.tTip.SetToolTip(Me.lblReglAvAc, resources.GetString("lblReglAvAc.ToolTip"))
        '
        'Label4
        '
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'tbReglAvAc
        '
        Me.tbReglAvAc.AutoOpen = False
        resources.ApplyResources(Me.tbReglAvAc, "tbReglAvAc")
        Me.tbReglAvAc.Calculator.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.tbReglAvAc.Calculator.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Black
        Me.tbReglAvAc.Calculator.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Black
        Me.tbReglAvAc.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.tbReglAvAc.Name = "tbReglAvAc"
        Me.tbReglAvAc.ReadOnly = True
        '
        'tbReglCC
        '
        Me.tbReglCC.AutoOpen = False
        resources.ApplyResources(Me.tbReglCC, "tbReglCC")
        Me.tbReglCC.Calculator.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.tbReglCC.Calculator.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Black
        Me.tbReglCC.Calculator.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Black
        Me.tbReglCC.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.tbReglCC.Name = "tbReglCC"
        Me.tbReglCC.ReadOnly = True
        '
        'tbReglChq
        '
        Me.tbReglChq.AutoOpen = False
        resources.ApplyResources(Me.tbReglChq, "tbReglChq")
        Me.tbReglChq.Calculator.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.tbReglChq.Calculator.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Black
        Me.tbReglChq.Calculator.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Black
        Me.tbReglChq.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.tbReglChq.Name = "tbReglChq"
        Me.tbReglChq.ReadOnly = True
        '
        'tbReglEsp
        '
        Me.tbReglEsp.AutoOpen = False
        resources.ApplyResources(Me.tbReglEsp, "tbReglEsp")
        Me.tbReglEsp.Calculator.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.tbReglEsp.Calculator.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Black
        Me.tbReglEsp.Calculator.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Black
        Me.tbReglEsp.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.tbReglEsp.Name = "tbReglEsp"
        Me.tbReglEsp.ReadOnly = True
        '
        'lblReglEsp
        '
        Me.lblReglEsp.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblReglEsp, "lblReglEsp")
        Me.lblReglEsp.Name = "lblReglEsp"
        '
        'frmVente
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundColor = System.Drawing.Color.DarkGray
        Me.Controls.Add(Me.C1Sizer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.HelpIndex = Syvoza.slBase.HelpPage.DeclaCaisse
        Me.MaximizeBox = True
        Me.Name = "frmVente"
        Me.VisualStyleHolder = C1.Win.C1Ribbon.VisualStyle.Office2007Blue
        CType(Me.C1Sizer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1Sizer1.ResumeLayout(False)
        CType(Me.pbBonAchat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fgTicket, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbRendu.ResumeLayout(False)
        CType(Me.neARendre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.neVerse, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbRemise.ResumeLayout(False)
        Me.pnFidelite.ResumeLayout(False)
        CType(Me.tbRemiseFidelite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbRemise, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbPrixVente, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnBottom.ResumeLayout(False)
        Me.pnButtonsVente.ResumeLayout(False)
        CType(Me.szBasVente, System.ComponentModel.ISupportInitialize).EndInit()
        Me.szBasVente.ResumeLayout(False)
        Me.pnReglVente.ResumeLayout(False)
        CType(Me.szBasRegl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.szBasRegl.ResumeLayout(False)
        CType(Me.tbTotal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbReglementChange.ResumeLayout(False)
        Me.gbReglementChange.PerformLayout()
        CType(Me.lblReglCompose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbReglement.ResumeLayout(False)
        CType(Me.tbReglAvAc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbReglCC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbReglChq, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbReglEsp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
