' Merges purchase or client orders and delivery notes, weighs a delivery note, and pushes stock
' changes through stored procedures. Each merge loads both documents in one data context inside a
' TransactionScope. It folds the second document's lines into the main one, deletes the second
' document, submits, then logs the merge. Any exception before scp.Complete rolls the whole merge
' back. Each stock helper calls the warehouse manager afterwards, but only when
' cBaseEntrepotMgr.IsInUse.
Imports Syvoza.slBons.EBons
Imports System.Transactions
Imports Syvoza.slBase
Imports Syvoza.slCommun
Imports Syvoza.slCommun.defs
Imports Syvoza.slCommun.Utils
Imports Syvoza.slCommun.SqlUtils
Imports Syvoza.slConnect
Imports Syvoza.slConnect.defs

Public Class cToolsBon

    ''' <summary>
    ''' First throws if either id does not exist, so a missing order aborts the merge before
    ''' anything is changed.
    ''' </summary>
    Public Shared Sub MergeBC(ByVal idMainBC As Integer, idBC2 As Integer)

        Using scp As New TransactionScope
            Using db As New dcBonsDataContext(gDBConfigMgr.cxString)
                Dim mainCom As Commande = db.Commandes.First(Function(l) l.id = idMainBC)
                Dim com2 As Commande = db.Commandes.First(Function(l) l.id = idBC2)
                ' The number is read before com2 is deleted so that the log message can still cite
                ' it.
                Dim num As String = com2.numero

                ' Lines are matched by article against the main order's loaded lines. Unmatched
                ' lines are simply re-pointed, while matched ones are summed and dropped. For
                ' example, main A (ordered 5, remaining 2) plus second A (3, 3) gives A (8, 5).
                For Each l2 In (db.LigneComs.Where(Function(l) l.idCom = idBC2))
                    Dim l1 As LigneCom = mainCom.LigneComs.FirstOrDefault(Function(l) l.idArt = l2.idArt)
                    If l1 Is Nothing Then
                        l2.idCom = idMainBC
                    Else
                        l1.quantiteCom += l2.quantiteCom
                        l1.quantiteRest += l2.quantiteRest
                        db.LigneComs.DeleteOnSubmit(l2)
                    End If
                Next

                For Each l2 In (db.LigneComColis.Where(Function(l) l.idCom = idBC2))
                    ' Parcel lines are matched with a database query on idCom and idColis rather
                    ' than an in-memory collection, so rows changed earlier in this loop are not
                    ' seen until SubmitChanges.
                    Dim l1 As EColis.LigneComColi = db.LigneComColis.FirstOrDefault(Function(l) l.idCom = idMainBC And l.idColis = l2.idColis)
                    If l1 Is Nothing Then
                        l2.idCom = idMainBC
                    Else
                        l1.quantite += l2.quantite
                        l1.quantiteRest += l2.quantiteRest
                        db.LigneComColis.DeleteOnSubmit(l2)
                    End If
                Next
                db.Commandes.DeleteOnSubmit(com2)

                ' A single SubmitChanges applies every re-point, sum and delete together.
                db.SubmitChanges()

                Dim title As String
                ' The type only chooses the label used in the log text.
                If mainCom.CommandeFourn.type = 3 Then
                    title = "commande client"
                Else
                    title = "commande"
                End If
                ' Logging runs before scp.Complete, so if it throws, the merge is discarded as
                ' well.
                LogOperation(mainCom.idMag, String.Format(My.Resources.FusionDuBonDe0N1DansLeBonN2Du3DdMMYy4, title, num, mainCom.numero, mainCom.dateCom, mainCom.CommandeFourn.raison_sociale), 0, 0D, TypeOperation.mComClient, idMainBC, False, False)
            End Using

            scp.Complete()
        End Using

    End Sub

    ''' <summary>
    ''' isGC chooses between client and supplier statistics and the log label. Apart from that, the
    ''' flow follows MergeBC.
    ''' </summary>
    Public Shared Sub MergeBL(ByVal idMainBL As Integer, idBL2 As Integer, isGC As Boolean)

        Using scp As New TransactionScope
            Using db As New dcBonsDataContext(gDBConfigMgr.cxString)
                Dim mainCom As LivraisonRetour = db.LivraisonRetours.First(Function(l) l.id = idMainBL)
                Dim com2 As LivraisonRetour = db.LivraisonRetours.First(Function(l) l.id = idBL2)
                Dim num As String = com2.numero

                ' Statistics of both notes are cleared so they can be rebuilt from the merged main
                ' note after the submit.
                db.DeleteStatFromBL(idMainBL) '--> avant modif du BL
                db.DeleteStatFromBL(idBL2)


                For Each l2 In (db.LigneLivrs.Where(Function(l) l.idLivr = idBL2))
                    Dim l1 As LigneLivr = mainCom.LigneLivrs.FirstOrDefault(Function(l) l.idArt = l2.idArt)
                    If l1 Is Nothing Then
                        l2.idLivr = idMainBL
                    Else
                        ' Delivery lines carry only one quantity, so nothing else is summed.
                        l1.quantite += l2.quantite
                        db.LigneLivrs.DeleteOnSubmit(l2)
                    End If
                Next

                For Each l2 In (db.LigneLivrColis.Where(Function(l) l.idLivr = idBL2))
                    Dim l1 As EColis.LigneLivrColi = db.LigneLivrColis.FirstOrDefault(Function(l) l.idLivr = idMainBL And l.idColis = l2.idColis)
                    If l1 Is Nothing Then
                        l2.idLivr = idMainBL
                    Else
                        l1.quantite += l2.quantite
                        db.LigneLivrColis.DeleteOnSubmit(l2)
                    End If
                Next
                db.LivraisonRetours.DeleteOnSubmit(com2)

                db.SubmitChanges()
                ' Statistics are rebuilt from the saved lines. In the else branch isGC is always
                ' False.
                If isGC Then
                    db.AddStatVFromBL(idMainBL, True)
                Else
                    db.AddStatAFromBL(idMainBL, isGC, False)
                End If
                Dim title As String
                If isGC Then
                    title = "livraison client"
                Else
                    title = "livraison"
                End If
                LogOperation(mainCom.idMag, String.Format(My.Resources.FusionDuBonDe0N1DansLeBonN2Du3DdMMYy4, title, num, mainCom.numero, mainCom.dateLivr, mainCom.LivrFourn.raison_sociale), 0, 0D, TypeOperation.mLivrClient, idMainBL, False, False)
            End Using

            scp.Complete()
        End Using

    End Sub

    Public Shared Function PoidsBL(idBL As Integer) As Double
        Dim poids As Double
        Using db As New dcBonsDataContext(gDBConfigMgr.cxString)
            ' Computes the sum of model weight times quantity. The inner joins leave out lines
            ' whose article or model is missing. Example: 1.5 × 4 + 0.2 × 10 = 8.
            poids = Convert.ToDouble(( _
                From l In db.LigneLivrs _
                Join a In db.Articles On l.idArt Equals a.id _
                Join m In db.Models On a.idMod Equals m.id _
                Where (l.idLivr = idBL) _
                Group By l.idLivr Into p = Sum(m.poids * l.quantite)).Sum(Function(f) f.p))
        End Using
        Return poids
    End Function

    ''' <summary>
    ''' The caller owns the data context. Prices arrive as Double and are converted to Decimal for
    ''' the procedure. The warehouse receives the same old and new quantities.
    ''' </summary>
    Public Shared Sub DoUpdateStockFromLigneBon(db As dcBonsDataContext, idBon As Integer, idArt As Long, idMag As Integer, oldQtt As Decimal, oldPA As Double, qtt As Decimal, PA As Double)

        db.UpdateStockFromLigneBon(idArt, idMag, oldQtt, CType(oldPA, Decimal), qtt, CType(PA, Decimal))
        If cBaseEntrepotMgr.IsInUse Then
            gEntrepotMgr.PrepareEntrepotUpdate(idBon, idArt, idMag, oldQtt, qtt)
        End If

    End Sub

    Public Shared Sub DoAddStockFromBL(ByVal idBL As Integer, ByVal sortieStock As Boolean, ByVal applyMagDest As Boolean, ByVal updatePA As Boolean, Optional updateDernierPA As Boolean = False)

        ' The flags are passed unchanged to the AddStockFromBL procedure, and updateDernierPA
        ' defaults to False.
        Using exc As New cProcExec("AddStockFromBL")
            exc.AddParam("idBL", idBL)
            exc.AddParam("sortieStock", sortieStock)
            exc.AddParam("applyMagDest", applyMagDest)
            exc.AddParam("updatePA", updatePA)
            exc.AddParam("updateDernierPA", updateDernierPA)
            exc.Exec()
        End Using

        If cBaseEntrepotMgr.IsInUse Then
            ' The warehouse update is prepared from the whole note, not per line, after the
            ' procedure has run.
            gEntrepotMgr.PrepareEntrepotUpdateFromBL(idBL)
        End If

    End Sub

    Public Shared Sub DoValidateRetro(idBL As Integer)
        ' The retro validation procedure runs first, and only then is the warehouse updated from
        ' the same note.
        ExecSimpleProc("ValidateRetro", "idBL", idBL)
        If cBaseEntrepotMgr.IsInUse Then
            gEntrepotMgr.PrepareEntrepotUpdateFromBL(idBL)
        End If
    End Sub

End Class
