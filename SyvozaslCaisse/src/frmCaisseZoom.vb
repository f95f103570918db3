' Shows one cash session's takings hour by hour in a modal grid and chart, with last year's
' same-weekday cumulative sales, the day's objective and store entry counts. ShowDialog stores the
' session id and the passage flag, and the overrides below are hooks of the inherited search form.
' PrepareGrid lays out 24 zeroed hourly rows under two fixed rows. FillGrid writes each query
' result for hour h into row h + fixedRows. PostFillGrid trims empty hours at both ends, carries
' cumulative totals forward, prorates the objective and copies the remaining rows to the chart,
' using the objectif and totalCALastYear values that FillGrid leaves in the fields.
Imports Syvoza.slCaisse.ECaisse
Imports Syvoza.slCommun
Imports Syvoza.slBase
Imports Syvoza.slBaseGrid

Public Class frmCaisseZoom
    Inherits frmBaseRech

#Region "Déclarations"

    ''' <summary>
    ''' Grid column indexes. Members follow the order of myColList, so each value is also that
    ''' description's position; lastCol has no entry there.
    ''' </summary>
    Private Enum coldef
        heure
        ca
        cumulCA
        cumulCALastYear
        obj
        ecart
        nbrVt
        nbrEntr
        ratioPassages
        lastCol 'unused dumb column to help for col def
    End Enum

    Private idCaisse As Integer
    Private computePassage As Boolean
    Private objectif As Decimal
    ''' <summary>
    ''' Only ever added to, in FillGrid; it ends as the total sales of the comparison day and is the
    ''' divisor that prorates the objective.
    ''' </summary>
    Private totalCALastYear As Decimal = 0

    Private myColList As List(Of cGridColDesc) = New List(Of cGridColDesc) From { _
                                                            New cGridColDesc("Heure", cGridColDesc.gridColType.InputText), _
                                                            New cGridColDesc("Horaire", cGridColDesc.gridColType.OutputText, 2), _
                                                            New cGridColDesc("Cumulé", cGridColDesc.gridColType.OutputText), _
                                                            New cGridColDesc("Cumul N-1", cGridColDesc.gridColType.OutputText), _
                                                            New cGridColDesc("Objectif", cGridColDesc.gridColType.OutputText), _
                                                            New cGridColDesc("Ecart", cGridColDesc.gridColType.OutputText), _
                                                            New cGridColDesc("Nbr. Vtes", cGridColDesc.gridColType.OutputInt, 2), _
                                                            New cGridColDesc("Passages", cGridColDesc.gridColType.OutputInt, 2), _
                                                            New cGridColDesc("Réalisation", cGridColDesc.gridColType.Percent)}

