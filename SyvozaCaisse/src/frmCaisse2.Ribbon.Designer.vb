Imports C1.Win.C1Ribbon

Partial Class frmCaisse2
    Inherits Syvoza.slCommun.frmMain

    Friend WithEvents cxTimer As System.Windows.Forms.Timer
    Friend WithEvents C1Ribbon1 As C1.Win.C1Ribbon.C1Ribbon
    Friend WithEvents RibbonApplicationMenu1 As C1.Win.C1Ribbon.RibbonApplicationMenu
    Friend WithEvents RibbonConfigToolBar1 As C1.Win.C1Ribbon.RibbonConfigToolBar
    Friend WithEvents RibbonQat1 As C1.Win.C1Ribbon.RibbonQat
    Friend WithEvents rbTabCaisse As C1.Win.C1Ribbon.RibbonTab
    Friend WithEvents rbGrpCaisseSaisie As C1.Win.C1Ribbon.RibbonGroup
    Friend WithEvents BackgroundPicture As System.Windows.Forms.PictureBox
    Friend WithEvents pnlBas As System.Windows.Forms.Panel
    Friend WithEvents pbBasLeft As System.Windows.Forms.PictureBox
    Friend WithEvents pbBasRight As System.Windows.Forms.PictureBox
    Friend WithEvents pbCaisse As System.Windows.Forms.PictureBox
    Friend WithEvents gbSeparator As System.Windows.Forms.GroupBox
    Friend WithEvents rbTabBons As C1.Win.C1Ribbon.RibbonTab
    Friend WithEvents rbGrpBonsSaisieFourn As C1.Win.C1Ribbon.RibbonGroup
    Friend WithEvents rbTabStocks As C1.Win.C1Ribbon.RibbonTab
    Friend WithEvents rbTabTools As C1.Win.C1Ribbon.RibbonTab
    Friend WithEvents mnuSaisieVente As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents mnuCaisseQuickRecap As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents mnuCaisseRecap As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents mnuCaisseQuickRecapPrevious As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents mnuSaisieAcompte As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents mnuSaisieVenteDiff As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents RibbonSeparator1 As C1.Win.C1Ribbon.RibbonSeparator
    Friend WithEvents rbGrpCaisseRecherche As C1.Win.C1Ribbon.RibbonGroup
    Friend WithEvents rbGrpCaisseRecap As C1.Win.C1Ribbon.RibbonGroup
    Friend WithEvents mnuCaisseSortie As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents RibbonSeparator3 As C1.Win.C1Ribbon.RibbonSeparator
    Friend WithEvents mnuConsultAcomptes As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents mnuConsultAvoirs As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents RibbonSeparator2 As C1.Win.C1Ribbon.RibbonSeparator
    Friend WithEvents mnuConsultSortiesCaisse As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents mnuSaisieBC As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents mnuSaisieBL As C1.Win.C1Ribbon.RibbonButton

    Friend WithEvents mnuSaisieLivraisonDeCommande As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents RibbonSeparator4 As C1.Win.C1Ribbon.RibbonSeparator
    Friend WithEvents RibbonSeparator5 As C1.Win.C1Ribbon.RibbonSeparator
    Friend WithEvents mnuSaisieBR As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents rbGrpBonsConsultFourn As C1.Win.C1Ribbon.RibbonGroup
    Friend WithEvents mnuConsultBC As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents mnuConsultBL As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents rbGrpStockChange As C1.Win.C1Ribbon.RibbonGroup
    Friend WithEvents rbGrpConfig As C1.Win.C1Ribbon.RibbonGroup
    Friend WithEvents cmd_Help As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents rbGrpStockConsult As C1.Win.C1Ribbon.RibbonGroup
    Friend WithEvents mnuStockDetail As C1.Win.C1Ribbon.RibbonButton

    Friend WithEvents mnuStockConsultArt As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents mnuStockConsultMod As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents mnuStockRepart As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents mnuStockCreaMod As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents mnuStockCreaRef As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents RibbonSeparator8 As C1.Win.C1Ribbon.RibbonSeparator
    Friend WithEvents mnuStockSortieMod As C1.Win.C1Ribbon.RibbonButton

    Friend WithEvents mnuStockSortieRef As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents mnuOptPrefs As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents mnuOptMail As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents mnuOptNewMail As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents RibbonSeparator11 As C1.Win.C1Ribbon.RibbonSeparator
    Friend WithEvents mnuOptLevel As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents mnuOptSync As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents rbGrpAide As C1.Win.C1Ribbon.RibbonGroup
    Friend WithEvents mnuHelpContents As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents mnuHelpAbout As C1.Win.C1Ribbon.RibbonButton

    Friend WithEvents RibbonSeparator14 As C1.Win.C1Ribbon.RibbonSeparator
End Class
