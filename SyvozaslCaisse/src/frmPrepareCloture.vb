' Edits the closing count of one cash register. ShowDialog loads the register's stored closing
' record, or queues a new one for insert, then fills the cheque and cash editors and the card and
' currency grids and shows the form modally. Card and currency amounts are stored as name|amount
' pairs joined by semicolons: they are decoded into the grids on load and encoded back on save.
' Both buttons save through SaveData, and OK first asks the register info to close the register.
' ShowDialog must run first, since it sets the record, context and register info that the other
' methods use.
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Input
Imports Syvoza.slTools

Public Class frmPrepareCloture
    Dim pc As ECaisse.CaisseCloture
    Dim db As New dcCaisseDataContext(slConnect.defs.gDBConfigMgr.cxString)
    Dim csinfo As cCaisseInfo

    Public Overloads Function ShowDialog(ByVal idCaisse As Integer) As DialogResult
        ' Only the first closing record for the register is read. A new one is written only at the
        ' next SubmitChanges.
        pc = db.CaisseClotures.FirstOrDefault(Function(f) f.idCaisse = idCaisse)

        If pc Is Nothing Then
            pc = New ECaisse.CaisseCloture
            pc.idCaisse = idCaisse
            db.CaisseClotures.InsertOnSubmit(pc)
        End If

        neNbrChq.Value = pc.nbrCheque
        neMontantChq.Value = pc.totalCheque
        neEspBillets.Value = pc.espBillets
        neEspPieces.Value = pc.espPieces

        Dim cbs = DecodeCouplesOfString(pc.listeCB)
        Dim devs = DecodeCouplesOfString(pc.listeDevises)
        Dim rg As Row
        Dim rgd As Row

        ' Card rows come from the global option list split on |, so stored amounts for cards no
        ' longer in that list are dropped.
        For Each ndef In slCommun.defs.gGlobalOptions.CardList.Split("|")
            rg = fgCB.Rows.Add
            rg.Item(0) = ndef
            If cbs.ContainsKey(ndef) Then
                rg.Item(1) = cbs(ndef)
            End If
        Next

        ' Adds a grand-total row summing column 1. SaveData reads that total at row 1, and
        ' encoding starts at row 2 to skip it.
        fgCB.Subtotal(AggregateEnum.Sum, -1, -1, 1, "Total")
        fgCB.AutoSizeCols()

        Dim dev As ECaisse.Devise
        For Each dev In db.Devises
            rgd = fgDevises.Rows.Add
            rgd.Item(0) = dev.nom
            If devs.ContainsKey(dev.nom) Then
                rgd.Item(1) = devs(dev.nom)
            End If
        Next

        fgDevises.Subtotal(AggregateEnum.Sum, -1, -1, 1, "Total")
        fgDevises.AutoSizeCols()

        'gestion du fond de caisse
        csinfo = New cCaisseInfo(idCaisse)
        csinfo.ProcessFullData()

        lblFondCaisseDebut.Text = String.Format(My.Resources.DébutDeJournée0C, csinfo.fondCaisseVeille)

        Return MyBase.ShowDialog()

    End Function

    Private Sub ClotureCaisse()
        ' An empty fund editor counts as 0. If closing fails, clearing DialogResult keeps the form
        ' open and nothing is saved or validated.
        If csinfo.CaisseCloseCaisse(If(neFondCaisse.Value Is DBNull.Value, 0D, CDec(neFondCaisse.Value))) Then
            pc.isValidated = True
            SaveData()
        Else
            DialogResult = Windows.Forms.DialogResult.None
        End If

    End Sub

    Private Sub SaveData()
        pc.nbrCheque = If(neNbrChq.Value Is DBNull.Value, 0, CInt(neNbrChq.Value))
        pc.totalCheque = If(neMontantChq.Value Is DBNull.Value, 0D, CDec(neMontantChq.Value))
        pc.espBillets = If(neEspBillets.Value Is DBNull.Value, 0D, CDec(neEspBillets.Value))
        pc.espPieces = If(neEspPieces.Value Is DBNull.Value, 0D, CDec(neEspPieces.Value))

        pc.listeDevises = EncodeToCouplesOfString(fgDevises)
        pc.totalDevises = CDec(fgDevises(1, 1))

        pc.listeCB = EncodeToCouplesOfString(fgCB)
        pc.totalCB = CDec(fgCB(1, 1))


        db.SubmitChanges()
    End Sub

    ''' <summary>
    ''' Any error stops parsing and returns the pairs read so far. A null or empty string, or a
    ''' missing amount, gives an empty result, and "Visa|10;Visa|5" gives only Visa=10 because the
    ''' duplicate throws.
    ''' </summary>
    Private Function DecodeCouplesOfString(ByVal str As String) As Dictionary(Of String, Double)
        Dim dict As New Dictionary(Of String, Double)
        Try
            For Each c In str.Split(";"c)
                Dim cpl = c.Split("|"c)
                dict.Add(cpl(0), CDbl(cpl(1)))
            Next
            Return dict
        Catch ex As Exception
            Return dict
        End Try


    End Function

    Private Function EncodeToCouplesOfString(ByVal fg As C1FlexGrid) As String
        Dim csb As New cStringSeparator(";")
        For row = 2 To fg.Rows.Count - 1
            With fg.Rows(row)
                ' Rows with no amount are left out of the stored string.
                If .Item(1) IsNot Nothing Then
                    csb.AddElement(String.Format("{0}|{1}", .Item(0), .Item(1)))
                End If
            End With
        Next
        Return csb.Build
    End Function

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        ClotureCaisse()
    End Sub

    Private Sub btSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSave.Click
        SaveData()
    End Sub

    Private Sub fgDevises_AfterEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgDevises.AfterEdit
        ' Clearing first stops each edit from adding another total row on top of the old one.
        fgDevises.Subtotal(AggregateEnum.Clear)
        fgDevises.Subtotal(AggregateEnum.Sum, -1, -1, 1, "Total")
    End Sub

    Private Sub fgCB_AfterEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgCB.AfterEdit
        fgCB.Subtotal(AggregateEnum.Clear)
        fgCB.Subtotal(AggregateEnum.Sum, -1, -1, 1, "Total")

    End Sub
End Class