#End Region

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        Me.szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.Grid

        ' The nine descriptions are positional and must stay in coldef order.
        Me.ColList = myColList

        Me.fgAllowEdit = False
        Me.clearGridOnFill = False
        ' Row 0 holds the merged group headers set in PrepareGrid, so hour h lands on row h + 2.
        Me.fixedRows = 2
        Me.AddAverageCol(coldef.ratioPassages, coldef.nbrVt, coldef.nbrEntr)
        If Syvoza.slBase.defs.MyPoste.IsCaisse Then
            Me.RevertToOldLevel = True
        End If
    End Sub

    ''' <summary>
    ''' Stores the parameters before the base dialog opens, because the hooks it triggers read them.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal idCaisse As Integer, ByVal computePassage As Boolean) As DialogResult
        Me.idCaisse = idCaisse
        Me.computePassage = computePassage

        Me.SetIcon(My.Resources.Caisse_16)
        Return MyBase.ShowDialog()
    End Function

    Protected Overrides Sub InitializeDialog()
        Me.AutoSearch = True

        MyBase.InitializeDialog()
    End Sub

    Protected Overrides Sub PrepareGrid()
        MyBase.PrepareGrid()
        ' 26 rows are 2 fixed rows plus one per hour. rowIdx 5 gives hour 3, labelled "03:00 ->
        ' 04:00".
        fgResult.Rows.Count = 26
        For rowIdx As Integer = 2 To 25
            fgResult(rowIdx, coldef.heure) = New Date(2000, 1, 1, rowIdx - 2, 0, 0).ToString("HH:mm") & " -> " & New Date(2000, 1, 1, 0, 0, 0).AddHours(rowIdx - 1).ToString("HH:mm")
            fgResult(rowIdx, coldef.ca) = 0
            fgResult(rowIdx, coldef.cumulCA) = 0
            fgResult(rowIdx, coldef.cumulCALastYear) = 0
            fgResult(rowIdx, coldef.obj) = 0
            fgResult(rowIdx, coldef.nbrEntr) = 0
            fgResult(rowIdx, coldef.nbrVt) = 0
            fgResult(rowIdx, coldef.ratioPassages) = 0
        Next
        ' Sets the last label explicitly; AddHours(24) already rolls over to the next day and
        ' formats as "00:00".
        fgResult(25, coldef.heure) = "23:00 -> 00:00"

        With fgResult.Rows(0)
            .AllowMerging = True
            .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            .Style.Font = New Drawing.Font(.Style.Font, Drawing.FontStyle.Bold)
        End With
        ' Row 0 allows merging, so the same text across ca..ecart and across nbrVt..ratioPassages
        ' shows as two wide group headers.
        Dim cellRange As C1.Win.C1FlexGrid.CellRange = fgResult.GetCellRange(0, coldef.ca, 0, coldef.ecart)
        cellRange.Data = "C.A."
        cellRange = fgResult.GetCellRange(0, coldef.nbrVt, 0, coldef.ratioPassages)
        cellRange.Data = "Ventes"
        fgResult.Cols(coldef.cumulCALastYear).Visible = Syvoza.slCommun.defs.gGlobalOptions.AfficheCAPrecDansObj
        fgResult.AutoSizeCols()
    End Sub

    Protected Overloads Overrides Function PreProcessSearch() As Boolean
        ' Passages are recorded for the current store only on a till workstation and when the
        ' caller asked for it, before the base search runs.
        If Syvoza.slBase.defs.MyPoste.IsCaisse AndAlso computePassage Then
            Using cm As cCaissePassageMgr = New cCaissePassageMgr()
                If cm.UsePassage Then
                    cm.RecordFile(Syvoza.slBase.defs.MyPoste.IdMag, True)
                End If
            End Using

        End If
        Return MyBase.PreProcessSearch()
    End Function

    Protected Overrides Function FillGrid() As Integer
        'Première phase : chargement objectifs/ici données uniquement de l'exercice N-1

        BeginDatabaseSearch()
        EndDatabaseSearch()

        Using dc As dcCaisseDataContext = New dcCaisseDataContext(Syvoza.slConnect.defs.gDBConfigMgr.cxString)

            ' Assumes the session id exists; with no match, c is Nothing and reading idMag fails.
            Dim c As Caisse = (From c1 In dc.Caisses Where c1.id = Me.idCaisse).FirstOrDefault()

            Dim idMag As Integer = c.idMag
            Dim jourControle As Date = c.date
            ' Starts three days before the anniversary and steps forward to the same weekday,
            ' which lands within three days of it. If the anniversary falls on a Wednesday and the
            ' session is on a Monday, the start is a Sunday and one step gives Monday.
            Dim jourAnneeDernier As Date = jourControle.AddYears(-1).AddDays(-3)

            'We need the same day of the week for easier comparison
            While jourAnneeDernier.DayOfWeek <> jourControle.DayOfWeek
                jourAnneeDernier = jourAnneeDernier.AddDays(1)
            End While

            Dim StatVenteLastYear = From s In dc.StatVentes Where s.date = jourAnneeDernier AndAlso s.idMag = idMag AndAlso s.idLigneBL Is Nothing
            ' heure is grouped as hours by integer division: 1430 \ 100 gives 14. Only lines with
            ' no idLigneBL are counted.
            Dim groupStat = From s In StatVenteLastYear Group By h = (CInt(s.heure) \ 100) Into Group Order By h Select New With {.h = h, .ca = Group.Sum(Function(s) s.prixVente * s.quantite)}

            For Each h In groupStat
                totalCALastYear = totalCALastYear + h.ca
                ' The running total is written only for hours that had sales; PostFillGrid fills
                ' the gaps.
                fgResult(h.h + fixedRows, coldef.cumulCALastYear) = totalCALastYear
            Next

            ' With no objective, FirstOrDefault yields 0, which hides the labels here and the
            ' objective columns later.
            objectif = (From o In dc.Objectifs Where o.date = jourControle AndAlso o.idMag = idMag Select o.montant).FirstOrDefault()

            If objectif = 0 Then
                lblTObjectifJour.Visible = False
                lblObjectifJour.Visible = False
            Else
                lblObjectifJour.Text = String.Format("{0:c}", objectif)
            End If

            ' Seconde phase : chargement caisse N

            'On test que les TR ne sont pas associés à des règlements clients
            Dim ticketReglements = From tr In dc.TicketReglements Where tr.Ticket.idCaisse = Me.idCaisse _
                                        AndAlso (tr.Ticket.optionTicket And TicketOptions.Vente) <> 0 AndAlso tr.idTypeRegl <> 4 AndAlso tr.idTypeRegl <> 8 AndAlso tr.idTypeRegl <> 11
            ' Hourly takings are the summed payment amounts of sale tickets, grouped by the
            ' ticket's hour; sum keeps the running total for the cumulative column.
            Dim groupReglTickets = From tr In ticketReglements Group By h = (CInt(tr.Ticket.heure.Hour)) Into Group Order By h Select New With {.h = h, .ca = Group.Sum(Function(tr As TicketReglement) tr.montant)}

            Dim sum As Decimal = 0
            For Each h In groupReglTickets
                sum += h.ca

                fgResult(h.h + fixedRows, coldef.ca) = h.ca
                fgResult(h.h + fixedRows, coldef.cumulCA) = sum
            Next

            'Ajout distinction Acompte
            'Ajout distinction Reglement compta
            Dim tickets = From t In dc.Tickets Where t.idCaisse = Me.idCaisse _
                                            AndAlso (t.optionTicket And TicketOptions.Vente) <> 0 AndAlso t.TicketReglements.First().idTypeRegl <> 8 AndAlso t.TicketReglements.First().idTypeRegl <> 4
            ' Counts tickets, not payments, so a ticket with several payments counts once; only
            ' its first payment's type is tested.
            Dim groupHours = From t In tickets Group By h = (CInt(t.heure.Hour)) Into Group Order By h Select New With {.h = h, .cnt = Group.Count()}

            For Each h In groupHours
                fgResult(h.h + fixedRows, coldef.nbrVt) = h.cnt
            Next

            'Ajout des nbr entrées
            Dim passages = From p In dc.Passages Where p.idCaisse = Me.idCaisse
            Dim groupHoursEntr = From p In passages Group By h = (CInt(p.heure.Hour)) Into Group Order By h Select New With {.h = h, .cnt = Group.Sum(Function(p) p.cnt)}

            For Each h In groupHoursEntr
                fgResult(h.h + fixedRows, coldef.nbrEntr) = h.cnt
                ' Uses the sales count already written by the ticket loop, so that loop must run
                ' first. 12 sales over 40 entries gives 0.3, and zero entries gives 0.
                fgResult(h.h + fixedRows, coldef.ratioPassages) = If(CInt(fgResult(h.h + fixedRows, coldef.nbrEntr)) = 0, 0, CInt(fgResult(h.h + fixedRows, coldef.nbrVt)) / CInt(fgResult(h.h + fixedRows, coldef.nbrEntr)))
            Next
        End Using

        ' Always reports the 24 hourly rows as data rows, whatever the queries returned.
        Return 24

    End Function

    Protected Overrides Sub PostFillGrid()
        MyBase.PostFillGrid()
        ' With no data rows there is nothing to trim or chart.
        If Me.dataRows = 0 Then Exit Sub

        Dim j As Integer
        Dim firstFilledRow As Integer
        Dim lastEmptyRow As Integer

        'suppression des 0 en début de grille
        For j = Me.firstDataRow To Me.lastDataRow
            If CDbl(fgResult(j, coldef.ca)) <> 0 OrElse CInt(fgResult(j, coldef.nbrEntr)) <> 0 OrElse CDbl(fgResult(j, coldef.cumulCALastYear)) <> 0 Then
                firstFilledRow = j
                Exit For
            End If
        Next
        If firstFilledRow = 0 Then Exit Sub

        'firstFilledRow contient le ligne après la premiere plage de 0
        For j = Me.firstDataRow To firstFilledRow - 1
            ' Always removes at firstDataRow while later rows shift up. A first filled row of 9
            ' removes 7 rows, and hour 7 becomes the first data row.
            fgResult.Rows.Remove(Me.firstDataRow)
        Next
        firstFilledRow = 0

        ' Reuses firstFilledRow to hold the last filled row, scanning from the bottom.
        For j = fgResult.Rows.Count - 1 To Me.firstDataRow Step -1
            If CDbl(fgResult(j, coldef.ca)) <> 0 OrElse CInt(fgResult(j, coldef.nbrEntr)) <> 0 OrElse CDbl(fgResult(j, coldef.cumulCALastYear)) <> 0 Then
                firstFilledRow = j
                Exit For
            End If
        Next
        lastEmptyRow = fgResult.Rows.Count - 1

        ' If there are 20 rows and the last filled one is 15, this removes 4 rows from the end,
        ' leaving row 15 last.
        For j = firstFilledRow To lastEmptyRow - 1
            fgResult.Rows.Remove(fgResult.Rows.Count - 1)
        Next

        ' With no entries in the whole session, the entries and ratio columns carry no
        ' information.
        If CInt(fgResult(totalRow, coldef.nbrEntr)) = 0 Then
            fgResult.Cols(coldef.nbrEntr).Visible = False
            fgResult.Cols(coldef.ratioPassages).Visible = False
        End If

        ' An hour with no sales keeps the previous hour's cumulative value, so the running totals
        ' never drop back to zero. The loop starts one row down because it reads the row above.
        For j = Me.firstDataRow + 1 To fgResult.Rows.Count - 1
            If CDbl(fgResult(j, coldef.cumulCA)) = 0 Then
                fgResult(j, coldef.cumulCA) = fgResult(j - 1, coldef.cumulCA)
            End If
            If CDbl(fgResult(j, coldef.cumulCALastYear)) = 0 Then
                fgResult(j, coldef.cumulCALastYear) = fgResult(j - 1, coldef.cumulCALastYear)
            End If
        Next

        ' The objective is spread in proportion to last year's cumulative curve: objective 1000,
        ' last-year total 2000 and 500 sold by that hour give 250. A cumulative of 300 then gives
        ' a gap of +50, shown in green. Zero on either side would leave nothing to prorate.
        If objectif = 0 OrElse totalCALastYear = 0 Then
            fgResult.Cols(coldef.obj).Visible = False
            fgResult.Cols(coldef.ecart).Visible = False
        Else
            Dim stUnderObj As C1.Win.C1FlexGrid.CellStyle = fgResult.Styles.Add("under")
            Dim stExcessObj As C1.Win.C1FlexGrid.CellStyle = fgResult.Styles.Add("up")
            stUnderObj.ForeColor = Drawing.Color.Red
            stExcessObj.ForeColor = Drawing.Color.Green

            For j = Me.firstDataRow To fgResult.Rows.Count - 1
                fgResult(j, coldef.obj) = CDbl(objectif / totalCALastYear) * CDbl(fgResult(j, coldef.cumulCALastYear))
                Dim ecart As Double = CDbl(fgResult(j, coldef.cumulCA)) - CDbl(fgResult(j, coldef.obj))
                fgResult(j, coldef.ecart) = ecart
                If ecart < 0 Then
                    fgResult.SetCellStyle(j, coldef.ecart, stUnderObj)
                Else
                    fgResult.SetCellStyle(j, coldef.ecart, stExcessObj)
                End If
            Next
        End If


        ' Copies the rows left after trimming, from firstDataRow on, into arrays for the chart
        ' series.
        Dim dataRowsType As Integer = fgResult.Rows.Count - Me.firstDataRow
        Dim heures(dataRowsType - 1) As String
        Dim entrees(dataRowsType - 1) As Integer
        Dim nbrs(dataRowsType - 1) As Integer

        For j = 0 To dataRowsType - 1
            heures(j) = fgResult(j + Me.firstDataRow, coldef.heure)
            entrees(j) = fgResult(j + Me.firstDataRow, coldef.nbrEntr)
            nbrs(j) = fgResult(j + Me.firstDataRow, coldef.nbrVt)
        Next

        ' Series 1 plots sales counts per hour, and series 0 plots entries.
        Me.CAChart.ChartGroups.Group0.ChartData.SeriesList(1).X.CopyDataIn(heures)
        Me.CAChart.ChartGroups.Group0.ChartData.SeriesList(1).Y.CopyDataIn(nbrs)

        If CInt(fgResult(totalRow, coldef.nbrEntr)) = 0 Then
            ' With no entries, the entries series is removed rather than plotted as zeros.
            Me.CAChart.ChartGroups.Group0.ChartData.SeriesList.Remove(Me.CAChart.ChartGroups.Group0.ChartData.SeriesList(0))
        Else
            Me.CAChart.ChartGroups.Group0.ChartData.SeriesList(0).X.CopyDataIn(heures)
            Me.CAChart.ChartGroups.Group0.ChartData.SeriesList(0).Y.CopyDataIn(entrees)
        End If

        ' Replaces the numeric X axis with the hour labels, one per index, rotated so they stay
        ' readable.
        With Me.CAChart.ChartArea.AxisX
            .ValueLabels.Clear()
            .AnnotationRotation = -45
            For i As Integer = 0 To dataRowsType - 1
                .ValueLabels.Add(i, heures(i))
            Next
            .AnnoMethod = C1.Win.C1Chart.AnnotationMethodEnum.ValueLabels
        End With
    End Sub

End Class
