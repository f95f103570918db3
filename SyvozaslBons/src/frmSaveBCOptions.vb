' Collects print choices in a modal dialog and writes them into a PrintBCOpt. ShowDialog seeds the
' form from the caller's options. A button or function key then picks the detail level and display
' mode and calls ValidateForm, which copies the checkboxes and orientation across and closes the
' dialog with OK. The PVM, PAM and orientation settings are kept between sessions through
' gDialogOptMgr, with PAM taking part only when its box is visible.
#Region "Imports"
Imports Syvoza.slBase.defs
Imports Syvoza.slCommun
#End Region

Public Class frmSaveBCOptions

#Region "Declarations"
    ''' <summary>
    ''' Options record filled in during the session: a choice handler first writes the detail, list
    ''' and mode flags, then ValidateForm adds the checkbox and orientation values.
    ''' </summary>
    Private printOpt As PrintBCOpt
#End Region

    ''' <summary>Initialisation du formulaire</summary>
    ''' <remarks></remarks>
    Friend Overloads Function ShowDialog(ByRef options As PrintBCOpt) As DialogResult
        printOpt = options
        ' Detail printing is the starting default, and each choice handler overwrites it.
        printOpt.printDetail = True
        chkPVM.Checked = options.printPVM
        ' Without the PAM right, the box is forced unchecked and hidden. ValidateForm then reports
        ' printPAM as False, and the option manager skips it.
        If Utils.CanViewPAMCaisse Then chkPAM.Checked = options.printPAM Else chkPAM.Checked = False : chkPAM.Visible = False
        Return MyBase.ShowDialog()
    End Function

    ''' <summary>Actions sur notification du clavier</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmPrintBCOptions_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Function keys mirror the buttons: F5 gives no detail; F2, F3 and F4 give detail with
        ' base, remaining or recommended quantities; F7 gives the article list. Each case marks
        ' the key handled before closing the dialog.
        Select Case e.KeyCode
            Case Keys.F5        'sans détail
                printOpt.printDetail = False
                printOpt.printListArt = False
                e.Handled = True
                ValidateForm()

            Case Keys.F2       'détail (qtt)
                printOpt.printDetail = True
                printOpt.printListArt = False
                printOpt.printMode = slStVt.CTLDisplayMode.displayModeQttBase
                e.Handled = True
                ValidateForm()

            Case Keys.F3       'détail (rest)
                printOpt.printDetail = True
                printOpt.printListArt = False
                printOpt.printMode = slStVt.CTLDisplayMode.displayModeQttRestante
                e.Handled = True
                ValidateForm()

            Case Keys.F4       'détail (recome)
                printOpt.printDetail = True
                printOpt.printListArt = False
                printOpt.printMode = slStVt.CTLDisplayMode.displayModeQttRecomandee
                e.Handled = True
                ValidateForm()

            Case Keys.F7        'liste articles
                ' The list and no-detail choices leave printMode unchanged from whatever value it
                ' held before.
                printOpt.printDetail = False
                printOpt.printListArt = True
                e.Handled = True
                ValidateForm()

        End Select
    End Sub

    ''' <summary>Validation du formulaire</summary>
    ''' <remarks></remarks>
    Private Sub ValidateForm()
        ' Runs after the handler has set the layout flags, so printOpt ends up holding both the
        ' chosen layout and the current checkbox and orientation states. Setting DialogResult on
        ' the modal form closes it and makes ShowDialog return OK.
        printOpt.printOrientation = UcPrintOrientation.Orientation
        printOpt.printPAM = chkPAM.Checked
        printOpt.printPVM = chkPVM.Checked
        printOpt.proFormat = chkProforma.Checked
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>Quantités de base</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btQtt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btQtt.Click
        printOpt.printDetail = True
        printOpt.printListArt = False
        printOpt.printMode = slStVt.CTLDisplayMode.displayModeQttBase
        ValidateForm()
    End Sub

    ''' <summary>Quantités restantes</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btQttRest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btQttRest.Click
        printOpt.printDetail = True
        printOpt.printListArt = False
        printOpt.printMode = slStVt.CTLDisplayMode.displayModeQttRestante
        ValidateForm()
    End Sub

    ''' <summary>Quantités recommandées</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btQttRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btQttRec.Click
        printOpt.printDetail = True
        printOpt.printListArt = False
        printOpt.printMode = slStVt.CTLDisplayMode.displayModeQttRecomandee
        ValidateForm()
    End Sub

    ''' <summary>
    ''' Same result as the F5 key: no detail lines and no article list.
    ''' </summary>
    Private Sub btNoDetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNoDetail.Click
        printOpt.printListArt = False
        printOpt.printDetail = False
        ValidateForm()
    End Sub

    ''' <summary>Impression de la liste des articles</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btListeArt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btListeArt.Click
        printOpt.printListArt = True
        printOpt.printDetail = False
        ValidateForm()
    End Sub

    ''' <summary>Impression de la liste des articles</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btListeArt2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        printOpt.printListArt = True
        printOpt.printDetail = False
        ValidateForm()
    End Sub

    ''' <summary>
    ''' PAM is written only while its box is visible, matching the hiding done in ShowDialog.
    ''' Orientation is stored as the enum's integer value converted to text, so LoadDialogOptions
    ''' can read it back with CInt.
    ''' </summary>
    Protected Overrides Sub SaveDialogOptions()
        If chkPAM.Visible Then
            gDialogOptMgr.SetOption(Me, chkPAM)
        End If
        gDialogOptMgr.SetOption(Me, chkPVM)
        gDialogOptMgr.SetOption(Me, "Orientation", CStr(CInt(UcPrintOrientation.Orientation)))
    End Sub

    Protected Overrides Sub LoadDialogOptions()
        If chkPAM.Visible Then
            gDialogOptMgr.GetOption(Me, chkPAM, True)
        End If
        gDialogOptMgr.GetOption(Me, chkPVM, True)
        ' Falls back to "2" when no orientation has been saved. The text is converted to an
        ' integer and cast to EPrintMode, so a saved "1" comes back as the EPrintMode member whose
        ' value is 1.
        UcPrintOrientation.Orientation = CType(CInt(gDialogOptMgr.GetOption(Me, "Orientation", "2")), slCommun.defs.EPrintMode)
    End Sub
End Class
