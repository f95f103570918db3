Imports C1.Win.C1Input
Imports C1.Win.C1Command
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Chart
Imports C1.Win.C1Sizer
Imports System.Windows.Forms
Partial Public Class frmCaisseEdit
    Inherits slBaseGrid.frmBaseRech

    Friend WithEvents dtpDate As C1DateEdit
    Friend WithEvents dtDetailArticles As C1.Win.C1Command.C1DockingTab
    Friend WithEvents dtpListArticles As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents fgListArt As CustomMergeFlex
    Friend WithEvents dtpListVentes As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents szVentes As C1.Win.C1Sizer.C1Sizer
    Friend WithEvents btAddVente As System.Windows.Forms.Button
    Friend WithEvents btDetaxeTicket As System.Windows.Forms.Button
    Friend WithEvents lblFidel As C1.Win.C1Input.C1Label
    Friend WithEvents lblTFidel As System.Windows.Forms.Label
    Friend WithEvents lblTicketChanged As System.Windows.Forms.Label
    Friend WithEvents lblAcompte As System.Windows.Forms.Label
    Friend WithEvents lblCurVente As System.Windows.Forms.Label
    Friend WithEvents lblTotVentes As System.Windows.Forms.Label
    Friend WithEvents hScrollVente As System.Windows.Forms.TrackBar
    Friend WithEvents fgVentes As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents lblTVendeur As System.Windows.Forms.Label
    Friend WithEvents lblVendeur As C1.Win.C1Input.C1Label
    Friend WithEvents lblTHeure As System.Windows.Forms.Label
    Friend WithEvents gbVentesTotaux As System.Windows.Forms.GroupBox
    Friend WithEvents lblRemisePourcent As C1.Win.C1Input.C1Label
    Friend WithEvents lblTRemise As System.Windows.Forms.Label
    Friend WithEvents lblTPVendu As System.Windows.Forms.Label
    Friend WithEvents lblPrixVente As C1.Win.C1Input.C1Label
    Friend WithEvents lblRemise As C1.Win.C1Input.C1Label
    Friend WithEvents lblTPVente As System.Windows.Forms.Label
    Friend WithEvents lblPrixVendu As C1.Win.C1Input.C1Label
    Friend WithEvents lblCanceled As System.Windows.Forms.Label
    Friend WithEvents lblDetaxe As System.Windows.Forms.Label
    Friend WithEvents gbReglement As System.Windows.Forms.GroupBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents lblReglAcompte As C1.Win.C1Input.C1Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents lblReglChqT As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents lblReglAvoir As C1.Win.C1Input.C1Label
    Friend WithEvents lblReglEsp As C1.Win.C1Input.C1Label
    Friend WithEvents lblReglChq As C1.Win.C1Input.C1Label
    Friend WithEvents lblReglCC As C1.Win.C1Input.C1Label
    Friend WithEvents lblHeure As C1.Win.C1Input.C1Label
    Friend WithEvents btChangeTicket As System.Windows.Forms.Button
    Friend WithEvents btDeleteTicket As System.Windows.Forms.Button
    Friend WithEvents btPrintTicket As System.Windows.Forms.Button
    Friend WithEvents dtpOptions As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents gpOptions As System.Windows.Forms.GroupBox
    Friend WithEvents rbPrintOptions As System.Windows.Forms.RadioButton
    Friend WithEvents rbDisplayOptions As System.Windows.Forms.RadioButton
    Friend WithEvents btSaveColOptions As System.Windows.Forms.Button
    Friend WithEvents chkDispNumVente As System.Windows.Forms.CheckBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents chkDispStocks As System.Windows.Forms.CheckBox
    Friend WithEvents chkDispHeure As System.Windows.Forms.CheckBox
    Friend WithEvents chkDispVendeur As System.Windows.Forms.CheckBox
    Friend WithEvents chkDispModeRegl As System.Windows.Forms.CheckBox
    Friend WithEvents chkDispMotifRemise As System.Windows.Forms.CheckBox
    Friend WithEvents chkDispRemisePourcent As System.Windows.Forms.CheckBox
    Friend WithEvents chkDispPVente As System.Windows.Forms.CheckBox
    Friend WithEvents chkDispPVendu As System.Windows.Forms.CheckBox
    Friend WithEvents chkDispLongueur As System.Windows.Forms.CheckBox
    Friend WithEvents chkDispTail As System.Windows.Forms.CheckBox
    Friend WithEvents chkDispCoul As System.Windows.Forms.CheckBox

End Class
