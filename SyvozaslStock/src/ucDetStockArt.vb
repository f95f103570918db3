' Defines enums for stock price parts and inventory types, and a user control that shows and edits
' a stock item's purchase, average purchase, sale and sale-off prices. RefreshData loads the four
' boxes from a grid element. Validating a box raises ValueChanged, tagged with the matching
' ElemStockPart, so the host can store the new value. The markup label is recomputed after a load
' or a change to sale or average price.
Imports Syvoza.slBase.defs
Imports Syvoza.slCommun.Utils


Friend Enum ElemStockPart
    pam
    pa
    pv
    pvs
End Enum

Public Enum TypeInventaire
    total
    cat
    fourn
    model
    crit
    partiel
End Enum

Friend Enum PriceToChange
    PrixVenteSolde
    PrixVente
    PrixAchatMoyen
End Enum

''' <summary>
''' Prix de référence du nouveau PAM (frmModifPrix.PAMRef) hors prix de revente 1 à 5.
''' </summary>
Friend Enum PrixFormule
    PrixAchat = 0
    PrixAchatMoyen = 6
End Enum

''' <summary>
''' Taille passée au détail du stock d'une couleur : aucune taille choisie, le stock des
''' magasins sélectionnés est affiché.
''' </summary>
Friend Enum ArtStatus
    UseSelectedMagasin = 0
End Enum

Public Class ucDetStockArt
    Inherits slStVt.ucDetArt

    ''' <summary>
    ''' Raised from the Validated handlers only when the box holds a value other than DBNull; what
    ''' tells which price changed.
    ''' </summary>
    Friend Event ValueChanged(ByVal what As ElemStockPart, ByVal newVal As Double)

    ''' <summary>
    ''' The base result is returned unchanged, and the restrictions below run after the base load so
    ''' that they take precedence over it.
    ''' </summary>
    Public Overrides Function SetModelData(ByVal idMod As Integer) As String
        SetModelData = MyBase.SetModelData(idMod)
        If Not MyPoste Is Nothing AndAlso MyPoste.IsCaisse Then
            tbPV.ReadOnly = True
            tbPVS.ReadOnly = True
            tbPA.ReadOnly = True
            tbPM.ReadOnly = True
        End If

        ' The markup label is hidden too, because sale price divided by it would reveal the
        ' average purchase price.
        If Not CanViewPA() Then
            lblPAText.Visible = False
            tbPA.Visible = False
            lblPAMText.Visible = False
            tbPM.Visible = False
            lblTxMarque.Visible = False
            lblTxMarqueText.Visible = False
        End If
    End Function

    Friend Sub RefreshData(ByVal elem As gridElemStock)
        tbPA.Value = elem.pa
        tbPV.Value = elem.pv
        tbPVS.Value = elem.pvs
        tbPM.Value = elem.pam
        RefreshTaux()
    End Sub

    Public Sub CleanData()
        tbPA.Value = Nothing
        tbPV.Value = Nothing
        tbPVS.Value = Nothing
        tbPM.Value = Nothing
        lblTxMarque.Value = Nothing
    End Sub

    ''' <summary>
    ''' Markup is sale price over average purchase price, so a sale price of 30 and an average of 12
    ''' give 2.5; a conversion failure (an empty box) clears the label.
    ''' </summary>
    Private Sub RefreshTaux()
        Try
            lblTxMarque.Value = CDbl(tbPV.Value) / CDbl(tbPM.Value)
        Catch ex As Exception
            lblTxMarque.Value = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Enter in the sale-off box wraps focus back to the purchase box, and in any other box acts as
    ''' Tab; True marks the key as handled.
    ''' </summary>
    Public Function HandleEnterKey() As Boolean
        If Me.ActiveControl Is tbPVS Then
            Me.ActiveControl = tbPA
        Else
            SendKeys.Send(ControlChars.Tab)
        End If
        Return True
    End Function

    ''' <summary>
    ''' The markup is not refreshed here, since it does not use the purchase price.
    ''' </summary>
    Private Sub tbPA_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbPA.Validated
        If tbPA.Value IsNot System.DBNull.Value Then
            RaiseEvent ValueChanged(ElemStockPart.pa, tbPA.Value)
        End If
    End Sub

    Private Sub tbPV_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbPV.Validated
        If tbPV.Value IsNot System.DBNull.Value Then
            RaiseEvent ValueChanged(ElemStockPart.pv, tbPV.Value)
        End If
        RefreshTaux()
    End Sub

    Private Sub tbPM_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbPM.Validated
        If tbPM.Value IsNot System.DBNull.Value Then
            RaiseEvent ValueChanged(ElemStockPart.pam, tbPM.Value)
        End If
        RefreshTaux()
    End Sub

    Private Sub tbPVS_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbPVS.Validated
        If tbPVS.Value IsNot System.DBNull.Value Then
            RaiseEvent ValueChanged(ElemStockPart.pvs, tbPVS.Value)
        End If
    End Sub

End Class
