Imports System.Windows.Forms
Imports Syvoza.slReport
Imports SB = Syvoza.slBase
Imports SC = Syvoza.slCommun

Namespace Report001

    ' The stock distribution report of a till (menu "Répartition des stocks"): the filter each
    ' report kind shows, and the shares computed over the rows a report procedure returns.
    <Collection("slBase globals")>
    Public Class SlReportTests

        ''' <summary>
        ''' Workstation with a chosen PosteId, so a report can be checked for the id it sends.
        ''' </summary>
        Private Class Poste
            Inherits SB.cBasePoste
            Public Sub New(Optional ByVal id As Integer = 0)
                PosteId = id
            End Sub
        End Class

        ' The report prepared as ShowDialog does it, with the procedure's rows given here.
        Private Class StockReport
            Inherits frmRepartStock

            ''' <summary>
            ''' Rows that stand in for what the report procedure returns. Each is a label, then
            ''' (column, value) pairs.
            ''' </summary>
            Public Rows As Object()()

            ''' <summary>
            ''' Runs the preparation that ShowDialog would run, then shows the form without a modal
            ''' loop so the test can keep going.
            ''' </summary>
            Public Sub Open()
                PrepareGrid()
                PostInitializeDialog()
                Show()
            End Sub

            Public Sub Search()
                ProcessStartSearch()
            End Sub

            ' Rows are label, then (column, value) pairs.
            Protected Overrides Function FillGrid() As Integer
                ' Column 1 holds the label. Each pair then sets one column, so r.Length must be
                ' odd, and the row count is returned as the search result.
                For Each r In Rows
                    Dim nrow = fgResult.Rows.Add()
                    nrow(1) = r(0)
                    For i As Integer = 1 To r.Length - 1 Step 2
                        nrow(CInt(r(i))) = r(i + 1)
                    Next
                Next
                Return Rows.Length
            End Function

            Public Function Cell(ByVal label As String, ByVal col As Integer) As Object
                ' Finds the row whose column 1 holds the label, searching below the fixed rows.
                Return fgResult(fgResult.FindRow(label, fixedRows, 1, False, True, False), col)
            End Function
        End Class

        Private Shared Function Till() As StockReport
            ' Suppliers are shown in the options, so a supplier filter can appear.
            SC.defs.gGlobalOptions = New SC.cGlobalOptions
            SC.defs.gGlobalOptions.SetOptions("")
            SC.defs.gGlobalOptions.ShowFourn = True
            Dim p As New Poste
            p.posteInfo.m_idMag = 1
            SB.defs.MyPoste = p
            Return New StockReport
        End Function

        Private Shared Function Find(Of T As Control)(ByVal f As Form, ByVal name As String) As T
            ' Searches child controls too. It throws if no control has the name.
            Return CType(f.Controls.Find(name, True)(0), T)
        End Function

        <Fact>
        Public Sub StockKinds_ShowTheFilterOfTheirKind_OrdersOfferTwoKindsOverAPeriod()
            Using frm = Till()
                frm.Open()
                Dim cbEtat = Find(Of ComboBox)(frm, "cbEtat")
                Dim cbCategorie = Find(Of ComboBox)(frm, "cbCategorie")
                Dim cbFourn = Find(Of ComboBox)(frm, "cbFourn")
                ' The default kind is by supplier, and it filters by category. Each kind shows the
                ' filter of the other dimension.
                Assert.Equal("Fournisseurs", cbEtat.Text)
                Assert.True(cbCategorie.Visible)
                Assert.False(cbFourn.Visible)
                cbEtat.SelectedIndex = 1
                Assert.Equal("Catégorie", cbEtat.Text)
                Assert.True(cbFourn.Visible)
                Assert.False(cbCategorie.Visible)
                Assert.Equal("Fo&urnisseur", Find(Of Label)(frm, "lblFiltrage").Text)

                ' Orders offer two kinds over a date range. The title keeps its {0} for the date.
                Find(Of RadioButton)(frm, "rbtCommande").Checked = True
                Assert.Equal(2, cbEtat.Items.Count)
                Assert.True(Find(Of SC.ucDateRange)(frm, "ucDRPeriode").Enabled)
                Assert.Equal("Répartition des stocks en commande au {0}", frm.Text)
            End Using
        End Sub

        <Fact>
        Public Sub StockShares_AreEachRowOverTheTotal_OrderShareIsOverTheOrderedAmount()
            Using frm = Till()
                frm.Open()
                ' Column 3 is column 2 over its total: 30/120 = 0.25 and 90/120 = 0.75. Column 5
                ' is column 4 over 400: 0.75 and 0.25.
                frm.Rows = {New Object() {"A", 2, 30, 4, 300D}, New Object() {"B", 2, 90, 4, 100D}}
                frm.Search()
                Assert.Equal(0.25, CDbl(frm.Cell("A", 3)), 6)
                Assert.Equal(0.75, CDbl(frm.Cell("B", 3)), 6)
                Assert.Equal(0.75, CDbl(frm.Cell("A", 5)), 6)
                Assert.Equal(0.25, CDbl(frm.Cell("B", 5)), 6)

                Find(Of RadioButton)(frm, "rbtCommande").Checked = True
                ' In order mode the share goes to column 12: 50/200 = 0.25 and 150/200 = 0.75.
                frm.Rows = {New Object() {"A", 4, 50D}, New Object() {"B", 4, 150D}}
                frm.Search()
                Assert.Equal(0.25, CDbl(frm.Cell("A", 12)), 6)
                Assert.Equal(0.75, CDbl(frm.Cell("B", 12)), 6)
            End Using
        End Sub

        <Fact>
        Public Sub OrderShares_WithNothingOrderedInThePeriod_AreLeftEmpty()
            Using frm = Till()
                frm.Open()
                Find(Of RadioButton)(frm, "rbtCommande").Checked = True
                ' Nothing ordered gives a total of 0. The shares stay empty instead of being
                ' divided by zero.
                frm.Rows = {New Object() {"A", 4, 0D}, New Object() {"B", 4, 0D}}
                frm.Search()
                Assert.Null(frm.Cell("A", 12))
                Assert.Null(frm.Cell("B", 12))
            End Using
        End Sub

        <Fact>
        Public Sub Bounds_ANonNumericBox_IsRefused_AndTheDialogStaysOpen()
            Using frm As New frmRepartBornes
                Dim stillOpen As Boolean
                Using d As New SyvozaslConnect.DialogDriver(
                        Sub()
                            ' Six boxes filled with 10 to 60, then the first is emptied, so
                            ' validation must refuse it.
                            For i As Integer = 1 To 6
                                SyvozaslConnect.DialogDriver.Find(Of TextBox)(frm, "TextBox" & i).Text = CStr(i * 10)
                            Next
                            SyvozaslConnect.DialogDriver.Find(Of TextBox)(frm, "TextBox1").Text = ""
                            SyvozaslConnect.DialogDriver.Find(Of Button)(frm, "btValid").PerformClick()
                        End Sub,
                        Sub()
                            stillOpen = frm.Visible
                            SyvozaslConnect.DialogDriver.Find(Of Button)(frm, "btCancel").PerformClick()
                        End Sub)
                    ' The base ShowDialog: the bounds are not read from the database first.
                    Assert.Equal(DialogResult.Cancel, CType(frm, Form).ShowDialog())
                    ' The refusal keeps the dialog open, and the second handler cancels it.
                    Assert.True(stillOpen)
                    Assert.Contains("Les bornes doivent être des nombres entiers", d.Messages.Single())
                End Using
            End Using
        End Sub

        <Fact>
        Public Sub ShopStats_AreAskedForTheTillsPoste()
            ' Id 7, so the parameter read below can be traced to this workstation.
            SB.defs.MyPoste = New Poste(7)
            Dim txMgr As New Syvoza.slConnect.TransactionMgr()
            Dim rep As New cStatBoutique
            Using fg As New C1.Win.C1FlexGrid.C1FlexGrid, range As New SC.ucDateRange
                ' No database here: the call fails once its parameters are set.
                Assert.ThrowsAny(Of Exception)(Function() rep.FillGrid(fg, range, SC.defs.TypeStatEnum.STAT_VENTE, False, False))
            End Using
            ' The private field pr of the base report holds the procedure call. Its idPoste
            ' parameter is set before the call fails.
            Dim pr = CType(GetType(cBaseStatReport).GetField("pr", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(rep), Syvoza.slConnect.cProcExec)
            Assert.Equal(7, pr.IntParamValue("idPoste"))
        End Sub
    End Class

End Namespace
