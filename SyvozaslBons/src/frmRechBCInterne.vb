' Searches internal purchase orders and lists them in a grid, either to consult them or, in entry
' mode, to pick one and turn it into an internal delivery note. InitializeDialog presets the
' sender and destination from the workstation, PreProcessSearch checks that choice, and FillGrid
' loads one of two data views and copies each record into the grid by the colDef column indices.
' FillGrid sets currentDV before filling, because the BeforeFill handler reads it to build the
' destination and observation filters. ZoomGrid either opens the order for consultation or creates
' the delivery note and closes the dialog once that note is validated.
Option Explicit On

Imports Syvoza.slConnect
Imports Syvoza.slCommun
Imports Syvoza.slTools.cTools
Imports Syvoza.slBase
Imports Syvoza.slTools
Imports Syvoza.slStock
Imports Syvoza.slBaseGrid

Public Class frmRechBCInterne
    Inherits frmRechBon

    Public Sub New()
        MyBase.New()

        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()
        szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.Grid

        ' Tells the base search form which kind of bon it handles and which grid columns hold the
        ' id, number and observation used by its shared logic.
        typeBon = TypeBon.BonDeCommandeInterne
        modeBon = ModeBon.Consultation
        colId = colDef.id
        colNumBon = colDef.numero
        colObs = colDef.obs

        ' The three columns passed here match the per-row division in FillGrid, where pvm is
        ' PVTCom divided by qteCom.
        AddAverageCol(colDef.pvm, colDef.pvtcom, colDef.qteCom)
        totalLabelCol = colDef.numero

        'The default value is 2 (titles for real columns of the grid and number columns)
        fixedRows = 2
        'allow modify in ZoomGrid function
        fgAllowEdit = True

        ' VB runs field initializers right after MyBase.New, so myColList is already filled when
        ' it is handed to the base class here.
        ColList = myColList

        SetIcon(My.Resources.BCI_Rech_16)
    End Sub

    ''' <summary>
    ''' Entry mode only picks an order to convert, so the bulk-select button is hidden and the
    ''' required access becomes the internal order creation right.
    ''' </summary>
    Public Overloads Overrides Sub SetModeSaisie()
        MyBase.SetModeSaisie()
        btUpdate.Visible = False
        RequiredAccess = UserAccess.CommandeInterneCreate
    End Sub

    ''' <summary>
    ''' Each value is a grid column index, starting with selection at 0, so numero is 1, id is 2,
    ''' dateCom is 3, nomDest is 5 and qteCom is 6; myColList must keep this exact order.
    ''' </summary>
    Enum colDef
        selection = 0
        numero
        id
        dateCom
        nomMag
        nomDest
        qteCom
        totCom
        qteRest
        totRest
        pvtcom
        pvm
        dateLivr
        obs
        idDest
        lastCol
    End Enum

    ''' <summary>
    ''' Fifteen descriptors, one per colDef value from selection through idDest, in the same order;
    ''' quantity and amount appear twice, for ordered and remaining.
    ''' </summary>
    Private myColList As New List(Of cGridColDesc) From { _
        New cGridColDesc(My.Resources.ButtonSel, cGridColDesc.gridColType.Boolean, 4), _
        New cGridColDesc(My.Resources.ButtonNumero, cGridColDesc.gridColType.text), _
        New cGridColDesc("idBC", cGridColDesc.gridColType.uintValue, 1), _
        New cGridColDesc(My.Resources.ButtonDateCom, cGridColDesc.gridColType.Dateh), _
        New cGridColDesc(My.Resources.ButtonExpediteur, cGridColDesc.gridColType.text), _
        New cGridColDesc(My.Resources.ButtonDestinataire, cGridColDesc.gridColType.text), _
        New cGridColDesc(My.Resources.ButtonQte, cGridColDesc.gridColType.intValue, 2), _
        New cGridColDesc(My.Resources.ButtonMontant, cGridColDesc.gridColType.moneyValue, 2), _
        New cGridColDesc(My.Resources.ButtonQte, cGridColDesc.gridColType.intValue, 2), _
        New cGridColDesc(My.Resources.ButtonMontant, cGridColDesc.gridColType.moneyValue, 2), _
        New cGridColDesc(My.Resources.ButtonPVT, cGridColDesc.gridColType.moneyValue, 3), _
        New cGridColDesc(My.Resources.ButtonPVM, cGridColDesc.gridColType.moneyValue), _
        New cGridColDesc(My.Resources.ButtonDateLivr, cGridColDesc.gridColType.Dateh), _
        New cGridColDesc(My.Resources.ButtonObs, cGridColDesc.gridColType.text), _
        New cGridColDesc("idDest", cGridColDesc.gridColType.uintValue, 1)}

    ''' <summary>
    ''' View chosen by FillGrid and then read by DSRechBCInterne_BeforeFill, so it must be assigned
    ''' before each Fill.
    ''' </summary>
    Dim currentDV As C1.Data.C1DataView

    ' Surcharge ShowDialog afin de sélectionner l'icone appropriée
    Public Overloads Function ShowDialog() As DialogResult
        SetIcon(My.Resources.BI_Rech_16)
        Return MyBase.ShowDialog()
    End Function

    Protected Overrides Sub EnableActionButtons(ByVal enable As Boolean)
        MyBase.EnableActionButtons(enable)
        btUpdate.Enabled = enable
    End Sub

    ''' <summary>
    ''' The workstation values are set before MyBase.InitializeDialog runs, so the base dialog
    ''' starts from them.
    ''' </summary>
    Protected Overrides Sub InitializeDialog()
        elemSel.Title = My.Resources.TxtExpediteur
        If modeSaisie Then
            Text = My.Resources.TitleSaisieDeBonDeRetrocessionSelectionDuBonDeCommandeInterne
            chkIncludeDelivered.Visible = False
            chkIncludeDelivered.Checked = False
        End If

        If MyPoste.IsCaisse Then
            btUpdate.Visible = False
            If modeSaisie Then
                rbAllFournMag.Checked = True
                ' -1 means no destination filter in BeforeFill; the sender is locked to this store
                ' instead.
                idDest = -1
                elemSel.MonoSelectionId = MyPoste.IdMag
                'attention gardez le code de magasin en valeur par défaut
                gMagSelector.MonoSelection = MyPoste.IdMag
                elemSel.Enabled = False
                chkAllMag.Visible = False
            Else
                cbFournMag.SelectedValue = MyPoste.IdMag
                cbFournMag.Enabled = True
                rbFournMag.Checked = True
                ' On a till in consultation mode the destination is fixed to this store, and the
                ' sender defaults to the depot when gIdDepot is nonzero.
                idDest = MyPoste.IdMag
                If gIdDepot Then
                    elemSel.MonoSelectionId = gIdDepot
                    gMagSelector.MonoSelection = gIdDepot
                End If
            End If
        ElseIf gIdDepot Then
            elemSel.MonoSelectionId = gIdDepot
            gMagSelector.MonoSelection = gIdDepot
        End If
        MyBase.InitializeDialog()
    End Sub
    Protected Overrides Sub PrepareGrid()
        MyBase.PrepareGrid()
        ' Bulk selection and delivery date are hidden when picking an order to convert and on a
        ' till.
        If modeSaisie Or MyPoste.IsCaisse Then
            fgResult.Cols(colDef.selection).Visible = False
            fgResult.Cols(colDef.dateLivr).Visible = False
        End If
    End Sub

    ''' <summary>
    ''' With purchase prices visible, header row 0 is merged so each quantity/amount pair sits under
    ''' one "ordered" or "remaining" title (fixedRows is 2). Otherwise the amount columns are hidden
    ''' and the quantity captions carry those titles.
    ''' </summary>
    Protected Overrides Sub UpdatePAVisibility()
        MyBase.UpdatePAVisibility()
        If CanViewPA Then
            With fgResult.Rows(0)
                .AllowMerging = True
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .Style.Font = New Font(.Style.Font, FontStyle.Bold)
                Dim r As C1.Win.C1FlexGrid.CellRange = fgResult.GetCellRange(0, colDef.qteCom, 0, colDef.totCom)
                r.Data = My.Resources.ButtonCommande
                r = fgResult.GetCellRange(0, colDef.qteRest, 0, colDef.totRest)
                r.Data = My.Resources.ButtonRestant
            End With
        Else
            fgResult.Cols(colDef.totCom).Visible = False
            fgResult.Cols(colDef.totRest).Visible = False
            fgResult.Cols(colDef.qteCom).Caption = My.Resources.ButtonCommande
            fgResult.Cols(colDef.qteRest).Caption = My.Resources.ButtonRestant
        End If
    End Sub
    ''' <summary>
    ''' On a till, either the destination or the sender must be this store. For example, with idDest
    ''' -1 the search passes only if all stores is unchecked and the single sender is this store.
    ''' The till must also pass CanCreateCommandeInterne.
    ''' </summary>
    Protected Overrides Function PreProcessSearch() As Boolean
        If MyPoste.IsCaisse Then
            If idDest <> MyPoste.IdMag Then
                If chkAllMag.Checked OrElse elemSel.MonoSelectionId <> MyPoste.IdMag Then
                    SyvozaMessage.Show(My.Resources.TxtLExpediteurOuLeDestinataireDuBonDoitEtreVotreMagasin, My.Resources.TitleErreurDeSaisie, SyvozaMessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning)
                    Return False
                End If
            End If

            If Not CanCreateCommandeInterne(MyPoste.IdMag) Then Return False

        End If
        ' Either every store is selected or the single sender is stored before the base search
        ' runs.
        If chkAllMag.Checked Then gMagSelector.SelectAllElem() Else elemSel.StoreMonoSelection()
        Return MyBase.PreProcessSearch()
    End Function
    ''' <summary>
    ''' Returns the number of rows added, or 0 when the chosen view is empty. Delivered orders are
    ''' included only when the checkbox asks for them.
    ''' </summary>
    Protected Overrides Function FillGrid() As Integer
        If chkIncludeDelivered.Checked Then
            currentDV = dvCom
        Else
            currentDV = dvComLivrable
        End If
        BeginDatabaseSearch()
        ' Clearing first keeps earlier results out of the new fill.
        DSRechBCInterne.Clear()
        DSRechBCInterne.Fill(New String() {currentDV.TableViewName})

        EndDatabaseSearch()

        If currentDV.Count = 0 Then Return 0

        For i As Integer = 0 To currentDV.Count - 1
            ' Progress goes from 0 up to just below 1, as a fraction of the rows processed.
            StepProgressBar(i / currentDV.Count)
            Dim row As C1.Data.C1DataRow = currentDV(i)
            Dim newRow As C1.Win.C1FlexGrid.Row = fgResult.Rows.Add
            'Pour l'instant, pas de retrait de quantité possible à partir d'un bon interne, il n'y a donc pas de quantité disponible
            'La prise en compte du retrait stock sera faite après la validation du bon interne => traitements particuliers
            Dim qteCom As Decimal = CDec(row("qteCom"))
            newRow.Item(colDef.selection) = False
            newRow.Item(colDef.id) = row("id")
            newRow.Item(colDef.numero) = row("numero")
            newRow.Item(colDef.idDest) = row("idDest")
            newRow.Item(colDef.nomDest) = row("nomDest")
            newRow.Item(colDef.nomMag) = row("nomMag")
            newRow.Item(colDef.dateLivr) = row("dateLiv")
            newRow.Item(colDef.dateCom) = row("dateCom")
            newRow.Item(colDef.totCom) = row("Tot_com")
            newRow.Item(colDef.totRest) = row("Tot_rest")
            newRow.Item(colDef.qteCom) = qteCom
            newRow.Item(colDef.qteRest) = row("qteRest")
            newRow.Item(colDef.pvtcom) = row("PVTCom")
            newRow.Item(colDef.obs) = row("obs")
            ' A zero quantity gives 0 to avoid dividing by zero. For example, PVTCom 150 and
            ' qteCom 4 give 37.5, passed through CV.CMoney.
            If qteCom = 0 Then
                newRow.Item(colDef.pvm) = 0
            Else
                newRow.Item(colDef.pvm) = CV.CMoney(CDbl(row("PVTCom")) / qteCom)
            End If
        Next
        Return currentDV.Count
    End Function

    Dim tr As CBaseTrace = CBaseTrace.GetTracePtr()

    ''' <summary>
    ''' Ticks the selection of every row whose remaining total is 0 and never unticks any row. It
    ''' runs from btUpdate or F6.
    ''' </summary>
    Private Sub ProcessUpdate()
        For r As Integer = firstDataRow To lastDataRow
            If CDbl(fgResult.Item(r, colDef.totRest)) = 0 Then fgResult.Item(r, colDef.selection) = True
        Next
    End Sub

    ''' <summary>
    ''' The literal indices follow colDef: 1 number, 3 order date, 5 destination name, 6 ordered
    ''' quantity, 2 order id.
    ''' </summary>
    Protected Overrides Sub WriteDeleteLog(ByVal row As Integer)
        Dim r As C1.Win.C1FlexGrid.Row = fgResult.Rows(row)
        LogOperation(gMagSelector.SelectedElemId, String.Format(My.Resources.TxtFormatEffacement0N1Du2DdMMYy3, CV.TypeBonText(TypeBon.BonDeCommandeInterne), r.Item(1), r.Item(3), r.Item(5)), CDbl(r.Item(colDef.totCom)), CDec(r.Item(6)), TypeOperation.CreationCommande, CInt(r.Item(2)), False, False)
    End Sub

    ''' <summary>
    ''' Id of the delivery note built in ZoomGrid. It is reset to -1 when the detail form is not
    ''' confirmed.
    ''' </summary>
    Protected IdBL As Integer = -1

    Protected Overrides Sub ZoomGrid(ByVal gridRow As C1.Win.C1FlexGrid.Row)
        tr.TraceFunctionEntry(False)

        ' Index 2 is colDef.id, the order id.
        Dim idBC As Integer = gridRow.Item(2)
        If modeSaisie Then
            Dim bli As cColisMgr = Nothing
            ' The parcel path is used only when the order has parcels and parcels are in use. The
            ' stock check stays on unless both the negative-quantity right and the global option
            ' allow negative quantities.
            If cColisMgr.HasColis(idBC, True) AndAlso cColisMgr.UseColis Then
                bli = New cColisMgr()
                If Not bli.PrepareBLColis(idBC, Not (gAdminOptMgr.HasRight(PosteAccess.AutoriserQttNeg) And gGlobalOptions.AutoriserQttNegSurBLC)) Then Exit Sub
                IdBL = bli.idBL
            Else
                ' Si on n'utilise pas les colis, on copie tout de suite le BL
                Using qry As New cProcExec("CopyBCToBL")
                    qry.AddParam("idBC", idBC)
                    qry.AddParam("CheckStock", Not (gAdminOptMgr.HasRight(PosteAccess.AutoriserQttNeg) And gGlobalOptions.AutoriserQttNegSurBLC))
                    qry.AddParam("pointe", 0)
                    qry.AddParam("idBL", 0, ParameterDirection.Output)
                    qry.Exec()
                    IdBL = qry.IntParamValue("idBL")
                End Using
            End If


            Using BC As New frmDetailBLInterne
                BC.BLCColis = (bli IsNot Nothing)
                BC.DateCom = CStr(gridRow.Item(colDef.dateCom))
                ' Confirming creates the parcels, if any, and closes the search. Cancelling clears
                ' IdBL.
                If BC.ShowDialog(IdBL, AutoPrintMode.None) = DialogResult.OK Then
                    tr.TraceMsg("BL interne validé", TraceLevel.Verbose)
                    If bli IsNot Nothing Then bli.CreateBLColis(True)
                    Me.Close()
                Else
                    IdBL = -1
                End If
            End Using
        Else
            Using BC As New frmDetailBCInterne
                ' In consultation mode the search reruns after the order detail is confirmed, so
                ' edits show in the grid.
                If BC.ShowDialog(idBC, AutoPrintMode.None) = DialogResult.OK Then ProcessStartSearch()
            End Using
        End If
        tr.TraceFunctionExit()
    End Sub

    Protected Overrides Function GetTextReportHeader() As String
        ' On a till, the all-stores checkbox chooses between the "received" and "created" list
        ' titles.
        If MyPoste.IsCaisse Then
            If chkAllMag.Checked Then
                Return My.Resources.TxtListeDesBonsDeCommandeInternesRecus
            Else
                Return My.Resources.TxtListeDesBonsDeCommandeInternesCrees
            End If
        End If
        Return My.Resources.TxtListeDesBonsDeCommandeInternes
    End Function

    Protected Overrides Function InitDetailForm() As frmDetailBon
        Return New frmDetailBCInterne()
    End Function

    Private Sub btUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btUpdate.Click
        ProcessUpdate()
    End Sub

    Private Sub frmRechBC_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F6 And btUpdate.Visible Then ProcessUpdate()
    End Sub


    ''' <summary>
    ''' Adds the destination filter unless idDest is -1, and a "contains" LIKE filter on obs when
    ''' the text box is not empty.
    ''' </summary>
    Private Sub DSRechBCInterne_BeforeFill(ByVal sender As Object, ByVal e As C1.Data.FillEventArgs) Handles DSRechBCInterne.BeforeFill
        If idDest <> -1 Then e.Filter.Add(New C1.Data.FilterCondition(DSRechBCInterne, currentDV.TableViewName, "idDest=" & idDest))
        If tbObs.Text.Length Then
            e.Filter.Add(New C1.Data.FilterCondition(DSRechBCInterne, currentDV.TableViewName, PrepareSQLLikeSearch("obs", SearchMode.Contains, tbObs.Text)))
        End If
    End Sub

    Protected Overrides Sub SaveDialogOptions()
        MyBase.SaveDialogOptions()
        ' The checkbox is saved only while visible, since entry mode hides and unchecks it. The
        ' obs column state is stored as "True" or "False".
        If chkIncludeDelivered.Visible Then gDialogOptMgr.SetOption(Me, chkIncludeDelivered)
        gDialogOptMgr.SetOption(Me, "ShowObsCol", cmdShowObsCol.Pressed.ToString)
    End Sub

    Protected Overrides Sub LoadDialogOptions()
        MyBase.LoadDialogOptions()
        If chkIncludeDelivered.Visible Then gDialogOptMgr.GetOption(Me, chkIncludeDelivered, False)
        ' The obs column is shown by default when no option has been saved.
        cmdShowObsCol.Pressed = CBool(gDialogOptMgr.GetOption(Me, "ShowObsCol", "True"))
    End Sub

End Class
