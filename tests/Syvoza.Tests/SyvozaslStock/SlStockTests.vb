Imports System.Reflection
Imports System.Windows.Forms
Imports Syvoza.slStock
Imports Syvoza.Tests.SyvozaslConnect

Namespace SyvozaslStock

    ''' <summary>
    ''' slStock's screens read the station (slBase.defs.MyPoste) and the station rights
    ''' (slCommun.defs.gAdminOptMgr); the searches read the database "Detail", which is set here
    ''' to a closed local port (store selection, with no database, is 0) so that each Fill fails at once, after its filter is built.
    ''' </summary>
    <Collection("slBase globals")>
    Public Class SlStockTests

        Private Class Poste
            Inherits Syvoza.slBase.cBasePoste
        End Class

        ''' <summary>
        ''' A rights manager that ignores option changes and refuses every right, so the screens
        ''' behave as for a station with no extra rights.
        ''' </summary>
        Private Class AdminOpt
            Inherits Syvoza.slCommun.cBaseAdminOptMgr
            Public Overrides Sub SetOptions(opt As Integer)
            End Sub
            Public Overrides Function HasRight(right As Syvoza.slBase.PosteAccess) As Boolean
                Return False
            End Function
        End Class

        ''' <summary>
        ''' xUnit builds a new instance for each test, so these globals are reset before every test
        ''' in the class.
        ''' </summary>
        Public Sub New()
            Syvoza.slBase.defs.MyPoste = New Poste
            Syvoza.slCommun.defs.gAdminOptMgr = New AdminOpt
            Syvoza.slConnect.defs.gDBConfigMgr.server = "127.0.0.1,1;Connect Timeout=1"
        End Sub

        ''' <summary>
        ''' Binds a combo to a private list field of the form, found by name through reflection. The
        ''' form's BindingContext is used so the combo binds without the form being shown. A wrong
        ''' field name makes GetField return Nothing and the call fail.
        ''' </summary>
        Private Shared Sub Bind(form As Form, combo As ComboBox, listField As String)
            combo.BindingContext = form.BindingContext
            combo.DisplayMember = "Value"
            combo.ValueMember = "ID"
            combo.DataSource = form.GetType().GetField(listField, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form)
        End Sub

        ''' <summary>Runs the screen's FillGrid and returns the conditions its dataset's Fill got, each
        ''' with its parameter values after a "|".</summary>
        Private Shared Function FillConditions(form As Form, ds As C1.Data.C1DataSet) As List(Of String)
            Dim conditions As New List(Of String)
            ' BeforeFill fires before the query is sent. The conditions are read from the
            ' FilterCondition's non-public Condition and Values fields through reflection.
            AddHandler ds.BeforeFill, Sub(s, e)
                                          For Each c In e.Filter
                                              Dim values = CType(GetType(C1.Data.FilterCondition).GetField("Values", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(c), Object())
                                              ' Each entry is the condition text, followed by " |
                                              ' " and the comma-joined parameter values when there
                                              ' are any.
                                              conditions.Add(CStr(GetType(C1.Data.FilterCondition).GetField("Condition", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(c)) & If(values.Length = 0, "", " | " & String.Join(",", values)))
                                          Next
                                      End Sub
            ' Reflection wraps the screen's exception in TargetInvocationException. Requiring a
            ' SqlException inside shows that the failure came from reaching the server, after
            ' BeforeFill had already recorded the filter.
            Dim ex = Assert.Throws(Of TargetInvocationException)(Sub() form.GetType().GetMethod("FillGrid", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, Nothing))
            Assert.IsAssignableFrom(Of System.Data.SqlClient.SqlException)(ex.InnerException)
            Return conditions
        End Function

        ' ---- Jobs ----

        <Fact>
        Public Sub StockSearch_BuildsQuantityRangeAndExtendedFilter()
            Using f As New frmArticleRecherche
                Bind(f, f.cbCumul, "listCumul")
                f.cbCumul.SelectedIndex = 2
                Bind(f, f.cbGroupement, "listGroup")
                Bind(f, f.cbFilterQtt, "listFilterQtt")
                ' The LessThan choice with value "5" is expected as "qtt <= 5".
                f.cbFilterQtt.SelectedIndex = frmArticleRecherche.FiltreQttEnum.LessThan
                f.tbQttValue.Text = "5"
                ' Unchecking zero stock adds "qtt <> 0".
                f.chkDisplayStockZero.Checked = False
                f.chkIntervalle.Checked = True
                f.tbFirstCB.Value = 100L
                ' The interval runs from 100 to 0. The expected conditions hold only "id >= 100",
                ' so a last code of 0 adds no upper bound.
                f.tbLastCB.Value = 0L
                ' F2 opens the extended filter; a colour is typed in it
                Using driver As New DialogDriver(
                        Sub()
                            Dim sf = Application.OpenForms.OfType(Of frmStockFilter)().Single()
                            sf.tbCouleur.Text = "ROUGE"
                            sf.btOK.PerformClick()
                        End Sub)
                    ' SelectExtendedFilter opens frmStockFilter modally. The driver's action fills
                    ' it in and presses OK while the call is still running.
                    GetType(frmArticleRecherche).GetMethod("SelectExtendedFilter", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, Nothing)
                End Using
                Assert.Equal("Couleur : ROUGE", f.lblExtFilter.Text)

                Dim conditions = FillConditions(f, f.DSStockArt)
                ' The colour arrives as a parameter ({0}) with its value ROUGE rather than being
                ' written into the condition text.
                Assert.Equal({"qtt <= 5", "qtt <> 0", "id >= 100", "[couleur] like {0} + '%' | ROUGE"}, conditions)
            End Using
        End Sub

        <Fact>
        Public Sub InventoryComparison_FiltersTheGapsAndTheCountedArticlesOfTheStore()
            Using f As New frmInventComp
                Bind(f, f.cbGroupement, "listGroup")
                f.chkFilterEcart.Checked = True
                f.chkFilterInvent.Checked = True
                Dim conditions = FillConditions(f, f.DSInventComp)
                ' idMag = 0 comes from the store selection, which is 0 here. The gap checkbox adds
                ' the theoretical-minus-counted clause, and the counted checkbox adds "stoInv <>
                ' 0".
                Assert.Equal({"idMag = 0", "(stoTheo - stoInv) <> 0", "stoInv <> 0"}, conditions)
            End Using
        End Sub

        <Fact>
        Public Sub PrintOptions_DetailByShopInLandscape()
            Dim opt As New PrintStockOpt
            Using f As New frmPrintStockOpt
                Using driver As New DialogDriver(
                        Sub()
                            f.rbOrLand.Checked = True
                            ' The detail-by-shop button closes the dialog with OK and sets both
                            ' expandMag and expandModel, as the assertions below expect.
                            f.btPrintDetailMag.PerformClick()
                        End Sub)
                    Assert.Equal(DialogResult.OK, f.ShowDialog(opt))
                End Using
            End Using
            Assert.True(opt.expandMag)
            Assert.True(opt.expandModel)
            Assert.Equal(Syvoza.slCommun.defs.EPrintMode.PrintLandscape, opt.printOrientation)
        End Sub

        <Fact>
        Public Sub PriceChange_GivesADiscountOnTheSalePriceOfTheSelection()
            ' A new options object is installed before frmModifPrix is created.
            Syvoza.slCommun.defs.gGlobalOptions = New Syvoza.slCommun.cGlobalOptions
            Using f As New frmModifPrix
                Using driver As New DialogDriver(
                        Sub()
                            f.rbPrixVenteSolde.Checked = True
                            f.rbPercentPV.Checked = True
                            f.tbPrice.Value = 0.25
                            f.btOK.PerformClick()
                        End Sub)
                    ' The first argument is the selection flag; the test expects ApplyToSelection
                    ' to be True afterwards.
                    Assert.Equal(DialogResult.OK, f.ShowDialog(True, 4))
                    Assert.Empty(driver.Messages)
                End Using
                Assert.Equal(PriceToChange.PrixVenteSolde, f.PriceToChange)
                Assert.True(f.ApplyToSelection)
                Assert.True(f.PercentPV)
                ' The percentage is kept as the fraction typed, 0.25.
                Assert.Equal(0.25, f.Value)
            End Using
        End Sub

        <Fact>
        Public Sub PriceChange_AverageCostScaledByAnEmptyPercentage_IsRefusedAndTheDialogStaysOpen()
            Syvoza.slCommun.defs.gGlobalOptions = New Syvoza.slCommun.cGlobalOptions
            Using f As New frmModifPrix
                Dim stillOpen As Boolean
                Using driver As New DialogDriver(
                        Sub()
                            f.rbPAM.Checked = True
                            f.rbPAMPAM.Checked = True
                            ' The percentage field is emptied, so OK should be refused.
                            f.tbPAMPercent.Value = DBNull.Value
                            f.btOK.PerformClick()
                        End Sub,
                        Sub()
                            ' The second action runs after the refusal message. It records that
                            ' the dialog is still visible, then cancels.
                            stillOpen = f.Visible
                            f.btCancel.PerformClick()
                        End Sub)
                    Assert.Equal(DialogResult.Cancel, f.ShowDialog(False, 4))
                    Assert.True(stillOpen)
                    Assert.Single(driver.Messages)
                    ' Exactly one message was shown, and it carries the resource text asking for a
                    ' discount value.
                    Assert.Contains(Syvoza.slStock.My.Resources.ErrorVousDevezEntrerUneValeurDeRemise, driver.Messages(0))
                End Using
            End Using
        End Sub

        <Fact>
        Public Sub InventoryType_GivesTheCheckedType()
            Using f As New frmInventType
                Using driver As New DialogDriver(
                        Sub()
                            f.rbModel.Checked = True
                            f.btOK.PerformClick()
                        End Sub)
                    Assert.Equal(DialogResult.OK, f.ShowDialog())
                End Using
                ' Checking the model option makes Result TypeInventaire.model.
                Assert.Equal(TypeInventaire.model, f.Result)
            End Using
        End Sub

        ' ---- Rules ----

        <Fact>
        Public Sub AssistSaisieModel_RefusesAnEmptyModelWithoutSearching()
            Dim grid As New C1.Win.C1FlexGrid.C1FlexGrid
            ' The new grid has two rows and three columns, with row 1 current. Its cells are
            ' empty, so the model entered there is blank.
            grid.Rows.Count = 2
            grid.Cols.Count = 3
            grid.Row = 1
            Dim msg As String = ""
            ' A blank model gives -1 and leaves msg empty.
            Assert.Equal(-1L, New cAssistSaisieModel(grid, 0, 1, 0).HandleModelChange(msg))
            Assert.Equal("", msg)
        End Sub

    End Class

End Namespace
