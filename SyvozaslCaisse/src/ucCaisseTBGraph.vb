Imports Syvoza.slBase
Imports Syvoza.slBase.defs

''' <summary>
''' Vue graphique du tableau de bord des caisses (frmCaisseTB): CA du jour et objectif de chaque
''' magasin du poste. Pendant de la vue en grille ucCaisseTBGrid.
''' </summary>
Public Class ucCaisseTBGraph
    Inherits Syvoza.slCommun.ucGraph

    Private Sub ucCaisseTBGraph_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The designer has no database or workstation, so loading is skipped there.
        If DesignMode Then Return
        RefreshData()
    End Sub

    ''' <summary>Masque le titre du graphique (le titre est celui de la fenêtre)</summary>
    Public Sub HideHeader()
        GetChart().Header.Visible = False
    End Sub

    Public Overrides Sub RefreshData()
        Dim today As Date = Now.Date
        Using dc As New dcCaisseDataContext(slConnect.defs.gDBConfigMgr.cxString)
            Dim mags = (From m In dc.FournMags Join mv In dc.magViews On m.id Equals mv.idMag
                        Where mv.idPoste = MyPoste.PosteId
                        Order By m.raison_sociale
                        Select m.id, m.raison_sociale).ToList
            Dim noms(mags.Count - 1) As String
            Dim ca(mags.Count - 1) As Double
            Dim obj(mags.Count - 1) As Double
            For i = 0 To mags.Count - 1
                Dim idMag As Integer = mags(i).id
                noms(i) = mags(i).raison_sociale
                ' Cancelled tickets and tickets replaced by a modification are left out.
                ca(i) = CDbl((From l In dc.TicketLignes
                              Where l.Ticket.Caisse.idMag = idMag AndAlso l.Ticket.Caisse.date = today AndAlso
                                    (If(l.Ticket.optionTicket, 0) And TicketOptions.Annule) = 0 AndAlso Not l.Ticket.idPreviousTicket.HasValue
                              Select CType(l.pVente, Decimal?)).Sum.GetValueOrDefault)
                obj(i) = CDbl((From o In dc.Objectifs Where o.idMag = idMag AndAlso o.date = today
                               Select CType(o.montant, Decimal?)).Sum.GetValueOrDefault)
            Next
            SetData(noms, ca, 0)
            SetData(noms, obj, 1)
            SetLegendText(My.Resources.TxtMontantVente, "Objectif")
        End Using
    End Sub

End Class
