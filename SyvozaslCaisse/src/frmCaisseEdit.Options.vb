' Handles the options and events of the daily cash-register screen: it stores column-display and
' print settings, prints payment detail blocks on the recap ticket, runs the accounting export and
' routes keys, clicks and double-clicks to the form's actions. Settings live in csOptList entries
' selected by csOptListEnum (displayOpt, printOpt). Each entry is a csList wrapping a csOpt read
' from and written to ConfigurationManager. Load methods copy stored fields into the checkboxes,
' and Save methods copy them back and write them at once. Navigation between sales goes through
' hScrollVente, whose ValueChanged handler redisplays the sale whenever any handler sets its
' Value.
Imports C1.Win.C1FlexGrid
Imports System.IO
Imports System.Guid
Imports System.Data.SqlClient
Imports C1.Data
Imports C1.Win.C1Input
Imports System.Environment
Imports Syvoza.slTools
Imports Syvoza.slConfigMgr
Imports Syvoza.slCommun
Imports Syvoza.slCommun.Utils
Imports Syvoza.slCommun.defs
Imports Syvoza.slBase
Imports Syvoza.slBase.Utils
Imports Syvoza.slBase.defs
Imports Syvoza.slBaseGrid
Imports savcmprivates = Syvoza.slCaisse.csCaisseModePaiement.varPrivateList

Partial Public Class frmCaisseEdit
    Inherits frmBaseRech

