Imports System.Windows.Forms
Imports Syvoza.Tests.SyvozaslConnect
Imports Syvoza.slBons

Namespace SyvozaslBons

    Public Class ModelEditTests

        ''' <summary>frmMod builds while its model list is still empty, with the sales units it stores by id.</summary>
        <Fact>
        Public Sub ModelEdit_OpensWithItsSalesUnits()
            Using f As New frmMod
                Dim units = DialogDriver.Find(Of ComboBox)(f, "cbUniteVente")
                Assert.Equal({"", "Kg", "L", "M", "M²", "Pièce"}, units.Items.Cast(Of Object)().Select(Function(i) units.GetItemText(i)))
                units.SelectedValue = 5
                Assert.Equal("Pièce", units.Text)
            End Using
        End Sub

    End Class

End Namespace
