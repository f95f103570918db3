' Shows stock quantities and prices for one model in a grid, optionally narrowed to one colour and
' length, next to a detail panel, and writes edited rows back through the UpdateStockArt
' procedure. Callers must call SetModelData before the ShowDialog(Boolean) overload, because it
' sets the consult type and the ids that the BeforeFill filter and the grid setup read when the
' dataset is filled. Selection events from the grid refresh the detail panel, and value edits in
' the panel are pushed back into the grid selection. In sale mode, picking an article closes the
' form with OK and exposes the code through SelectedArtCode, including a code picked in a nested
' instance opened by a zoom.
Option Strict On
Option Explicit On 

Imports Syvoza.slBase
Imports Syvoza.slCommun
Imports Syvoza.slConnect
Imports Syvoza.slStVt
Imports Syvoza.slTools

Public Class frmStockConsult
#Region "Déclarations"

    ''' <summary>
    ''' MODELE covers every colour of the model, while ARTICLE and COULEUR both narrow the fill to
    ''' idCoul, and to idLong when it is non-zero. Only ARTICLE also hides the EAN button.
    ''' </summary>
    Private Enum StockConsultType
        MODELE
        ARTICLE
        COULEUR
    End Enum


    ''' <summary>
    ''' Used only by the print header handler to trace its steps.
    ''' </summary>
    Private tr As CBaseTrace = CBaseTrace.GetTracePtr()

    Private idMod As Integer

    ''' <summary>
    ''' For non-model consults, idCoul and a non-zero idLong narrow the fill; idTail and idLong pick
    ''' the cell selected when the dialog opens.
    ''' </summary>
    Private idCoul As Integer
    Private idTail As Integer
    Private idLong As Integer
    ''' <summary>
    ''' Base caption built by SetModelData; the display mode name is appended to it each time the
    ''' caption is rebuilt.
    ''' </summary>
    Private windowsTitle As String
    ''' <summary>
    ''' Last row chosen by a single selection. ChangeEAN reads it, and the EAN button is only
    ''' enabled after such a selection has stored it.
    ''' </summary>
    Private currentArtRow As C1.Data.C1DataRow

    Private currentDisplayMode As CTLDisplayMode
    ''' <summary>
    ''' In article consults, True when the fetched rows carry a non-zero length, which decides
    ''' whether the detail panel fixes colour only or colour and length.
    ''' </summary>
    Private isCTL As Boolean
    Private typeConsult As StockConsultType
    ''' <summary>
    ''' Chooses the shop filter in BeforeFill and the shop label, and stops ZoomArt from opening a
    ''' nested form.
    ''' </summary>
    Private displayAllMag As Boolean
    ''' <summary>
    ''' Must be set before the form loads, since Load reads it to show the sale buttons.
    ''' </summary>
    Private _modeVente As Boolean

    ''' <summary>
    ''' Zero means no article was chosen; it is only set through UseSelectedCode.
    ''' </summary>
    Private _selectedArtCode As Long

    Public Property ModeVente() As Boolean
        Get
            Return _modeVente
        End Get
        Set(ByVal value As Boolean)
            _modeVente = value
        End Set
    End Property

    Public Property SelectedArtCode() As Long
        Get
            Return _selectedArtCode
        End Get
        Private Set(ByVal value As Long)
            _selectedArtCode = value
        End Set
    End Property

#End Region
#Region "Initialisation"

    ''' <summary>
    ''' On a till post, OK and EAN buttons are hidden so the form is read-only. The missed-sale
    ''' button needs both sale mode and extAirtag.dll next to the executable. Printing is disabled
    ''' when there is neither a printer nor print preview.
    ''' </summary>
    Private Sub frmStockConsult_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        If slBase.defs.MyPoste.IsCaisse = True Then
            btOK.Visible = False
            btCancel.Text = My.Resources.ButtonFermer
            btChangeEAN.Visible = False
        End If

        btMissedSale.Visible = ModeVente AndAlso My.Computer.FileSystem.FileExists(Application.StartupPath & "\extAirtag.dll")

        If slBase.defs.MyPoste.DispPrintPrev = False AndAlso slCommun.Utils.HasPrinterInstalled() = False Then
            'aucune imprimante, pas d'aperçu
            btPrint.Enabled = False
        End If

        btVenteUseCode.Visible = ModeVente

    End Sub

    ''' <summary>
    ''' Passing zero for the article makes this a MODELE consult over all colours.
    ''' </summary>
    Public Sub SetModelData(ByVal idMod As Integer)
        SetModelData(idMod, 0, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' idArt picks the consult type: 0 gives MODELE, titled with the value returned by the panel's
    ''' SetModelData; -1 gives COULEUR with a generic title; any other value gives ARTICLE titled
    ''' with that id. Example: SetModelData(12, 3456, 2, 5, 0) gives ARTICLE, filters idMod=12 and
    ''' idCoul=2 with no length filter, and selects the size 5 cell.
    ''' </summary>
    Public Sub SetModelData(ByVal idMod As Integer, ByVal idArt As Long, ByVal idCoul As Integer, ByVal idTail As Integer, ByVal idLong As Integer)
        Me.idMod = idMod
        Me.idCoul = idCoul
        Me.idLong = idLong
        Me.idTail = idTail
        windowsTitle = ""
        If idArt <> 0 Then
            If idArt = -1 Then
                windowsTitle = My.Resources.TitleDetailDuStock
                typeConsult = StockConsultType.COULEUR
            Else
                windowsTitle = String.Format(My.Resources.TitleConsultationDuStockArticle0, idArt)
                btChangeEAN.Visible = False
                typeConsult = StockConsultType.ARTICLE
            End If
            UcDetStockArt1.SetModelData(idMod)
        Else
            typeConsult = StockConsultType.MODELE
            UcDetStockArt1.FixeCoulLong(False)
            windowsTitle = String.Format(My.Resources.TitleConsultationDuStockModele0, UcDetStockArt1.SetModelData(idMod))
        End If
        Me.Text = windowsTitle & " - " & cbDisplayType.Text
    End Sub

    ''' <summary>
    ''' Fill runs after displayAllMag is stored because BeforeFill reads it to build the shop
    ''' filter.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal displayAllMag As Boolean) As DialogResult
        Me.displayAllMag = displayAllMag
        DSZoomStock.Fill()
        If typeConsult = StockConsultType.MODELE Then
            UcCTLStock1.SetData(dvZoomStock, idMod, True)
            UcCTLStock1.RefreshControlModel(isCTL)
            UcCTLStock1.SelectFirstCell()
        Else
            UcCTLStock1.SetData(dvZoomStock, idMod, Not displayAllMag)
            UcCTLStock1.RefreshControlArticle()
            UcCTLStock1.SelectStockCell(idTail, idLong)
            ' Row 0 decides for the whole article: a non-zero idLong means the article uses
            ' lengths, so only the colour is fixed in the panel; otherwise colour and length are
            ' both fixed.
            If CInt(dvZoomStock.Item(0).Item("idLong")) <> 0 Then
                isCTL = True
                UcDetStockArt1.FixeCoul()
            Else
                isCTL = False
                UcDetStockArt1.FixeCoulLong(True)
            End If
        End If

        cbDisplayType.DisplayMember = "Value"
        cbDisplayType.ValueMember = "ID"
        ' Users allowed to see purchase prices get the stock display modes; others get the till
        ' list.
        If slCommun.Utils.CanViewPA Then
            cbDisplayType.DataSource = slStVt.defs.displayModesStock
        Else
            cbDisplayType.DataSource = slStVt.defs.displayModesCaisse
        End If

        UcCTLStock1.SetMode(ModeVisualisation.Stock)

        If displayAllMag Then
            lblMag.Text = My.Resources.ButtonTousMagasins
        Else
            ' The tooltip shows the full shop selection title when the label is too short to
            ' display it.
            lblMag.Text = slCommun.defs.gMagSelector.Title()
            tTip.SetToolTip(lblMag, lblMag.Text)
        End If

        Me.SetIcon(My.Resources.StockDetail_16)
        Return MyBase.ShowDialog()
    End Function

    ''' <summary>
    ''' When the form is already limited to one article or shows all shops, no nested form is opened
    ''' and, in sale mode, the zoomed article is taken directly. Otherwise GetModFromArt returns the
    ''' article's colour, size and length, and a nested form opens on all shops for it. If that form
    ''' returns OK with a code in sale mode, this form also closes with that code, so a choice
    ''' travels back up the chain.
    ''' </summary>
    Private Sub ZoomArt(ByVal sender As Object, ByVal e As ZoomArticleEventArgs) Handles UcCTLStock1.ZoomArticle
        If typeConsult = StockConsultType.ARTICLE OrElse displayAllMag Then
            'déjà limité à un article on aller réafficher le meme truc   
            If ModeVente Then
                UseSelectedCode(e.IdArt)
            End If
        Else
            Using getModFromArt As New cProcExec("GetModFromArt")
                getModFromArt.AddParam("idArt", e.IdArt)
                getModFromArt.AddParam("idMod", 0, ParameterDirection.Output)
                getModFromArt.AddParam("idCoul", 0, ParameterDirection.Output)
                getModFromArt.AddParam("idTail", 0, ParameterDirection.Output)
                getModFromArt.AddParam("idLong", 0, ParameterDirection.Output)
                getModFromArt.Exec()

                Using frmStock As New frmStockConsult()
                    frmStock.ModeVente = ModeVente
                    frmStock.SetModelData(idMod, e.IdArt, getModFromArt.IntParamValue("idCoul"), getModFromArt.IntParamValue("idTail"), getModFromArt.IntParamValue("idLong"))
                    If frmStock.ShowDialog(True) = DialogResult.OK AndAlso ModeVente AndAlso frmStock.SelectedArtCode <> 0 Then
                        UseSelectedCode(frmStock.SelectedArtCode)
                    End If
                End Using
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Closing with OK lets the code that called ShowDialog read SelectedArtCode.
    ''' </summary>
    Private Sub UseSelectedCode(ByVal selectedIdArt As Long)
        SelectedArtCode = selectedIdArt
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub UcCTLStock1_SelectionInfo(ByVal sender As Object, ByVal e As SelectionInfoEventArgs) Handles UcCTLStock1.SelectionInfo
        ' A multiple selection gets a colour, size and length summary and blocks the EAN change,
        ' which needs exactly one row.
        If e.MultipleSel Then
            UcDetStockArt1.RefreshInfo(e.Couleur, e.Taille, e.Longueur)
            btChangeEAN.Enabled = False
        Else
            UcDetStockArt1.RefreshInfo(e.Row)
            currentArtRow = e.Row
            btChangeEAN.Enabled = True
        End If
    End Sub

    Private Sub UcCTLStock1_CleanSelectionInfo(ByVal sender As Object, ByVal e As EventArgs) Handles UcCTLStock1.CleanSelectionInfo
        UcDetStockArt1.CleanInfo()
        btChangeEAN.Enabled = False
    End Sub

    Private Sub UcCTLStock1_SelectionData(ByVal sender As Object, ByVal e As SelectionDataEventArgs) Handles UcCTLStock1.SelectionData
        UcDetStockArt1.RefreshData(CType(e.Elem, gridElemStock))
    End Sub

    Private Sub UcCTLStock1_CleanSelectionData(ByVal sender As Object, ByVal e As EventArgs) Handles UcCTLStock1.CleanSelectionData
        UcDetStockArt1.CleanData()
    End Sub

    ''' <summary>
    ''' The part enum is cast to Integer to tell the grid which hidden value of the selection to
    ''' overwrite.
    ''' </summary>
    Private Sub UcDetStockArt1_ValueChanged(ByVal what As ElemStockPart, ByVal newVal As Double) Handles UcDetStockArt1.ValueChanged
        UcCTLStock1.SetSelectionHiddenValue(CInt(what), newVal)
    End Sub

    ''' <summary>
    ''' A Nothing result from the prompt means the entry was cancelled. After UpdateEAN saves the
    ''' code, the view is filtered to that idArt so every row for it (one per shop) gets the new
    ''' code without a refill. The filter is then cleared to show all rows again.
    ''' </summary>
    Private Sub ChangeEAN()
        Dim newCode As String = slCommun.Utils.EnterEAN(CStr(currentArtRow("couleur")), CStr(currentArtRow("taille")), CStr(currentArtRow("codeb_EAN")))
        If newCode IsNot Nothing Then
            SqlUtils.ExecSimpleProc("UpdateEAN", "id", CLng(currentArtRow!idArt), "code", newCode)
            dvZoomStock.RowFilter = "idArt=" & CStr(currentArtRow("idArt"))
            For col As Integer = 0 To dvZoomStock.Count - 1
                dvZoomStock(col)!codeB_EAN = newCode
            Next
            UcDetStockArt1.RefreshInfo(currentArtRow)
            dvZoomStock.RowFilter = ""
        End If
    End Sub

    ''' <summary>
    ''' Cycles the display modes and wraps from the last to the first; the index change then
    ''' triggers OnDisplayModeChange.
    ''' </summary>
    Private Sub ChangeDisplayMode()
        If cbDisplayType.SelectedIndex = cbDisplayType.Items.Count - 1 Then
            cbDisplayType.SelectedIndex = 0
        Else
            cbDisplayType.SelectedIndex += 1
        End If
    End Sub

    Private Sub OnDisplayModeChange()
        ' SelectedValue holds the ID member set in ShowDialog, which is cast to the grid's display
        ' mode.
        currentDisplayMode = CType(cbDisplayType.SelectedValue, CTLDisplayMode)
        UcCTLStock1.ChangeDisplayMode(currentDisplayMode, True)
        Me.Text = windowsTitle & " - " & cbDisplayType.Text
    End Sub

    Private Sub SaveData()
        ' Pushes pending grid edits into the view first so HasChanges sees them.
        UcCTLStock1.UpdateDataView()
        If DSZoomStock.HasChanges Then
            Dim updateStockArt As New cProcExec("UpdateStockArt")
            Try
            ' Parameters are declared once with typed zero values (Long id, Integer shop and
            ' quantity, Decimal prices); afterwards only their values change for each row.
            updateStockArt.AddParam("idArt", 0L)
            updateStockArt.AddParam("idMag", 0)
            updateStockArt.AddParam("qte", 0)
            updateStockArt.AddParam("PV", Decimal.Zero)
            updateStockArt.AddParam("PVS", Decimal.Zero)
            updateStockArt.AddParam("PAM", Decimal.Zero)
            updateStockArt.AddParam("PA", Decimal.Zero)
            For row As Integer = 0 To dvZoomStock.Count - 1
                ' Only modified rows are sent, one Exec each. Column names map qtt to qte, PVSolde
                ' to PVS and dernierPA to PA.
                If dvZoomStock.Item(row).RowState = C1.Data.DataRowStateEnum.RowModified Then
                    Dim dr As C1.Data.C1DataRow = dvZoomStock.Item(row)
                    updateStockArt.ChangeParamValue("idArt", dr("idArt"))
                    updateStockArt.ChangeParamValue("idMag", dr("idMag"))
                    updateStockArt.ChangeParamValue("qte", dr("qtt"))
                    updateStockArt.ChangeParamValue("PV", dr("PV"))
                    updateStockArt.ChangeParamValue("PVS", dr("PVSolde"))
                    updateStockArt.ChangeParamValue("PAM", dr("PAM"))
                    updateStockArt.ChangeParamValue("PA", dr("dernierPA"))
                    updateStockArt.Exec()
                End If
            Next
            Finally
            ' Runs even when an Exec throws, so the procedure object is always released.
            updateStockArt.Dispose()
            updateStockArt = Nothing
            End Try
        End If
        ' Set even when nothing changed, which closes the modal form with OK.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' StartPrintDoc, PrintControl and EndPrintMode are called in this order around a landscape
    ''' document; forcePreview comes from the Shift key.
    ''' </summary>
    Private Sub ProcessPrint(ByVal forcePreview As Boolean)
        Dim printOpt As New slCommun.defs.CPrintOpt()
        printOpt.docTitle = My.Resources.TitleImpressionDesStocks
        printOpt.orientation = slCommun.defs.EPrintMode.LANDSCAPE

        UcCTLStock1.StartPrintDoc(printOpt)
        UcCTLStock1.PrintControl(forcePreview)
        UcCTLStock1.EndPrintMode()
    End Sub

    ''' <summary>
    ''' A model consult prints its title plus the shop label, while an article consult prints only
    ''' its title; both then print the model header. Any failure is rethrown wrapped with the print
    ''' error title, and the exit trace is written only on success.
    ''' </summary>
    Private Sub UcCTLStock1_PrintingCTLHeader(ByVal sender As Object, ByVal e As PrintCTLHeaderEventArgs) Handles UcCTLStock1.PrintingCTLHeader
        tr.TraceFunctionEntry(False)
        Try
            If typeConsult = StockConsultType.MODELE Then
                tr.TraceMsg("Modele", TraceLevel.Verbose)
                '"Edition du détail du modèle "
                e.GridPrinter.AddTitle(My.Resources.TitleEditionDuStockDetailModele)
                tr.TraceMsg("title ok", TraceLevel.Verbose)
                e.GridPrinter.AddText(Me.lblMag.Text, Syvoza.slCommun.cGridPrinter.PrintStyleEnum.GROUP_2)
                tr.TraceMsg("Mag ok", TraceLevel.Verbose)
            Else
                tr.TraceMsg("Articles", TraceLevel.Verbose)
                '"Edition du détail du stock par numéro "
                e.GridPrinter.AddTitle(My.Resources.TitleEditionDuStockParNumero)
            End If
            If UcCTLStock1 Is Nothing Then
                tr.TraceMsg("ucCTLStock1 is nothing !", TraceLevel.Verbose)
            Else
                tr.TraceMsg("ucCTLStock1 is ok", TraceLevel.Verbose)
            End If
            UcCTLStock1.PrintModeleHeader(idMod)
        Catch ex As Exception
            '"ERREUR D'IMPRESSION"
            Dim myEx As New cTools.SyvozaException(My.Resources.TitleErreurDImpression, ex)
            Throw myEx
        End Try
        tr.TraceFunctionExit()
    End Sub

