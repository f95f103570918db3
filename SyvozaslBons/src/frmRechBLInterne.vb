Imports Syvoza.slTools
Imports Syvoza.slBase
Imports Syvoza.slCommun
Imports Syvoza.slBaseGrid

''' <summary>
''' Search of the internal delivery notes (retrocessions from one store to another). It lists the
''' delivery notes of the retrocession type, the destination store in place of the supplier, and
''' opens them in the internal delivery note screen. In entry mode a till receives the notes sent
''' to its store, from any sender.
''' </summary>
Public Class frmRechBLInterne
    Inherits frmRechBL

    Public Sub New()
        MyBase.New()
        typeBon = TypeBon.BLInterne
        modeBon = ModeBon.Interne
        typeBL = TypeBonLivraison.Retrocession
        ' Retrocessions are all stock exits: the balance panel is of no use here.
        soldeColPlus = -1
        soldeColMoins = -1
    End Sub

    Public Overloads Overrides Sub SetModeSaisie(ByVal typeBL As TypeBonLivraison)
        SetModeSaisie()
        Me.typeBL = typeBL
        ' The notes of every sender are received; the destination is this store.
        chkAllMag.Checked = True
    End Sub

    Protected Overrides Sub InitializeDialog()
        MyBase.InitializeDialog()
        SetIcon(My.Resources.BL_BLI_16)
        elemSel.Title = My.Resources.TxtExpediteur
        If modeSaisie Then
            Text = My.Resources.TitleCreationDeStockSelectionDesBonsDeRetrocession
            If MyPoste.IsCaisse Then
                rbFournMag.Checked = True
                cbFournMag.SelectedValue = MyPoste.IdMag
                cbFournMag.Enabled = False
                rbAllFournMag.Enabled = False
            End If
        Else
            Text = My.Resources.TxtListeDesBonsDeLivraisonInternes
        End If
    End Sub

    Protected Overrides Sub PrepareGrid()
        MyBase.PrepareGrid()
        fgResult.Cols(colDef.nomFourn).Caption = My.Resources.LblDestinataire
    End Sub

    Private Sub DSRechBL_BeforeFill(ByVal sender As Object, ByVal e As C1.Data.FillEventArgs) Handles DSRechBL.BeforeFill
        ' In entry mode only the notes not received yet (pointe = 0) are listed for receiving.
        If modeSaisie Then e.Filter.Add(New C1.Data.FilterCondition(DSRechBL, dvLivr.TableViewName, "pointe=0"))
    End Sub

    Protected Overrides Sub ZoomGrid(ByVal gridRow As C1.Win.C1FlexGrid.Row)
        If CBool(gridRow.Item(colDef.isAty)) Then Exit Sub

        Using f As New frmDetailBLInterne
            ' The search is rerun after an OK, for example once the note has been received.
            If f.ShowDialog(CInt(gridRow.Item(colDef.id)), AutoPrintMode.None) = DialogResult.OK Then
                ProcessStartSearch()
            End If
        End Using
    End Sub

    Protected Overrides Sub WriteDeleteLog(ByVal row As Integer)
        Dim r As C1.Win.C1FlexGrid.Row = fgResult.Rows(row)
        Utils.LogOperation(CInt(r.Item(colDef.idMag)), String.Format(My.Resources.TxtFormatEffacement0N1Du2DdMMYyvers3, CV.TypeBonText(TypeBon.BLInterne), r.Item(colDef.numero), r.Item(colDef.dateLivr), r.Item(colDef.nomFourn)), _
                           CDbl(If(r.Item(colDef.TotalAchatRetour), 0)), CDec(If(r.Item(colDef.qte), 0)), TypeOperation.suppressionBon, CInt(r.Item(colDef.id)), deleteStock, deleteStock)
    End Sub

    Protected Overrides Function GetTextReportHeader() As String
        If MyPoste.IsCaisse Then
            If modeSaisie Then
                Return My.Resources.TxtListeDesBonsDeLivraisonInternesRecus
            Else
                Return My.Resources.TxtListeDesBonsDeLivraisonInternesCrees
            End If
        End If
        Return My.Resources.TxtListeDesBonsDeLivraisonInternes
    End Function

    Protected Overrides Function InitDetailForm() As frmDetailBon
        Return New frmDetailBLInterne
    End Function

End Class
