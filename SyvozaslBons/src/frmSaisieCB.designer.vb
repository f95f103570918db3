Imports C1.Win.C1Input

Partial Class frmSaisieCB

    Inherits slBase.frmBaseDlg

    Friend WithEvents gbDetArt As GroupBox
    Friend WithEvents gbInfoBon As GroupBox
    Protected Friend WithEvents lblMotif As Label
    Protected Friend WithEvents tbMotif As TextBox
    Friend WithEvents btLoadFile As Button
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents C1Sizer1 As C1.Win.C1Sizer.C1Sizer
    Friend WithEvents C1Sizer2 As C1.Win.C1Sizer.C1Sizer
    Friend WithEvents UcModeRetrocession1 As slCommun.ucModeRetrocession
    Friend WithEvents lblPAExp As Label
    Friend WithEvents lblPAExpT As Label
    Friend WithEvents chkPrintEtiq As CheckBox
    Friend WithEvents chkPointe As CheckBox
    Protected Friend WithEvents dtpDateLivr As C1DateEdit
    Protected Friend WithEvents lblDateLivr As Label
    Friend WithEvents btSaveTemp As Button
    Friend WithEvents btColisNom As Button
    Friend WithEvents chkSaisiePrix As CheckBox
    Friend WithEvents lblObs As Label
    Friend WithEvents lblObsT As Label
    Protected Friend WithEvents dtpDate As C1DateEdit
End Class