#End Region

#Region "Traitements"

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        SaveData()
    End Sub


    Private Sub btPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btPrint.Click
        ' Holding Shift while clicking forces a preview.
        ProcessPrint((ModifierKeys And Keys.Shift) = Keys.Shift)
    End Sub

    Private Sub btChangeEAN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btChangeEAN.Click
        ChangeEAN()
    End Sub

#Region "Raccourcis"
    ''' <summary>
    ''' F8 and F2 follow their buttons' visibility and enabled state, so they do nothing on a till
    ''' post or without a single selection. F5 is blocked when printing was disabled at load.
    ''' </summary>
    Private Sub frmStockConsult_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F5 AndAlso btPrint.Enabled Then
            ProcessPrint(e.Shift)
            e.Handled = True
        ElseIf e.KeyCode = Keys.F4 Then
            ChangeDisplayMode()
            e.Handled = True
        ElseIf e.KeyCode = Keys.F8 And btOK.Visible And btOK.Enabled Then
            SaveData()
            e.Handled = True
        ElseIf e.KeyCode = Keys.F2 And btChangeEAN.Visible And btChangeEAN.Enabled Then
            ChangeEAN()
            e.Handled = True
        End If
    End Sub

    Private Sub frmStockConsult_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        'intercepter le retour chariot 

        If e.KeyChar = vbCr Then
            ' The panel decides whether it used Enter; when it did not, Enter keeps its default
            ' handling.
            If Me.ActiveControl Is UcDetStockArt1 Then
                e.Handled = UcDetStockArt1.HandleEnterKey()
            End If
        End If
    End Sub

    Private Sub cbDisplayType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDisplayType.SelectedIndexChanged
        OnDisplayModeChange()
    End Sub

