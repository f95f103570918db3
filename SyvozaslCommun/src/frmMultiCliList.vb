Option Explicit On 

Imports Syvoza.slBase

Public Class frmMultiCliList

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        titleTous = "Tous clients"
        filterType = FilterTableType.fctClient
        DSFilterString = "type = 3"

        ' The base dialog reads DS, dvFilter and dvElems, so they must point at this form's client
        ' components.
        DS = DSClient
        dvFilter = dvFilterClient
        dvElems = dvClient

    End Sub

    Public Shadows Function ShowDialog() As DialogResult
        Return MyBase.ShowDialog("Sélection des clients", 0)
    End Function

End Class
