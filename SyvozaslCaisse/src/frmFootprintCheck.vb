' Checks the stored footprints of caisse records and of their tickets for the selected stores and
' date range against values recomputed by cFootprint. The grid gets one row per caisse with a
' valid flag, followed by one row per ticket whose stored footprint differs. Two buttons recompute
' and save the footprints for the same selection, caisses and tickets separately. Every query here
' uses the same store and date filter, so the check and the recompute cover the same records.
#Region "Imports"

Imports C1.Win.C1FlexGrid
Imports Syvoza.slBaseGrid
Imports Syvoza.slBase.defs
Imports Syvoza.slCommun.CGridPrinter
Imports Syvoza.slCommun.defs
Imports Syvoza.slConnect.defs
Imports Syvoza.slTools

#End Region

Public Class frmFootprintCheck

#Region "Attributes"

   ''' <summary>
   ''' Values are used directly as column indices in each grid row, so their order must match
   ''' myColList.
   ''' </summary>
   Private Enum colDef
      nomMag
      dateCaisse
      nbrTickets
      idTicketFail
      empreinteOK
      ' lastCol should always be last
      lastCol
   End Enum

   ''' <summary>
   ''' Column descriptions in colDef order, handed to ColList in the constructor.
   ''' </summary>
   Private myColList As New List(Of slCommun.cGridColDesc) From _
      {New slCommun.cGridColDesc("Magasin", slCommun.cGridColDesc.gridColType.Texte), _
       New slCommun.cGridColDesc("Date", slCommun.cGridColDesc.gridColType.date), _
       New slCommun.cGridColDesc("Nbr tickets", slCommun.cGridColDesc.gridColType.Integer), _
       New slCommun.cGridColDesc("Id Ticket", slCommun.cGridColDesc.gridColType.Integer), _
       New slCommun.cGridColDesc("Valide", slCommun.cGridColDesc.gridColType.Bool)}
#End Region

#Region "Creation/Destruction"
   Public Sub New()

      ' This call is required by the Windows Form Designer.
      InitializeComponent()

      ' Add any initialization after the InitializeComponent() call.
      szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.Grid
      ' Sorting is switched off so that each ticket failure row stays just below the caisse row it
      ' belongs to.
      ColList = myColList
      hasTotalRow = False
      Me.fgAllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None

      ' display startdate
      lblStartDate.Text = String.Format(My.Resources.LeSystèmeDEmpreintesEstEnPlaceDepuisLe0D, cFootprint.GetStartDate())

      ' hide buttons if incorrect access level
      If Not gAccessRights.HasLevel(slBase.AccessLevel.DataAdmin) Then
         ' These buttons overwrite stored footprints, so only users with the DataAdmin level see
         ' them.
         btComputeCaisse.Visible = False
         btComputeTicket.Visible = False
      End If
   End Sub

#End Region

#Region "Overrides"

   ' Fill the result grid
   Protected Overrides Function FillGrid() As Integer
      ' Counts every row added, caisse rows and ticket failure rows alike, and is returned as the
      ' result.
      Dim lineCount As Integer = 0
      ' Despite its name, this counts the tickets processed across all caisses and feeds the
      ' progress bar.
      Dim totNrbCaisseFail As Integer

      Using DBCaisse As New dcCaisseDataContext(slConnect.defs.gDBConfigMgr.cxString)
         ' Both queries use the same store and date filter, so lTickets holds exactly the tickets
         ' of the caisses in lCaisse.
         BeginDatabaseSearch()

         ' retrieve all caisse records to check within the selected period
         Dim lCaisse = (From c In DBCaisse.Caisses _
                        Where gMagSelector.SelectedElemListOfInt().Contains(c.idMag) _
                              And c.date >= ucPeriode.StartDate _
                              And c.date <= ucPeriode.EndDate _
                        Order By c.date _
                        Select New With {.id = c.id, _
                                         .empreinte = c.empreinte, _
                                         .raison_sociale = c.FournMag.raison_sociale, _
                                         .date = c.date}).ToList

         ' retrieve all ticket records related to the selected caisse items
         Dim lTickets = (From t In DBCaisse.Tickets Join c In DBCaisse.Caisses On t.idCaisse Equals c.id _
                        Where gMagSelector.SelectedElemListOfInt().Contains(c.idMag) _
                              And c.date >= ucPeriode.StartDate _
                              And c.date <= ucPeriode.EndDate _
                        Select t.idCaisse, t.id, t.empreinte).ToList

         EndDatabaseSearch()

         ' search for failed caisse items
         Dim totNbrTicket As Integer
         For Each aCaisse In lCaisse
            lineCount += 1
            Dim aRow As Row = fgResult.Rows.Add
            aRow.Item(colDef.nomMag) = aCaisse.raison_sociale
            aRow.Item(colDef.dateCaisse) = aCaisse.date

            ' The flag is true when the stored caisse footprint equals the recomputed one, and it
            ' is checked even when chkOnlyCaisse is ticked.
            aRow.Item(colDef.empreinteOK) = aCaisse.empreinte = cFootprint.ComputeCaisseEmpreinte(aCaisse.id)
            ' When ticked, tickets are not checked and the ticket count column stays empty.
            If Not chkOnlyCaisse.Checked Then
               totNbrTicket = 0
               ' Scans the whole in-memory ticket list for each caisse.
               For Each ticket In (From t In lTickets Where t.idCaisse = aCaisse.id)
                  totNbrTicket += 1
                  totNrbCaisseFail += 1

                  ' Fraction of all tickets done, for example 50 of 200 gives 0.25; the count
                  ' cannot be zero inside this loop.
                  StepProgressBar(totNrbCaisseFail / lTickets.Count)
                  Application.DoEvents()

                  ' A failure row carries only the ticket id and False, and its store and date are
                  ' read from the caisse row above it.
                  If ticket.empreinte <> cFootprint.ComputeTicketEmpreinte(ticket.id) Then
                     lineCount += 1
                     ' create row only if signature is different
                     Dim nf As Row = fgResult.Rows.Add
                     nf.Item(colDef.idTicketFail) = ticket.id
                     nf.Item(colDef.empreinteOK) = False
                  End If
               Next
               ' Counts all tickets of the caisse, whether they failed or not.
               aRow.Item(colDef.nbrTickets) = totNbrTicket
            End If
         Next
      End Using
      Return lineCount
   End Function

   ' Get the report header
   Protected Overrides Function GetTextReportHeader() As String
      Return "Validation des empreintes"
   End Function

   ' Fill the header table
   Protected Overrides Sub PrepareHeaders()
      ' Row 0 holds the store selection title and row 1 the date range.
      headerTable = cp.PrepareHeaderTable()

      Dim rowNum As Integer = 0
      cp.AddTableText(headerTable, rowNum, 0, gMagSelector.Title, PrintStyleEnum.strEnTete, True)
      headerTable.Cells(1, 0).Text = String.Format(My.Resources.PlageDeDate0Au1, ucPeriode.StartDateStr(), ucPeriode.EndDateStr())
   End Sub
#End Region

#Region "Forms Events"

   Private Sub btComputeTicket_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btComputeTicket.Click
      ' The status window cannot be closed while footprints are being rewritten.
      Using frm As New slTools.frmStatus With {.DisplayImage = frmStatus.StatusImageEnum.classique_loader, .Message = My.Resources.OpérationEnCours, .AllowClose = False}
      frm.Show()

      Using DBCaisse As New dcCaisseDataContext(slConnect.defs.gDBConfigMgr.cxString)
         ' Full Ticket entities are selected, not a projection, so the footprint assignments are
         ' tracked and written by SubmitChanges.
         Dim lTicket = (From t In DBCaisse.Tickets Join c In DBCaisse.Caisses On t.idCaisse Equals c.id _
                        Where gMagSelector.SelectedElemListOfInt().Contains(c.idMag) _
                              And c.date >= ucPeriode.StartDate _
                              And c.date <= ucPeriode.EndDate _
                        Select t).ToList

         frm.ShowProgress = True

         Dim cpt As Integer = 0
         For Each aTicket In lTicket
            ' Progress is set before the counter moves on, so for 4 tickets it shows 0, 25, 50 and
            ' 75.
            frm.Progress = cpt / lTicket.Count * 100
            cpt += 1
            aTicket.empreinte = cFootprint.ComputeTicketEmpreinte(aTicket.id)
         Next
         ' All updated footprints are written in a single submit after the loop.
         DBCaisse.SubmitChanges()
      End Using

      frm.Hide()
      End Using
   End Sub

   Private Sub btComputeCaisse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btComputeCaisse.Click
      Using frm As New slTools.frmStatus With {.DisplayImage = frmStatus.StatusImageEnum.classique_loader, .Message = My.Resources.OpérationEnCours, .AllowClose = False}
      frm.Show()

      Using DBCaisse As New dcCaisseDataContext(slConnect.defs.gDBConfigMgr.cxString)
         Dim lCaisse = (From c In DBCaisse.Caisses _
                        Where gMagSelector.SelectedElemListOfInt().Contains(c.idMag) _
                              And c.date >= ucPeriode.StartDate _
                              And c.date <= ucPeriode.EndDate _
                        Order By c.date _
                        Select c).ToList()

         frm.ShowProgress = True

         Dim cpt As Integer = 0
         For Each aCaisse In lCaisse
            frm.Progress = cpt / lCaisse.Count * 100
            cpt += 1
            ' Only caisse footprints are rewritten here; ticket footprints need the other button.
            aCaisse.empreinte = cFootprint.ComputeCaisseEmpreinte(aCaisse.id)
         Next
         DBCaisse.SubmitChanges()
      End Using
      frm.Hide()
      End Using
   End Sub

#End Region

End Class
