Partial Public Class frmVente
    Inherits Syvoza.slBase.frmBaseDlg

End Class
