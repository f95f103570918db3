Option Explicit On 

Imports Syvoza.slBase

Public Class frmMultiMagList

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        titleTous = My.Resources.TxtTousMagasins
        filterType = FilterTableType.fctMagasin

        DSFilterString = "type = 2"

        DS = DSMag
        dvFilter = dvFilterMag
        dvElems = dvMag

        ' The extended store filter is built only when MyPoste is set; otherwise no extended
        ' filter is assigned here.
        If MyPoste IsNot Nothing Then
            extendedFilter = New C1.Data.FilterCondition(DSMag, "FournMagSimple", SqlUtils.FilterMagString)
        End If
    End Sub

    Public Shadows Function ShowDialog() As DialogResult
        Return MyBase.ShowDialog(My.Resources.TxtSelectionDesMagasins, 0)
    End Function
End Class
