Imports C1.Data
Imports Syvoza.slBase

Public Class frmMagList
    Inherits Syvoza.slCommun.frmBaseElemList

    Public Sub New()
        MyBase.New()

        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

        'Ajoutez une initialisation quelconque après l'appel InitializeComponent()
        DSFilterString = "type = 2"
        DS = DSMag
        dvFilter = dvFilterMag
        dvElem = dvMag
        filterType = slBase.FilterTableType.Magasinier
        ' The store restriction from FilterMagString applies only when MyPoste is set; otherwise
        ' every type 2 row is listed.
        If Not slBase.defs.MyPoste Is Nothing Then
            extendedFilter = New C1.Data.FilterCondition(DSMag, "FournMagSimple", SqlUtils.FilterMagString)
        End If

    End Sub

End Class
