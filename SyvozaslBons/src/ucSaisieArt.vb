' A user control that shows one entry-grid row's prices, quantity and stock figures in its input
' boxes. Load hides the purchase-price boxes for users who may not view them. ClientMode changes
' which row prices feed the two price boxes, RefreshData copies a row in, and CleanData empties
' every box. Call ClientMode before RefreshData, since only RefreshData reads the flag and nothing
' resets it.
Imports Syvoza.slCommun
Imports Syvoza.slCommun.defs
Imports Syvoza.slStVt

Public Class ucSaisieArt
    Dim isClientMode As Boolean = False
    Private Sub ucSaisieArt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not Utils.CanViewPA() Then
            tbSPA.Visible = False
            lblPAText.Visible = False
            tbSPAM.Visible = False
            lblPAMText.Visible = False
            tbCPA.Visible = False
            lbCPA.Visible = False
        End If

        tbCQ.CustomFormat = gGlobalOptions.QttStringFormat
    End Sub

    Public Sub ClientMode()
        isClientMode = True
        gbStock.Visible = False
        lbCPV.Text = My.Resources.LblPR_PrixRevente
    End Sub

    Public Sub RefreshData(ByVal elem As gridElem)
        ' DirectCast throws InvalidCastException unless elem really is a gridElemBonSaisie.
        Dim gelem As gridElemBonSaisie = DirectCast(elem, gridElemBonSaisie)

        If isClientMode Then
            tbCPA.Value = gelem.paExp
            tbCPV.Value = gelem.pa
        Else
            tbCPA.Value = gelem.pa
            tbCPV.Value = gelem.pv
        End If
        tbCQ.Value = gelem.qtt

        ' An idArt of zero or below means no article is chosen, so the stock boxes are emptied
        ' rather than left showing the previous row's stock.
        If (gelem.idArt > 0) Then
            tbCodeB.Value = gelem.idArt
            tbQttStock.Value = gGlobalOptions.QttValue(gelem.qttStock)
            tbSPV.Value = gelem.pvStock
            tbSPA.Value = gelem.paStock
            tbSPAM.Value = gelem.pamStock
        Else
            tbCodeB.Value = Nothing
            tbQttStock.Value = Nothing
            tbSPV.Value = Nothing
            tbSPA.Value = Nothing
            tbSPAM.Value = Nothing
        End If
    End Sub

    Public Sub CleanData()
        tbCPA.Value = Nothing
        tbCPV.Value = Nothing
        tbCQ.Value = Nothing
        tbCodeB.Value = Nothing
        tbQttStock.Value = Nothing
        tbSPV.Value = Nothing
        tbSPA.Value = Nothing
        tbSPAM.Value = Nothing
    End Sub

End Class
