Imports Syvoza.slBase.defs

''' <summary>
''' Chooses the order of the label print list and whether it is grouped by shop. Both are kept in
''' the workstation options, where Utils.GetEtiqListSort reads them.
''' </summary>
Public Class frmOptEtiqSort
    Inherits Syvoza.slBase.frmBaseDlg

    Public Sub New()
        InitializeComponent()
        SetIcon(My.Resources.EtiqOpt_16)
        ' An undefined order shows the entry order checked.
        Select Case CType(MyPoste.PrintEtiqSort, PrintEtiqSort)
            Case PrintEtiqSort.idArt
                rbIdArt.Checked = True
            Case PrintEtiqSort.model
                rbModel.Checked = True
            Case PrintEtiqSort.cat
                rbCat.Checked = True
            Case PrintEtiqSort.fourn
                rbFourn.Checked = True
            Case Else
                rbId.Checked = True
        End Select
        chkGroupByMag.Checked = MyPoste.PrintEtiqGroupByMag
    End Sub

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        If rbIdArt.Checked Then
            MyPoste.PrintEtiqSort = PrintEtiqSort.idArt
        ElseIf rbModel.Checked Then
            MyPoste.PrintEtiqSort = PrintEtiqSort.model
        ElseIf rbCat.Checked Then
            MyPoste.PrintEtiqSort = PrintEtiqSort.cat
        ElseIf rbFourn.Checked Then
            MyPoste.PrintEtiqSort = PrintEtiqSort.fourn
        Else
            MyPoste.PrintEtiqSort = PrintEtiqSort.id
        End If
        MyPoste.PrintEtiqGroupByMag = chkGroupByMag.Checked
    End Sub

End Class
