Imports Syvoza.slCommun.cGridColDesc

Imports Syvoza.slBase.defs
Imports Syvoza.slCommun
Imports Syvoza.slCommun.defs
Imports C1.Win.C1FlexGrid
Imports Syvoza.slTools
Imports Syvoza.slConnect

''' <summary>
''' Recherche des services (réparations, retouches...) vendus par les magasins choisis sur la
''' période: client, service, article confié, date de livraison, observation. Seuls les services en
''' cours sont listés, sauf si les services clôturés sont demandés. Un double clic clôture le
''' service ou le rouvre (gArtSpecialDataMgr.ClotureService).
''' </summary>
Public Class frmRechService
    Inherits Syvoza.slBaseGrid.frmBaseRech

    Private tr As CBaseTrace = CBaseTrace.GetTracePtr

    ''' <summary>
    ''' Values index the grid columns, so their order must match myColList.
    ''' </summary>
    Private Enum coldef
        id
        dateVente
        client
        service
        artService
        dateLivr
        obs
        cloture
        mag
        lastCol
    End Enum

    Public Sub New()
        ' Cet appel est requis par le concepteur Windows Form.
        InitializeComponent()
        ' Set after InitializeComponent, which leaves the sizer at None.
        Me.szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.Grid
        Me.ColList = myColList
        fgAllowEdit = False
        hasTotalRow = False
        ' A till station sees its own store only and searches on open.
        If MyPoste.IsCaisse Then
            AutoSearch = True
        End If
    End Sub

    Private myColList As New List(Of cGridColDesc) From {
        New cGridColDesc("N°", gridColType.gcLong),
        New cGridColDesc(My.Resources.TxtDateVente, gridColType.Date),
        New cGridColDesc(My.Resources.TxtClient, gridColType.text),
        New cGridColDesc("Service", gridColType.text),
        New cGridColDesc("Article confié", gridColType.gcLong),
        New cGridColDesc("Livraison", gridColType.Date),
        New cGridColDesc("Observation", gridColType.text),
        New cGridColDesc("Clôturé", gridColType.check),
        New cGridColDesc(My.Resources.TxtMagasin, gridColType.text)
    }

    Public Overloads Function ShowDialog() As DialogResult
        SetIcon(My.Resources.Article_Hors_Stock_16)

        Return MyBase.ShowDialog()
    End Function

    Protected Overrides Sub PostInitializeDialog()
        ' On a till, the store is fixed to the station's and the store column is hidden, all
        ' before InitializeDialog.
        If MyPoste.IsCaisse Then
            gMagSelector.MonoSelection = MyPoste.IdMag
            elemSel.Visible = False
            elemSel.MonoSelectionId = MyPoste.IdMag
            fgResult.Cols(coldef.mag).Visible = False
        End If
        InitializeDialog()
    End Sub

    Protected Overrides Function FillGrid() As Integer
        tr.TraceFunctionEntry()
        ucDateSel.Store()

        Dim mags As List(Of Integer) = gMagSelector.SelectedElemListOfInt()
        Dim du As Date = ucDateSel.StartDate.Date
        ' The end day is included up to midnight.
        Dim au As Date = ucDateSel.EndDate.Date.AddDays(1)
        Dim avecClotures As Boolean = chkClotures.Checked

        BeginDatabaseSearch()
        Dim lst = New List(Of ECaisse.Service)
        Using dc As New dcCaisseDataContext(gDBConfigMgr.cxString)
            Dim lo As New System.Data.Linq.DataLoadOptions
            lo.LoadWith(Of ECaisse.Service)(Function(s) s.ArticleSpecial)
            lo.LoadWith(Of ECaisse.Service)(Function(s) s.TicketLigne)
            lo.LoadWith(Of ECaisse.TicketLigne)(Function(l) l.Ticket)
            lo.LoadWith(Of ECaisse.Ticket)(Function(t) t.Caisse)
            dc.LoadOptions = lo
            lst = dc.Services.Where(Function(s) mags.Contains(s.TicketLigne.Ticket.Caisse.idMag) AndAlso
                                        s.TicketLigne.Ticket.heure >= du AndAlso s.TicketLigne.Ticket.heure < au AndAlso
                                        (avecClotures OrElse Not s.cloture)).OrderBy(Function(s) s.id).ToList
        End Using
        EndDatabaseSearch()

        For cnt As Integer = 0 To lst.Count - 1
            StepProgressBar(cnt / lst.Count)
            Dim s As ECaisse.Service = lst(cnt)
            With fgResult.Rows.Add
                .Item(coldef.id) = s.id
                .Item(coldef.dateVente) = s.TicketLigne.Ticket.heure
                .Item(coldef.client) = s.nomClient
                .Item(coldef.service) = s.ArticleSpecial.libelle
                If s.idArtService.HasValue AndAlso s.idArtService.Value <> 0 Then .Item(coldef.artService) = s.idArtService.Value
                If s.dateLivr.HasValue Then .Item(coldef.dateLivr) = s.dateLivr.Value
                .Item(coldef.obs) = s.observation
                .Item(coldef.cloture) = s.cloture
                .Item(coldef.mag) = gMagSelector.ElemName(s.TicketLigne.Ticket.Caisse.idMag)
            End With
        Next

        tr.TraceFunctionExit(lst.Count)
        Return lst.Count
    End Function

    ''' <summary>
    ''' Double click closes an open service or reopens a closed one, after confirmation.
    ''' </summary>
    Protected Overrides Sub ZoomGrid(ByVal gridRow As Row)
        Dim idService As Integer = CInt(gridRow(coldef.id))
        Dim cloture As Boolean = Not CBool(gridRow(coldef.cloture))
        Dim msg As String = String.Format(If(cloture, "Clôturer le service n° {0} ?", "Rouvrir le service n° {0} ?"), idService)

        If SyvozaMessage.Show(msg, Text, SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            gArtSpecialDataMgr.ClotureService(idService, cloture)
            ProcessStartSearch()
        End If
    End Sub

    Protected Overrides Sub PrepareHeaders()
        SetDefaultHeaderTable(ucDateSel)
    End Sub

    Private Sub ucDateSel_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucDateSel.ValueChanged
        EnableActionButtons(False)
    End Sub

    Private Sub chkClotures_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkClotures.CheckedChanged
        EnableActionButtons(False)
    End Sub

End Class
