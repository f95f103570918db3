Imports System.Windows.Forms
Imports Syvoza.Tests.SyvozaslConnect
Imports Syvoza.slBons

Namespace SyvozaslBons

    <Collection("slBase globals")>
    Public Class ModelEditTests

        Private Class Poste
            Inherits Syvoza.slBase.cBasePoste
        End Class

        ''' <summary>
        ''' These flags reach the private editing field and DSModel property through reflection.
        ''' </summary>
        Private Const Flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance

        ''' <summary>frmMod shows with no model, then lists its models by name; the selected one is its
        ''' Selection and the fields follow it, through the relations too; a filter that leaves none
        ''' empties the list. ChangeMod, which asks the database for the criteria, is held by the form's
        ''' own editing flag while the models are added and selected.</summary>
        <Fact>
        Public Sub ModelEdit_ShowsEmpty_ThenFollowsTheSelectedModel()
            Syvoza.slBase.defs.MyPoste = New Poste
            Using f As New frmMod
                f.Show()
                ' With no model selected yet, btCrit starts disabled.
                Assert.False(DialogDriver.Find(Of Button)(f, "btCrit").Enabled)

                ' The flag is set on this form instance through reflection and cleared again
                ' before the filter step, so filtering runs through the normal path.
                GetType(frmMod).GetField("editing", Flags).SetValue(f, True)
                Dim ds = CType(GetType(frmMod).GetProperty("DSModel", Flags).GetValue(f), C1.Data.C1DataSet)
                ' Categories and sub-categories are added before the models that point to them
                ' through idCat and idScat, so the relations can resolve.
                AddRow(ds, "Categorie", "id", 3, "nom", "Chemises")
                AddRow(ds, "Categorie", "id", 4, "nom", "Pantalons")
                AddRow(ds, "SousCategorie", "id", 31, "nom", "Manches longues", "idCat", 3)
                AddRow(ds, "SousCategorie", "id", 41, "nom", "Jeans", "idCat", 4)
                AddRow(ds, "Model", "id", 1, "nom", "Oxford", "idScat", 31, "PV", 25D, "visible", 1)
                AddRow(ds, "Model", "id", 2, "nom", "Alpha", "idScat", 41, "PV", 20D, "visible", 1)
                Dim lb = DialogDriver.Find(Of ListBox)(f, "lbModel")
                ' The list is sorted by name: Alpha comes before Oxford even though Oxford was
                ' added first.
                Assert.Equal({"Alpha", "Oxford"}, lb.Items.Cast(Of Object)().Select(Function(i) lb.GetItemText(i)))
                ' Each entry holds the list index, the expected Selection id, then the
                ' sub-category, category and price texts. Index 0 is Alpha, id 2, under Jeans in
                ' Pantalons at 20.
                For Each m In {({0, 2, "Jeans", "Pantalons", "20"}), ({1, 1, "Manches longues", "Chemises", "25"})}
                    lb.SelectedIndex = CInt(m(0))
                    Assert.Equal(CInt(m(1)), f.Selection)
                    ' The price 20D is expected to display as "20", with no decimals.
                    Assert.Equal(m.Skip(2).Cast(Of String)(), {"tbSCat", "tbCat", "tbPV"}.Select(Function(n) DialogDriver.Find(Of Control)(f, n).Text))
                Next

                GetType(frmMod).GetField("editing", Flags).SetValue(f, False)
                ' "zzz" matches no model name, so the list must empty.
                DialogDriver.Find(Of Control)(f, "tbModelFilter").Text = "zzz"
                Assert.Equal(0, lb.Items.Count)
            End Using
        End Sub

        <Fact>
        Public Sub ModelDetail_AutoCreateArticleWithoutPricesAsksForThem()
            Using uc As New UcModelDetail
                DialogDriver.Find(Of TextBox)(uc, "tbNom").Text = "Oxford"
                DialogDriver.Find(Of CheckBox)(uc, "chkAutoCreateArt").Checked = True
                ' the purchase and sale prices are left empty
                Using driver As New DialogDriver()
                    ' The DialogDriver captures the message box, so validation fails with exactly
                    ' one message about the missing prices.
                    Assert.False(uc.ValidateData())
                    Assert.Equal(1, driver.Messages.Count)
                    Assert.Contains("les prix d'achat et de vente doivent être saisis", driver.Messages(0))
                End Using
            End Using
        End Sub

        ''' <summary>
        ''' Values come in name/value pairs after the table name: each even index is a column name
        ''' and the item after it is that column's value.
        ''' </summary>
        Private Shared Sub AddRow(ByVal ds As C1.Data.C1DataSet, ByVal table As String, ByVal ParamArray values As Object())
            ' A new view on the named table creates the row, and EndEdit commits it so the list
            ' and the fields see it.
            Dim r As C1.Data.C1DataRow = New C1.Data.C1DataView With {.DataSet = ds, .TableViewName = table}.AddNew()
            For i As Integer = 0 To values.Length - 1 Step 2
                r(CStr(values(i))) = values(i + 1)
            Next
            r.EndEdit()
        End Sub

    End Class

End Namespace
