''' <summary>
''' Single selection whose stored choice uses FilterTableType.ClientMag2.
''' </summary>
Public Class frmCliMagList
    Inherits Syvoza.slCommun.frmBaseElemList

    Public Sub New()
        MyBase.New()

        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

        'Ajoutez une initialisation quelconque après l'appel InitializeComponent()
        filterType = slBase.FilterTableType.ClientMag2
    End Sub

End Class
