' Steps the caisse editor forward to the next dated caisse of the same store that has tickets,
' moving the date picker to it or showing a message when none exists.
Imports Syvoza.slCommun
Imports Syvoza.slBase
Imports Syvoza.slConnect
Imports Syvoza.slTools
Imports Syvoza.slBaseGrid
Imports Syvoza.slCaisse.ECaisse
Imports C1.Win.C1Input
Imports C1.Win.C1FlexGrid

Partial Public Class frmCaisseEdit
    Inherits frmBaseRech

#Region "Evenement Nav"
    Private Sub NextCaisse()
        Using db As New dcCaisseDataContext(gDBConfigMgr.cxString)
            Dim cs As Caisse

            ' A loaded caisse supplies the store and reference date; otherwise the store selector
            ' and date picker do.
            If csInfo.CaisseExists Then
                ' The ticket join drops caisses without tickets, and ordering by date before
                ' FirstOrDefault picks the earliest later one.
                cs = (From c In db.Caisses
                      Join t In db.Tickets On c.id Equals t.idCaisse
                      Where c.idMag = csInfo.idMag And c.date > csInfo.dateCaisse
                      Order By c.date
                      Select c).FirstOrDefault
            Else
                cs = (From c In db.Caisses
                      Join t In db.Tickets On c.id Equals t.idCaisse
                      Where c.idMag = gMagSelector.SelectedElemId And c.date > CDate(dtpDate.Value)
                      Order By c.date
                      Select c).FirstOrDefault
            End If

            ' When nothing is found, the date picker is left unchanged.
            If cs Is Nothing Then
                SyvozaMessage.Show(My.Resources.TxtAucuneCaisseNAEteTrouveeDansLesJoursSuivantsLaDateCourante, _
                                   My.Resources.TxtSelectionnezUneDatePourRechercherUneAutreCaisse, _
                                   My.Resources.TxtEditionDesCaisses)
                Exit Sub
            Else
                dtpDate.Value = cs.date
            End If

        End Using
    End Sub
#End Region

End Class
