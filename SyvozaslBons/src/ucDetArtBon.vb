' Shows the prices and quantities of one selected document line or stock row, and chooses which
' fields and captions appear from the document type. SetMode must run first: it stores the type
' that ShowQteRest and the document-row RefreshData read. The two RefreshData overloads fill the
' boxes, CleanData empties them, and the Hide methods remove stock fields.
Imports Syvoza.slBase
Imports Syvoza.slCommun
Imports Syvoza.slStVt

Public Class ucDetArtBon : Inherits ucDetArt
    Private typeDeBon As TypeBon
    ''' <summary>
    ''' True for an order or a delivery from an order; it both hides the remaining-quantity field in
    ''' SetMode and decides whether RefreshData fills it.
    ''' </summary>
    Private ReadOnly Property ShowQteRest() As Boolean
        Get
            Return slBase.Utils.IsBonCommande(typeDeBon) OrElse slBase.Utils.IsBonLivraisonDeCommande(typeDeBon)
        End Get
    End Property

    Public Sub SetMode(ByVal typeBon As TypeBon)
        typeDeBon = typeBon
        If Not slCommun.Utils.CanViewPA() Then
            lblPAText.Visible = False
            tbCPA.Visible = False
        End If
        If Not ShowQteRest Then
            tbCQRes.Visible = False
            lblQResText.Visible = False
        End If
        If slBase.Utils.IsBonLivraisonDeCommande(typeDeBon) Then
            lblQResText.Text = My.Resources.TxtQteCommande
        End If
        ' Retro2Mag types reuse the received field as destination stock, while other non-order
        ' types hide it.
        If slBase.Utils.IsBonRetro2Mag(typeDeBon) Then
            lblTStock.Text = My.Resources.ButtonStockExp
            lblQRecText.Text = My.Resources.ButtonStockDest
            lblTQ.Text = My.Resources.TxtQuantite
        ElseIf Not slBase.Utils.IsBonCommande(typeDeBon) Then
            tbCQRec.Visible = False
            lblQRecText.Visible = False
            lblTQ.Text = My.Resources.TxtQuantite
        End If

        If slBase.Utils.IsBonClient(typeBon) Then
            lblPAText.Text = My.Resources.PrixRevente
        End If
    End Sub

    Public Sub RefreshData(ByVal elemBon As gridElemBonConsult)
        tbCPA.Value = elemBon.pa
        tbCPV.Value = elemBon.pv
        tbCQ.Value = gGlobalOptions.QttValue(elemBon.qtt)
        tbCQStock.Value = gGlobalOptions.QttValue(elemBon.qttStock)
        ' Received is ordered minus remaining, e.g. qtt 10 and qttRest 4 give 6.
        If slBase.Utils.IsBonCommande(typeDeBon) Then
            tbCQRec.Value = gGlobalOptions.QttValue(elemBon.qtt - elemBon.qttRest)
        End If
        If ShowQteRest Then
            tbCQRes.Value = gGlobalOptions.QttValue(elemBon.qttRest)
        End If
        ' This runs after the order case, so if both apply, qttStockFourn is what stays in
        ' tbCQRec.
        If slBase.Utils.IsBonRetro2Mag(typeDeBon) Then
            tbCQRec.Value = gGlobalOptions.QttValue(elemBon.qttStockFourn)
        End If
    End Sub

    ''' <summary>
    ''' Fills every box without checking typeDeBon, so it does not depend on SetMode.
    ''' </summary>
    Public Sub RefreshData(ByVal elemStock As gridElemStockCom)
        tbCQ.Value = gGlobalOptions.QttValue(elemStock.qtt)
        tbCQRes.Value = gGlobalOptions.QttValue(elemStock.qttRest)
        tbCQRec.Value = gGlobalOptions.QttValue(elemStock.qtt - elemStock.qttRest)
        tbCQStock.Value = gGlobalOptions.QttValue(elemStock.qttStock)
        tbCPA.Value = elemStock.pa
        tbCPV.Value = elemStock.pv
    End Sub

    ''' <summary>
    ''' Only the values are cleared; the visibility and captions set by SetMode stay.
    ''' </summary>
    Public Sub CleanData()
        tbCPA.Value = Nothing
        tbCPV.Value = Nothing
        tbCQ.Value = Nothing
        tbCQRes.Value = Nothing
        tbCQRec.Value = Nothing
        tbCQStock.Value = Nothing
    End Sub

    Public Sub HideStockExp()
        lblTStock.Visible = False
        tbCQStock.Visible = False
    End Sub

    Public Sub HideStockDest()
        lblQRecText.Visible = False
        tbCQRec.Visible = False
    End Sub
End Class
