Option Explicit On 

Imports Syvoza.slBase

Public Class frmMultiCliMagList

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        titleTous = "Tous destinataires"
        filterType = FilterTableType.fctCliMag
        ' Recipients take both types 2 and 3, the store and client types of the sibling dialogs.
        DSFilterString = "type in (2,3)"

        DS = DSCliMag
        dvFilter = dvFilterCliMag
        dvElems = dvCliMag

    End Sub

    Public Shadows Function ShowDialog() As DialogResult
        Return MyBase.ShowDialog("Sélection des destinataires", 0)
    End Function
End Class
