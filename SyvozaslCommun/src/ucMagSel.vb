' Store selector that ties the base selector control to defs.gMagSelector.
Option Explicit On 

Public Class ucMagSel
    Inherits ucBaseElemSel

    Public Sub New()
        InitializeComponent()
    End Sub
    Public Sub New(ByVal baseCtrl As ucBaseElemSel)

        ' Cet appel est requis par le concepteur.
        Me.InitializeComponent()

        lblString = "&Magasin"
        btSelectElem.Text = "&Magasin ..."

        lblElem.Text = lblString
        tTip.ToolTipTitle = "Magasin(s) en cours"

        ' Assigned before InitControls so the copied selection id can reach the combo.
        gElemSelector = defs.gMagSelector

        InitControls(baseCtrl)
    End Sub

End Class
