' Search dialog for delivery slips and return slips, built on frmRechBon, with a grid-based merge
' of several delivery slips into one. The constructor fills the base class's column fields from
' colDef, and colDef follows the order of myColList. A search runs through the overrides:
' PreProcessSearch, then FillGrid. FillGrid's Fill call raises DSRechBL_BeforeFill, which narrows
' the query from the dialog's controls. FillGrid then copies each row of dvLivr into fgResult.
' MergeBL runs a chain of checks on the checked rows, asks which slip to keep, and folds the
' others into it.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports C1.Win.C1FlexGrid

Imports Syvoza.slTools
Imports Syvoza.slCommun
Imports Syvoza.slBase
Imports Syvoza.slConnect
Imports Syvoza.slBaseGrid

Public Class frmRechBL
    Inherits frmRechBon

    ''' <summary>
    ''' Column descriptors in grid order. Each position must match the colDef value with the same
    ''' index, because FillGrid and MergeBL address cells by those indices.
    ''' </summary>
    Private myColList As New List(Of cGridColDesc) From{
         New cGridColDesc(My.Resources.ButtonSel, cGridColDesc.gridColType.check, 4),
         New cGridColDesc(My.Resources.ButtonNumero, cGridColDesc.gridColType.text),
         New cGridColDesc("idBL", cGridColDesc.gridColType.[integer], 1),
         New cGridColDesc("type", cGridColDesc.gridColType.[integer], 1),
         New cGridColDesc("Magasin", cGridColDesc.gridColType.text, 1),
         New cGridColDesc(My.Resources.ButtonDate, cGridColDesc.gridColType.datetime),
         New cGridColDesc(My.Resources.ButtonFournisseur, cGridColDesc.gridColType.text),
         New cGridColDesc("Observations", cGridColDesc.gridColType.text),
         New cGridColDesc(My.Resources.ButtonQte, cGridColDesc.gridColType.number, 2),
         New cGridColDesc(My.Resources.ButtonMontantBL, cGridColDesc.gridColType.money, 2),
         New cGridColDesc(My.Resources.ButtonMontantBR, cGridColDesc.gridColType.money, 2),
         New cGridColDesc(My.Resources.ButtonFacture, cGridColDesc.gridColType.bool),
         New cGridColDesc(My.Resources.ButtonAtypique, cGridColDesc.gridColType.bool),
         New cGridColDesc("idMag", cGridColDesc.gridColType.[integer], 1),
         New cGridColDesc("idFourn", cGridColDesc.gridColType.[integer], 1),
         New cGridColDesc("remise", cGridColDesc.gridColType.percent, 1),
         New cGridColDesc("idCom", cGridColDesc.gridColType.[integer], 1)
    }
    ''' <summary>
    ''' Inconnu means "no type restriction": BeforeFill then adds no type filter, and PrepareGrid
    ''' falls into its return branch.
    ''' </summary>
    Protected typeBL As TypeBonLivraison = TypeBonLivraison.Inconnu

    ''' <summary>
    ''' Grid column indices, 0 to 16, one per entry of myColList. lastCol is 17, one past the last
    ''' column, which equals the number of descriptors.
    ''' </summary>
    Public Enum colDef As Integer
        sel
        numero
        id
        type
        nomMagasin
        dateLivr
        nomFourn
        observation
        qte
        TotalAchatLivraison
        TotalAchatRetour
        isFact
        isAty
        idMag
        idFourn
        remise
        idCom
        lastCol
    End Enum

    ''' <summary>
    ''' At a till station (MyPoste.IsCaisse), the invoice, merge and all-stores controls are hidden
    ''' before the base dialog opens. This keeps such a station to its own uninvoiced slips and
    ''' blocks merging there.
    ''' </summary>
    Public Function ShowDialog() As DialogResult
        SetIcon(My.Resources.BL_Rech_16)
        If MyPoste.IsCaisse Then
            chkAvecFact.Visible = False
            btMerge.Visible = False
            chkAllMag.Visible = False
        End If
        Return MyBase.ShowDialog()
    End Function

    ''' <summary>
    ''' The store selectors are locked to the station's own store before the base initialisation
    ''' runs, so the base sees the single selection already set.
    ''' </summary>
    Protected Overrides Sub InitializeDialog()
        If MyPoste.IsCaisse Then
            gMagSelector.MonoSelection = MyPoste.IdMag
            elemSel.MonoSelectionId = MyPoste.IdMag
        End If
        MyBase.InitializeDialog()
    End Sub

    ''' <summary>
    ''' Apart from the designer call, the constructor only tells the base class which colDef columns
    ''' hold the id, the number, the atypical flag, the invoice flag, the observations and the plus
    ''' and minus totals. ColList hands it the descriptor list.
    ''' </summary>
    Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.Grid
        typeBon = TypeBon.BL
        modeBon = ModeBon.Rech
        colId = colDef.id
        colNumBon = colDef.numero
        colAtypique = colDef.isAty
        fgAllowEdit = True
        totalLabelCol = colDef.dateLivr
        ColList = myColList
        soldeColPlus = colDef.TotalAchatLivraison
        soldeColMoins = colDef.TotalAchatRetour
        colIsFact = colDef.isFact
        colObs = colDef.observation
    End Sub

    Public Overrides Sub SetModeSaisie()
        MyBase.SetModeSaisie()
        chkAllMag.Visible = False
    End Sub

    ''' <summary>
    ''' In entry mode only one total column stays visible. Delivery type keeps TotalAchatLivraison;
    ''' any other typeBL, Inconnu included, keeps TotalAchatRetour.
    ''' </summary>
    Protected Overrides Sub PrepareGrid()
        MyBase.PrepareGrid()
        If Me.modeSaisie Then
            If Me.typeBL = TypeBonLivraison.Livraison Then
                fgResult.Cols(colDef.TotalAchatRetour).Visible = False
            Else
                fgResult.Cols(colDef.TotalAchatLivraison).Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs after the base logic, so lacking the right to view purchase prices hides both total
    ''' columns whatever the base decided.
    ''' </summary>
    Protected Overrides Sub UpdatePAVisibility()
        MyBase.UpdatePAVisibility()
        If Not Utils.CanViewPA() Then
            fgResult.Cols(colDef.TotalAchatLivraison).Visible = False
            fgResult.Cols(colDef.TotalAchatRetour).Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The store name column only carries information when several stores may appear, so it is
    ''' shown only when chkAllMag is checked.
    ''' </summary>
    Protected Overrides Function PreProcessSearch() As Boolean
        elemSel.StoreMonoSelection()
        fgResult.Cols(colDef.nomMagasin).Visible = chkAllMag.Checked
        Return MyBase.PreProcessSearch()
    End Function
    ''' <summary>
    ''' Returns the number of slips loaded, or 0 when the view is empty. EndDatabaseSearch is called
    ''' on both paths, so the search state is always closed before the grid is filled.
    ''' </summary>
    Protected Overrides Function FillGrid() As Integer
        BeginDatabaseSearch()
        DSRechBL.Clear()

        DSRechBL.Fill()
        If dvLivr.Count = 0 Then
            EndDatabaseSearch()
            Return 0
        End If
        EndDatabaseSearch()

        fgResult.Cols(colDef.isFact).Visible = chkAvecFact.Checked ' Ajout option facture

        Dim currLine As C1.Data.C1DataRow
        Dim currBonRow As Row
        For i As Integer = 0 To dvLivr.Count - 1
            ' Fraction done before row i. With 40 slips, i = 10 gives 0.25, so the bar never
            ' reaches 1 inside the loop.
            StepProgressBar(i / dvLivr.Count)
            currLine = dvLivr(i)
            currBonRow = fgResult.Rows.Add
            currBonRow.Item(colDef.sel) = False
            currBonRow.Item(colDef.id) = currLine.Item("id")
            currBonRow.Item(colDef.numero) = currLine.Item("numero")
            currBonRow.Item(colDef.dateLivr) = currLine.Item("dateLivr")
            currBonRow.Item(colDef.nomMagasin) = currLine.Item("nomMag")
            currBonRow.Item(colDef.nomFourn) = currLine.Item("raison_sociale")
            currBonRow.Item(colDef.type) = currLine.Item("type")
            currBonRow.Item(colDef.remise) = currLine.Item("remise")
            currBonRow.Item(colDef.idCom) = currLine.Item("idCom")
            currBonRow.Item(colDef.observation) = currLine.Item("obs")

            ' A null totAchat marks an atypical slip. Its amount comes from totAtypique, and qte
            ' is left unset. A slip of any type other than Livraison is treated as a return.
            If currLine.Item("totAchat") Is DBNull.Value Then
                currBonRow.Item(colDef.isAty) = True
                If CInt(currBonRow.Item(colDef.type)) = TypeBonLivraison.Livraison Then
                    currBonRow.Item(colDef.TotalAchatLivraison) = currLine.Item("totAtypique")
                Else
                    currBonRow.Item(colDef.TotalAchatRetour) = currLine.Item("totAtypique")
                End If
            Else
                currBonRow.Item(colDef.isAty) = False
                If CInt(currBonRow.Item(colDef.type)) = TypeBonLivraison.Livraison Then
                    currBonRow.Item(colDef.TotalAchatLivraison) = currLine.Item("totAchat")
                    currBonRow.Item(colDef.qte) = currLine.Item("qte")
                Else
                    currBonRow.Item(colDef.TotalAchatRetour) = currLine.Item("totAchat")
                    ' Return quantities are stored negated, so a return of 3 shows as -3. Summed
                    ' with deliveries, this gives a net quantity.
                    currBonRow.Item(colDef.qte) = -CDec(currLine.Item("qte"))
                End If
            End If

            currBonRow.Item(colDef.idMag) = currLine.Item("idMag")
            currBonRow.Item(colDef.idFourn) = currLine.Item("idFourn")
            ' isFact is only ever set to True here. Uninvoiced rows keep whatever value the new
            ' grid row holds.
            If currLine.Item("idFact") IsNot DBNull.Value Then
                currBonRow.Item(colDef.isFact) = True
            End If
        Next
        Return dvLivr.Count
    End Function

    ''' <summary>
    ''' The merge button is switched on and off together with the base class's action buttons.
    ''' </summary>
    Protected Overrides Sub EnableActionButtons(ByVal enable As Boolean)
        MyBase.EnableActionButtons(enable)
        btMerge.Enabled = enable
    End Sub

    ''' <summary>
    ''' Only one of the two total cells is filled by FillGrid, so an empty delivery total means the
    ''' slip is a return. For an atypical slip, qte was never set, and CDec of Nothing gives 0 in
    ''' Visual Basic.
    ''' </summary>
    Protected Overrides Sub WriteDeleteLog(ByVal row As Integer)
        Dim rowVals As Row = fgResult.Rows(row)
        Dim totAchat As Double
        If rowVals.Item(colDef.TotalAchatLivraison) Is Nothing Then
            totAchat = CDbl(rowVals.Item(colDef.TotalAchatRetour))
        Else
            totAchat = CDbl(rowVals.Item(colDef.TotalAchatLivraison))
        End If
        Utils.LogOperation(CInt(rowVals.Item(colDef.idMag)), String.Format(My.Resources.TxtFormatEffacement0N1Du2DdMMYy3, CV.TypeBonText(CType(CInt(rowVals.Item(colDef.type)), TypeBonLivraison)), rowVals.Item(colDef.numero), rowVals.Item(colDef.dateLivr), rowVals.Item(colDef.nomFourn)), totAchat, CDec(rowVals.Item(colDef.qte)), TypeOperation.suppressionBon, CInt(rowVals.Item(colDef.id)), deleteStock, deleteStock)
    End Sub

    ''' <summary>
    ''' Atypical slips have no detail to open. In entry mode the detail form opens read-only. The
    ''' search reruns only when the detail dialog closes with OK, so the grid picks up any change.
    ''' </summary>
    Protected Overrides Sub ZoomGrid(ByVal gridRow As Row)
        If CBool(gridRow.Item(colDef.isAty)) Then Exit Sub
        Dim pk As Integer = CInt(gridRow.Item(colDef.id))

        Using frmZoom As New frmDetailBL
            If modeSaisie Then
                frmZoom.SetReadOnlyMode()
            End If

            If frmZoom.ShowDialog(pk, slBaseGrid.defs.AutoPrintMode.None) = DialogResult.OK Then
                ProcessStartSearch()
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Every check below must pass before any merge call is made. The first failing check shows its
    ''' message and leaves without touching the data.
    ''' </summary>
    Private Sub MergeBL()
        Dim firstBonId As Integer
        Dim firstMag As Integer = 0
        Dim firstFourn As Integer = 0
        Dim firstRemise As Decimal
        Dim bonList As New List(Of ListItem)

        ' Merging needs at least two checked slips.
        If CountCheckedRows() <= 1 Then
            SyvozaMessage.Show(My.Resources.VousDevezAuMoinsSélectionnerDeuxBons, My.Resources.FusionDeBons)
            Exit Sub
        End If

        ' Vérifier qu'on ne fusionne que des bons ayant le même fournisseur et le même magasin
        For currRow As Integer = firstDataRow To lastDataRow
            If CBool(fgResult.Item(currRow, 0)) Then
                If firstFourn = 0 Then
                    firstFourn = CInt(fgResult.Item(currRow, 14))
                    firstMag = CInt(fgResult.Item(currRow, 13))
                Else
                    If firstFourn <> CInt(fgResult.Item(currRow, 14)) Then
                        SyvozaMessage.Show(My.Resources.OnNePeutFusionnerQueDesBonsAyantLeMêmeFournisseur, My.Resources.FusionDeBons)
                        Exit Sub
                    End If
                    If firstMag <> CInt(fgResult.Item(currRow, 13)) Then
                        SyvozaMessage.Show(My.Resources.OnNePeutFusionnerQueDesBonsAyantLeMêmeMagasin, My.Resources.FusionDeBons)
                        Exit Sub
                    End If
                End If
            End If
        Next
        ' Only delivery slips may be merged. Any checked row whose type is not Livraison stops the
        ' merge.
        For currRow As Integer = firstDataRow To lastDataRow
            If CBool(fgResult.Item(currRow, 0)) Then
                If CInt(fgResult.Item(currRow, colDef.type)) <> TypeBonLivraison.Livraison Then
                    SyvozaMessage.Show(My.Resources.LesBonsDeRetourNePeuventPasÊtreFusionnés, My.Resources.FusionDeBons)
                    Exit Sub
                End If
            End If
        Next
        ' Atypical slips are refused, because their totals do not come from lines.
        For currRow As Integer = firstDataRow To lastDataRow
            If CBool(fgResult.Item(currRow, 0)) Then
                If CBool(fgResult.Item(currRow, colDef.isAty)) Then
                    SyvozaMessage.Show(My.Resources.LesBonsAtypiquesNePeuventPasÊtreFusionnés, My.Resources.FusionDeBons)
                    Exit Sub
                End If
            End If
        Next
        ' A non-zero idCom means the slip belongs to an order, so it cannot be merged.
        For currRow As Integer = firstDataRow To lastDataRow
            If CBool(fgResult.Item(currRow, 0)) Then
                If CInt(fgResult.Item(currRow, colDef.idCom)) <> 0 Then
                    SyvozaMessage.Show(My.Resources.LesBonsDeLivraisonDeCommandeNePeuventPasÊtreFusionnés, My.Resources.FusionDeBons)
                    Exit Sub
                End If
            End If
        Next
        ' Uses the base field colIsFact, which the constructor set to colDef.isFact.
        For currRow As Integer = firstDataRow To lastDataRow
            If CBool(fgResult.Item(currRow, 0)) And CBool(fgResult.Item(currRow, colIsFact)) Then
                SyvozaMessage.Show(My.Resources.DesBonsFacturésNePeuventPasÊtreFusionnés, My.Resources.FusionDeBons)
                Exit Sub
            End If
        Next
        ' Column 15 is remise; values are converted with CDec before comparing, and remiseSet
        ' tells whether a checked row has been seen yet.
        firstRemise = 0
        Dim remiseSet As Boolean = False
        For currRow As Integer = firstDataRow To lastDataRow
            If CBool(fgResult.Item(currRow, 0)) Then
                If Not remiseSet Then
                    firstRemise = CDec(fgResult.Item(currRow, 15))
                    remiseSet = True
                ElseIf CDec(fgResult.Item(currRow, 15)) <> firstRemise Then
                    SyvozaMessage.Show(My.Resources.OnNePeutFusionnerQueDesBonsAyantLaMêmeRemise, My.Resources.FusionDeBons)
                    Exit Sub
                End If
            End If
        Next
        ' One list entry per checked slip, holding its id and a caption built from the number and
        ' the delivery total. The total is filled for every checked row here, because returns and
        ' atypical slips were already rejected.
        For currRow As Integer = firstDataRow To lastDataRow
            If CBool(fgResult.Item(currRow, 0)) Then
                bonList.Add(New ListItem With {.ID = CInt(fgResult.Item(currRow, colDef.id)), .Value = String.Format(My.Resources.BonN0Montant1C, fgResult.Item(currRow, colDef.numero), fgResult.Item(currRow, colDef.TotalAchatLivraison))})
            End If
        Next
        ' The user picks the slip to keep. Cancelling leaves everything unchanged. ResultValue is
        ' read as the chosen slip's id.
        Using frmSelBon As New frmList With {.Description = My.Resources.SélectionnezLeBonQuiDoitÊtreConservéEtDansLequelLesAutresBonsSerontInsérés}
            If frmSelBon.ShowDialog(My.Resources.FusionDeBons, bonList) <> DialogResult.OK Then
                Exit Sub
            Else
                firstBonId = CInt(frmSelBon.ResultValue)
            End If
        End Using
        ' Each other listed slip is merged into the kept one, one call per slip. With three slips
        ' checked and slip 12 kept, the other two are each merged into 12. A fresh search then
        ' shows the result.
        For Each selItem As ListItem In bonList
            If selItem.ID <> firstBonId Then
                cToolsBon.MergeBL(firstBonId, selItem.ID, False)
            End If
        Next
        ProcessStartSearch()
    End Sub

    Private Sub btMerge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btMerge.Click
        MergeBL()
    End Sub

    Protected Overrides Function GetTextReportHeader() As String
        Return My.Resources.TxtListeDesBonsDeLivraisonEtDeRetour
    End Function

    Protected Overrides Function InitDetailForm() As frmDetailBon
        Return New frmDetailBL
    End Function

    ''' <summary>
    ''' Builds the query filter from the dialog. A value of -1 for idDest or idMag, and Inconnu for
    ''' typeBL, each mean no restriction on that field. Uninvoiced slips only are returned unless
    ''' chkAvecFact is checked. The store condition uses the selector's selected id rather than
    ''' idMag itself.
    ''' </summary>
    Private Sub DSRechBL_BeforeFill(ByVal sender As Object, ByVal e As C1.Data.FillEventArgs) Handles DSRechBL.BeforeFill
        If Me.idDest <> -1 Then
            e.Filter.Add(New C1.Data.FilterCondition(Me.DSRechBL, Me.dvLivr.TableViewName, "[idFourn]=" & Me.idDest))
        End If
        If chkAvecFact.Checked = False Then
            e.Filter.Add(New C1.Data.FilterCondition(Me.DSRechBL, Me.dvLivr.TableViewName, "idFact IS NULL"))
        End If
        If Me.typeBL <> TypeBonLivraison.Inconnu Then
            e.Filter.Add(New C1.Data.FilterCondition(Me.DSRechBL, Me.dvLivr.TableViewName, "type=" & CInt(Me.typeBL)))
        End If
        If Me.idMag <> -1 Then
            e.Filter.Add(New C1.Data.FilterCondition(Me.DSRechBL, Me.dvLivr.TableViewName, "idmag=" & Me.gMagSelector.SelectedElemId))
        End If
        If Me.tbObs.Text.Length <> 0 Then
            ' The observations text is matched through PrepareSQLLikeSearch in BeginContains mode.
            e.Filter.Add(New C1.Data.FilterCondition(Me.DSRechBL, Me.dvLivr.TableViewName, slTools.cTools.PrepareSQLLikeSearch("obs", slTools.cTools.SearchMode.BeginContains, Me.tbObs.Text)))
        End If
    End Sub

    ''' <summary>
    ''' Saves the observations-column toggle as its Boolean text, alongside the base options.
    ''' </summary>
    Protected Overrides Sub SaveDialogOptions()
        MyBase.SaveDialogOptions()
        gDialogOptMgr.SetOption(Me, "ShowObsCol", cmdShowObsCol.Pressed.ToString)
    End Sub

    ''' <summary>
    ''' Reads the toggle back, defaulting to not pressed when no option is stored.
    ''' </summary>
    Protected Overrides Sub LoadDialogOptions()
        MyBase.LoadDialogOptions()
        cmdShowObsCol.Pressed = CBool(gDialogOptMgr.GetOption(Me, "ShowObsCol", Boolean.FalseString))
    End Sub

End Class