#End Region

#End Region

#Region "mode vente"

    Private Sub btVenteUseCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btVenteUseCode.Click
        Dim selectedArtCode As Long = UcCTLStock1.SelectedCode
        ' A zero code means nothing is selected, and the form stays open.
        If UcCTLStock1.SelectedCode <> 0 Then
            UseSelectedCode(selectedArtCode)
        End If
    End Sub

#Region "DataView"

#Region "trucs extension airtag"

    ''' <summary>
    ''' After confirmation, records the article as a missed sale for this post's shop, and the form
    ''' stays open.
    ''' </summary>
    Private Sub btMissedSale_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btMissedSale.Click
        Dim selectedArtCode As Long = UcCTLStock1.SelectedCode
        If selectedArtCode <> 0 Then
            If SyvozaMessage.Show("Confirmez-vous l'ajout du code " & CStr(selectedArtCode) & " à la liste des ventes manquées?", "Ventes manquées", SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                SqlUtils.ExecSimpleProc("AddMissedSale", "idArt", selectedArtCode, "idMag", slBase.defs.MyPoste.IdMag)
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Builds the server-side filter: always idMod, then either every shop of this post via magView
    ''' or the user's shop filter via filterMag. Non-model consults add idCoul, and idLong when it
    ''' is non-zero. Example: ARTICLE with idMod=12, idCoul=2, idLong=0 and displayAllMag True adds
    ''' three conditions: idMod=12, the magView shop list and idCoul = 2.
    ''' </summary>
    Private Sub DSZoomStock_BeforeFill(ByVal sender As Object, ByVal e As C1.Data.FillEventArgs) Handles DSZoomStock.BeforeFill
        e.Filter.Add(New C1.Data.FilterCondition(DSZoomStock, dvZoomStock.TableViewName, "idMod=" & idMod))
        If displayAllMag Then
            e.Filter.Add(New C1.Data.FilterCondition(DSZoomStock, dvZoomStock.TableViewName, "idMag in (select idMag from magView where idPoste=" & slBase.defs.MyPoste.PosteId & ")"))
        Else
            e.Filter.Add(New C1.Data.FilterCondition(DSZoomStock, dvZoomStock.TableViewName, "idMag in (select id from filterMag where uid=" & slConnect.defs.gDBConfigMgr.userId & ")"))
        End If
        If typeConsult <> StockConsultType.MODELE Then
            e.Filter.Add(New C1.Data.FilterCondition(DSZoomStock, dvZoomStock.TableViewName, "idCoul = " & idCoul))
            If idLong <> 0 Then
                e.Filter.Add(New C1.Data.FilterCondition(DSZoomStock, dvZoomStock.TableViewName, "idLong = " & idLong))
            End If
        End If
    End Sub

#End Region

#End Region
End Class
