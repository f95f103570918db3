' Invoice-format, test-print and miscellaneous handlers of the options dialog work on the shared
' ticket option manager held in slCommun.defs.gTicketOptMgr and on the form's own controls. Format
' buttons open a line-format editor on one numbered invoice slot and write the result back only
' when it is confirmed. The test-print buttons first call ApplyTicketOpt and then run TestPrint,
' which prints a fixed sample sale through cVentePrint. cVentePrint pulls its lines and payments
' back through the two Get*Test callbacks. The OK button and the F8 key both end in ValidateForm.
Imports C1.Win.C1FlexGrid
Imports Syvoza.slCommun
Imports Syvoza.slBase
Imports Syvoza.slCaisse
Imports Syvoza.slFidele
Imports C1.Data

Partial Public Class frmOptions
    Inherits Syvoza.slBase.frmBaseDlg

    ''' <summary>
    ''' Edits invoice format slot i in place: the editor is seeded with the current FmtFacture(i)
    ''' and the slot is overwritten only on OK, so Cancel leaves the manager unchanged; the Using
    ''' block disposes the editor either way.
    ''' </summary>
    Private Sub SetFormatFactureOpt(ByVal i As Integer)
        Using frmFmt As New frmTicketLineFormat
            frmFmt.Init(slCommun.defs.gTicketOptMgr.FmtFacture(i))
            If frmFmt.ShowDialog = Windows.Forms.DialogResult.OK Then
                slCommun.defs.gTicketOptMgr.FmtFacture(i) = frmFmt.Result
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Header buttons 1 to 5 edit invoice slots 1 to 5.
    ''' </summary>
    Private Sub btFmtHeaderFacture1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFmtHeaderFacture1.Click
        SetFormatFactureOpt(1)
    End Sub

    Private Sub btFmtHeaderFacture2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFmtHeaderFacture2.Click
        SetFormatFactureOpt(2)
    End Sub

    Private Sub btFmtHeaderFacture3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFmtHeaderFacture3.Click
        SetFormatFactureOpt(3)
    End Sub

    Private Sub btFmtHeaderFacture4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFmtHeaderFacture4.Click
        SetFormatFactureOpt(4)
    End Sub

    Private Sub btFmtHeaderFacture5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFmtHeaderFacture5.Click
        SetFormatFactureOpt(5)
    End Sub

    ''' <summary>
    ''' Footer buttons 1 to 5 edit invoice slots 6 to 10, so footer button 3 edits slot 8.
    ''' </summary>
    Private Sub btFmtFooterFacture1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFmtFooterFacture1.Click
        SetFormatFactureOpt(6)
    End Sub

    Private Sub btFmtFooterFacture2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFmtFooterFacture2.Click
        SetFormatFactureOpt(7)
    End Sub

    Private Sub btFmtFooterFacture3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFmtFooterFacture3.Click
        SetFormatFactureOpt(8)
    End Sub

    Private Sub btFmtFooterFacture4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFmtFooterFacture4.Click
        SetFormatFactureOpt(9)
    End Sub

    Private Sub btFmtFooterFacture5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFmtFooterFacture5.Click
        SetFormatFactureOpt(10)
    End Sub

    ''' <summary>
    ''' The dialog opens on the station's stored main-window colour, converted from its ARGB
    ''' integer; a confirmed choice is shown only in lblBackColor's background here.
    ''' </summary>
    Private Sub ChangeBackColor()
        ColorDialog1.Color = Color.FromArgb(slBase.defs.MyPoste.MainWindowBackColor)
        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            lblBackColor.BackColor = ColorDialog1.Color
        End If
    End Sub

    ''' <summary>
    ''' Slots 1 to 10 cover all five header and five footer formats, so every invoice format is
    ''' replaced by the ticket format at the same index. The invoice header and footer text boxes
    ''' are then filled from their ticket counterparts.
    ''' </summary>
    Private Sub CopyTicketOptionsToFactOptions()
        For i As Integer = 1 To 10
            slCommun.defs.gTicketOptMgr.FmtFacture(i) = slCommun.defs.gTicketOptMgr.FmtTicket(i)
        Next
        tbHeaderFacture1.Text = tbHeader1.Text
        tbHeaderFacture2.Text = tbHeader2.Text
        tbHeaderFacture3.Text = tbHeader3.Text
        tbHeaderFacture4.Text = tbHeader4.Text
        tbHeaderFacture5.Text = tbHeader5.Text

        tbFooterFacture1.Text = tbFooter1.Text
        tbFooterFacture2.Text = tbFooter2.Text
        tbFooterFacture3.Text = tbFooter3.Text
        tbFooterFacture4.Text = tbFooter4.Text
        tbFooterFacture5.Text = tbFooter5.Text
    End Sub

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        ValidateForm()
    End Sub

    ''' <summary>
    ''' F8 validates the dialog the same way as the OK button.
    ''' </summary>
    Private Sub frmOptions_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F8 Then
            ValidateForm()
        End If
    End Sub

    ''' <summary>
    ''' The complete-update option can only be set while data update is checked.
    ''' </summary>
    Private Sub chkUpdateData_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUpdateData.CheckedChanged
        chkCompleteUpdate.Enabled = chkUpdateData.Checked
    End Sub

    Private Sub btFormatAvoir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFormatAvoir.Click
        SetFormatOpt(11)
    End Sub

    Private Sub btFormatAcompte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFormatAcompte.Click
        SetFormatOpt(12)
    End Sub

    ''' <summary>
    ''' ApplyTicketOpt runs first, so the sample uses the settings currently entered in the form;
    ''' False prints a plain ticket and True an invoice.
    ''' </summary>
    Private Sub btTestPrintTicket_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btTestPrintTicket.Click
        ApplyTicketOpt()
        TestPrint(False)
    End Sub

    Private Sub btTestPrintFacture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btTestPrintFacture.Click
        ApplyTicketOpt()
        TestPrint(True)
    End Sub

    Private Sub btCopyTicketToFact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCopyTicketToFact.Click
        CopyTicketOptionsToFactOptions()
    End Sub

    Private Sub btBackColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btBackColor.Click
        ChangeBackColor()
    End Sub

    ''' <summary>
    ''' Points context help at the page for the selected tab; a tab not listed here leaves HelpIndex
    ''' as it was.
    ''' </summary>
    Private Sub dtOptions_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtOptions.SelectedIndexChanged
        Dim tabName As String

        tabName = dtOptions.SelectedTab.Name
        If tabName = dtpAfficheur.Name Then
            HelpIndex = slBase.HelpPage.DisplayConf
        ElseIf tabName = dtpExtendedOpt.Name Then
            HelpIndex = slBase.HelpPage.OptionsExtended
        ElseIf tabName = dtpFacture.Name Then
            HelpIndex = slBase.HelpPage.InvoiceConf
        ElseIf tabName = dtpGeneral.Name Then
            HelpIndex = slBase.HelpPage.TicketGenConf
        ElseIf tabName = dtpInit.Name Then
            HelpIndex = slBase.HelpPage.InitialConf
        ElseIf tabName = dtpTicket.Name Then
            HelpIndex = slBase.HelpPage.TicketConf
        ElseIf tabName = dtpTicketPrinterOpt.Name Then
            HelpIndex = slBase.HelpPage.TicketOptConf
        End If
    End Sub

    Private Sub rbSerie_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbSerie.CheckedChanged
        ' The serial port selector is usable only in serial mode, and the printer list below only
        ' in USB mode.
        ucTicketPrintPort.Enabled = rbSerie.Checked
    End Sub

    Private Sub rbUSB_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbUSB.CheckedChanged
        cbPrinterList.Enabled = rbUSB.Checked
    End Sub

    Private Sub btBrowsePassageDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btBrowsePassageDir.Click
        ' The non-zero text length acts as True, so an existing path becomes the browser's
        ' starting folder and an empty box starts with no selection.
        If tbPassageDir.Text.Length Then
            fbPassage.SelectedPath = tbPassageDir.Text
        Else
            fbPassage.SelectedPath = ""
        End If
        fbPassage.ShowNewFolderButton = False
        fbPassage.RootFolder = Environment.SpecialFolder.MyComputer
        fbPassage.Description = "Sélectionner le répertoire contenant les fichiers de comptage des passages"
        If fbPassage.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            tbPassageDir.Text = fbPassage.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' The label holds two forms of the line content: Tag keeps the configuration string passed to
    ''' the editor and Text its readable version. Both are replaced together on OK.
    ''' </summary>
    Private Sub btChangeTicketLineContent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btChangeTicketLineContent.Click
        Using frm As New frmTicketLineContent()
            If frm.ShowDialog(CStr(lblTicketLineContent.Tag)) = Windows.Forms.DialogResult.OK Then
                lblTicketLineContent.Text = frm.ReadableString
                lblTicketLineContent.Tag = frm.ConfigString
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Same as the ticket version, but on the invoice line-content label.
    ''' </summary>
    Private Sub btChangeFactureLineContent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btChangeFactureLineContent.Click
        Using frm As New frmTicketLineContent()
            If frm.ShowDialog(CStr(lblFactureLineContent.Tag)) = Windows.Forms.DialogResult.OK Then
                lblFactureLineContent.Text = frm.ReadableString
                lblFactureLineContent.Tag = frm.ConfigString
            End If
        End Using
    End Sub


    ''' <summary>
    ''' Line callback for the test print: index 0 fills a first sample article and index 1 a second,
    ''' discounted one. Any other index returns False, which ends the line list. The VAT rate is
    ''' given as a fraction, 19.6 / 100 = 0.196. Parameters that are not assigned here keep whatever
    ''' the caller passed.
    ''' </summary>
    Private Function GetTicketLineTest(ByVal i As Integer, ByRef idArt As Long, _
                                       ByRef catStr As String, ByRef sCatStr As String, ByRef modStr As String, _
                                       ByRef fournStr As String, ByRef coulStr As String, ByRef tailStr As String, _
                                       ByRef qte As Double, ByRef pv As Double, ByRef pvHT As Double, ByRef remise As Double, _
                                       ByRef motifRemise As String, ByRef txTVA As Double) As Boolean
        Select Case i
            Case 0
                idArt = 12345
                modStr = "Modele1"
                catStr = "Categ1"
                sCatStr = "SS Categ11"
                pv = 10.0#
                motifRemise = ""
                txTVA = 19.6 / 100.0#
                qte = 2
                remise = 0.0#

            Case 1
                idArt = 45678
                modStr = "Modele2"
                catStr = "Categ2"
                sCatStr = "Categ21"
                pv = 115.35
                motifRemise = "Solde"
                txTVA = 19.6 / 100.0#
                qte = 1
                remise = 10.0#

            Case Else
                Return False
        End Select

        Return True
    End Function

    ''' <summary>
    ''' Payment callback for the test print: index 0 is a 50.00 card payment and index 1 a 75.35
    ''' pay-later entry dated one month from now. The two amounts add up to the 125.35 total set in
    ''' TestPrint. Any other index returns -1, and 0 means a payment was filled in.
    ''' </summary>
    Private Function GetTicketReglTest(ByVal tp As cTicketPrinter, ByVal i As Integer, ByRef mode As String, ByRef montant As Double) As Integer
        Select Case i
            Case 0
                mode = slBase.Utils.GetTypeReglStr(TypeRegl.CB, False)
                montant = 50.0#

            Case 1
                mode = slBase.Utils.GetTypeReglStr(TypeRegl.APayer, slCommun.defs.gTicketOptMgr.ForceASCIIPrinter) _
                    & " (" & Now.AddMonths(1).ToShortDateString & ")"
                montant = 75.35

            Case Else
                Return -1
        End Select
        Return 0
    End Function

    ''' <summary>
    ''' Builds a sample sale whose lines and payments come from GetTicketLineTest and
    ''' GetTicketReglTest. Printing and disposing happen inside the Using block.
    ''' </summary>
    Private Sub TestPrint(ByVal isFact As Boolean)
        Using t = New cVentePrint(New slCommun.defs.GetTicketLine(AddressOf GetTicketLineTest), New slCommun.defs.GetTicketRegl(AddressOf GetTicketReglTest))

            t.dateStr = Now.ToShortDateString
            t.timeStr = Now.ToShortTimeString
            t.vendeur = "test"
            t.numTicket = 0
            t.total = 125.35
            t.gRemise = 10.0#
            t.gPourcentRemiseStr = "7,97 %"
            t.gRemiseStr = "Solde"
            t.cadeau = False

            ' Only the invoice test switches the printer to invoice mode and adds sample customer
            ' fields, the address spanning two lines.
            If isFact = True Then
                t.factureModeTicket = True
                t.factNum = "num facture"
                t.factNom = "nom client"
                t.factPrenom = "prenom"
                t.factAdr = "3 rue des tests" & vbCrLf & "75000 Paris"
            End If

            t.Print()
        End Using
    End Sub

    ''' <summary>
    ''' Before each fill, the station view is restricted to rows that have a store id.
    ''' </summary>
    Private Sub DSPoste_BeforeFill(ByVal sender As Object, ByVal e As C1.Data.FillEventArgs) Handles DSPoste.BeforeFill
        e.Filter.Add(New FilterCondition(DSPoste, dvPoste.TableViewName, "not idMag is NULL"))
    End Sub
End Class
