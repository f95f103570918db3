' Builds delivery notes from parcels (colis) and keeps parcel data in step with them. It checks
' whether an order or delivery already has parcel lines, asks the user whether to work by parcel,
' and lets the user pick parcels in a dialog. PrepareBLColis saves the delivery header and its
' article lines, then CreateBLColis records the parcel links and updates parcel stock. Both calls
' must run in that order on the same instance, because they share idBC, lstColis and idBL. It also
' rebuilds a parcel's size and quantity strings and checks whether an order's remaining parcels
' can be delivered.
Imports System.Text
Imports Syvoza.slBons.EBons
Imports Syvoza.slBons.EColis
Imports Syvoza.slTools
Imports Syvoza.slConnect

Public Class cColisMgr

    ''' <summary>
    ''' Holds one size of a grid and the quantity set for it; used only by UpdateColisGrids.
    ''' </summary>
    Private Class gridItem
        Public idTail As Integer
        Public nomTail As String
        Public qtt As Decimal
    End Class

    Public Property idBL As Integer

    ''' <summary>
    ''' Searches order parcel lines when isCommande is set, and delivery parcel lines otherwise.
    ''' </summary>
    Public Shared Function HasColis(ByVal idBon As Integer, ByVal isCommande As Boolean) As Boolean
        Using ctxBN As New dcColisDataContext(slConnect.defs.gDBConfigMgr.cxString)
            If isCommande Then
                Return ctxBN.LigneComColis.Any(Function(f) f.idCom = idBon)
            Else
                Return ctxBN.LigneLivrColis.Any(Function(f) f.idLivr = idBon)
            End If
        End Using
    End Function

    ''' <summary>
    ''' Returns True only when the user answers Yes.
    ''' </summary>
    Public Shared Function UseColis() As Boolean
        Return slTools.SyvozaMessage.Show(My.Resources.IlYADesColisDansCeBonDeCommandeVoulezVousSaisirLeBonDeLivraisonParColis, My.Resources.LivraisonColis, slTools.SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes
    End Function

    Dim idBC As Integer = 0
    ''' <summary>
    ''' Maps parcel id to the number of those parcels chosen; CreateBLColis reads it after
    ''' PrepareBLColis fills it.
    ''' </summary>
    Dim lstColis As New Dictionary(Of Long, Integer)
    Public Function PrepareBLColis(ByVal idBC As Integer, ByVal checkStocks As Boolean) As Boolean
        Me.idBC = idBC
        Using frm As New frmCreateBLColis(idBC, checkStocks)
            If (frm.ShowDialog = Windows.Forms.DialogResult.OK) Then
                frm.FillLstColis(lstColis)

                ' If the dialog selects no parcels, no delivery is created and False is returned.
                If (lstColis.Count = 0) Then
                    Return False
                End If

                Using ctxBN As New dcBonsDataContext(slConnect.defs.gDBConfigMgr.cxString)

                    Dim _lc = (From b In ctxBN.Commandes Where b.id = idBC).FirstOrDefault
                    ' The header is copied from the order, and comRetro defaults to 1 when the
                    ' order has none.
                    Dim _lv As New EBons.LivraisonRetour With {.type = 10, .idMag = _lc.idMag, .idFourn = _lc.idFourn, .obs = _lc.obs, .remise = _lc.remise, .idCom = idBC, .dateLivr = _lc.dateLiv, .totAtypique = 0, .comRetro = If(_lc.comRetro Is Nothing, 1, _lc.comRetro), .numero = "", .pointe = 0}

                    Dim _dic As New Dictionary(Of System.Int64, Decimal)

                    ' Totals each article over all chosen parcels: if parcel A holds 2 of an
                    ' article and 3 are chosen, and parcel B holds 1 and 2 are chosen, the total
                    ' is 2*3+1*2 = 8.
                    For Each _k In lstColis
                        For Each _c In (From l In ctxBN.ColisDetails Where l.idColis = _k.Key)
                            If _dic.ContainsKey(_c.idArt) Then
                                _dic(_c.idArt) += _c.qtt * _k.Value
                            Else
                                _dic.Add(_c.idArt, _c.qtt * _k.Value)
                            End If
                        Next
                    Next

                    ' Only order lines with quantity left and an article found in the parcels get
                    ' a delivery line. The quantity used is the parcel total, not the remaining
                    ' order quantity.
                    For Each _lig In (From lc In ctxBN.LigneComs Where lc.idCom = idBC And lc.quantiteRest > 0)
                        If _dic.ContainsKey(_lig.idArt) Then
                            _lv.LigneLivrs.Add(New EBons.LigneLivr With {.idArt = _lig.idArt, .prixAchat = _lig.prixAchat, .prixVente = _lig.prixVente, .prixAchatExpediteur = _lig.prixAchatExpediteur, .quantite = _dic(_lig.idArt)})
                        End If
                    Next


                    ctxBN.LivraisonRetours.InsertOnSubmit(_lv)
                    ctxBN.SubmitChanges()
                    ' SubmitChanges fills in the new delivery id, which CreateBLColis then uses
                    ' for its link rows.
                    idBL = _lv.id

                End Using

                Return True
            Else
                Return False
            End If
        End Using
    End Function

    ''' <summary>
    ''' Processes each chosen parcel: adds a link row, takes the count out of parcel stock when
    ''' sortieStock is set and adds it back otherwise, and lowers the order's remaining parcel count
    ''' when an order id is known. Everything is saved in one SubmitChanges.
    ''' </summary>
    Public Sub CreateBLColis(ByVal sortieStock As Boolean)
        Using ctxBN As New dcColisDataContext(slConnect.defs.gDBConfigMgr.cxString)
            For Each _k In lstColis
                ctxBN.LigneLivrColis.InsertOnSubmit(New EColis.LigneLivrColi With {.idLivr = idBL, .idColis = _k.Key, .quantite = _k.Value})
                Dim _coli = (From c In ctxBN.Colis Where c.id = _k.Key).First
                If sortieStock Then
                    _coli.qtt -= _k.Value
                Else
                    _coli.qtt += _k.Value
                End If
                If idBC <> 0 Then
                    Dim _lcc = (From l In ctxBN.LigneComColis Where l.idCom = idBC And l.idColis = _k.Key).First
                    _lcc.quantiteRest -= _k.Value
                End If
            Next
            ctxBN.SubmitChanges()
        End Using
    End Sub


    ''' <summary>
    ''' Takes the size grid from the model of the first detail's first article and lists its sizes
    ''' by rang.
    ''' </summary>
    Friend Shared Sub UpdateColisGrids(ByVal idColis As Long)
        Dim _colDet As EColis.ColisDetail
        Dim _item As gridItem
        Dim _sepGrille As New cStringSeparator("/")
        Dim _sepColisage As New cStringSeparator("/")
        Dim _col As EColis.Coli
        Using ctxBN As New dcColisDataContext(slConnect.defs.gDBConfigMgr.cxString)
            _col = (From c In ctxBN.Colis Where c.id = idColis).First
            _colDet = _col.ColisDetails.FirstOrDefault
            Dim idGri As Integer = _colDet.Articles.First.Model.idGri1

            Dim _lstItems As List(Of gridItem) = (From e In ctxBN.Gri_Tails
                                                  Join t In ctxBN.Tailles On e.idTail Equals t.id
                                                  Where e.idGri = idGri
                                                  Order By e.rang
                                                  Select New gridItem With {
                                                  .idTail = t.id,
                                                  .nomTail = t.nom,
                                                  .qtt = 0
                                                  }).ToList

            For Each _colDet In _col.ColisDetails
                Dim idTail As Integer = _colDet.Articles.First.idTail
                ' A detail whose size is not in the grid is ignored. If two details share a size,
                ' the later one overwrites the earlier.
                _item = _lstItems.FirstOrDefault(Function(f) f.idTail = idTail)
                If _item IsNot Nothing Then
                    _item.qtt = _colDet.qtt
                End If
            Next

            ' Sizes with zero quantity are skipped, and names and quantities are added in the same
            ' order, so the nth name matches the nth quantity.
            For Each _item In (From i In _lstItems Where i.qtt <> 0)
                _sepGrille.AddElement(_item.nomTail)
                _sepColisage.AddElement(_item.qtt)
            Next

            _col.grille = _sepGrille.Build
            _col.colisage = _sepColisage.Build

            ctxBN.SubmitChanges()
        End Using
    End Sub

    ''' <summary>
    ''' Adds to deliverableQtt and totalQtt without resetting them, so the caller's starting values
    ''' count.
    ''' </summary>
    Public Shared Function IsBCColisDeliverable(ByVal idBC As Integer, ByRef lstUndeliverable As String, ByRef deliverableQtt As Integer, ByRef totalQtt As Integer) As Boolean
        With New StringBuilder
            Dim _availableQttCol As Integer
            Using ctxCO As New dcColisDataContext(slConnect.defs.gDBConfigMgr.cxString)
                Dim _qr = From c In ctxCO.LigneComColis
                          Where c.idCom = idBC And c.quantiteRest > 0
                          Select c.idColis, c.Coli.nom, c.quantiteRest, c.Coli.qtt

                For Each _c In _qr
                    ' Negative stock is treated as zero. With stock 3 and 5 remaining, 3 is
                    ' deliverable and 2 is reported missing. With stock -2 and 5 remaining, 0 is
                    ' deliverable and 5 is missing.
                    _availableQttCol = Math.Max(0, _c.qtt)
                    deliverableQtt += Math.Min(_availableQttCol, _c.quantiteRest)
                    totalQtt += _c.quantiteRest
                    If _c.qtt < _c.quantiteRest Then
                        .AppendLine(String.Format(My.Resources.Colis01QuantitéManquante2, _c.nom, _c.idColis, _c.quantiteRest - _availableQttCol))
                    End If
                Next

                lstUndeliverable = .ToString

                ' Returns True only when every remaining parcel can be covered from stock.
                Return deliverableQtt = totalQtt
            End Using
        End With
    End Function

End Class
