' Shows deferred-cheque totals per store and period over twelve months, starting from the month in
' dtpRef, on top of the frmBaseEch grid dialog. BeforeFill limits the query to that range.
' FillGrid sums each returned row into the cell chosen by GetGridLine and GetGridCol. ZoomGrid
' filters the same view to one store and ten-day period, shows the detail dialog, then clears the
' filter.
Imports Syvoza.slTools, Syvoza.slCommun

Public Class frmEchChqDiff
    Inherits Syvoza.slBaseGrid.frmBaseEch

    Public Sub New()
        MyBase.New()

        'cet appel est requis par le concepteur.
        InitializeComponent()

        'Ajoutez une initialisation quelconque après l'appel InitializeComponent()
        szDialog.AutoSizeMode = CType(1, C1.Win.C1Sizer.AutoSizeEnum)
    End Sub

    Protected Overrides Sub InitializeDialog()
        MyBase.InitializeDialog()

        SetIcon(My.Resources.CaisseChequeDiff_16)
    End Sub

    Protected Overrides Function FillGrid() As Integer
        Dim i As Integer
        Dim dr As C1.Data.C1DataRow
        Dim d As Date
        Dim iLine, iCol As Integer

        SetGridDisplay()

        BeginDatabaseSearch()
        DSConsultChequeDiff.Clear()
        DSConsultChequeDiff.Fill()

        If dvChequeDiff.Count = 0 Then
            EndDatabaseSearch()
            Return 0
        Else
            EndDatabaseSearch()

            For i = 0 To dvChequeDiff.Count - 1
                ' Progress runs from 0 toward 1 as rows are processed.
                StepProgressBar(CDbl(i) / CDbl(dvChequeDiff.Count))

                dr = dvChequeDiff(i)
                d = Date.Parse(CStr(dr.Item("date")))
                iLine = GetGridLine(d, CInt(dr.Item("idMag")))
                iCol = GetGridCol(d)

                ' Adds rather than assigns, so several cheques falling in one cell accumulate.
                fgResult.Item(iLine, iCol) = CDbl(fgResult.Item(iLine, iCol)) + CDbl(dr.Item("montant"))
            Next

            ' Reports three lines per store, matching the period values 1 to 3 that ZoomGrid reads
            ' from column 3.
            Return magCount * 3
        End If
    End Function

    Protected Overrides Sub ZoomGrid(ByVal gridRow As C1.Win.C1FlexGrid.Row)
        ' Only columns after 3 hold amounts. With several stores, rows whose column 2 id is -1 are
        ' not zoomed.
        If fgResult.ColSel > 3 AndAlso gridRow(fgResult.ColSel) IsNot Nothing Then
            If magCount <= 1 OrElse CInt(gridRow(2)) <> -1 Then
                Dim s As String = fgResult.Cols(fgResult.ColSel).Caption
                Dim mois As Integer = CInt(cTools.SubstringBefore(s, "/"))
                Dim annee As Integer = CInt(cTools.SubstringAfter(s, "/"))
                Dim quinzaine As Integer = CInt(gridRow(3))
                Dim date1 As Date
                Dim date2 As Date
                ' Periods split the month by day 10 and 20; for example, period 3 in a 30-day
                ' month covers the 21st to the 30th.
                Select Case quinzaine
                    Case 1
                        date1 = New Date(annee, mois, 1)
                        date2 = New Date(annee, mois, 10)
                    Case 2
                        date1 = New Date(annee, mois, 11)
                        date2 = New Date(annee, mois, 20)
                    Case 3
                        date1 = New Date(annee, mois, 21)
                        date2 = New Date(annee, mois, System.DateTime.DaysInMonth(annee, mois))
                End Select

                ' Dates are compared as yyyyMMdd text. The filter sits on the view the grid was
                ' filled from, so it is cleared after the dialog.
                dvChequeDiff.RowFilter = String.Format("idMag = {0} AND date >= '{1:yyyyMMdd}' AND date <= '{2:yyyyMMdd}'", CInt(gridRow(2)), date1, date2)
                Using f As New frmEchChqDiffDetail
                    Dim periodeString As String = String.Format(My.Resources.Du0DdMMYyyyAu1DdMMYyyy, date1, date2)

                    If magCount > 1 Then
                        f.ShowDialog(CStr(gridRow(1)), periodeString, dvChequeDiff)
                    Else
                        f.ShowDialog(gMagSelector.SelectedElemName, periodeString, dvChequeDiff)
                    End If
                End Using

                dvChequeDiff.RowFilter = ""

            End If
        End If

    End Sub

    Private Sub DSConsultChequeDiff_BeforeFill(ByVal sender As Object, ByVal e As C1.Data.FillEventArgs) Handles DSConsultChequeDiff.BeforeFill
        ' From the first of the reference month up to, but excluding, the same month next year;
        ' for reference month 3 this gives 01/3/Y to 01/3/Y+1, and style 103 reads the text as
        ' day/month/year.
        e.Filter.Add(New C1.Data.FilterCondition(DSConsultChequeDiff, dvChequeDiff.TableViewName, "[date] >= CONVERT(DATETIME, '01/" & CStr(CDate(dtpRef.Value).Month) & "/" & CStr(CDate(dtpRef.Value).Year) & "', 103)"))
        e.Filter.Add(New C1.Data.FilterCondition(DSConsultChequeDiff, dvChequeDiff.TableViewName, "[date] < CONVERT(DATETIME, '01/" & CStr(CDate(dtpRef.Value).Month) & "/" & CStr(CDate(dtpRef.Value).Year + 1) & "', 103)"))
    End Sub

End Class
