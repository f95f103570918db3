Imports System.Data.Linq
Imports Syvoza.slBase
Imports Syvoza.slBase.con
Imports Syvoza.slBase.defs
Imports Syvoza.slCommun
Imports System.IO


Partial Public Class frmSaisieCB
    Inherits Syvoza.slBase.frmBaseDlg

  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSaisieCB))
    Me.gbDetArt = New System.Windows.Forms.GroupBox()
    Me.C1Sizer2 = New C1.Win.C1Sizer.C1Sizer()
    Me.lblObs = New System.Windows.Forms.Label()
    Me.lblObsT = New System.Windows.Forms.Label()
    Me.lblPAExp = New System.Windows.Forms.Label()
    Me.lblPAExpT = New System.Windows.Forms.Label()
    Me.lblFournArt = New System.Windows.Forms.Label()
    Me.lblCritT = New System.Windows.Forms.Label()
    Me.lblCatT = New System.Windows.Forms.Label()
    Me.lblCrit = New System.Windows.Forms.Label()
    Me.lblModeleT = New System.Windows.Forms.Label()
    Me.lblStockDest = New System.Windows.Forms.Label()
    Me.lblCoul = New System.Windows.Forms.Label()
    Me.lblStockDestT = New System.Windows.Forms.Label()
    Me.lblTail = New System.Windows.Forms.Label()
    Me.lblLongT = New System.Windows.Forms.Label()
    Me.lblCoulT = New System.Windows.Forms.Label()
    Me.lblLong = New System.Windows.Forms.Label()
    Me.lblTailT = New System.Windows.Forms.Label()
    Me.lblStockT = New System.Windows.Forms.Label()
    Me.lblFournArtT = New System.Windows.Forms.Label()
    Me.lblStock = New System.Windows.Forms.Label()
    Me.lblModele = New System.Windows.Forms.Label()
    Me.lblSCatT = New System.Windows.Forms.Label()
    Me.lblSCat = New System.Windows.Forms.Label()
    Me.lblCat = New System.Windows.Forms.Label()
    Me.fgSaisie = New C1.Win.C1FlexGrid.C1FlexGrid()
    Me.lblMagT = New System.Windows.Forms.Label()
    Me.lblMag = New System.Windows.Forms.Label()
    Me.lblFournT = New System.Windows.Forms.Label()
    Me.lblFourn = New System.Windows.Forms.Label()
    Me.btFillBon = New System.Windows.Forms.Button()
    Me.dvFourn = New C1.Data.C1DataView()
    Me.DSFourn = New C1.Data.C1DataSet()
    Me.btCancel = New System.Windows.Forms.Button()
    Me.chkVarQtt = New System.Windows.Forms.CheckBox()
    Me.btDelete = New System.Windows.Forms.Button()
    Me.rtbError = New System.Windows.Forms.RichTextBox()
    Me.lblDate = New System.Windows.Forms.Label()
    Me.lblNum = New System.Windows.Forms.Label()
    Me.lblRemise = New System.Windows.Forms.Label()
    Me.tbRemise = New C1.Win.C1Input.C1TextBox()
    Me.tbNum = New System.Windows.Forms.TextBox()
    Me.gbInfoBon = New System.Windows.Forms.GroupBox()
    Me.UcModeRetrocession1 = New Syvoza.slCommun.ucModeRetrocession()
    Me.dtpDateLivr = New C1.Win.C1Input.C1DateEdit()
    Me.lblDateLivr = New System.Windows.Forms.Label()
    Me.dtpDate = New C1.Win.C1Input.C1DateEdit()
    Me.lblMotif = New System.Windows.Forms.Label()
    Me.tbMotif = New System.Windows.Forms.TextBox()
    Me.btLoadFile = New System.Windows.Forms.Button()
    Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
    Me.C1Sizer1 = New C1.Win.C1Sizer.C1Sizer()
    Me.chkSaisiePrix = New System.Windows.Forms.CheckBox()
    Me.btColisNom = New System.Windows.Forms.Button()
    Me.btSaveTemp = New System.Windows.Forms.Button()
    Me.chkPointe = New System.Windows.Forms.CheckBox()
    Me.chkPrintEtiq = New System.Windows.Forms.CheckBox()
    Me.gbDetArt.SuspendLayout()
    CType(Me.C1Sizer2, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.C1Sizer2.SuspendLayout()
    CType(Me.fgSaisie, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.dvFourn, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.DSFourn, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.tbRemise, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.gbInfoBon.SuspendLayout()
    CType(Me.dtpDateLivr, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.dtpDate, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.C1Sizer1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.C1Sizer1.SuspendLayout()
    Me.SuspendLayout()
    '
    'gbDetArt
    '
    Me.gbDetArt.Controls.Add(Me.C1Sizer2)
    resources.ApplyResources(Me.gbDetArt, "gbDetArt")
    Me.gbDetArt.ForeColor = System.Drawing.Color.DarkBlue
    Me.gbDetArt.Name = "gbDetArt"
    Me.gbDetArt.TabStop = False
    '
    'C1Sizer2
    '
    Me.C1Sizer2.Controls.Add(Me.lblObs)
    Me.C1Sizer2.Controls.Add(Me.lblObsT)
    Me.C1Sizer2.Controls.Add(Me.lblPAExp)
    Me.C1Sizer2.Controls.Add(Me.lblPAExpT)
    Me.C1Sizer2.Controls.Add(Me.lblFournArt)
    Me.C1Sizer2.Controls.Add(Me.lblCritT)
    Me.C1Sizer2.Controls.Add(Me.lblCatT)
    Me.C1Sizer2.Controls.Add(Me.lblCrit)
    Me.C1Sizer2.Controls.Add(Me.lblModeleT)
    Me.C1Sizer2.Controls.Add(Me.lblStockDest)
    Me.C1Sizer2.Controls.Add(Me.lblCoul)
    Me.C1Sizer2.Controls.Add(Me.lblStockDestT)
    Me.C1Sizer2.Controls.Add(Me.lblTail)
    Me.C1Sizer2.Controls.Add(Me.lblLongT)
    Me.C1Sizer2.Controls.Add(Me.lblCoulT)
    Me.C1Sizer2.Controls.Add(Me.lblLong)
    Me.C1Sizer2.Controls.Add(Me.lblTailT)
    Me.C1Sizer2.Controls.Add(Me.lblStockT)
    Me.C1Sizer2.Controls.Add(Me.lblFournArtT)
    Me.C1Sizer2.Controls.Add(Me.lblStock)
    Me.C1Sizer2.Controls.Add(Me.lblModele)
    Me.C1Sizer2.Controls.Add(Me.lblSCatT)
    Me.C1Sizer2.Controls.Add(Me.lblSCat)
    Me.C1Sizer2.Controls.Add(Me.lblCat)
    resources.ApplyResources(Me.C1Sizer2, "C1Sizer2")
    Me.C1Sizer2.GridDefinition = resources.GetString("C1Sizer2.GridDefinition")
    Me.C1Sizer2.Name = "C1Sizer2"
    Me.C1Sizer2.SplitterWidth = 1
    Me.C1Sizer2.TabStop = False
    '
    'lblObs
    '
    resources.ApplyResources(Me.lblObs, "lblObs")
    Me.lblObs.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblObs.Name = "lblObs"
    '
    'lblObsT
    '
    resources.ApplyResources(Me.lblObsT, "lblObsT")
    Me.lblObsT.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblObsT.Name = "lblObsT"
    '
    'lblPAExp
    '
    resources.ApplyResources(Me.lblPAExp, "lblPAExp")
    Me.lblPAExp.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblPAExp.Name = "lblPAExp"
    '
    'lblPAExpT
    '
    resources.ApplyResources(Me.lblPAExpT, "lblPAExpT")
    Me.lblPAExpT.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblPAExpT.Name = "lblPAExpT"
    '
    'lblFournArt
    '
    resources.ApplyResources(Me.lblFournArt, "lblFournArt")
    Me.lblFournArt.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblFournArt.Name = "lblFournArt"
    '
    'lblCritT
    '
    resources.ApplyResources(Me.lblCritT, "lblCritT")
    Me.lblCritT.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblCritT.Name = "lblCritT"
    '
    'lblCatT
    '
    resources.ApplyResources(Me.lblCatT, "lblCatT")
    Me.lblCatT.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblCatT.Name = "lblCatT"
    '
    'lblCrit
    '
    resources.ApplyResources(Me.lblCrit, "lblCrit")
    Me.lblCrit.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblCrit.Name = "lblCrit"
    '
    'lblModeleT
    '
    resources.ApplyResources(Me.lblModeleT, "lblModeleT")
    Me.lblModeleT.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblModeleT.Name = "lblModeleT"
    '
    'lblStockDest
    '
    resources.ApplyResources(Me.lblStockDest, "lblStockDest")
    Me.lblStockDest.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblStockDest.Name = "lblStockDest"
    '
    'lblCoul
    '
    resources.ApplyResources(Me.lblCoul, "lblCoul")
    Me.lblCoul.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblCoul.Name = "lblCoul"
    '
    'lblStockDestT
    '
    resources.ApplyResources(Me.lblStockDestT, "lblStockDestT")
    Me.lblStockDestT.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblStockDestT.Name = "lblStockDestT"
    '
    'lblTail
    '
    resources.ApplyResources(Me.lblTail, "lblTail")
    Me.lblTail.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblTail.Name = "lblTail"
    '
    'lblLongT
    '
    resources.ApplyResources(Me.lblLongT, "lblLongT")
    Me.lblLongT.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblLongT.Name = "lblLongT"
    '
    'lblCoulT
    '
    resources.ApplyResources(Me.lblCoulT, "lblCoulT")
    Me.lblCoulT.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblCoulT.Name = "lblCoulT"
    '
    'lblLong
    '
    resources.ApplyResources(Me.lblLong, "lblLong")
    Me.lblLong.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblLong.Name = "lblLong"
    '
    'lblTailT
    '
    resources.ApplyResources(Me.lblTailT, "lblTailT")
    Me.lblTailT.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblTailT.Name = "lblTailT"
    '
    'lblStockT
    '
    resources.ApplyResources(Me.lblStockT, "lblStockT")
    Me.lblStockT.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblStockT.Name = "lblStockT"
    '
    'lblFournArtT
    '
    resources.ApplyResources(Me.lblFournArtT, "lblFournArtT")
    Me.lblFournArtT.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblFournArtT.Name = "lblFournArtT"
    '
    'lblStock
    '
    resources.ApplyResources(Me.lblStock, "lblStock")
    Me.lblStock.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblStock.Name = "lblStock"
    '
    'lblModele
    '
    resources.ApplyResources(Me.lblModele, "lblModele")
    Me.lblModele.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblModele.Name = "lblModele"
    '
    'lblSCatT
    '
    resources.ApplyResources(Me.lblSCatT, "lblSCatT")
    Me.lblSCatT.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblSCatT.Name = "lblSCatT"
    '
    'lblSCat
    '
    resources.ApplyResources(Me.lblSCat, "lblSCat")
    Me.lblSCat.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblSCat.Name = "lblSCat"
    '
    'lblCat
    '
    resources.ApplyResources(Me.lblCat, "lblCat")
    Me.lblCat.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblCat.Name = "lblCat"
    '
    'fgSaisie
    '
    Me.fgSaisie.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
    Me.fgSaisie.AutoClipboard = True
    resources.ApplyResources(Me.fgSaisie, "fgSaisie")
    Me.fgSaisie.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
    Me.fgSaisie.Name = "fgSaisie"
    Me.fgSaisie.Rows.Count = 29
    Me.fgSaisie.Rows.DefaultSize = 17
    Me.fgSaisie.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
    Me.fgSaisie.StyleInfo = resources.GetString("fgSaisie.StyleInfo")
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
    'lblFourn
    '
    Me.lblFourn.ForeColor = System.Drawing.SystemColors.ControlText
    resources.ApplyResources(Me.lblFourn, "lblFourn")
    Me.lblFourn.Name = "lblFourn"
    '
    'btFillBon
    '
    resources.ApplyResources(Me.btFillBon, "btFillBon")
    Me.btFillBon.Name = "btFillBon"
    '
    'dvFourn
    '
    Me.dvFourn.AllowDelete = False
    Me.dvFourn.BindingContextCtrl = Me
    Me.dvFourn.DataSet = Me.DSFourn
    Me.dvFourn.ReadOnly = True
    Me.dvFourn.Sort = "raison_sociale"
    Me.dvFourn.TableName = ""
    Me.dvFourn.TableViewName = "FournMagSimple"
    '
    'DSFourn
    '
    Me.DSFourn.BindingContextCtrl = Me
    Me.DSFourn.DataLibrary = "slDataLibrary"
    Me.DSFourn.DataLibraryUrl = ""
    Me.DSFourn.DataSetDef = "DSFournSimple"
    Me.DSFourn.FillOnRequest = False
    Me.DSFourn.Locale = New System.Globalization.CultureInfo("fr-FR")
    Me.DSFourn.Name = "DSFourn"
    Me.DSFourn.SchemaClassName = "Syvoza.slDataLibrary.DataClass"
    Me.DSFourn.SchemaDef = Nothing
    '
    'btCancel
    '
    Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    resources.ApplyResources(Me.btCancel, "btCancel")
    Me.btCancel.Name = "btCancel"
    '
    'chkVarQtt
    '
    Me.chkVarQtt.Checked = True
    Me.chkVarQtt.CheckState = System.Windows.Forms.CheckState.Checked
    resources.ApplyResources(Me.chkVarQtt, "chkVarQtt")
    Me.chkVarQtt.Name = "chkVarQtt"
    '
    'btDelete
    '
    resources.ApplyResources(Me.btDelete, "btDelete")
    Me.btDelete.Name = "btDelete"
    '
    'rtbError
    '
    Me.rtbError.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.rtbError.Cursor = System.Windows.Forms.Cursors.Arrow
    resources.ApplyResources(Me.rtbError, "rtbError")
    Me.rtbError.ForeColor = System.Drawing.Color.Brown
    Me.rtbError.Name = "rtbError"
    Me.rtbError.ReadOnly = True
    Me.rtbError.TabStop = False
    '
    'lblDate
    '
    Me.lblDate.ForeColor = System.Drawing.SystemColors.ControlText
    resources.ApplyResources(Me.lblDate, "lblDate")
    Me.lblDate.Name = "lblDate"
    '
    'lblNum
    '
    Me.lblNum.ForeColor = System.Drawing.SystemColors.ControlText
    resources.ApplyResources(Me.lblNum, "lblNum")
    Me.lblNum.Name = "lblNum"
    '
    'lblRemise
    '
    resources.ApplyResources(Me.lblRemise, "lblRemise")
    Me.lblRemise.ForeColor = System.Drawing.SystemColors.ControlText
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
    'gbInfoBon
    '
    Me.gbInfoBon.Controls.Add(Me.UcModeRetrocession1)
    Me.gbInfoBon.Controls.Add(Me.dtpDateLivr)
    Me.gbInfoBon.Controls.Add(Me.lblDateLivr)
    Me.gbInfoBon.Controls.Add(Me.dtpDate)
    Me.gbInfoBon.Controls.Add(Me.lblNum)
    Me.gbInfoBon.Controls.Add(Me.tbNum)
    Me.gbInfoBon.Controls.Add(Me.lblDate)
    Me.gbInfoBon.Controls.Add(Me.lblRemise)
    Me.gbInfoBon.Controls.Add(Me.tbRemise)
    resources.ApplyResources(Me.gbInfoBon, "gbInfoBon")
    Me.gbInfoBon.Name = "gbInfoBon"
    Me.gbInfoBon.TabStop = False
    '
    'UcModeRetrocession1
    '
    resources.ApplyResources(Me.UcModeRetrocession1, "UcModeRetrocession1")
    Me.UcModeRetrocession1.ModeUtilisation = Syvoza.slCommun.ucModeRetrocession.ModeUtilisationRetro.SaisieBon
    Me.UcModeRetrocession1.Name = "UcModeRetrocession1"
    Me.UcModeRetrocession1.SelectedTypeRetro = Syvoza.slBase.TypeRetro.Aucun
    '
    'dtpDateLivr
    '
    Me.dtpDateLivr.AutoOpen = False
    resources.ApplyResources(Me.dtpDateLivr, "dtpDateLivr")
    Me.dtpDateLivr.Calendar.Font = CType(resources.GetObject("dtpDateLivr.Calendar.Font"), System.Drawing.Font)
    Me.dtpDateLivr.Calendar.ShowClearButton = False
    Me.dtpDateLivr.Calendar.ShowToday = True
    Me.dtpDateLivr.Calendar.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Black
    Me.dtpDateLivr.Calendar.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Black
    Me.dtpDateLivr.ImagePadding = New System.Windows.Forms.Padding(0)
    Me.dtpDateLivr.Name = "dtpDateLivr"
    '
    'lblDateLivr
    '
    Me.lblDateLivr.ForeColor = System.Drawing.SystemColors.ControlText
    resources.ApplyResources(Me.lblDateLivr, "lblDateLivr")
    Me.lblDateLivr.Name = "lblDateLivr"
    '
    'dtpDate
    '
    Me.dtpDate.AutoOpen = False
    resources.ApplyResources(Me.dtpDate, "dtpDate")
    Me.dtpDate.Calendar.Font = CType(resources.GetObject("dtpDate.Calendar.Font"), System.Drawing.Font)
    Me.dtpDate.Calendar.ShowClearButton = False
    Me.dtpDate.Calendar.ShowToday = True
    Me.dtpDate.Calendar.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Black
    Me.dtpDate.Calendar.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Black
    Me.dtpDate.ImagePadding = New System.Windows.Forms.Padding(0)
    Me.dtpDate.Name = "dtpDate"
    '
    'lblMotif
    '
    Me.lblMotif.ForeColor = System.Drawing.SystemColors.ControlText
    resources.ApplyResources(Me.lblMotif, "lblMotif")
    Me.lblMotif.Name = "lblMotif"
    '
    'tbMotif
    '
    resources.ApplyResources(Me.tbMotif, "tbMotif")
    Me.tbMotif.Name = "tbMotif"
    '
    'btLoadFile
    '
    resources.ApplyResources(Me.btLoadFile, "btLoadFile")
    Me.btLoadFile.Name = "btLoadFile"
    '
    'C1Sizer1
    '
    Me.C1Sizer1.Controls.Add(Me.chkSaisiePrix)
    Me.C1Sizer1.Controls.Add(Me.btColisNom)
    Me.C1Sizer1.Controls.Add(Me.btSaveTemp)
    Me.C1Sizer1.Controls.Add(Me.chkPointe)
    Me.C1Sizer1.Controls.Add(Me.chkPrintEtiq)
    Me.C1Sizer1.Controls.Add(Me.gbInfoBon)
    Me.C1Sizer1.Controls.Add(Me.lblMag)
    Me.C1Sizer1.Controls.Add(Me.btLoadFile)
    Me.C1Sizer1.Controls.Add(Me.gbDetArt)
    Me.C1Sizer1.Controls.Add(Me.lblMotif)
    Me.C1Sizer1.Controls.Add(Me.lblFourn)
    Me.C1Sizer1.Controls.Add(Me.tbMotif)
    Me.C1Sizer1.Controls.Add(Me.lblFournT)
    Me.C1Sizer1.Controls.Add(Me.chkVarQtt)
    Me.C1Sizer1.Controls.Add(Me.lblMagT)
    Me.C1Sizer1.Controls.Add(Me.fgSaisie)
    Me.C1Sizer1.Controls.Add(Me.btFillBon)
    Me.C1Sizer1.Controls.Add(Me.rtbError)
    Me.C1Sizer1.Controls.Add(Me.btCancel)
    Me.C1Sizer1.Controls.Add(Me.btDelete)
    resources.ApplyResources(Me.C1Sizer1, "C1Sizer1")
    Me.C1Sizer1.GridDefinition = resources.GetString("C1Sizer1.GridDefinition")
    Me.C1Sizer1.Name = "C1Sizer1"
    Me.C1Sizer1.SplitterWidth = 1
    Me.C1Sizer1.TabStop = False
    '
    'chkSaisiePrix
    '
    Me.chkSaisiePrix.Checked = True
    Me.chkSaisiePrix.CheckState = System.Windows.Forms.CheckState.Checked
    resources.ApplyResources(Me.chkSaisiePrix, "chkSaisiePrix")
    Me.chkSaisiePrix.Name = "chkSaisiePrix"
    '
    'btColisNom
    '
    resources.ApplyResources(Me.btColisNom, "btColisNom")
    Me.btColisNom.Name = "btColisNom"
    '
    'btSaveTemp
    '
    resources.ApplyResources(Me.btSaveTemp, "btSaveTemp")
    Me.btSaveTemp.Name = "btSaveTemp"
    '
    'chkPointe
    '
    Me.chkPointe.Checked = True
    Me.chkPointe.CheckState = System.Windows.Forms.CheckState.Checked
    resources.ApplyResources(Me.chkPointe, "chkPointe")
    Me.chkPointe.Name = "chkPointe"
    Me.tTip.SetToolTip(Me.chkPointe, resources.GetString("chkPointe.ToolTip"))
    '
    'chkPrintEtiq
    '
    Me.chkPrintEtiq.Checked = True
    Me.chkPrintEtiq.CheckState = System.Windows.Forms.CheckState.Checked
    resources.ApplyResources(Me.chkPrintEtiq, "chkPrintEtiq")
    Me.chkPrintEtiq.Name = "chkPrintEtiq"
    '
    'frmSaisieCB
    '
    resources.ApplyResources(Me, "$this")
    Me.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
    Me.Controls.Add(Me.C1Sizer1)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
    Me.Name = "frmSaisieCB"
    Me.VisualStyleHolder = C1.Win.C1Ribbon.VisualStyle.Office2007Blue
    Me.gbDetArt.ResumeLayout(False)
    CType(Me.C1Sizer2, System.ComponentModel.ISupportInitialize).EndInit()
    Me.C1Sizer2.ResumeLayout(False)
    CType(Me.fgSaisie, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.dvFourn, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.DSFourn, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.tbRemise, System.ComponentModel.ISupportInitialize).EndInit()
    Me.gbInfoBon.ResumeLayout(False)
    Me.gbInfoBon.PerformLayout()
    CType(Me.dtpDateLivr, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.dtpDate, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.C1Sizer1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.C1Sizer1.ResumeLayout(False)
    Me.C1Sizer1.PerformLayout()
    Me.ResumeLayout(False)

  End Sub

#Region "Propriétés publiques"

#Region "Propriétés publiques utilisées lorsque ouverture automatique (load file, ouverture depuis bons à pointer réception...)"
  ''' <summary>
  ''' Set by the caller before showing the form when it opens automatically, as from a loaded file
  ''' or a reception to check off.
  ''' </summary>
  Public Property IdMag() As Int32
    Get
      ' The getter and setter only pass the value through _IdMag, with no check, so zero or a
      ' negative id is stored as given and is not rejected here.
      Return _IdMag
    End Get
    Set(ByVal Value As Int32)
      _IdMag = Value
    End Set
  End Property

  Public Property IdDest() As Int32
    Get
      Return _IdDest
    End Get
    Set(ByVal Value As Int32)
      ' Stored unchanged, like IdMag; nothing in this accessor ties the two ids together or checks
      ' them against each other.
      _IdDest = Value
    End Set
  End Property

  Public Property CodeFileName() As String
    Get
      Return _CodeFileName
    End Get
    Set(ByVal Value As String)
      ' The setter keeps the string as given and does not check the path or whether any file
      ' exists there.
      _CodeFileName = Value
    End Set
  End Property

  Public Property InitialTypeRetro() As TypeRetro
    Get
      Return _InitialTypeRetro
    End Get
    Set(ByVal Value As TypeRetro)
      _InitialTypeRetro = Value
    End Set
  End Property

  Public Property MargeRetro() As Double
    Get
      Return _MargeRetro
    End Get
    Set(ByVal Value As Double)
      ' Any Double is accepted, including negative or very large margins, because the setter does
      ' no range check.
      _MargeRetro = Value
    End Set
  End Property

  Public Property AutoValidation() As Boolean
    Get
      Return _AutoValidation
    End Get
    Set(ByVal Value As Boolean)
      ' Only the flag is stored here; setting it does not start any validation by itself.
      _AutoValidation = Value
    End Set
  End Property

  ''' <summary>
  ''' Backed by tbMotif itself rather than a field, so a value set before the form opens is what the
  ''' user sees and can edit.
  ''' </summary>
  Public Property Motif() As String
    Get
      Return tbMotif.Text
    End Get
    Set(ByVal Value As String)
      tbMotif.Text = Value
    End Set
  End Property

  Public Property UpdateStatA() As Boolean
    Get
      Return _UpdateStatA
    End Get
    Set(ByVal Value As Boolean)
      _UpdateStatA = Value
    End Set
  End Property

#End Region

#Region "Propriétés pour gérer les différents modes : CR/FCT client, sortie stock, retro.c, retro f.v"
  ''' <summary>
  ''' Each of these mode properties is recomputed from typeDeBon on every read, so a change to the
  ''' bon type takes effect at once without any flag to reset.
  ''' </summary>
  Private ReadOnly Property SortieStockMode() As Boolean
    Get
      Return IsTypeBonSortieStock(typeDeBon)
    End Get
  End Property

  Private ReadOnly Property ClientMode() As Boolean
    Get
      Return IsTypeBonClient(typeDeBon)
    End Get
  End Property

  ''' <summary>
  ''' Unlike the neighbouring mode properties, this one compares TypeBon values directly instead of
  ''' calling an IsTypeBon helper.
  ''' </summary>
  Private ReadOnly Property RetroMode() As Boolean
    Get
      ' Only the two demand types count as retro mode; every other TypeBon value is not.
      Return typeDeBon = TypeBon.BonDemandeExternes OrElse typeDeBon = TypeBon.BonDemandeInternes
    End Get
  End Property
#End Region

#Region "Propriétés divers : command, champ PA, print étiq, pointe"
  Private ReadOnly Property CommandeMode() As Boolean
    Get
      Return IsTypeBonCommande(typeDeBon)
    End Get
  End Property

  ''' <summary>
  ''' For example, with typeDeBon = BonRéception the property returns "dernierPA", while with
  ''' BonDemandeInternes it returns "pam".
  ''' </summary>
  Private ReadOnly Property PAFieldName() As String
    Get
      ' Only orders, receptions, client invoices and supplier returns read "dernierPA"; every
      ' other bon type, including any new TypeBon value, falls back to "pam".
      Return If(typeDeBon = TypeBon.BonCommande OrElse typeDeBon = TypeBon.BonRéception OrElse typeDeBon = TypeBon.clifct OrElse typeDeBon = TypeBon.BonRetourFournisseur, "dernierPA", "pam")
    End Get
  End Property

  Private ReadOnly Property CanPrintEtiq() As Boolean
    Get
      ' clifct and BonNC are excluded by name, so turning them off does not depend on
      ' IsTypeBonClient covering them.
      Return Not ClientMode AndAlso typeDeBon <> TypeBon.clifct AndAlso typeDeBon <> TypeBon.BonNC
    End Get
  End Property

  ''' <summary>
  ''' This reads typeBL rather than typeDeBon, so it can change independently of the mode properties
  ''' above.
  ''' </summary>
  Private ReadOnly Property CanPointe() As Boolean
    Get
      ' Check-off needs both a reception delivery type and a poste where IsCentral is true; either
      ' one alone leaves it off.
      Return typeBL = TypeBonLivraison.Reception AndAlso MyPoste.IsCentral
    End Get
  End Property
#End Region

#Region "Propriétés retournées à la fermeture de la fiche, permettant d'avoir un résultat sur l'enregistrement"

  ''' <summary>
  ''' Only the form can set this; callers read it after closing to learn whether the save went
  ''' through.
  ''' </summary>
  Public Property SuccessfullySaved() As Boolean
    Get
      Return _successfullySaved
    End Get
    Private Set(ByVal Value As Boolean)
      _successfullySaved = Value
    End Set
  End Property

  ''' <summary>
  ''' Unlike SuccessfullySaved and IdBon, the setter is public, so code outside the form can also
  ''' overwrite the total.
  ''' </summary>
  Public Property TotalBon() As Double
    Get
      Return _TotalBon
    End Get
    Set(ByVal Value As Double)
      _TotalBon = Value
    End Set
  End Property

  ''' <summary>
  ''' Held as Decimal, while TotalBon is a Double, so the quantity and the total do not share one
  ''' numeric type.
  ''' </summary>
  Public Property QteBon() As Decimal
    Get
      Return _QteBon
    End Get
    Set(ByVal Value As Decimal)
      _QteBon = Value
    End Set
  End Property

  Public ReadOnly Property NumBon() As String
    Get
      ' Read straight from tbNum, so it returns whatever is typed, whether or not the bon was
      ' saved.
      Return tbNum.Text
    End Get
  End Property

  ''' <summary>
  ''' The setter is private, so only code in this form can assign the id; callers only read it.
  ''' </summary>
  Public Property IdBon() As Int32
    Get
      Return _idBon
    End Get
    Private Set(ByVal Value As Int32)
      _idBon = Value
    End Set
  End Property

#End Region

#End Region

End Class
