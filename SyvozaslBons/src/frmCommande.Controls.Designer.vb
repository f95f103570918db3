Partial Class frmCommande
    Inherits slBase.frmBaseDlg

    Friend WithEvents DSSaisieBC As C1.Data.C1DataSet
    Friend WithEvents dvBonCommande As C1.Data.C1DataView
    Friend WithEvents dvLigneCom As C1.Data.C1DataView
    Friend WithEvents DSSaisieBL As C1.Data.C1DataSet
    Friend WithEvents dvBonLivr As C1.Data.C1DataView
    Friend WithEvents dvLigneLivr As C1.Data.C1DataView
    Friend WithEvents DSFourn As C1.Data.C1DataSet
    Friend WithEvents dvFourn As C1.Data.C1DataView
    Friend WithEvents DSSaisieBon As C1.Data.C1DataSet
    Friend WithEvents dvArtMod2 As C1.Data.C1DataView
    Friend WithEvents dvArt2 As C1.Data.C1DataView
    Friend WithEvents dvArtModRetro As C1.Data.C1DataView
    Protected Friend WithEvents C1Sizer1 As C1.Win.C1Sizer.C1Sizer
    Friend WithEvents tcCommande As C1.Win.C1Command.C1DockingTab
    Friend WithEvents tpInfo As C1.Win.C1Command.C1DockingTabPage
    Protected Friend WithEvents C1Sizer3 As C1.Win.C1Sizer.C1Sizer
    Protected Friend WithEvents chkPrintBon As System.Windows.Forms.CheckBox
    Protected Friend WithEvents lblMagT As System.Windows.Forms.Label
    Protected Friend WithEvents lblMag As System.Windows.Forms.Label
    Protected Friend WithEvents lblFournT As System.Windows.Forms.Label
    Protected Friend WithEvents chkEtiq As System.Windows.Forms.CheckBox
    Protected Friend WithEvents gbRecap As System.Windows.Forms.GroupBox
    Protected Friend WithEvents C1Sizer5 As C1.Win.C1Sizer.C1Sizer
    Friend WithEvents pnMag As System.Windows.Forms.Panel
    Friend WithEvents lbMagasins As System.Windows.Forms.ListBox
    Friend WithEvents lblMagList As System.Windows.Forms.Label
    Friend WithEvents btDelLine As System.Windows.Forms.Button
    Protected Friend WithEvents pnTotaux As System.Windows.Forms.Panel
    Protected Friend WithEvents lblQtt As C1.Win.C1Input.C1Label
    Protected Friend WithEvents lblTMontant As System.Windows.Forms.Label
    Protected Friend WithEvents lblTQTT As System.Windows.Forms.Label
    Protected Friend WithEvents lblTotal As C1.Win.C1Input.C1Label
    Protected Friend WithEvents fgRecap As C1.Win.C1FlexGrid.C1FlexGrid
    Protected Friend WithEvents btValidTout As System.Windows.Forms.Button
    Protected Friend WithEvents lblFourn As System.Windows.Forms.Label
    Protected Friend WithEvents gbInfo As System.Windows.Forms.GroupBox
    Protected Friend WithEvents C1Sizer4 As C1.Win.C1Sizer.C1Sizer
    Protected Friend WithEvents lblDateRegl As System.Windows.Forms.Label
    Protected Friend WithEvents lblDateLivr As System.Windows.Forms.Label
    Protected Friend WithEvents lblNumero As System.Windows.Forms.Label
    Protected Friend WithEvents lblRemise As System.Windows.Forms.Label
    Protected Friend WithEvents tbRemise As C1.Win.C1Input.C1TextBox
    Protected Friend WithEvents tbNum As System.Windows.Forms.TextBox
    Protected Friend WithEvents lblDate As System.Windows.Forms.Label
    Protected Friend WithEvents tbObs As System.Windows.Forms.TextBox
    Protected Friend WithEvents lblObs As System.Windows.Forms.Label
    Protected Friend WithEvents dtpDate As C1.Win.C1Input.C1DateEdit
    Friend WithEvents dtpDateLivr As C1.Win.C1Input.C1DateEdit
    Friend WithEvents dtpDateRegl As C1.Win.C1Input.C1DateEdit
    Friend WithEvents tpEntreeLigne As C1.Win.C1Command.C1DockingTabPage
    Protected Friend WithEvents C1Sizer2 As C1.Win.C1Sizer.C1Sizer
    Friend WithEvents modelFilter As ucModelFilter2
    Protected Friend WithEvents pnBas As System.Windows.Forms.Panel
    Protected Friend WithEvents cbDisplayType As ComboBox
    Protected Friend WithEvents lblDisplay As Label
    Protected Friend WithEvents lblMissingArt As Label
    Protected Friend WithEvents btCancelEdit As Button
    Protected Friend WithEvents btAddToRecap As Button
    Protected Friend WithEvents ucCTLBon1 As ucCTLBonSaisie
    Protected Friend WithEvents UcSaisieArt2 As ucSaisieArt
    Protected Friend WithEvents btAnnuler As Button
End Class
