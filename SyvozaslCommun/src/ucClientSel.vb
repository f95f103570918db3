' Client selector that ties the base selector control to defs.gClientSelector.
Option Explicit On 

Public Class ucClientSel
    Inherits ucBaseElemSel

    Public Sub New()
        InitializeComponent()
    End Sub
    Public Sub New(ByVal baseCtrl As ucBaseElemSel)

        ' Cet appel est requis par le concepteur.
        Me.InitializeComponent()

        lblString = "&Client"
        btSelectElem.Text = "&Client ..."

        lblElem.Text = lblString
        tTip.ToolTipTitle = "Client(s) en cours"

        ' Assigned before InitControls so the copied selection id can reach the combo.
        gElemSelector = defs.gClientSelector

        InitControls(baseCtrl)
    End Sub
End Class
