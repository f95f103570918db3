Imports C1.Win.C1Ribbon

Partial Public Class frmCaisse2
    Inherits Syvoza.slCommun.frmMain

    Private incrementalStockUpdate As Boolean = True

    ''' <summary>
    ''' Field initializers run after the frmMain constructor and before InitializeComponent, so tr
    ''' is still Nothing during the base constructor.
    ''' </summary>
    Private tr As slTools.CBaseTrace = slTools.CBaseTrace.GetTracePtr()

    ''' <summary>
    ''' The icon and taskbar skin are set after InitializeComponent, so they override anything it
    ''' assigns to the same properties.
    ''' </summary>
    Public Sub New()
        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajouter une initialisation quelconque après l'appel InitializeComponent().
        SetIcon(My.Resources.Caisse_16)
        ' The three-argument FromArgb takes red, green and blue with alpha fixed at 255, so this
        ' is opaque magenta (255, 0, 255).
        Me.tbNotifier.SetBackgroundBitmap(My.Resources.TaskBarSkinCaisse, Color.FromArgb(255, 0, 255))
    End Sub

End Class
