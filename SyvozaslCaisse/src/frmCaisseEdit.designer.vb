Partial Class frmCaisseEdit
    Inherits Syvoza.slBaseGrid.frmBaseRech

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCaisseEdit))
        Me.dtpDate = New C1.Win.C1Input.C1DateEdit()
        Me.dtDetailArticles = New C1.Win.C1Command.C1DockingTab()
        Me.dtpListArticles = New C1.Win.C1Command.C1DockingTabPage()
        Me.fgListArt = New CustomMergeFlex()
        Me.dtpListVentes = New C1.Win.C1Command.C1DockingTabPage()
        Me.szVentes = New C1.Win.C1Sizer.C1Sizer()
        Me.fgVentes = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.pnlBasVente = New System.Windows.Forms.Panel()
        Me.lblVenteInvalide = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblModifieePar = New System.Windows.Forms.Label()
        Me.lblBonAchat = New System.Windows.Forms.Label()
        Me.lblAcompte = New System.Windows.Forms.Label()
        Me.lblCarteCadeau = New System.Windows.Forms.Label()
        Me.lblCanceled = New System.Windows.Forms.Label()
        Me.lblModificationDe = New System.Windows.Forms.Label()
        Me.pbObsVente = New System.Windows.Forms.PictureBox()
        Me.gbReglement = New System.Windows.Forms.GroupBox()
        Me.tlpnlPaiements = New System.Windows.Forms.TableLayoutPanel()
        Me.lblReglCarteCadeau = New C1.Win.C1Input.C1Label()
        Me.lblReglEsp = New C1.Win.C1Input.C1Label()
        Me.lblReglChq = New C1.Win.C1Input.C1Label()
        Me.lblReglCC = New C1.Win.C1Input.C1Label()
        Me.lblReglAvoir = New C1.Win.C1Input.C1Label()
        Me.lblReglAcompte = New C1.Win.C1Input.C1Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.lblReglChqT = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.lblTCarteCadeau = New System.Windows.Forms.Label()
        Me.tlpnlVenteInfo = New System.Windows.Forms.TableLayoutPanel()
        Me.lblHeure = New C1.Win.C1Input.C1Label()
        Me.lblFidel = New C1.Win.C1Input.C1Label()
        Me.lblVendeur = New C1.Win.C1Input.C1Label()
        Me.lblTVendeur = New System.Windows.Forms.Label()
        Me.lblTHeure = New System.Windows.Forms.Label()
        Me.lblTFidel = New System.Windows.Forms.Label()
        Me.lblDetaxe = New System.Windows.Forms.Label()
        Me.btPrintTicket = New System.Windows.Forms.Button()
        Me.btAddVente = New System.Windows.Forms.Button()
        Me.btDeleteTicket = New System.Windows.Forms.Button()
        Me.btDetaxeTicket = New System.Windows.Forms.Button()
        Me.btChangeTicket = New System.Windows.Forms.Button()
        Me.lblTicketChanged = New System.Windows.Forms.Label()
        Me.lblCurVente = New System.Windows.Forms.Label()
        Me.gbVentesTotaux = New System.Windows.Forms.GroupBox()
        Me.tlpnlTotaux = New System.Windows.Forms.TableLayoutPanel()
        Me.lblRemisePourcent = New C1.Win.C1Input.C1Label()
        Me.lblPrixVente = New C1.Win.C1Input.C1Label()
        Me.lblRemise = New C1.Win.C1Input.C1Label()
        Me.lblPrixVendu = New C1.Win.C1Input.C1Label()
        Me.lblTPVente = New System.Windows.Forms.Label()
        Me.lblTPVendu = New System.Windows.Forms.Label()
        Me.lblTRemise = New System.Windows.Forms.Label()
        Me.lblTotVentes = New System.Windows.Forms.Label()
        Me.hScrollVente = New System.Windows.Forms.TrackBar()
        Me.dtpOptions = New C1.Win.C1Command.C1DockingTabPage()
        Me.chkDisplayVentesModifiees = New System.Windows.Forms.CheckBox()
        Me.gbOptColMainCourante = New System.Windows.Forms.GroupBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.chkDispModel = New System.Windows.Forms.CheckBox()
        Me.chkDispVtCanceled = New System.Windows.Forms.CheckBox()
        Me.chkDispPAchat = New System.Windows.Forms.CheckBox()
        Me.cbMag = New System.Windows.Forms.ComboBox()
        Me.gpOptions = New System.Windows.Forms.GroupBox()
        Me.rbPrintOptions = New System.Windows.Forms.RadioButton()
        Me.rbDisplayOptions = New System.Windows.Forms.RadioButton()
        Me.lblInclStocks = New System.Windows.Forms.Label()
        Me.btSaveColOptions = New System.Windows.Forms.Button()
        Me.chkDispIdArt = New System.Windows.Forms.CheckBox()
        Me.chkDispNumVente = New System.Windows.Forms.CheckBox()
        Me.chkDispRemise = New System.Windows.Forms.CheckBox()
        Me.chkDispFourn = New System.Windows.Forms.CheckBox()
        Me.chkDispStocks = New System.Windows.Forms.CheckBox()
        Me.chkDispCat = New System.Windows.Forms.CheckBox()
        Me.chkDispHeure = New System.Windows.Forms.CheckBox()
        Me.chkDispSCat = New System.Windows.Forms.CheckBox()
        Me.chkDispVendeur = New System.Windows.Forms.CheckBox()
        Me.chkDispCrit = New System.Windows.Forms.CheckBox()
        Me.chkDispModeRegl = New System.Windows.Forms.CheckBox()
        Me.chkDispCoul = New System.Windows.Forms.CheckBox()
        Me.chkDispMotifRemise = New System.Windows.Forms.CheckBox()
        Me.chkDispTail = New System.Windows.Forms.CheckBox()
        Me.chkDispRemisePourcent = New System.Windows.Forms.CheckBox()
        Me.chkDispLongueur = New System.Windows.Forms.CheckBox()
        Me.chkDispPVente = New System.Windows.Forms.CheckBox()
        Me.chkDispPVendu = New System.Windows.Forms.CheckBox()
        Me.dtpPrint = New C1.Win.C1Command.C1DockingTabPage()
        Me.btRecapTicket = New System.Windows.Forms.Button()
        Me.btSavePrintOptions = New System.Windows.Forms.Button()
        Me.gbPrintDirection = New System.Windows.Forms.GroupBox()
        Me.rbPrintAuto = New System.Windows.Forms.RadioButton()
        Me.rbPrintPortrait = New System.Windows.Forms.RadioButton()
        Me.rbPrintLandscape = New System.Windows.Forms.RadioButton()
        Me.gpPrintSelection = New System.Windows.Forms.GroupBox()
        Me.chkPrintVentilationFourn = New System.Windows.Forms.CheckBox()
        Me.chkPrintObjJour = New System.Windows.Forms.CheckBox()
        Me.chkPrintVentilationCateg = New System.Windows.Forms.CheckBox()
        Me.chkPrintRemisesBanque = New System.Windows.Forms.CheckBox()
        Me.chkPrintListDepenses = New System.Windows.Forms.CheckBox()
        Me.chkPrintListeVendeurs = New System.Windows.Forms.CheckBox()
        Me.chkPrintStatJour = New System.Windows.Forms.CheckBox()
        Me.chkPrintListeAnnulations = New System.Windows.Forms.CheckBox()
        Me.chkPrintListePaiements = New System.Windows.Forms.CheckBox()
        Me.chkPrintRecap = New System.Windows.Forms.CheckBox()
        Me.chkPrintTotalRegl = New System.Windows.Forms.CheckBox()
        Me.chkPrintMainCourante = New System.Windows.Forms.CheckBox()
        Me.btValidStats = New System.Windows.Forms.Button()
        Me.btCloture = New System.Windows.Forms.Button()
        Me.lblObjJour = New C1.Win.C1Input.C1Label()
        Me.lblObjJourT = New System.Windows.Forms.Label()
        Me.lblAvoirJour = New C1.Win.C1Input.C1Label()
        Me.lblAvoirJourT = New System.Windows.Forms.Label()
        Me.lblCCJour = New C1.Win.C1Input.C1Label()
        Me.lblChqJour = New C1.Win.C1Input.C1Label()
        Me.lblEspJour = New C1.Win.C1Input.C1Label()
        Me.lblRemiseJour = New C1.Win.C1Input.C1Label()
        Me.lblCAJour = New C1.Win.C1Input.C1Label()
        Me.Label6T = New System.Windows.Forms.Label()
        Me.Label7T = New System.Windows.Forms.Label()
        Me.Label8T = New System.Windows.Forms.Label()
        Me.Label9T = New System.Windows.Forms.Label()
        Me.Label10T = New System.Windows.Forms.Label()
        Me.gbRecap = New System.Windows.Forms.GroupBox()
        Me.tlpnlRecap = New System.Windows.Forms.TableLayoutPanel()
        Me.lblFondCaisseVeille = New C1.Win.C1Input.C1Label()
        Me.lblTFondCaisseVeille = New System.Windows.Forms.Label()
        Me.lblTDepJour = New System.Windows.Forms.Label()
        Me.lblDepJour = New C1.Win.C1Input.C1Label()
        Me.lblTFondCaisse = New System.Windows.Forms.Label()
        Me.lblFondCaisse = New C1.Win.C1Input.C1Label()
        Me.btZoom = New System.Windows.Forms.Button()
        Me.gbStat = New System.Windows.Forms.GroupBox()
        Me.tlpnlStats = New System.Windows.Forms.TableLayoutPanel()
        Me.lblPceVenteJour = New C1.Win.C1Input.C1Label()
        Me.lblPiecesJourReel = New C1.Win.C1Input.C1Label()
        Me.lblPiecesJour = New C1.Win.C1Input.C1Label()
        Me.lblMargeJourT = New System.Windows.Forms.Label()
        Me.lblVentesJour = New C1.Win.C1Input.C1Label()
        Me.lblVentesJourReel = New C1.Win.C1Input.C1Label()
        Me.lblPanMoyJour = New C1.Win.C1Input.C1Label()
        Me.lblMargeJour = New C1.Win.C1Input.C1Label()
        Me.Label5T = New System.Windows.Forms.Label()
        Me.Label2T = New System.Windows.Forms.Label()
        Me.Label3T = New System.Windows.Forms.Label()
        Me.Label4T = New System.Windows.Forms.Label()
        Me.fgPaiements = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.fgDepenses = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.fgVteAnnul = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.lblTDate = New System.Windows.Forms.Label()
        Me.DSCaisseJour = New C1.Data.C1DataSet()
        Me.dvCaisseListeArt = New C1.Data.C1DataView()
        Me.btPrint2 = New System.Windows.Forms.Button()
        Me.lblChangesInProgress = New System.Windows.Forms.Label()
        Me.lblClot = New System.Windows.Forms.Label()
        Me.btPrevCaisse = New System.Windows.Forms.Button()
        Me.btNextCaisse = New System.Windows.Forms.Button()
        Me.dtDetailsJour = New C1.Win.C1Command.C1DockingTab()
        Me.dtpPaiements = New C1.Win.C1Command.C1DockingTabPage()
        Me.pnlClotureAveugle = New System.Windows.Forms.Panel()
        Me.rtbClotureAveugle = New System.Windows.Forms.RichTextBox()
        Me.lblErrorClotureAveugle = New System.Windows.Forms.Label()
        Me.dtpVendeurs = New C1.Win.C1Command.C1DockingTabPage()
        Me.fgVendeurs = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.dtpVentilation = New C1.Win.C1Command.C1DockingTabPage()
        Me.fgVentilationCateg = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.fgVentilationFourn = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.pnlVentilationSelect = New System.Windows.Forms.Panel()
        Me.rbVentilationCateg = New System.Windows.Forms.RadioButton()
        Me.rbVentilationFourn = New System.Windows.Forms.RadioButton()
        Me.dtpVentesAnnul = New C1.Win.C1Command.C1DockingTabPage()
        Me.dtpDepenses = New C1.Win.C1Command.C1DockingTabPage()
        Me.btExportComptable = New System.Windows.Forms.Button()
        Me.pnlDate = New System.Windows.Forms.Panel()
        Me.gbBoutonsBas = New System.Windows.Forms.GroupBox()
        Me.lblComment = New System.Windows.Forms.Label()
        Me.btEditComment = New System.Windows.Forms.Button()
        Me.lblTTVA = New System.Windows.Forms.Label()
        Me.lblTVA = New C1.Win.C1Input.C1Label()
        Me.lblCaisseInvalide = New System.Windows.Forms.Label()
        Me.gbResult.SuspendLayout()
        CType(Me.fgResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.szDialog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.szDialog.SuspendLayout()
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtDetailArticles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.dtDetailArticles.SuspendLayout()
        Me.dtpListArticles.SuspendLayout()
        CType(Me.fgListArt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.dtpListVentes.SuspendLayout()
        CType(Me.szVentes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.szVentes.SuspendLayout()
        CType(Me.fgVentes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBasVente.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.pbObsVente, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbReglement.SuspendLayout()
        Me.tlpnlPaiements.SuspendLayout()
        CType(Me.lblReglCarteCadeau, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblReglEsp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblReglChq, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblReglCC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblReglAvoir, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblReglAcompte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpnlVenteInfo.SuspendLayout()
        CType(Me.lblHeure, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblFidel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblVendeur, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbVentesTotaux.SuspendLayout()
        Me.tlpnlTotaux.SuspendLayout()
        CType(Me.lblRemisePourcent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPrixVente, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblRemise, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPrixVendu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.hScrollVente, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.dtpOptions.SuspendLayout()
        Me.gbOptColMainCourante.SuspendLayout()
        Me.gpOptions.SuspendLayout()
        Me.dtpPrint.SuspendLayout()
        Me.gbPrintDirection.SuspendLayout()
        Me.gpPrintSelection.SuspendLayout()
        CType(Me.lblObjJour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblAvoirJour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCCJour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblChqJour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblEspJour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblRemiseJour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCAJour, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbRecap.SuspendLayout()
        Me.tlpnlRecap.SuspendLayout()
        CType(Me.lblFondCaisseVeille, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDepJour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblFondCaisse, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbStat.SuspendLayout()
        Me.tlpnlStats.SuspendLayout()
        CType(Me.lblPceVenteJour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPiecesJourReel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPiecesJour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblVentesJour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblVentesJourReel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPanMoyJour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblMargeJour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fgPaiements, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fgDepenses, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fgVteAnnul, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DSCaisseJour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvCaisseListeArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtDetailsJour, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.dtDetailsJour.SuspendLayout()
        Me.dtpPaiements.SuspendLayout()
        Me.pnlClotureAveugle.SuspendLayout()
        Me.dtpVendeurs.SuspendLayout()
        CType(Me.fgVendeurs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.dtpVentilation.SuspendLayout()
        CType(Me.fgVentilationCateg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fgVentilationFourn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlVentilationSelect.SuspendLayout()
        Me.dtpVentesAnnul.SuspendLayout()
        Me.dtpDepenses.SuspendLayout()
        Me.pnlDate.SuspendLayout()
        Me.gbBoutonsBas.SuspendLayout()
        CType(Me.lblTVA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'elemSel
        '
        resources.ApplyResources(Me.elemSel, "elemSel")
        Me.elemSel.SingleSelection = True
        '
        'lblNoResult
        '
        resources.ApplyResources(Me.lblNoResult, "lblNoResult")
        '
        'btSearch
        '
        resources.ApplyResources(Me.btSearch, "btSearch")
        '
        'gbResult
        '
        resources.ApplyResources(Me.gbResult, "gbResult")
        '
        'fgResult
        '
        resources.ApplyResources(Me.fgResult, "fgResult")
        Me.fgResult.Rows.Count = 3
        Me.fgResult.Rows.DefaultSize = 20
        Me.fgResult.StyleInfo = resources.GetString("fgResult.StyleInfo")
        Me.fgResult.Tree.Column = 0
        Me.fgResult.Tree.Style = C1.Win.C1FlexGrid.TreeStyleFlags.None
        Me.szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.Grid
        Me.szDialog.Controls.Add(Me.lblCaisseInvalide)
        Me.szDialog.Controls.Add(Me.lblTVA)
        Me.szDialog.Controls.Add(Me.lblTTVA)
        Me.szDialog.Controls.Add(Me.btEditComment)
        Me.szDialog.Controls.Add(Me.lblComment)
        Me.szDialog.Controls.Add(Me.btZoom)
        Me.szDialog.Controls.Add(Me.dtDetailArticles)
        Me.szDialog.Controls.Add(Me.pnlDate)
        Me.szDialog.Controls.Add(Me.dtDetailsJour)
        Me.szDialog.Controls.Add(Me.lblClot)
        Me.szDialog.Controls.Add(Me.gbRecap)
        Me.szDialog.Controls.Add(Me.gbStat)
        Me.szDialog.Controls.Add(Me.gbBoutonsBas)
        Me.szDialog.Controls.Add(Me.btPrint2)
        Me.szDialog.Controls.Add(Me.lblChangesInProgress)
        Me.szDialog.GridDefinition = resources.GetString("szDialog.GridDefinition")
        resources.ApplyResources(Me.szDialog, "szDialog")
        Me.szDialog.Controls.SetChildIndex(Me.lblChangesInProgress, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btPrint2, 0)
        Me.szDialog.Controls.SetChildIndex(Me.gbBoutonsBas, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btPrint, 0)
        Me.szDialog.Controls.SetChildIndex(Me.gbStat, 0)
        Me.szDialog.Controls.SetChildIndex(Me.gbRecap, 0)
        Me.szDialog.Controls.SetChildIndex(Me.gbResult, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btClose, 0)
        Me.szDialog.Controls.SetChildIndex(Me.lblClot, 0)
        Me.szDialog.Controls.SetChildIndex(Me.dtDetailsJour, 0)
        Me.szDialog.Controls.SetChildIndex(Me.pnlDate, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btSearch, 0)
        Me.szDialog.Controls.SetChildIndex(Me.lblNoResult, 0)
        Me.szDialog.Controls.SetChildIndex(Me.elemSel, 0)
        Me.szDialog.Controls.SetChildIndex(Me.dtDetailArticles, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btZoom, 0)
        Me.szDialog.Controls.SetChildIndex(Me.lblComment, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btEditComment, 0)
        Me.szDialog.Controls.SetChildIndex(Me.lblTTVA, 0)
        Me.szDialog.Controls.SetChildIndex(Me.lblTVA, 0)
        Me.szDialog.Controls.SetChildIndex(Me.lblCaisseInvalide, 0)
        '
        'btClose
        '
        resources.ApplyResources(Me.btClose, "btClose")
        '
        'btPrint
        '
        resources.ApplyResources(Me.btPrint, "btPrint")
        '
        'C1StatusBar1
        '
        Me.C1StatusBar1.Location = New System.Drawing.Point(0, 681)
        resources.ApplyResources(Me.C1StatusBar1, "C1StatusBar1")
        Me.C1StatusBar1.Size = New System.Drawing.Size(1016, 23)
        '
        'stBarMenu
        '
        resources.ApplyResources(Me.stBarMenu, "stBarMenu")
        '
        'dtpDate
        '
        Me.dtpDate.AutoOpen = False
        resources.ApplyResources(Me.dtpDate, "dtpDate")
        Me.dtpDate.Calendar.Font = CType(resources.GetObject("dtpDate.Calendar.Font"), System.Drawing.Font)
        Me.dtpDate.Calendar.ImeMode = CType(resources.GetObject("dtpDate.Calendar.ImeMode"), System.Windows.Forms.ImeMode)
        Me.dtpDate.Calendar.ShowClearButton = False
        Me.dtpDate.Calendar.ShowToday = True
        Me.dtpDate.Calendar.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Black
        Me.dtpDate.Calendar.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Black
        Me.dtpDate.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.dtpDate.Name = "dtpDate"
        '
        'dtDetailArticles
        '
        Me.dtDetailArticles.Controls.Add(Me.dtpListArticles)
        Me.dtDetailArticles.Controls.Add(Me.dtpListVentes)
        Me.dtDetailArticles.Controls.Add(Me.dtpOptions)
        Me.dtDetailArticles.Controls.Add(Me.dtpPrint)
        resources.ApplyResources(Me.dtDetailArticles, "dtDetailArticles")
        Me.dtDetailArticles.Name = "dtDetailArticles"
        Me.dtDetailArticles.SelectedTabBold = True
        Me.dtDetailArticles.TabsSpacing = 5
        Me.dtDetailArticles.TabStyle = C1.Win.C1Command.TabStyleEnum.Office2007
        Me.dtDetailArticles.VisualStyle = C1.Win.C1Command.VisualStyle.Office2010Blue
        Me.dtDetailArticles.VisualStyleBase = C1.Win.C1Command.VisualStyle.Office2010Blue
        '
        'dtpListArticles
        '
        Me.dtpListArticles.Controls.Add(Me.fgListArt)
        Me.dtpListArticles.Image = My.Resources.Resources.grid_16
        resources.ApplyResources(Me.dtpListArticles, "dtpListArticles")
        Me.dtpListArticles.Name = "dtpListArticles"
        '
        'fgListArt
        '
        Me.fgListArt.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.fgListArt.AllowEditing = False
        Me.fgListArt.BackColor = System.Drawing.Color.WhiteSmoke
        Me.fgListArt.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        resources.ApplyResources(Me.fgListArt, "fgListArt")
        Me.fgListArt.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.fgListArt.EditOptions = C1.Win.C1FlexGrid.EditFlags.None
        Me.fgListArt.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.fgListArt.HighLight = C1.Win.C1FlexGrid.HighLightEnum.WithFocus
        Me.fgListArt.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.fgListArt.Name = "fgListArt"
        Me.fgListArt.Rows.Count = 15
        Me.fgListArt.Rows.DefaultSize = 20
        Me.fgListArt.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.fgListArt.StyleInfo = resources.GetString("fgListArt.StyleInfo")
        Me.fgListArt.SubtotalPosition = C1.Win.C1FlexGrid.SubtotalPositionEnum.BelowData
        '
        'dtpListVentes
        '
        Me.dtpListVentes.Controls.Add(Me.szVentes)
        resources.ApplyResources(Me.dtpListVentes, "dtpListVentes")
        Me.dtpListVentes.Image = My.Resources.Resources.VenteParVente_16
        Me.dtpListVentes.Name = "dtpListVentes"
        '
        'szVentes
        '
        Me.szVentes.AllowDrop = True
        Me.szVentes.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.Grid
        Me.szVentes.Controls.Add(Me.fgVentes)
        Me.szVentes.Controls.Add(Me.pnlBasVente)
        resources.ApplyResources(Me.szVentes, "szVentes")
        Me.szVentes.GridDefinition = "100:False:False;" & vbTab & "100:False:False;"
        Me.szVentes.Name = "szVentes"
        Me.szVentes.SplitterWidth = 1
        Me.szVentes.TabStop = False
        '
        'fgVentes
        '
        Me.fgVentes.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.fgVentes.AllowEditing = False
        Me.fgVentes.BackColor = System.Drawing.Color.WhiteSmoke
        Me.fgVentes.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        resources.ApplyResources(Me.fgVentes, "fgVentes")
        Me.fgVentes.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.fgVentes.HighLight = C1.Win.C1FlexGrid.HighLightEnum.WithFocus
        Me.fgVentes.Name = "fgVentes"
        Me.fgVentes.Rows.Count = 5
        Me.fgVentes.Rows.DefaultSize = 20
        Me.fgVentes.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.fgVentes.StyleInfo = resources.GetString("fgVentes.StyleInfo")
        Me.tTip.SetToolTip(Me.fgVentes, resources.GetString("fgVentes.ToolTip"))
        Me.fgVentes.Tree.Column = 0
        '
        'pnlBasVente
        '
        Me.pnlBasVente.Controls.Add(Me.lblVenteInvalide)
        Me.pnlBasVente.Controls.Add(Me.TableLayoutPanel1)
        Me.pnlBasVente.Controls.Add(Me.pbObsVente)
        Me.pnlBasVente.Controls.Add(Me.gbReglement)
        Me.pnlBasVente.Controls.Add(Me.tlpnlVenteInfo)
        Me.pnlBasVente.Controls.Add(Me.lblDetaxe)
        Me.pnlBasVente.Controls.Add(Me.btPrintTicket)
        Me.pnlBasVente.Controls.Add(Me.btAddVente)
        Me.pnlBasVente.Controls.Add(Me.btDeleteTicket)
        Me.pnlBasVente.Controls.Add(Me.btDetaxeTicket)
        Me.pnlBasVente.Controls.Add(Me.btChangeTicket)
        Me.pnlBasVente.Controls.Add(Me.lblTicketChanged)
        Me.pnlBasVente.Controls.Add(Me.lblCurVente)
        Me.pnlBasVente.Controls.Add(Me.gbVentesTotaux)
        Me.pnlBasVente.Controls.Add(Me.lblTotVentes)
        Me.pnlBasVente.Controls.Add(Me.hScrollVente)
        resources.ApplyResources(Me.pnlBasVente, "pnlBasVente")
        Me.pnlBasVente.Name = "pnlBasVente"
        '
        'lblVenteInvalide
        '
        resources.ApplyResources(Me.lblVenteInvalide, "lblVenteInvalide")
        Me.lblVenteInvalide.ForeColor = System.Drawing.Color.Red
        Me.lblVenteInvalide.Name = "lblVenteInvalide"
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.lblModifieePar, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblBonAchat, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblAcompte, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblCarteCadeau, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblCanceled, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblModificationDe, 1, 2)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'lblModifieePar
        '
        resources.ApplyResources(Me.lblModifieePar, "lblModifieePar")
        Me.lblModifieePar.ForeColor = System.Drawing.Color.Red
        Me.lblModifieePar.Name = "lblModifieePar"
        '
        'lblBonAchat
        '
        resources.ApplyResources(Me.lblBonAchat, "lblBonAchat")
        Me.lblBonAchat.ForeColor = System.Drawing.Color.Blue
        Me.lblBonAchat.Name = "lblBonAchat"
        '
        'lblAcompte
        '
        resources.ApplyResources(Me.lblAcompte, "lblAcompte")
        Me.lblAcompte.ForeColor = System.Drawing.Color.Green
        Me.lblAcompte.Name = "lblAcompte"
        '
        'lblCarteCadeau
        '
        resources.ApplyResources(Me.lblCarteCadeau, "lblCarteCadeau")
        Me.lblCarteCadeau.ForeColor = System.Drawing.Color.Blue
        Me.lblCarteCadeau.Name = "lblCarteCadeau"
        '
        'lblCanceled
        '
        resources.ApplyResources(Me.lblCanceled, "lblCanceled")
        Me.lblCanceled.ForeColor = System.Drawing.Color.Red
        Me.lblCanceled.Name = "lblCanceled"
        '
        'lblModificationDe
        '
        resources.ApplyResources(Me.lblModificationDe, "lblModificationDe")
        Me.lblModificationDe.ForeColor = System.Drawing.Color.Green
        Me.lblModificationDe.Name = "lblModificationDe"
        '
        'pbObsVente
        '
        Me.pbObsVente.Image = My.Resources.Resources.about_16
        resources.ApplyResources(Me.pbObsVente, "pbObsVente")
        Me.pbObsVente.Name = "pbObsVente"
        Me.pbObsVente.TabStop = False
        '
        'gbReglement
        '
        Me.gbReglement.Controls.Add(Me.tlpnlPaiements)
        resources.ApplyResources(Me.gbReglement, "gbReglement")
        Me.gbReglement.ForeColor = System.Drawing.SystemColors.ControlText
        Me.gbReglement.Name = "gbReglement"
        Me.gbReglement.TabStop = False
        '
        'tlpnlPaiements
        '
        resources.ApplyResources(Me.tlpnlPaiements, "tlpnlPaiements")
        Me.tlpnlPaiements.Controls.Add(Me.lblReglAcompte, 1, 4)
        Me.tlpnlPaiements.Controls.Add(Me.lblReglAvoir, 1, 3)
        Me.tlpnlPaiements.Controls.Add(Me.lblReglCC, 1, 2)
        Me.tlpnlPaiements.Controls.Add(Me.lblReglChq, 1, 1)
        Me.tlpnlPaiements.Controls.Add(Me.lblReglEsp, 1, 0)
        Me.tlpnlPaiements.Controls.Add(Me.lblReglCarteCadeau, 1, 5)
        Me.tlpnlPaiements.Controls.Add(Me.Label33, 0, 4)
        Me.tlpnlPaiements.Controls.Add(Me.Label26, 0, 0)
        Me.tlpnlPaiements.Controls.Add(Me.lblReglChqT, 0, 1)
        Me.tlpnlPaiements.Controls.Add(Me.Label29, 0, 3)
        Me.tlpnlPaiements.Controls.Add(Me.Label28, 0, 2)
        Me.tlpnlPaiements.Controls.Add(Me.lblTCarteCadeau, 0, 5)
        Me.tlpnlPaiements.Name = "tlpnlPaiements"
        '
        'lblReglCarteCadeau
        '
        resources.ApplyResources(Me.lblReglCarteCadeau, "lblReglCarteCadeau")
        Me.lblReglCarteCadeau.BackColor = System.Drawing.Color.Transparent
        Me.lblReglCarteCadeau.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblReglCarteCadeau.ForeColor = System.Drawing.Color.Black
        Me.lblReglCarteCadeau.Name = "lblReglCarteCadeau"
        '
        'lblReglEsp
        '
        resources.ApplyResources(Me.lblReglEsp, "lblReglEsp")
        Me.lblReglEsp.BackColor = System.Drawing.Color.Transparent
        Me.lblReglEsp.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblReglEsp.ForeColor = System.Drawing.Color.Black
        Me.lblReglEsp.Name = "lblReglEsp"
        '
        'lblReglChq
        '
        resources.ApplyResources(Me.lblReglChq, "lblReglChq")
        Me.lblReglChq.BackColor = System.Drawing.Color.Transparent
        Me.lblReglChq.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblReglChq.ForeColor = System.Drawing.Color.Black
        Me.lblReglChq.Name = "lblReglChq"
        '
        'lblReglCC
        '
        resources.ApplyResources(Me.lblReglCC, "lblReglCC")
        Me.lblReglCC.BackColor = System.Drawing.Color.Transparent
        Me.lblReglCC.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblReglCC.ForeColor = System.Drawing.Color.Black
        Me.lblReglCC.Name = "lblReglCC"
        '
        'lblReglAvoir
        '
        resources.ApplyResources(Me.lblReglAvoir, "lblReglAvoir")
        Me.lblReglAvoir.BackColor = System.Drawing.Color.Transparent
        Me.lblReglAvoir.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblReglAvoir.ForeColor = System.Drawing.Color.Black
        Me.lblReglAvoir.Name = "lblReglAvoir"
        '
        'lblReglAcompte
        '
        resources.ApplyResources(Me.lblReglAcompte, "lblReglAcompte")
        Me.lblReglAcompte.BackColor = System.Drawing.Color.Transparent
        Me.lblReglAcompte.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblReglAcompte.ForeColor = System.Drawing.Color.Black
        Me.lblReglAcompte.Name = "lblReglAcompte"
        '
        'Label33
        '
        resources.ApplyResources(Me.Label33, "Label33")
        Me.Label33.ForeColor = System.Drawing.Color.Blue
        Me.Label33.Name = "Label33"
        '
        'Label26
        '
        resources.ApplyResources(Me.Label26, "Label26")
        Me.Label26.ForeColor = System.Drawing.Color.Blue
        Me.Label26.Name = "Label26"
        '
        'lblReglChqT
        '
        resources.ApplyResources(Me.lblReglChqT, "lblReglChqT")
        Me.lblReglChqT.ForeColor = System.Drawing.Color.Blue
        Me.lblReglChqT.Name = "lblReglChqT"
        '
        'Label29
        '
        resources.ApplyResources(Me.Label29, "Label29")
        Me.Label29.ForeColor = System.Drawing.Color.Blue
        Me.Label29.Name = "Label29"
        '
        'Label28
        '
        resources.ApplyResources(Me.Label28, "Label28")
        Me.Label28.ForeColor = System.Drawing.Color.Blue
        Me.Label28.Name = "Label28"
        '
        'lblTCarteCadeau
        '
        resources.ApplyResources(Me.lblTCarteCadeau, "lblTCarteCadeau")
        Me.lblTCarteCadeau.ForeColor = System.Drawing.Color.Blue
        Me.lblTCarteCadeau.Name = "lblTCarteCadeau"
        '
        'tlpnlVenteInfo
        '
        resources.ApplyResources(Me.tlpnlVenteInfo, "tlpnlVenteInfo")
        Me.tlpnlVenteInfo.Controls.Add(Me.lblVendeur, 1, 0)
        Me.tlpnlVenteInfo.Controls.Add(Me.lblFidel, 5, 0)
        Me.tlpnlVenteInfo.Controls.Add(Me.lblHeure, 3, 0)
        Me.tlpnlVenteInfo.Controls.Add(Me.lblTVendeur, 0, 0)
        Me.tlpnlVenteInfo.Controls.Add(Me.lblTHeure, 2, 0)
        Me.tlpnlVenteInfo.Controls.Add(Me.lblTFidel, 4, 0)
        Me.tlpnlVenteInfo.Name = "tlpnlVenteInfo"
        '
        'lblHeure
        '
        resources.ApplyResources(Me.lblHeure, "lblHeure")
        Me.lblHeure.BackColor = System.Drawing.Color.Transparent
        Me.lblHeure.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblHeure.ForeColor = System.Drawing.Color.Black
        Me.lblHeure.Name = "lblHeure"
        '
        'lblFidel
        '
        resources.ApplyResources(Me.lblFidel, "lblFidel")
        Me.lblFidel.BackColor = System.Drawing.Color.Transparent
        Me.lblFidel.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblFidel.ForeColor = System.Drawing.Color.Black
        Me.lblFidel.Name = "lblFidel"
        '
        'lblVendeur
        '
        resources.ApplyResources(Me.lblVendeur, "lblVendeur")
        Me.lblVendeur.BackColor = System.Drawing.Color.Transparent
        Me.lblVendeur.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblVendeur.ForeColor = System.Drawing.Color.Black
        Me.lblVendeur.Name = "lblVendeur"
        '
        'lblTVendeur
        '
        resources.ApplyResources(Me.lblTVendeur, "lblTVendeur")
        Me.lblTVendeur.ForeColor = System.Drawing.Color.Blue
        Me.lblTVendeur.Name = "lblTVendeur"
        '
        'lblTHeure
        '
        resources.ApplyResources(Me.lblTHeure, "lblTHeure")
        Me.lblTHeure.ForeColor = System.Drawing.Color.Blue
        Me.lblTHeure.Name = "lblTHeure"
        '
        'lblTFidel
        '
        resources.ApplyResources(Me.lblTFidel, "lblTFidel")
        Me.lblTFidel.ForeColor = System.Drawing.Color.Blue
        Me.lblTFidel.Name = "lblTFidel"
        '
        'lblDetaxe
        '
        resources.ApplyResources(Me.lblDetaxe, "lblDetaxe")
        Me.lblDetaxe.ForeColor = System.Drawing.Color.Maroon
        Me.lblDetaxe.Name = "lblDetaxe"
        '
        'btPrintTicket
        '
        Me.btPrintTicket.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.btPrintTicket, "btPrintTicket")
        Me.btPrintTicket.Name = "btPrintTicket"
        Me.btPrintTicket.UseVisualStyleBackColor = False
        '
        'btAddVente
        '
        Me.btAddVente.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.btAddVente, "btAddVente")
        Me.btAddVente.Name = "btAddVente"
        Me.btAddVente.UseVisualStyleBackColor = False
        '
        'btDeleteTicket
        '
        Me.btDeleteTicket.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.btDeleteTicket, "btDeleteTicket")
        Me.btDeleteTicket.Name = "btDeleteTicket"
        Me.btDeleteTicket.UseVisualStyleBackColor = False
        '
        'btDetaxeTicket
        '
        Me.btDetaxeTicket.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.btDetaxeTicket, "btDetaxeTicket")
        Me.btDetaxeTicket.Name = "btDetaxeTicket"
        Me.btDetaxeTicket.UseVisualStyleBackColor = False
        '
        'btChangeTicket
        '
        Me.btChangeTicket.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.btChangeTicket, "btChangeTicket")
        Me.btChangeTicket.Name = "btChangeTicket"
        Me.btChangeTicket.UseVisualStyleBackColor = False
        '
        'lblTicketChanged
        '
        resources.ApplyResources(Me.lblTicketChanged, "lblTicketChanged")
        Me.lblTicketChanged.ForeColor = System.Drawing.Color.Red
        Me.lblTicketChanged.Name = "lblTicketChanged"
        '
        'lblCurVente
        '
        resources.ApplyResources(Me.lblCurVente, "lblCurVente")
        Me.lblCurVente.Name = "lblCurVente"
        '
        'gbVentesTotaux
        '
        Me.gbVentesTotaux.Controls.Add(Me.tlpnlTotaux)
        resources.ApplyResources(Me.gbVentesTotaux, "gbVentesTotaux")
        Me.gbVentesTotaux.ForeColor = System.Drawing.SystemColors.ControlText
        Me.gbVentesTotaux.Name = "gbVentesTotaux"
        Me.gbVentesTotaux.TabStop = False
        '
        'tlpnlTotaux
        '
        resources.ApplyResources(Me.tlpnlTotaux, "tlpnlTotaux")
        Me.tlpnlTotaux.Controls.Add(Me.lblPrixVendu, 2, 2)
        Me.tlpnlTotaux.Controls.Add(Me.lblRemise, 2, 1)
        Me.tlpnlTotaux.Controls.Add(Me.lblPrixVente, 2, 0)
        Me.tlpnlTotaux.Controls.Add(Me.lblRemisePourcent, 1, 1)
        Me.tlpnlTotaux.Controls.Add(Me.lblTPVente, 0, 0)
        Me.tlpnlTotaux.Controls.Add(Me.lblTPVendu, 0, 2)
        Me.tlpnlTotaux.Controls.Add(Me.lblTRemise, 0, 1)
        Me.tlpnlTotaux.Name = "tlpnlTotaux"
        '
        'lblRemisePourcent
        '
        resources.ApplyResources(Me.lblRemisePourcent, "lblRemisePourcent")
        Me.lblRemisePourcent.BackColor = System.Drawing.Color.Transparent
        Me.lblRemisePourcent.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblRemisePourcent.DataType = GetType(Double)
        Me.lblRemisePourcent.ForeColor = System.Drawing.Color.Black
        Me.lblRemisePourcent.Name = "lblRemisePourcent"
        '
        'lblPrixVente
        '
        resources.ApplyResources(Me.lblPrixVente, "lblPrixVente")
        Me.lblPrixVente.BackColor = System.Drawing.Color.Transparent
        Me.lblPrixVente.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblPrixVente.ForeColor = System.Drawing.Color.Black
        Me.lblPrixVente.Name = "lblPrixVente"
        '
        'lblRemise
        '
        resources.ApplyResources(Me.lblRemise, "lblRemise")
        Me.lblRemise.BackColor = System.Drawing.Color.Transparent
        Me.lblRemise.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblRemise.ForeColor = System.Drawing.Color.Black
        Me.lblRemise.Name = "lblRemise"
        '
        'lblPrixVendu
        '
        resources.ApplyResources(Me.lblPrixVendu, "lblPrixVendu")
        Me.lblPrixVendu.BackColor = System.Drawing.Color.Transparent
        Me.lblPrixVendu.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblPrixVendu.ForeColor = System.Drawing.Color.Black
        Me.lblPrixVendu.Name = "lblPrixVendu"
        '
        'lblTPVente
        '
        resources.ApplyResources(Me.lblTPVente, "lblTPVente")
        Me.lblTPVente.ForeColor = System.Drawing.Color.Blue
        Me.lblTPVente.Name = "lblTPVente"
        '
        'lblTPVendu
        '
        resources.ApplyResources(Me.lblTPVendu, "lblTPVendu")
        Me.lblTPVendu.ForeColor = System.Drawing.Color.Blue
        Me.lblTPVendu.Name = "lblTPVendu"
        '
        'lblTRemise
        '
        resources.ApplyResources(Me.lblTRemise, "lblTRemise")
        Me.lblTRemise.ForeColor = System.Drawing.Color.Blue
        Me.lblTRemise.Name = "lblTRemise"
        '
        'lblTotVentes
        '
        resources.ApplyResources(Me.lblTotVentes, "lblTotVentes")
        Me.lblTotVentes.Name = "lblTotVentes"
        '
        'hScrollVente
        '
        resources.ApplyResources(Me.hScrollVente, "hScrollVente")
        Me.hScrollVente.Maximum = 100
        Me.hScrollVente.Minimum = 1
        Me.hScrollVente.Name = "hScrollVente"
        Me.hScrollVente.TickFrequency = 5
        Me.tTip.SetToolTip(Me.hScrollVente, resources.GetString("hScrollVente.ToolTip"))
        Me.hScrollVente.Value = 1
        '
        'dtpOptions
        '
        Me.dtpOptions.Controls.Add(Me.chkDisplayVentesModifiees)
        Me.dtpOptions.Controls.Add(Me.gbOptColMainCourante)
        Me.dtpOptions.Image = My.Resources.Resources.col_16
        resources.ApplyResources(Me.dtpOptions, "dtpOptions")
        Me.dtpOptions.Name = "dtpOptions"
        '
        'chkDisplayVentesModifiees
        '
        resources.ApplyResources(Me.chkDisplayVentesModifiees, "chkDisplayVentesModifiees")
        Me.chkDisplayVentesModifiees.Name = "chkDisplayVentesModifiees"
        Me.chkDisplayVentesModifiees.UseVisualStyleBackColor = True
        '
        'gbOptColMainCourante
        '
        Me.gbOptColMainCourante.Controls.Add(Me.Label32)
        Me.gbOptColMainCourante.Controls.Add(Me.chkDispModel)
        Me.gbOptColMainCourante.Controls.Add(Me.chkDispVtCanceled)
        Me.gbOptColMainCourante.Controls.Add(Me.chkDispPAchat)
        Me.gbOptColMainCourante.Controls.Add(Me.cbMag)
        Me.gbOptColMainCourante.Controls.Add(Me.gpOptions)
        Me.gbOptColMainCourante.Controls.Add(Me.lblInclStocks)
        Me.gbOptColMainCourante.Controls.Add(Me.btSaveColOptions)
        Me.gbOptColMainCourante.Controls.Add(Me.chkDispIdArt)
        Me.gbOptColMainCourante.Controls.Add(Me.chkDispNumVente)
        Me.gbOptColMainCourante.Controls.Add(Me.chkDispRemise)
        Me.gbOptColMainCourante.Controls.Add(Me.chkDispFourn)
        Me.gbOptColMainCourante.Controls.Add(Me.chkDispStocks)
        Me.gbOptColMainCourante.Controls.Add(Me.chkDispCat)
        Me.gbOptColMainCourante.Controls.Add(Me.chkDispHeure)
        Me.gbOptColMainCourante.Controls.Add(Me.chkDispSCat)
        Me.gbOptColMainCourante.Controls.Add(Me.chkDispVendeur)
        Me.gbOptColMainCourante.Controls.Add(Me.chkDispCrit)
        Me.gbOptColMainCourante.Controls.Add(Me.chkDispModeRegl)
        Me.gbOptColMainCourante.Controls.Add(Me.chkDispCoul)
        Me.gbOptColMainCourante.Controls.Add(Me.chkDispMotifRemise)
        Me.gbOptColMainCourante.Controls.Add(Me.chkDispTail)
        Me.gbOptColMainCourante.Controls.Add(Me.chkDispRemisePourcent)
        Me.gbOptColMainCourante.Controls.Add(Me.chkDispLongueur)
        Me.gbOptColMainCourante.Controls.Add(Me.chkDispPVente)
        Me.gbOptColMainCourante.Controls.Add(Me.chkDispPVendu)
        resources.ApplyResources(Me.gbOptColMainCourante, "gbOptColMainCourante")
        Me.gbOptColMainCourante.Name = "gbOptColMainCourante"
        Me.gbOptColMainCourante.TabStop = False
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label32, "Label32")
        Me.Label32.Name = "Label32"
        '
        'chkDispModel
        '
        Me.chkDispModel.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkDispModel, "chkDispModel")
        Me.chkDispModel.Name = "chkDispModel"
        Me.chkDispModel.UseVisualStyleBackColor = False
        '
        'chkDispVtCanceled
        '
        Me.chkDispVtCanceled.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkDispVtCanceled, "chkDispVtCanceled")
        Me.chkDispVtCanceled.Name = "chkDispVtCanceled"
        Me.chkDispVtCanceled.UseVisualStyleBackColor = False
        '
        'chkDispPAchat
        '
        Me.chkDispPAchat.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkDispPAchat, "chkDispPAchat")
        Me.chkDispPAchat.Name = "chkDispPAchat"
        Me.chkDispPAchat.UseVisualStyleBackColor = False
        '
        'cbMag
        '
        Me.cbMag.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cbMag, "cbMag")
        Me.cbMag.Name = "cbMag"
        '
        'gpOptions
        '
        Me.gpOptions.BackColor = System.Drawing.Color.Transparent
        Me.gpOptions.Controls.Add(Me.rbPrintOptions)
        Me.gpOptions.Controls.Add(Me.rbDisplayOptions)
        resources.ApplyResources(Me.gpOptions, "gpOptions")
        Me.gpOptions.Name = "gpOptions"
        Me.gpOptions.TabStop = False
        '
        'rbPrintOptions
        '
        Me.rbPrintOptions.Checked = True
        resources.ApplyResources(Me.rbPrintOptions, "rbPrintOptions")
        Me.rbPrintOptions.Name = "rbPrintOptions"
        Me.rbPrintOptions.TabStop = True
        '
        'rbDisplayOptions
        '
        resources.ApplyResources(Me.rbDisplayOptions, "rbDisplayOptions")
        Me.rbDisplayOptions.Name = "rbDisplayOptions"
        '
        'lblInclStocks
        '
        Me.lblInclStocks.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblInclStocks, "lblInclStocks")
        Me.lblInclStocks.Name = "lblInclStocks"
        '
        'btSaveColOptions
        '
        Me.btSaveColOptions.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.btSaveColOptions, "btSaveColOptions")
        Me.btSaveColOptions.Name = "btSaveColOptions"
        Me.tTip.SetToolTip(Me.btSaveColOptions, resources.GetString("btSaveColOptions.ToolTip"))
        Me.btSaveColOptions.UseVisualStyleBackColor = False
        '
        'chkDispIdArt
        '
        Me.chkDispIdArt.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkDispIdArt, "chkDispIdArt")
        Me.chkDispIdArt.Name = "chkDispIdArt"
        Me.chkDispIdArt.UseVisualStyleBackColor = False
        '
        'chkDispNumVente
        '
        Me.chkDispNumVente.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkDispNumVente, "chkDispNumVente")
        Me.chkDispNumVente.Name = "chkDispNumVente"
        Me.chkDispNumVente.UseVisualStyleBackColor = False
        '
        'chkDispRemise
        '
        Me.chkDispRemise.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkDispRemise, "chkDispRemise")
        Me.chkDispRemise.Name = "chkDispRemise"
        Me.chkDispRemise.UseVisualStyleBackColor = False
        '
        'chkDispFourn
        '
        Me.chkDispFourn.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkDispFourn, "chkDispFourn")
        Me.chkDispFourn.Name = "chkDispFourn"
        Me.chkDispFourn.UseVisualStyleBackColor = False
        '
        'chkDispStocks
        '
        Me.chkDispStocks.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkDispStocks, "chkDispStocks")
        Me.chkDispStocks.Name = "chkDispStocks"
        Me.chkDispStocks.UseVisualStyleBackColor = False
        '
        'chkDispCat
        '
        Me.chkDispCat.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkDispCat, "chkDispCat")
        Me.chkDispCat.Name = "chkDispCat"
        Me.chkDispCat.UseVisualStyleBackColor = False
        '
        'chkDispHeure
        '
        Me.chkDispHeure.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkDispHeure, "chkDispHeure")
        Me.chkDispHeure.Name = "chkDispHeure"
        Me.chkDispHeure.UseVisualStyleBackColor = False
        '
        'chkDispSCat
        '
        Me.chkDispSCat.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkDispSCat, "chkDispSCat")
        Me.chkDispSCat.Name = "chkDispSCat"
        Me.chkDispSCat.UseVisualStyleBackColor = False
        '
        'chkDispVendeur
        '
        Me.chkDispVendeur.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkDispVendeur, "chkDispVendeur")
        Me.chkDispVendeur.Name = "chkDispVendeur"
        Me.chkDispVendeur.UseVisualStyleBackColor = False
        '
        'chkDispCrit
        '
        Me.chkDispCrit.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkDispCrit, "chkDispCrit")
        Me.chkDispCrit.Name = "chkDispCrit"
        Me.chkDispCrit.UseVisualStyleBackColor = False
        '
        'chkDispModeRegl
        '
        Me.chkDispModeRegl.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkDispModeRegl, "chkDispModeRegl")
        Me.chkDispModeRegl.Name = "chkDispModeRegl"
        Me.chkDispModeRegl.UseVisualStyleBackColor = False
        '
        'chkDispCoul
        '
        Me.chkDispCoul.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkDispCoul, "chkDispCoul")
        Me.chkDispCoul.Name = "chkDispCoul"
        Me.chkDispCoul.UseVisualStyleBackColor = False
        '
        'chkDispMotifRemise
        '
        Me.chkDispMotifRemise.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkDispMotifRemise, "chkDispMotifRemise")
        Me.chkDispMotifRemise.Name = "chkDispMotifRemise"
        Me.chkDispMotifRemise.UseVisualStyleBackColor = False
        '
        'chkDispTail
        '
        Me.chkDispTail.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkDispTail, "chkDispTail")
        Me.chkDispTail.Name = "chkDispTail"
        Me.chkDispTail.UseVisualStyleBackColor = False
        '
        'chkDispRemisePourcent
        '
        Me.chkDispRemisePourcent.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkDispRemisePourcent, "chkDispRemisePourcent")
        Me.chkDispRemisePourcent.Name = "chkDispRemisePourcent"
        Me.chkDispRemisePourcent.UseVisualStyleBackColor = False
        '
        'chkDispLongueur
        '
        Me.chkDispLongueur.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkDispLongueur, "chkDispLongueur")
        Me.chkDispLongueur.Name = "chkDispLongueur"
        Me.chkDispLongueur.UseVisualStyleBackColor = False
        '
        'chkDispPVente
        '
        Me.chkDispPVente.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkDispPVente, "chkDispPVente")
        Me.chkDispPVente.Name = "chkDispPVente"
        Me.chkDispPVente.UseVisualStyleBackColor = False
        '
        'chkDispPVendu
        '
        Me.chkDispPVendu.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkDispPVendu, "chkDispPVendu")
        Me.chkDispPVendu.Name = "chkDispPVendu"
        Me.chkDispPVendu.UseVisualStyleBackColor = False
        '
        'dtpPrint
        '
        Me.dtpPrint.Controls.Add(Me.btRecapTicket)
        Me.dtpPrint.Controls.Add(Me.btSavePrintOptions)
        Me.dtpPrint.Controls.Add(Me.gbPrintDirection)
        Me.dtpPrint.Controls.Add(Me.gpPrintSelection)
        Me.dtpPrint.Image = CType(resources.GetObject("dtpPrint.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.dtpPrint, "dtpPrint")
        Me.dtpPrint.Name = "dtpPrint"
        '
        'btRecapTicket
        '
        Me.btRecapTicket.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.btRecapTicket, "btRecapTicket")
        Me.btRecapTicket.Name = "btRecapTicket"
        Me.tTip.SetToolTip(Me.btRecapTicket, resources.GetString("btRecapTicket.ToolTip"))
        Me.btRecapTicket.UseVisualStyleBackColor = False
        '
        'btSavePrintOptions
        '
        Me.btSavePrintOptions.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.btSavePrintOptions, "btSavePrintOptions")
        Me.btSavePrintOptions.Name = "btSavePrintOptions"
        Me.tTip.SetToolTip(Me.btSavePrintOptions, resources.GetString("btSavePrintOptions.ToolTip"))
        Me.btSavePrintOptions.UseVisualStyleBackColor = False
        '
        'gbPrintDirection
        '
        Me.gbPrintDirection.BackColor = System.Drawing.Color.Transparent
        Me.gbPrintDirection.Controls.Add(Me.rbPrintAuto)
        Me.gbPrintDirection.Controls.Add(Me.rbPrintPortrait)
        Me.gbPrintDirection.Controls.Add(Me.rbPrintLandscape)
        resources.ApplyResources(Me.gbPrintDirection, "gbPrintDirection")
        Me.gbPrintDirection.Name = "gbPrintDirection"
        Me.gbPrintDirection.TabStop = False
        '
        'rbPrintAuto
        '
        Me.rbPrintAuto.Checked = True
        resources.ApplyResources(Me.rbPrintAuto, "rbPrintAuto")
        Me.rbPrintAuto.Name = "rbPrintAuto"
        Me.rbPrintAuto.TabStop = True
        '
        'rbPrintPortrait
        '
        resources.ApplyResources(Me.rbPrintPortrait, "rbPrintPortrait")
        Me.rbPrintPortrait.Name = "rbPrintPortrait"
        '
        'rbPrintLandscape
        '
        resources.ApplyResources(Me.rbPrintLandscape, "rbPrintLandscape")
        Me.rbPrintLandscape.Name = "rbPrintLandscape"
        '
        'gpPrintSelection
        '
        Me.gpPrintSelection.BackColor = System.Drawing.Color.Transparent
        Me.gpPrintSelection.Controls.Add(Me.chkPrintVentilationFourn)
        Me.gpPrintSelection.Controls.Add(Me.chkPrintObjJour)
        Me.gpPrintSelection.Controls.Add(Me.chkPrintVentilationCateg)
        Me.gpPrintSelection.Controls.Add(Me.chkPrintRemisesBanque)
        Me.gpPrintSelection.Controls.Add(Me.chkPrintListDepenses)
        Me.gpPrintSelection.Controls.Add(Me.chkPrintListeVendeurs)
        Me.gpPrintSelection.Controls.Add(Me.chkPrintStatJour)
        Me.gpPrintSelection.Controls.Add(Me.chkPrintListeAnnulations)
        Me.gpPrintSelection.Controls.Add(Me.chkPrintListePaiements)
        Me.gpPrintSelection.Controls.Add(Me.chkPrintRecap)
        Me.gpPrintSelection.Controls.Add(Me.chkPrintTotalRegl)
        Me.gpPrintSelection.Controls.Add(Me.chkPrintMainCourante)
        resources.ApplyResources(Me.gpPrintSelection, "gpPrintSelection")
        Me.gpPrintSelection.Name = "gpPrintSelection"
        Me.gpPrintSelection.TabStop = False
        '
        'chkPrintVentilationFourn
        '
        Me.chkPrintVentilationFourn.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkPrintVentilationFourn, "chkPrintVentilationFourn")
        Me.chkPrintVentilationFourn.Name = "chkPrintVentilationFourn"
        Me.chkPrintVentilationFourn.UseVisualStyleBackColor = False
        '
        'chkPrintObjJour
        '
        Me.chkPrintObjJour.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkPrintObjJour, "chkPrintObjJour")
        Me.chkPrintObjJour.Name = "chkPrintObjJour"
        Me.chkPrintObjJour.UseVisualStyleBackColor = False
        '
        'chkPrintVentilationCateg
        '
        Me.chkPrintVentilationCateg.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkPrintVentilationCateg, "chkPrintVentilationCateg")
        Me.chkPrintVentilationCateg.Name = "chkPrintVentilationCateg"
        Me.chkPrintVentilationCateg.UseVisualStyleBackColor = False
        '
        'chkPrintRemisesBanque
        '
        Me.chkPrintRemisesBanque.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkPrintRemisesBanque, "chkPrintRemisesBanque")
        Me.chkPrintRemisesBanque.Name = "chkPrintRemisesBanque"
        Me.chkPrintRemisesBanque.UseVisualStyleBackColor = False
        '
        'chkPrintListDepenses
        '
        Me.chkPrintListDepenses.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkPrintListDepenses, "chkPrintListDepenses")
        Me.chkPrintListDepenses.Name = "chkPrintListDepenses"
        Me.chkPrintListDepenses.UseVisualStyleBackColor = False
        '
        'chkPrintListeVendeurs
        '
        Me.chkPrintListeVendeurs.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkPrintListeVendeurs, "chkPrintListeVendeurs")
        Me.chkPrintListeVendeurs.Name = "chkPrintListeVendeurs"
        Me.chkPrintListeVendeurs.UseVisualStyleBackColor = False
        '
        'chkPrintStatJour
        '
        Me.chkPrintStatJour.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkPrintStatJour, "chkPrintStatJour")
        Me.chkPrintStatJour.Name = "chkPrintStatJour"
        Me.chkPrintStatJour.UseVisualStyleBackColor = False
        '
        'chkPrintListeAnnulations
        '
        Me.chkPrintListeAnnulations.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkPrintListeAnnulations, "chkPrintListeAnnulations")
        Me.chkPrintListeAnnulations.Name = "chkPrintListeAnnulations"
        Me.chkPrintListeAnnulations.UseVisualStyleBackColor = False
        '
        'chkPrintListePaiements
        '
        Me.chkPrintListePaiements.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkPrintListePaiements, "chkPrintListePaiements")
        Me.chkPrintListePaiements.Name = "chkPrintListePaiements"
        Me.chkPrintListePaiements.UseVisualStyleBackColor = False
        '
        'chkPrintRecap
        '
        Me.chkPrintRecap.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkPrintRecap, "chkPrintRecap")
        Me.chkPrintRecap.Name = "chkPrintRecap"
        Me.chkPrintRecap.UseVisualStyleBackColor = False
        '
        'chkPrintTotalRegl
        '
        Me.chkPrintTotalRegl.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkPrintTotalRegl, "chkPrintTotalRegl")
        Me.chkPrintTotalRegl.Name = "chkPrintTotalRegl"
        Me.chkPrintTotalRegl.UseVisualStyleBackColor = False
        '
        'chkPrintMainCourante
        '
        Me.chkPrintMainCourante.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkPrintMainCourante, "chkPrintMainCourante")
        Me.chkPrintMainCourante.Name = "chkPrintMainCourante"
        Me.chkPrintMainCourante.UseVisualStyleBackColor = False
        '
        'btValidStats
        '
        Me.btValidStats.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.btValidStats, "btValidStats")
        Me.btValidStats.Name = "btValidStats"
        Me.btValidStats.UseVisualStyleBackColor = False
        '
        'btCloture
        '
        Me.btCloture.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.btCloture, "btCloture")
        Me.btCloture.Name = "btCloture"
        Me.btCloture.UseVisualStyleBackColor = False
        '
        'lblObjJour
        '
        resources.ApplyResources(Me.lblObjJour, "lblObjJour")
        Me.lblObjJour.BackColor = System.Drawing.Color.Transparent
        Me.lblObjJour.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblObjJour.DataType = GetType(Double)
        Me.lblObjJour.ForeColor = System.Drawing.Color.Black
        Me.lblObjJour.Name = "lblObjJour"
        '
        'lblObjJourT
        '
        resources.ApplyResources(Me.lblObjJourT, "lblObjJourT")
        Me.lblObjJourT.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblObjJourT.Name = "lblObjJourT"
        '
        'lblAvoirJour
        '
        resources.ApplyResources(Me.lblAvoirJour, "lblAvoirJour")
        Me.lblAvoirJour.BackColor = System.Drawing.Color.Transparent
        Me.lblAvoirJour.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblAvoirJour.DataType = GetType(Double)
        Me.lblAvoirJour.ForeColor = System.Drawing.Color.Black
        Me.lblAvoirJour.Name = "lblAvoirJour"
        '
        'lblAvoirJourT
        '
        resources.ApplyResources(Me.lblAvoirJourT, "lblAvoirJourT")
        Me.lblAvoirJourT.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblAvoirJourT.Name = "lblAvoirJourT"
        Me.tTip.SetToolTip(Me.lblAvoirJourT, resources.GetString("lblAvoirJourT.ToolTip"))
        '
        'lblCCJour
        '
        resources.ApplyResources(Me.lblCCJour, "lblCCJour")
        Me.lblCCJour.BackColor = System.Drawing.Color.Transparent
        Me.lblCCJour.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblCCJour.DataType = GetType(Double)
        Me.lblCCJour.ForeColor = System.Drawing.Color.Black
        Me.lblCCJour.Name = "lblCCJour"
        '
        'lblChqJour
        '
        resources.ApplyResources(Me.lblChqJour, "lblChqJour")
        Me.lblChqJour.BackColor = System.Drawing.Color.Transparent
        Me.lblChqJour.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblChqJour.DataType = GetType(Double)
        Me.lblChqJour.ForeColor = System.Drawing.Color.Black
        Me.lblChqJour.Name = "lblChqJour"
        '
        'lblEspJour
        '
        resources.ApplyResources(Me.lblEspJour, "lblEspJour")
        Me.lblEspJour.BackColor = System.Drawing.Color.Transparent
        Me.lblEspJour.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblEspJour.DataType = GetType(Double)
        Me.lblEspJour.ForeColor = System.Drawing.Color.Black
        Me.lblEspJour.Name = "lblEspJour"
        '
        'lblRemiseJour
        '
        resources.ApplyResources(Me.lblRemiseJour, "lblRemiseJour")
        Me.lblRemiseJour.BackColor = System.Drawing.Color.Transparent
        Me.lblRemiseJour.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblRemiseJour.DataType = GetType(Double)
        Me.lblRemiseJour.ForeColor = System.Drawing.Color.Black
        Me.lblRemiseJour.Name = "lblRemiseJour"
        '
        'lblCAJour
        '
        resources.ApplyResources(Me.lblCAJour, "lblCAJour")
        Me.lblCAJour.BackColor = System.Drawing.Color.Transparent
        Me.lblCAJour.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblCAJour.DataType = GetType(Double)
        Me.lblCAJour.ForeColor = System.Drawing.Color.Black
        Me.lblCAJour.Name = "lblCAJour"
        '
        'Label6T
        '
        resources.ApplyResources(Me.Label6T, "Label6T")
        Me.Label6T.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label6T.Name = "Label6T"
        '
        'Label7T
        '
        resources.ApplyResources(Me.Label7T, "Label7T")
        Me.Label7T.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label7T.Name = "Label7T"
        '
        'Label8T
        '
        resources.ApplyResources(Me.Label8T, "Label8T")
        Me.Label8T.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label8T.Name = "Label8T"
        '
        'Label9T
        '
        resources.ApplyResources(Me.Label9T, "Label9T")
        Me.Label9T.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label9T.Name = "Label9T"
        '
        'Label10T
        '
        resources.ApplyResources(Me.Label10T, "Label10T")
        Me.Label10T.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label10T.Name = "Label10T"
        '
        'gbRecap
        '
        Me.gbRecap.Controls.Add(Me.tlpnlRecap)
        resources.ApplyResources(Me.gbRecap, "gbRecap")
        Me.gbRecap.Name = "gbRecap"
        Me.gbRecap.TabStop = False
        '
        'tlpnlRecap
        '
        resources.ApplyResources(Me.tlpnlRecap, "tlpnlRecap")
        Me.tlpnlRecap.Controls.Add(Me.lblFondCaisseVeille, 1, 4)
        Me.tlpnlRecap.Controls.Add(Me.lblTFondCaisseVeille, 0, 4)
        Me.tlpnlRecap.Controls.Add(Me.lblAvoirJour, 3, 2)
        Me.tlpnlRecap.Controls.Add(Me.Label7T, 2, 1)
        Me.tlpnlRecap.Controls.Add(Me.lblChqJour, 3, 1)
        Me.tlpnlRecap.Controls.Add(Me.lblAvoirJourT, 2, 2)
        Me.tlpnlRecap.Controls.Add(Me.Label9T, 0, 3)
        Me.tlpnlRecap.Controls.Add(Me.Label10T, 0, 0)
        Me.tlpnlRecap.Controls.Add(Me.Label8T, 0, 1)
        Me.tlpnlRecap.Controls.Add(Me.lblRemiseJour, 1, 3)
        Me.tlpnlRecap.Controls.Add(Me.lblCCJour, 1, 2)
        Me.tlpnlRecap.Controls.Add(Me.lblObjJour, 3, 0)
        Me.tlpnlRecap.Controls.Add(Me.Label6T, 0, 2)
        Me.tlpnlRecap.Controls.Add(Me.lblCAJour, 1, 0)
        Me.tlpnlRecap.Controls.Add(Me.lblEspJour, 1, 1)
        Me.tlpnlRecap.Controls.Add(Me.lblObjJourT, 2, 0)
        Me.tlpnlRecap.Controls.Add(Me.lblTDepJour, 2, 3)
        Me.tlpnlRecap.Controls.Add(Me.lblDepJour, 3, 3)
        Me.tlpnlRecap.Controls.Add(Me.lblTFondCaisse, 2, 4)
        Me.tlpnlRecap.Controls.Add(Me.lblFondCaisse, 3, 4)
        Me.tlpnlRecap.Name = "tlpnlRecap"
        '
        'lblFondCaisseVeille
        '
        resources.ApplyResources(Me.lblFondCaisseVeille, "lblFondCaisseVeille")
        Me.lblFondCaisseVeille.BackColor = System.Drawing.Color.Transparent
        Me.lblFondCaisseVeille.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblFondCaisseVeille.DataType = GetType(Double)
        Me.lblFondCaisseVeille.ForeColor = System.Drawing.Color.Black
        Me.lblFondCaisseVeille.Name = "lblFondCaisseVeille"
        '
        'lblTFondCaisseVeille
        '
        resources.ApplyResources(Me.lblTFondCaisseVeille, "lblTFondCaisseVeille")
        Me.lblTFondCaisseVeille.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblTFondCaisseVeille.Name = "lblTFondCaisseVeille"
        '
        'lblTDepJour
        '
        resources.ApplyResources(Me.lblTDepJour, "lblTDepJour")
        Me.lblTDepJour.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblTDepJour.Name = "lblTDepJour"
        '
        'lblDepJour
        '
        resources.ApplyResources(Me.lblDepJour, "lblDepJour")
        Me.lblDepJour.BackColor = System.Drawing.Color.Transparent
        Me.lblDepJour.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblDepJour.DataType = GetType(Double)
        Me.lblDepJour.ForeColor = System.Drawing.Color.Black
        Me.lblDepJour.Name = "lblDepJour"
        '
        'lblTFondCaisse
        '
        resources.ApplyResources(Me.lblTFondCaisse, "lblTFondCaisse")
        Me.lblTFondCaisse.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblTFondCaisse.Name = "lblTFondCaisse"
        '
        'lblFondCaisse
        '
        resources.ApplyResources(Me.lblFondCaisse, "lblFondCaisse")
        Me.lblFondCaisse.BackColor = System.Drawing.Color.Transparent
        Me.lblFondCaisse.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblFondCaisse.DataType = GetType(Double)
        Me.lblFondCaisse.ForeColor = System.Drawing.Color.Black
        Me.lblFondCaisse.Name = "lblFondCaisse"
        '
        'btZoom
        '
        Me.btZoom.Image = My.Resources.Resources.find_16
        resources.ApplyResources(Me.btZoom, "btZoom")
        Me.btZoom.Name = "btZoom"
        Me.tTip.SetToolTip(Me.btZoom, resources.GetString("btZoom.ToolTip"))
        Me.btZoom.UseVisualStyleBackColor = True
        '
        'gbStat
        '
        Me.gbStat.Controls.Add(Me.tlpnlStats)
        resources.ApplyResources(Me.gbStat, "gbStat")
        Me.gbStat.Name = "gbStat"
        Me.gbStat.TabStop = False
        '
        'tlpnlStats
        '
        resources.ApplyResources(Me.tlpnlStats, "tlpnlStats")
        Me.tlpnlStats.Controls.Add(Me.lblPceVenteJour, 2, 4)
        Me.tlpnlStats.Controls.Add(Me.lblPiecesJourReel, 1, 3)
        Me.tlpnlStats.Controls.Add(Me.lblPiecesJour, 2, 3)
        Me.tlpnlStats.Controls.Add(Me.lblMargeJourT, 0, 0)
        Me.tlpnlStats.Controls.Add(Me.lblVentesJour, 2, 2)
        Me.tlpnlStats.Controls.Add(Me.lblVentesJourReel, 1, 2)
        Me.tlpnlStats.Controls.Add(Me.lblPanMoyJour, 2, 1)
        Me.tlpnlStats.Controls.Add(Me.lblMargeJour, 2, 0)
        Me.tlpnlStats.Controls.Add(Me.Label5T, 0, 1)
        Me.tlpnlStats.Controls.Add(Me.Label2T, 0, 2)
        Me.tlpnlStats.Controls.Add(Me.Label3T, 0, 3)
        Me.tlpnlStats.Controls.Add(Me.Label4T, 0, 4)
        Me.tlpnlStats.Name = "tlpnlStats"
        '
        'lblPceVenteJour
        '
        resources.ApplyResources(Me.lblPceVenteJour, "lblPceVenteJour")
        Me.lblPceVenteJour.BackColor = System.Drawing.Color.Transparent
        Me.lblPceVenteJour.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblPceVenteJour.DataType = GetType(Double)
        Me.lblPceVenteJour.ForeColor = System.Drawing.Color.Black
        Me.lblPceVenteJour.Name = "lblPceVenteJour"
        Me.tTip.SetToolTip(Me.lblPceVenteJour, resources.GetString("lblPceVenteJour.ToolTip"))
        '
        'lblPiecesJourReel
        '
        resources.ApplyResources(Me.lblPiecesJourReel, "lblPiecesJourReel")
        Me.lblPiecesJourReel.BackColor = System.Drawing.Color.Transparent
        Me.lblPiecesJourReel.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblPiecesJourReel.DataType = GetType(Integer)
        Me.lblPiecesJourReel.ForeColor = System.Drawing.Color.Black
        Me.lblPiecesJourReel.Name = "lblPiecesJourReel"
        Me.tTip.SetToolTip(Me.lblPiecesJourReel, resources.GetString("lblPiecesJourReel.ToolTip"))
        '
        'lblPiecesJour
        '
        resources.ApplyResources(Me.lblPiecesJour, "lblPiecesJour")
        Me.lblPiecesJour.BackColor = System.Drawing.Color.Transparent
        Me.lblPiecesJour.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblPiecesJour.DataType = GetType(Integer)
        Me.lblPiecesJour.ForeColor = System.Drawing.Color.Black
        Me.lblPiecesJour.Name = "lblPiecesJour"
        '
        'lblMargeJourT
        '
        resources.ApplyResources(Me.lblMargeJourT, "lblMargeJourT")
        Me.lblMargeJourT.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblMargeJourT.Name = "lblMargeJourT"
        '
        'lblVentesJour
        '
        resources.ApplyResources(Me.lblVentesJour, "lblVentesJour")
        Me.lblVentesJour.BackColor = System.Drawing.Color.Transparent
        Me.lblVentesJour.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblVentesJour.DataType = GetType(Integer)
        Me.lblVentesJour.ForeColor = System.Drawing.Color.Black
        Me.lblVentesJour.Name = "lblVentesJour"
        '
        'lblVentesJourReel
        '
        resources.ApplyResources(Me.lblVentesJourReel, "lblVentesJourReel")
        Me.lblVentesJourReel.BackColor = System.Drawing.Color.Transparent
        Me.lblVentesJourReel.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblVentesJourReel.DataType = GetType(Integer)
        Me.lblVentesJourReel.ForeColor = System.Drawing.Color.Black
        Me.lblVentesJourReel.Name = "lblVentesJourReel"
        Me.tTip.SetToolTip(Me.lblVentesJourReel, resources.GetString("lblVentesJourReel.ToolTip"))
        '
        'lblPanMoyJour
        '
        resources.ApplyResources(Me.lblPanMoyJour, "lblPanMoyJour")
        Me.lblPanMoyJour.BackColor = System.Drawing.Color.Transparent
        Me.lblPanMoyJour.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblPanMoyJour.DataType = GetType(Double)
        Me.lblPanMoyJour.ForeColor = System.Drawing.Color.Black
        Me.lblPanMoyJour.Name = "lblPanMoyJour"
        Me.tTip.SetToolTip(Me.lblPanMoyJour, resources.GetString("lblPanMoyJour.ToolTip"))
        '
        'lblMargeJour
        '
        resources.ApplyResources(Me.lblMargeJour, "lblMargeJour")
        Me.lblMargeJour.BackColor = System.Drawing.Color.Transparent
        Me.lblMargeJour.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblMargeJour.DataType = GetType(Double)
        Me.lblMargeJour.ForeColor = System.Drawing.Color.Black
        Me.lblMargeJour.Name = "lblMargeJour"
        Me.tTip.SetToolTip(Me.lblMargeJour, resources.GetString("lblMargeJour.ToolTip"))
        '
        'Label5T
        '
        resources.ApplyResources(Me.Label5T, "Label5T")
        Me.Label5T.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label5T.Name = "Label5T"
        '
        'Label2T
        '
        resources.ApplyResources(Me.Label2T, "Label2T")
        Me.Label2T.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label2T.Name = "Label2T"
        '
        'Label3T
        '
        resources.ApplyResources(Me.Label3T, "Label3T")
        Me.Label3T.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label3T.Name = "Label3T"
        '
        'Label4T
        '
        resources.ApplyResources(Me.Label4T, "Label4T")
        Me.Label4T.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label4T.Name = "Label4T"
        '
        'fgPaiements
        '
        Me.fgPaiements.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.fgPaiements.AllowEditing = False
        Me.fgPaiements.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.fgPaiements.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        resources.ApplyResources(Me.fgPaiements, "fgPaiements")
        Me.fgPaiements.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.fgPaiements.HighLight = C1.Win.C1FlexGrid.HighLightEnum.WithFocus
        Me.fgPaiements.Name = "fgPaiements"
        Me.fgPaiements.Rows.Count = 3
        Me.fgPaiements.Rows.DefaultSize = 20
        Me.fgPaiements.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.fgPaiements.StyleInfo = resources.GetString("fgPaiements.StyleInfo")
        Me.fgPaiements.Tree.Column = 0
        '
        'fgDepenses
        '
        Me.fgDepenses.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.fgDepenses.AllowEditing = False
        Me.fgDepenses.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        resources.ApplyResources(Me.fgDepenses, "fgDepenses")
        Me.fgDepenses.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.fgDepenses.HighLight = C1.Win.C1FlexGrid.HighLightEnum.WithFocus
        Me.fgDepenses.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.fgDepenses.Name = "fgDepenses"
        Me.fgDepenses.Rows.Count = 3
        Me.fgDepenses.Rows.DefaultSize = 20
        Me.fgDepenses.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.fgDepenses.StyleInfo = resources.GetString("fgDepenses.StyleInfo")
        Me.fgDepenses.SubtotalPosition = C1.Win.C1FlexGrid.SubtotalPositionEnum.BelowData
        '
        'fgVteAnnul
        '
        Me.fgVteAnnul.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.fgVteAnnul.AllowEditing = False
        Me.fgVteAnnul.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        resources.ApplyResources(Me.fgVteAnnul, "fgVteAnnul")
        Me.fgVteAnnul.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.fgVteAnnul.HighLight = C1.Win.C1FlexGrid.HighLightEnum.WithFocus
        Me.fgVteAnnul.Name = "fgVteAnnul"
        Me.fgVteAnnul.Rows.Count = 3
        Me.fgVteAnnul.Rows.DefaultSize = 20
        Me.fgVteAnnul.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.fgVteAnnul.StyleInfo = resources.GetString("fgVteAnnul.StyleInfo")
        '
        'lblTDate
        '
        resources.ApplyResources(Me.lblTDate, "lblTDate")
        Me.lblTDate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTDate.Name = "lblTDate"
        '
        'DSCaisseJour
        '
        Me.DSCaisseJour.DataLibrary = "slDataLibrary"
        Me.DSCaisseJour.DataLibraryUrl = ""
        Me.DSCaisseJour.DataSetDef = "DSCaisseJour"
        Me.DSCaisseJour.FillOnRequest = False
        Me.DSCaisseJour.Locale = New System.Globalization.CultureInfo("fr-FR")
        Me.DSCaisseJour.Name = "DSCaisseJour"
        Me.DSCaisseJour.SchemaClassName = "Syvoza.slDataLibrary.DataClass"
        Me.DSCaisseJour.SchemaDef = Nothing
        '
        'dvCaisseListeArt
        '
        Me.dvCaisseListeArt.AllowAddNew = False
        Me.dvCaisseListeArt.AllowDelete = False
        Me.dvCaisseListeArt.DataSet = Me.DSCaisseJour
        Me.dvCaisseListeArt.ReadOnly = True
        Me.dvCaisseListeArt.TableName = ""
        Me.dvCaisseListeArt.TableViewName = "CaisseListeArt"
        '
        'btPrint2
        '
        Me.btPrint2.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.btPrint2, "btPrint2")
        Me.btPrint2.Name = "btPrint2"
        Me.btPrint2.UseVisualStyleBackColor = False
        '
        'lblChangesInProgress
        '
        resources.ApplyResources(Me.lblChangesInProgress, "lblChangesInProgress")
        Me.lblChangesInProgress.ForeColor = System.Drawing.Color.Red
        Me.lblChangesInProgress.Name = "lblChangesInProgress"
        '
        'lblClot
        '
        resources.ApplyResources(Me.lblClot, "lblClot")
        Me.lblClot.ForeColor = System.Drawing.Color.Red
        Me.lblClot.Name = "lblClot"
        '
        'btPrevCaisse
        '
        Me.btPrevCaisse.Image = My.Resources.Resources.left_16
        resources.ApplyResources(Me.btPrevCaisse, "btPrevCaisse")
        Me.btPrevCaisse.Name = "btPrevCaisse"
        Me.tTip.SetToolTip(Me.btPrevCaisse, resources.GetString("btPrevCaisse.ToolTip"))
        Me.btPrevCaisse.UseVisualStyleBackColor = True
        '
        'btNextCaisse
        '
        Me.btNextCaisse.Image = My.Resources.Resources.right_16
        resources.ApplyResources(Me.btNextCaisse, "btNextCaisse")
        Me.btNextCaisse.Name = "btNextCaisse"
        Me.tTip.SetToolTip(Me.btNextCaisse, resources.GetString("btNextCaisse.ToolTip"))
        Me.btNextCaisse.UseVisualStyleBackColor = True
        '
        'dtDetailsJour
        '
        Me.dtDetailsJour.Alignment = System.Windows.Forms.TabAlignment.Right
        Me.dtDetailsJour.Controls.Add(Me.dtpPaiements)
        Me.dtDetailsJour.Controls.Add(Me.dtpVendeurs)
        Me.dtDetailsJour.Controls.Add(Me.dtpVentilation)
        Me.dtDetailsJour.Controls.Add(Me.dtpVentesAnnul)
        Me.dtDetailsJour.Controls.Add(Me.dtpDepenses)
        resources.ApplyResources(Me.dtDetailsJour, "dtDetailsJour")
        Me.dtDetailsJour.ItemSize = New System.Drawing.Size(130, 18)
        Me.dtDetailsJour.Name = "dtDetailsJour"
        Me.dtDetailsJour.SelectedTabBold = True
        Me.dtDetailsJour.TabsSpacing = 5
        Me.dtDetailsJour.TabStyle = C1.Win.C1Command.TabStyleEnum.Office2007
        Me.dtDetailsJour.VisualStyle = C1.Win.C1Command.VisualStyle.Office2010Blue
        Me.dtDetailsJour.VisualStyleBase = C1.Win.C1Command.VisualStyle.Office2010Blue
        '
        'dtpPaiements
        '
        Me.dtpPaiements.Controls.Add(Me.pnlClotureAveugle)
        Me.dtpPaiements.Controls.Add(Me.fgPaiements)
        Me.dtpPaiements.Image = My.Resources.Resources.Caisse_16
        resources.ApplyResources(Me.dtpPaiements, "dtpPaiements")
        Me.dtpPaiements.Name = "dtpPaiements"
        '
        'pnlClotureAveugle
        '
        Me.pnlClotureAveugle.Controls.Add(Me.rtbClotureAveugle)
        Me.pnlClotureAveugle.Controls.Add(Me.lblErrorClotureAveugle)
        resources.ApplyResources(Me.pnlClotureAveugle, "pnlClotureAveugle")
        Me.pnlClotureAveugle.Name = "pnlClotureAveugle"
        '
        'rtbClotureAveugle
        '
        resources.ApplyResources(Me.rtbClotureAveugle, "rtbClotureAveugle")
        Me.rtbClotureAveugle.Name = "rtbClotureAveugle"
        '
        'lblErrorClotureAveugle
        '
        resources.ApplyResources(Me.lblErrorClotureAveugle, "lblErrorClotureAveugle")
        Me.lblErrorClotureAveugle.ForeColor = System.Drawing.Color.Red
        Me.lblErrorClotureAveugle.Name = "lblErrorClotureAveugle"
        '
        'dtpVendeurs
        '
        Me.dtpVendeurs.Controls.Add(Me.fgVendeurs)
        Me.dtpVendeurs.Image = My.Resources.Resources.vendeur_16
        resources.ApplyResources(Me.dtpVendeurs, "dtpVendeurs")
        Me.dtpVendeurs.Name = "dtpVendeurs"
        '
        'fgVendeurs
        '
        Me.fgVendeurs.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.fgVendeurs.AllowEditing = False
        Me.fgVendeurs.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        resources.ApplyResources(Me.fgVendeurs, "fgVendeurs")
        Me.fgVendeurs.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.fgVendeurs.HighLight = C1.Win.C1FlexGrid.HighLightEnum.WithFocus
        Me.fgVendeurs.Name = "fgVendeurs"
        Me.fgVendeurs.Rows.Count = 3
        Me.fgVendeurs.Rows.DefaultSize = 20
        Me.fgVendeurs.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.fgVendeurs.StyleInfo = resources.GetString("fgVendeurs.StyleInfo")
        '
        'dtpVentilation
        '
        Me.dtpVentilation.Controls.Add(Me.fgVentilationCateg)
        Me.dtpVentilation.Controls.Add(Me.fgVentilationFourn)
        Me.dtpVentilation.Controls.Add(Me.pnlVentilationSelect)
        Me.dtpVentilation.Image = My.Resources.Resources.categ_16
        resources.ApplyResources(Me.dtpVentilation, "dtpVentilation")
        Me.dtpVentilation.Name = "dtpVentilation"
        '
        'fgVentilationCateg
        '
        Me.fgVentilationCateg.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.fgVentilationCateg.AllowEditing = False
        Me.fgVentilationCateg.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        resources.ApplyResources(Me.fgVentilationCateg, "fgVentilationCateg")
        Me.fgVentilationCateg.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.fgVentilationCateg.HighLight = C1.Win.C1FlexGrid.HighLightEnum.WithFocus
        Me.fgVentilationCateg.Name = "fgVentilationCateg"
        Me.fgVentilationCateg.Rows.Count = 3
        Me.fgVentilationCateg.Rows.DefaultSize = 20
        Me.fgVentilationCateg.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.fgVentilationCateg.StyleInfo = resources.GetString("fgVentilationCateg.StyleInfo")
        '
        'fgVentilationFourn
        '
        Me.fgVentilationFourn.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.fgVentilationFourn.AllowEditing = False
        Me.fgVentilationFourn.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        resources.ApplyResources(Me.fgVentilationFourn, "fgVentilationFourn")
        Me.fgVentilationFourn.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.fgVentilationFourn.HighLight = C1.Win.C1FlexGrid.HighLightEnum.WithFocus
        Me.fgVentilationFourn.Name = "fgVentilationFourn"
        Me.fgVentilationFourn.Rows.Count = 3
        Me.fgVentilationFourn.Rows.DefaultSize = 20
        Me.fgVentilationFourn.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.fgVentilationFourn.StyleInfo = resources.GetString("fgVentilationFourn.StyleInfo")
        '
        'pnlVentilationSelect
        '
        Me.pnlVentilationSelect.Controls.Add(Me.rbVentilationCateg)
        Me.pnlVentilationSelect.Controls.Add(Me.rbVentilationFourn)
        resources.ApplyResources(Me.pnlVentilationSelect, "pnlVentilationSelect")
        Me.pnlVentilationSelect.Name = "pnlVentilationSelect"
        '
        'rbVentilationCateg
        '
        resources.ApplyResources(Me.rbVentilationCateg, "rbVentilationCateg")
        Me.rbVentilationCateg.Checked = True
        Me.rbVentilationCateg.Name = "rbVentilationCateg"
        Me.rbVentilationCateg.TabStop = True
        Me.rbVentilationCateg.UseVisualStyleBackColor = True
        '
        'rbVentilationFourn
        '
        resources.ApplyResources(Me.rbVentilationFourn, "rbVentilationFourn")
        Me.rbVentilationFourn.Name = "rbVentilationFourn"
        Me.rbVentilationFourn.UseVisualStyleBackColor = True
        '
        'dtpVentesAnnul
        '
        Me.dtpVentesAnnul.Controls.Add(Me.fgVteAnnul)
        Me.dtpVentesAnnul.Image = My.Resources.Resources.Caisse_Cancel_16
        resources.ApplyResources(Me.dtpVentesAnnul, "dtpVentesAnnul")
        Me.dtpVentesAnnul.Name = "dtpVentesAnnul"
        '
        'dtpDepenses
        '
        Me.dtpDepenses.Controls.Add(Me.fgDepenses)
        Me.dtpDepenses.Image = CType(resources.GetObject("dtpDepenses.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.dtpDepenses, "dtpDepenses")
        Me.dtpDepenses.Name = "dtpDepenses"
        '
        'btExportComptable
        '
        Me.btExportComptable.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.btExportComptable, "btExportComptable")
        Me.btExportComptable.Name = "btExportComptable"
        Me.btExportComptable.UseVisualStyleBackColor = False
        '
        'pnlDate
        '
        Me.pnlDate.Controls.Add(Me.lblTDate)
        Me.pnlDate.Controls.Add(Me.dtpDate)
        Me.pnlDate.Controls.Add(Me.btPrevCaisse)
        Me.pnlDate.Controls.Add(Me.btNextCaisse)
        resources.ApplyResources(Me.pnlDate, "pnlDate")
        Me.pnlDate.Name = "pnlDate"
        '
        'gbBoutonsBas
        '
        Me.gbBoutonsBas.Controls.Add(Me.btCloture)
        Me.gbBoutonsBas.Controls.Add(Me.btValidStats)
        Me.gbBoutonsBas.Controls.Add(Me.btExportComptable)
        resources.ApplyResources(Me.gbBoutonsBas, "gbBoutonsBas")
        Me.gbBoutonsBas.Name = "gbBoutonsBas"
        Me.gbBoutonsBas.TabStop = False
        '
        'lblComment
        '
        resources.ApplyResources(Me.lblComment, "lblComment")
        Me.lblComment.Name = "lblComment"
        '
        'btEditComment
        '
        Me.btEditComment.Image = My.Resources.Resources.Pen_16
        resources.ApplyResources(Me.btEditComment, "btEditComment")
        Me.btEditComment.Name = "btEditComment"
        Me.tTip.SetToolTip(Me.btEditComment, resources.GetString("btEditComment.ToolTip"))
        Me.btEditComment.UseVisualStyleBackColor = True
        '
        'lblTTVA
        '
        resources.ApplyResources(Me.lblTTVA, "lblTTVA")
        Me.lblTTVA.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblTTVA.Name = "lblTTVA"
        Me.tTip.SetToolTip(Me.lblTTVA, resources.GetString("lblTTVA.ToolTip"))
        '
        'lblTVA
        '
        resources.ApplyResources(Me.lblTVA, "lblTVA")
        Me.lblTVA.BackColor = System.Drawing.Color.Transparent
        Me.lblTVA.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblTVA.DataType = GetType(Double)
        Me.lblTVA.ForeColor = System.Drawing.Color.Black
        Me.lblTVA.Name = "lblTVA"
        Me.tTip.SetToolTip(Me.lblTVA, resources.GetString("lblTVA.ToolTip"))
        '
        'lblCaisseInvalide
        '
        resources.ApplyResources(Me.lblCaisseInvalide, "lblCaisseInvalide")
        Me.lblCaisseInvalide.ForeColor = System.Drawing.Color.Red
        Me.lblCaisseInvalide.Name = "lblCaisseInvalide"
        '
        'frmCaisseEdit
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer))
        Me.HelpIndex = Syvoza.slBase.HelpPage.Caisse
        Me.Name = "frmCaisseEdit"
        Me.gbResult.ResumeLayout(False)
        CType(Me.fgResult, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.szDialog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.szDialog.ResumeLayout(False)
        Me.szDialog.PerformLayout()
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtDetailArticles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.dtDetailArticles.ResumeLayout(False)
        Me.dtpListArticles.ResumeLayout(False)
        CType(Me.fgListArt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.dtpListVentes.ResumeLayout(False)
        CType(Me.szVentes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.szVentes.ResumeLayout(False)
        CType(Me.fgVentes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBasVente.ResumeLayout(False)
        Me.pnlBasVente.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.pbObsVente, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbReglement.ResumeLayout(False)
        Me.tlpnlPaiements.ResumeLayout(False)
        Me.tlpnlPaiements.PerformLayout()
        CType(Me.lblReglCarteCadeau, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblReglEsp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblReglChq, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblReglCC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblReglAvoir, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblReglAcompte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpnlVenteInfo.ResumeLayout(False)
        Me.tlpnlVenteInfo.PerformLayout()
        CType(Me.lblHeure, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblFidel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblVendeur, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbVentesTotaux.ResumeLayout(False)
        Me.tlpnlTotaux.ResumeLayout(False)
        Me.tlpnlTotaux.PerformLayout()
        CType(Me.lblRemisePourcent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPrixVente, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblRemise, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPrixVendu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.hScrollVente, System.ComponentModel.ISupportInitialize).EndInit()
        Me.dtpOptions.ResumeLayout(False)
        Me.dtpOptions.PerformLayout()
        Me.gbOptColMainCourante.ResumeLayout(False)
        Me.gpOptions.ResumeLayout(False)
        Me.dtpPrint.ResumeLayout(False)
        Me.gbPrintDirection.ResumeLayout(False)
        Me.gpPrintSelection.ResumeLayout(False)
        CType(Me.lblObjJour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblAvoirJour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCCJour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblChqJour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblEspJour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblRemiseJour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCAJour, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbRecap.ResumeLayout(False)
        Me.tlpnlRecap.ResumeLayout(False)
        Me.tlpnlRecap.PerformLayout()
        CType(Me.lblFondCaisseVeille, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDepJour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblFondCaisse, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbStat.ResumeLayout(False)
        Me.tlpnlStats.ResumeLayout(False)
        Me.tlpnlStats.PerformLayout()
        CType(Me.lblPceVenteJour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPiecesJourReel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPiecesJour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblVentesJour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblVentesJourReel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPanMoyJour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblMargeJour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fgPaiements, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fgDepenses, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fgVteAnnul, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DSCaisseJour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvCaisseListeArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtDetailsJour, System.ComponentModel.ISupportInitialize).EndInit()
        Me.dtDetailsJour.ResumeLayout(False)
        Me.dtpPaiements.ResumeLayout(False)
        Me.pnlClotureAveugle.ResumeLayout(False)
        Me.dtpVendeurs.ResumeLayout(False)
        CType(Me.fgVendeurs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.dtpVentilation.ResumeLayout(False)
        CType(Me.fgVentilationCateg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fgVentilationFourn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlVentilationSelect.ResumeLayout(False)
        Me.pnlVentilationSelect.PerformLayout()
        Me.dtpVentesAnnul.ResumeLayout(False)
        Me.dtpDepenses.ResumeLayout(False)
        Me.pnlDate.ResumeLayout(False)
        Me.pnlDate.PerformLayout()
        Me.gbBoutonsBas.ResumeLayout(False)
        CType(Me.lblTVA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