#Region "Member declarations"
    ' These contain names of properties to be saved in cfg file
    Partial Private Class csList
        ''' <summary>
        ''' Key under which this option set is both read and written in the configuration store.
        ''' </summary>
        Public caisseName As String
        Public caisseOpt As csOpt
        Public Sub New(ByVal name As String, ByVal isPrintOpt As Boolean)
            caisseName = name
            Try
                ' A failed read is ignored, and the code falls through to the isInitialized check
                ' with whatever caisseOpt holds.
                Me.caisseOpt = CType(ConfigurationManager.Read(caisseName), csOpt)
            Catch ex As Exception
            End Try
            ' When a set has never been initialized, it gets defaults by kind (print or display),
            ' is flagged and is written back at once, so later constructions read the stored
            ' values instead of resetting them.
            If Not caisseOpt.isInitialized Then
                If isPrintOpt Then
                    InitializePrintOptions()
                Else
                    InitializeDisplayOptions()
                End If
                caisseOpt.isInitialized = True
                Save()
            End If
        End Sub
        ''' <summary>
        ''' Writes the whole csOpt under caisseName; callers change caisseOpt fields in place and
        ''' then call this.
        ''' </summary>
        Public Sub Save()
            ConfigurationManager.Write(caisseName, caisseOpt)
        End Sub
    End Class

#End Region

#Region "Methods"
    ''' <summary>
    ''' nd is a node of fgPaiements whose cell range holds a header row (TopRow) followed by detail
    ''' rows: column 2 is the amount and columns 1 and 3 are labels. Most modes print the header
    ''' row's column 2 as the total, while acompte, avoir and gift-card blocks add up their positive
    ''' detail amounts instead.
    ''' </summary>
    Private Sub PrintRecapTicketDetailRegl(ByVal tp As cTicketPrinter, ByVal strModeRegl As String, ByVal nd As C1.Win.C1FlexGrid.Node)
        Dim cr As C1.Win.C1FlexGrid.CellRange = nd.GetCellRange
        Dim i As Integer

        ' strModeRegl is matched against the strings from GetTypeReglStr(…, False); a mode
        ' matching none of them only raises the error box at the end.
        Select Case strModeRegl
            Case GetTypeReglStr(TypeRegl.Acompte, False), GetTypeReglStr(TypeRegl.Avoir, False), GetTypeReglStr(TypeRegl.CarteCadeau, False)
                Dim bShow As Boolean = False
                Dim dTotal As Double = 0
                ' The first pass only decides whether any detail amount is positive, so a block
                ' whose amounts are all zero or negative prints nothing, not even its title.
                For i = cr.TopRow + 1 To cr.BottomRow
                    ' The amount is compared as a Double, so any positive amount, however small,
                    ' is printed and totalled.
                    If CDbl(fgPaiements(i, 2)) > 0 Then bShow = True
                Next
                If bShow Then
                    ' Print the title
                    Select Case CStr(nd.Row.Item(0)).Substring(0, 2)
                        ' The title comes from the first two characters of the node's column 0
                        ' text, which must therefore be at least two characters long; any other
                        ' prefix prints the lines and total without a title.
                        Case "Ac" : tp.PrintLn(My.Resources.TxtListeDesAcomptesUtilises, TicketLineMode.UnderlineText)
                        Case "Av" : tp.PrintLn(My.Resources.TxtListeDesAvoirsUtilises, TicketLineMode.UnderlineText)
                        Case "Ca" : tp.PrintLn(My.Resources.ListeDesCartesCadeauUtilisées, TicketLineMode.UnderlineText)
                    End Select
                    For i = cr.TopRow + 1 To cr.BottomRow
                        If CDbl(fgPaiements(i, 2)) > 0 Then
                            tp.PrintLn(String.Format(lineFormatRegl1, _
                            fgPaiements(i, 3), fgPaiements(i, 2)))
                            ' Example: detail amounts 20, 0 and 15.5 print two lines, with column
                            ' 3 as their label, and a bold total of 35.5.
                            dTotal += CDbl(fgPaiements(i, 2))
                        End If
                    Next
                    tp.PrintLn(String.Format(lineFormatRegl1, My.Resources.TxtTotal, dTotal), TicketLineMode.BoldText)
                End If

            Case GetTypeReglStr(TypeRegl.CB, False)
                ' The card title is followed by column 1 of the first detail row.
                tp.PrintLn(My.Resources.TxtListeDesCartes & fgPaiements(cr.TopRow + 1, 1), TicketLineMode.UnderlineText)
                For i = cr.TopRow + 1 To cr.BottomRow
                    tp.PrintLn(String.Format(lineFormatRegl1, _
                            fgPaiements(i, 1), fgPaiements(i, 2)))
                Next
                ' The total is not summed here; it is the header row's own column 2 value.
                tp.PrintLn(String.Format(lineFormatRegl1, My.Resources.TxtTotal, fgPaiements(cr.TopRow, 2)), TicketLineMode.BoldText)

            Case GetTypeReglStr(TypeRegl.Cheque, False)
                ' Cheques are split by the column 0 prefix: "Ch" lists the amounts without labels,
                ' and "Di" (deferred) labels each amount with column 3. Any other prefix prints
                ' nothing.
                Select Case CStr(nd.Row.Item(0)).Substring(0, 2)
                    Case "Ch"
                        tp.PrintLn(My.Resources.TxtListeDesCheques, TicketLineMode.UnderlineText)
                        For i = cr.TopRow + 1 To cr.BottomRow
                            tp.PrintLn(String.Format(lineFormatRegl1, _
                            "", fgPaiements(i, 2)))
                        Next
                        tp.PrintLn(String.Format(lineFormatRegl1, My.Resources.TxtTotal, fgPaiements(cr.TopRow, 2)), TicketLineMode.BoldText)
                    Case "Di"
                        tp.PrintLn(My.Resources.TxtListeDesChequesDifferes, TicketLineMode.UnderlineText)
                        For i = cr.TopRow + 1 To cr.BottomRow
                            tp.PrintLn(String.Format(lineFormatRegl1, _
                            fgPaiements(i, 3), fgPaiements(i, 2)))
                        Next
                        tp.PrintLn(String.Format(lineFormatRegl1, My.Resources.TxtTotal, fgPaiements(cr.TopRow, 2)), TicketLineMode.BoldText)
                End Select

            Case GetTypeReglStr(TypeRegl.Especes, False)
                ' Compares the first four characters of column 0 with the default currency name; a
                ' match lists local cash amounts, and anything else is treated as foreign
                ' currencies.
                If CStr(nd.Row.Item(0)).Substring(0, 4) = My.Resources._NomDeviseParDefaut Then
                    tp.PrintLn(My.Resources.TxtListeDesEspeces & " " & My.Resources._NomDeviseParDefaut, TicketLineMode.UnderlineText)
                    For i = cr.TopRow + 1 To cr.BottomRow
                        tp.PrintLn(String.Format(lineFormatRegl1, _
                        "", fgPaiements(i, 2)))
                    Next
                    tp.PrintLn(String.Format(lineFormatRegl1, My.Resources.TxtTotal, fgPaiements(cr.TopRow, 2)), TicketLineMode.BoldText)
                Else ' Sinon mode devises
                    tp.PrintLn(My.Resources.TxtListeDesDevises, TicketLineMode.UnderlineText)
                    For i = cr.TopRow + 1 To cr.BottomRow
                        ' Foreign currency lines use the three-field format: column 1 name, column
                        ' 2 amount, column 3 value. The bold total takes columns 2 and 3 of the
                        ' header row.
                        tp.PrintLn(String.Format(lineFormatRegl2, _
                        fgPaiements(i, 1), fgPaiements(i, 2), fgPaiements(i, 3)))
                    Next
                    tp.PrintLn(String.Format(lineFormatRegl2, My.Resources.TxtTotal, _
                    fgPaiements(cr.TopRow, 2), fgPaiements(cr.TopRow, 3)), TicketLineMode.BoldText)
                End If
            Case Else
                ' An unhandled mode prints nothing and shows an internal-error message naming the
                ' mode.
                SyvozaMessage.Show(My.Resources.ErrorTypeDePaiementNonGere & strModeRegl, My.Resources.TitleErreurInterne, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub
    ''' <summary>
    ''' The export name is the caisse date as yyMMdd, an underscore and the selected store name;
    ''' Dispose sits in Finally so the exporter is released even when Export throws.
    ''' </summary>
    Private Sub ExportComptable()
        Dim cExport As New cExportComptable
        Try
            cExport.Export(csInfo, String.Format("{0:yyMMdd}_{1}", CDate(dateCurrentCaisse), gMagSelector.SelectedElemName))
        Finally
            cExport.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Only a central post gets a store list in cbMag, built from gMagSelector with "&lt;Aucun&gt;"
    ''' added as id 0. Id 0 is the value SaveColOptions treats as no other stock and LoadColOptions
    ''' falls back to. Print options are loaded afterwards whatever the post type.
    ''' </summary>
    Private Sub InitializeOptions()
        If MyPoste.IsCentral Then
            Dim dvMags As C1DataView = gMagSelector.ElemList()
            Dim alMags As New ArrayList
            For i As Integer = 0 To dvMags.Count - 1
                alMags.Add(New ListItem(CStr(dvMags(i).Item("raison_sociale")), _
                    CInt(dvMags(i).Item("id"))))
            Next
            alMags.Add(New ListItem("<Aucun>", 0))
            cbMag.DisplayMember = "Value"
            cbMag.ValueMember = "id"
            cbMag.DataSource = alMags
        End If
        Me.LoadPrintOptions(csOptListEnum.printOpt)
    End Sub
    ''' <summary>
    ''' Copies one option set into the column checkboxes; hideModel is stored inverted, so the model
    ''' box shows checked when it is not hidden.
    ''' </summary>
    Private Sub LoadColOptions(ByVal caisseId As csOptListEnum)
        With csOptList(caisseId).caisseOpt
            chkDispStocks.Checked = .stocks
            chkDispFourn.Checked = .fourn
            chkDispCat.Checked = .cat
            chkDispSCat.Checked = .sCat
            chkDispCrit.Checked = .crit
            chkDispCoul.Checked = .coul
            chkDispTail.Checked = .tail
            chkDispLongueur.Checked = .longueur
            chkDispNumVente.Checked = .numVente
            chkDispIdArt.Checked = .idArt
            chkDispPVendu.Checked = .pVendu
            chkDispPVente.Checked = .pVente
            chkDispRemise.Checked = .remise
            chkDispRemisePourcent.Checked = .remisePourcent
            chkDispMotifRemise.Checked = .motifRemise
            chkDispModeRegl.Checked = .modeRegl
            chkDispVendeur.Checked = .vendeur
            chkDispHeure.Checked = .heure
            chkDispVtCanceled.Checked = .vtCanceled
            chkDispModel.Checked = Not .hideModel
            ' Without the right to view purchase prices, the box is both unchecked and hidden, and
            ' SaveColOptions then leaves the stored pAchat untouched.
            If CanViewPA() Then
                chkDispPAchat.Checked = .pAchat
            Else
                chkDispPAchat.Checked = False
                chkDispPAchat.Visible = False
            End If

            ' Selects the stored other-stock store; if that assignment throws, the combo falls
            ' back to id 0, "<Aucun>".
            Try
                cbMag.SelectedValue = .autreStock
            Catch ex As Exception
                cbMag.SelectedValue = 0
            End Try
        End With
    End Sub
    ''' <summary>
    ''' Mirror of LoadColOptions: every checkbox is written back into the chosen set, which is then
    ''' saved in full, print fields included.
    ''' </summary>
    Private Sub SaveColOptions(ByVal caisseId As csOptListEnum)
        With csOptList(caisseId).caisseOpt
            .stocks = chkDispStocks.Checked
            .fourn = chkDispFourn.Checked
            .cat = chkDispCat.Checked
            .sCat = chkDispSCat.Checked
            .crit = chkDispCrit.Checked
            .coul = chkDispCoul.Checked
            .tail = chkDispTail.Checked
            .longueur = chkDispLongueur.Checked
            .numVente = chkDispNumVente.Checked
            .idArt = chkDispIdArt.Checked
            .pVendu = chkDispPVendu.Checked
            .pVente = chkDispPVente.Checked
            ' A hidden purchase-price box keeps whatever value was stored before.
            If chkDispPAchat.Visible Then .pAchat = chkDispPAchat.Checked
            .remise = chkDispRemise.Checked
            .remisePourcent = chkDispRemisePourcent.Checked
            .motifRemise = chkDispMotifRemise.Checked
            .modeRegl = chkDispModeRegl.Checked
            .vendeur = chkDispVendeur.Checked
            .heure = chkDispHeure.Checked
            .vtCanceled = chkDispVtCanceled.Checked
            .hideModel = Not chkDispModel.Checked

            ' A caisse post never keeps another stock. Elsewhere the id comes from cbMag, and an
            ' empty selection converts to 0, which also clears the label.
            If MyPoste.IsCaisse Then
                .autreStock = 0
                .autreStockLbl = ""
            Else
                .autreStock = CInt(cbMag.SelectedValue)
                If .autreStock = 0 Then
                    .autreStockLbl = ""
                Else
                    'Récupération de l'ID du magasin depuis le text: "<company> (<subcompany> <ID>)
                    Dim autreStockLbl As String = cTools.SubstringBefore(cbMag.Text, ")")
                    autreStockLbl = cTools.SubstringAfter(autreStockLbl, "(")

                    .autreStockLbl = autreStockLbl
                End If
            End If

            csOptList(caisseId).Save()
        End With
    End Sub
    ''' <summary>
    ''' Stores the print checkboxes and the page mode; when neither Auto nor Portrait is checked,
    ''' the mode is saved as LandScape.
    ''' </summary>
    Private Sub SavePrintOptions(ByVal caisseId As csOptListEnum)
        With csOptList(caisseId).caisseOpt
            .printRecap = chkPrintRecap.Checked
            .printTotalRegl = chkPrintTotalRegl.Checked
            .printStatJour = chkPrintStatJour.Checked
            .printObjJour = chkPrintObjJour.Checked
            .printListeVendeurs = chkPrintListeVendeurs.Checked
            .printMainCourante = chkPrintMainCourante.Checked
            .printListePaiements = chkPrintListePaiements.Checked
            .printListeAnnulations = chkPrintListeAnnulations.Checked
            .printListeDepenses = chkPrintListDepenses.Checked
            .printRemisesBanque = chkPrintRemisesBanque.Checked
            .printVentilationCateg = chkPrintVentilationCateg.Checked
            .printVentilationFourn = chkPrintVentilationFourn.Checked
            If rbPrintAuto.Checked Then
                .printMode = EPrintMode.Auto
            ElseIf rbPrintPortrait.Checked Then
                .printMode = EPrintMode.Portrait
            Else
                .printMode = EPrintMode.LandScape
            End If
            csOptList(caisseId).Save()
        End With
    End Sub
    ''' <summary>
    ''' A stored printMode outside the three handled values leaves the radio buttons as they were.
    ''' </summary>
    Private Sub LoadPrintOptions(ByVal caisseId As csOptListEnum)
        With csOptList(caisseId).caisseOpt
            chkPrintRecap.Checked = .printRecap
            chkPrintTotalRegl.Checked = .printTotalRegl
            chkPrintStatJour.Checked = .printStatJour
            chkPrintObjJour.Checked = .printObjJour
            chkPrintListeVendeurs.Checked = .printListeVendeurs
            chkPrintMainCourante.Checked = .printMainCourante
            chkPrintListePaiements.Checked = .printListePaiements
            chkPrintListeAnnulations.Checked = .printListeAnnulations
            chkPrintListDepenses.Checked = .printListeDepenses
            chkPrintRemisesBanque.Checked = .printRemisesBanque
            chkPrintVentilationCateg.Checked = .printVentilationCateg
            chkPrintVentilationFourn.Checked = .printVentilationFourn
            Select Case .printMode
                Case EPrintMode.Auto
                    rbPrintAuto.Checked = True
                Case EPrintMode.Portrait
                    rbPrintPortrait.Checked = True
                Case EPrintMode.LandScape
                    rbPrintLandscape.Checked = True
            End Select
        End With
    End Sub
#End Region

#Region "Event handlers"
    Private Sub hScrollVente_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles hScrollVente.ValueChanged
        ' Every change to Value goes through here, so handlers that set hScrollVente.Value also
        ' redisplay the sale. Mono raises it too when the designer sets Value, before lstVentes exists.
        If lstVentes Is Nothing Then Return
        ' DisplayVente receives the sale number, and the label then shows the same number.
        Me.DisplayVente(hScrollVente.Value)
        lblCurVente.Text = CStr(hScrollVente.Value)

    End Sub
    Private Sub fgVentes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles fgVentes.KeyDown
        ' The keypad + and − keys step through sales. Setting a ScrollBar Value outside
        ' Minimum..Maximum throws, and the empty Catch turns that into no move at either end.
        Try
            If e.KeyCode = System.Windows.Forms.Keys.Add Then
                ' Add
                hScrollVente.Value += 1
            ElseIf e.KeyCode = System.Windows.Forms.Keys.Subtract Then
                ' Sub
                hScrollVente.Value -= 1
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub fgListArt_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgListArt.DoubleClick
        ' Column 1 of the selected article row holds its sale number; setting the scrollbar
        ' displays that sale through ValueChanged, and then tab 1 is shown.
        Me.hScrollVente.Value = CInt(Me.fgListArt.Rows(Me.fgListArt.Row)(1))
        dtDetailArticles.SelectedIndex = 1
    End Sub
    ''' <summary>
    ''' Each function key acts only when its button is both enabled and visible, so the keyboard
    ''' cannot run actions the buttons would refuse.
    ''' </summary>
    Private Sub frmCaisseEdit_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F2 ' Clôture caisse
                If Me.btCloture.Enabled AndAlso btCloture.Visible Then
                    Me.ClotureCaisse()
                End If
            ' F3 is caught but does nothing.
            Case Keys.F3
            Case Keys.F4 ' Validation stats
                If Me.btValidStats.Enabled AndAlso btValidStats.Visible Then
                    Me.ValidStats()
                End If
            Case Keys.F5 ' Impression recap
                ' Only Control alone prints the recap, since Modifiers must equal Control exactly;
                ' otherwise Shift is passed on to PrintSelection.
                If e.Modifiers = Keys.Control Then
                    Me.PrintRecapTicket()
                Else
                    If Me.btPrint2.Enabled AndAlso btPrint2.Visible Then
                        Me.PrintSelection(e.Shift)
                    End If
                End If
            Case Keys.F6
                Me.dtDetailArticles.SelectedTab = dtpListArticles
                Me.fgListArt.Select()
            Case Keys.F7
                Me.dtDetailArticles.SelectedTab = dtpListVentes
                Me.fgVentes.Select()
            Case Keys.F8 ' Impression ticket titre de payement
                If Me.btPrintTicket.Visible AndAlso Me.btPrintTicket.Enabled Then
                    Me.PrintTicket()
                End If
                Return
            Case Keys.Escape
                Me.Close()
                Return
        End Select
    End Sub
    Private Sub chkDispStocks_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDispStocks.CheckedChanged
        ' The other-stock store only matters when stocks are displayed, so the combo follows that
        ' checkbox.
        cbMag.Enabled = chkDispStocks.Checked
    End Sub
    Private Sub btSaveColOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btSaveColOptions.Click
        ' The column checkboxes belong to whichever set the radio button selects; only the display
        ' set also refreshes the article grid's column visibility.
        If rbDisplayOptions.Checked Then
            Me.SaveColOptions(csOptListEnum.displayOpt)
            ChangeArtGridColVisibility(False)
        Else
            Me.SaveColOptions(csOptListEnum.printOpt)
        End If
    End Sub
    Private Sub btSavePrintOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btSavePrintOptions.Click
        SavePrintOptions(csOptListEnum.printOpt)
    End Sub
    Private Sub chkPrintRecap_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPrintRecap.CheckedChanged
        ' Turning the recap off disables its sub-options but keeps their checked state, so
        ' SavePrintOptions still stores them.
        chkPrintStatJour.Enabled = chkPrintRecap.Checked
        chkPrintObjJour.Enabled = chkPrintRecap.Checked
        chkPrintTotalRegl.Enabled = chkPrintRecap.Checked
        chkPrintListeVendeurs.Enabled = chkPrintRecap.Checked
        chkPrintListePaiements.Enabled = chkPrintRecap.Checked
        chkPrintListeAnnulations.Enabled = chkPrintRecap.Checked
        chkPrintListDepenses.Enabled = chkPrintRecap.Checked
        chkPrintRemisesBanque.Enabled = chkPrintRecap.Checked
        chkPrintVentilationCateg.Enabled = chkPrintRecap.Checked
        chkPrintVentilationFourn.Enabled = chkPrintRecap.Checked
    End Sub
    Private Sub rbDisplayOptions_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbDisplayOptions.CheckedChanged
        ' Ignored during form initialization; afterwards, switching the radio button reloads the
        ' checkboxes from the newly chosen set, discarding unsaved edits.
        If Me.initializingForm Then Return
        If rbDisplayOptions.Checked Then
            Me.LoadColOptions(csOptListEnum.displayOpt)
        Else
            Me.LoadColOptions(csOptListEnum.printOpt)
        End If
    End Sub
    Private Sub btPrintTicket_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPrintTicket.Click
        PrintTicket()
    End Sub
    Private Sub btChangeTicket_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btChangeTicket.Click
        EditTicket()
    End Sub
    Private Sub btAddVente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAddVente.Click
        AddTicket()
    End Sub
    Private Sub btRecapTicket_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRecapTicket.Click
        PrintRecapTicket()
    End Sub
    Private Sub btDeleteTicket_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDeleteTicket.Click
        DeleteTicket()
    End Sub
    Private Sub btDetaxeTicket_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDetaxeTicket.Click
        DetaxeTicket()
    End Sub
    Private Sub btCloture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCloture.Click
        ClotureCaisse()
    End Sub
    Private Sub btValidStats_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btValidStats.Click
        ValidStats()
    End Sub
    Private Sub fgVentes_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgVentes.DoubleClick
        ' A column 1 double-click edits a miscellaneous article only when changes are allowed and
        ' the row's code in column 1 is 0. Column 9 edits the discount only while ticket changes
        ' are enabled.
        Select Case fgVentes.Col
            Case 1 'GridColCodeVente1
                ' Changement article divers
                If Me.allowChange AndAlso CInt(fgVentes(fgVentes.Row, 1)) = 0 Then
                    ChangeArtDivers()
                End If
            Case 9
                If Me.btChangeTicket.Enabled Then
                    ChangeRemise()
                End If
                Return
        End Select
    End Sub
    Private Sub btPrint2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btPrint2.Click
        ' The Shift state at click time picks the PrintSelection variant, matching Shift+F5.
        If (ModifierKeys And Keys.Shift) = Keys.Shift Then
            PrintSelection(True)
        Else
            PrintSelection(False)
        End If
    End Sub
    Private Sub lblChangesInProgress_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblChangesInProgress.DoubleClick
        RefreshChangesInProgress()
    End Sub
    Private Sub dtpListVentes_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpListVentes.GotFocus
        fgVentes.Select()
    End Sub
    Private Sub dtpListArticles_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpListArticles.GotFocus
        fgListArt.Select()
    End Sub
    Private Sub btPrevCaisse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btPrevCaisse.Click
        PrevCaisse()
    End Sub
    Private Sub btNextCaisse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btNextCaisse.Click
        NextCaisse()
    End Sub
    Private Sub btExportComptable_Click(sender As System.Object, e As System.EventArgs) Handles btExportComptable.Click
        ExportComptable()
    End Sub
    Private Sub btZoom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btZoom.Click
        ' The zoom form is editable only on a caisse post showing today's caisse that is not
        ' closed. Today is tested as a string compare with Now.ToShortDateString.
        Using frmZoom As New frmCaisseZoom
            If MyPoste.IsCaisse Then
                If dateCurrentCaisse = Now.ToShortDateString AndAlso _
                    Not csInfo.isClosed Then
                    frmZoom.ShowDialog(csInfo.idCaisse, True)
                Else
                    frmZoom.ShowDialog(csInfo.idCaisse, False)
                End If
            Else
                frmZoom.ShowDialog(csInfo.idCaisse, False)
            End If
        End Using
    End Sub
    Private Sub btEditComment_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btEditComment.Click
        ' Input is capped at 250 characters; a Nothing result leaves both the label and
        ' csInfo.Comment unchanged.
        Dim sComment As String = cTools.GetInput(My.Resources.CommentaireJournée, 250, lblComment.Text)
        If sComment IsNot Nothing Then
            lblComment.Text = sComment
            csInfo.Comment = sComment
        End If
    End Sub
    Private Sub chkDisplayVentesModifiees_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDisplayVentesModifiees.CheckedChanged
        MyBase.ProcessStartSearch()
    End Sub
    Private Sub lblModifieePar_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblModifieePar.DoubleClick
        ' Takes the text after "° " as a sale number, so "…n° 42" jumps to sale 42; non-integer
        ' text is ignored.
        Dim num As String = cTools.SubstringAfter(lblModifieePar.Text, "° ")
        If cTools.IsInteger(num) Then hScrollVente.Value = CInt(num)
    End Sub
    Private Sub lblModificationDe_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblModificationDe.DoubleClick
        Dim num As String = cTools.SubstringAfter(lblModificationDe.Text, "° ")
        If cTools.IsInteger(num) Then hScrollVente.Value = CInt(num)
    End Sub
    Private Sub rbVentilationCateg_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbVentilationCateg.CheckedChanged
        Me.DisplayVentilation()
    End Sub
    Private Sub rbVentilationFourn_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbVentilationFourn.CheckedChanged
        Me.DisplayVentilation()
    End Sub
    Private Sub dtpDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpDate.ValueChanged
        ' No search runs while one is already under way or while the form is hidden, such as
        ' during setup.
        If searchingMode OrElse Not Me.Visible Then
            Return
        End If
        MyBase.ProcessStartSearch()
    End Sub
    Private Sub lblVendeur_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblVendeur.DoubleClick
        ChangeVendeur()
    End Sub
    Private Sub lblTVA_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTVA.DoubleClick
        ' The VAT rate can be changed only while stats validation is shown and closing or
        ' validation is still possible.
        If btValidStats.Visible Then
            If btCloture.Enabled OrElse btValidStats.Enabled Then
                ' csInfo holds the rate as a percentage, while EnterPercent and the label use a
                ' fraction: 20 is edited as 0.2 and an entered 0.055 is stored back as 5.5.
                Dim newTx As Double = csInfo.txTVAStats / 100
                If cTools.EnterPercent(My.Resources.NouveauTaux, newTx) Then
                    csInfo.ChangeTauxTva(newTx * 100)
                    lblTVA.Value = newTx
                End If
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Unless modified sales are displayed, rows that replace a previous ticket are excluded. Rows
    ''' are always limited to the current caisse and to the current store or to rows without a
    ''' store.
    ''' </summary>
    Private Sub DSCaisseJour_BeforeFill(ByVal sender As Object, ByVal e As C1.Data.FillEventArgs) Handles DSCaisseJour.BeforeFill
        If Not Me.chkDisplayVentesModifiees.Checked Then
            e.Filter.Add(New FilterCondition(DSCaisseJour, dvCaisseListeArt.TableViewName, "idPreviousTicket IS NULL"))
        End If
        e.Filter.Add(New FilterCondition(DSCaisseJour, dvCaisseListeArt.TableViewName, "idCaisse=" & csInfo.idCaisse))
        e.Filter.Add(New FilterCondition(DSCaisseJour, dvCaisseListeArt.TableViewName, "idmagstock=" & _
        csInfo.idMag & " or idMagStock IS NULL"))
    End Sub

End Class
