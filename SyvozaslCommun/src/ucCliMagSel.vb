' Destination selector that ties the base selector control to defs.gCliMagSelector.
Option Explicit On 

Public Class ucCliMagSel
    Inherits ucBaseElemSel

    Public Sub New()
        InitializeComponent()
    End Sub
    Public Sub New(ByVal baseCtrl As ucBaseElemSel)

        ' Cet appel est requis par le concepteur.
        Me.InitializeComponent()

        lblString = "&Dest."
        btSelectElem.Text = "&Dest. ..."

        lblElem.Text = lblString
        tTip.ToolTipTitle = "Destinataire(s) en cours"

        ' Assigned before InitControls so the copied selection id can reach the combo.
        gElemSelector = defs.gCliMagSelector

        InitControls(baseCtrl)
    End Sub

End Class
