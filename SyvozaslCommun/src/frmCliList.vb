Public Class frmCliList
    Inherits Syvoza.slCommun.frmBaseElemList

    Public Sub New()
        MyBase.New()

        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

        'Ajoutez une initialisation quelconque après l'appel InitializeComponent()
        DSFilterString = "type = 3"
        ' Points the base class at this form's client data set and views.
        DS = DSClient
        dvFilter = dvFilterCli
        dvElem = dvClient
        filterType = slBase.FilterTableType.Client
    End Sub

End Class
