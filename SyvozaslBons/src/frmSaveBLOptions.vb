' Modal dialog that edits a PrintBLOpt received by its ShowDialog overload. That overload fills
' the check boxes from the options and hides those the user's rights rule out. The three buttons,
' or F5 to F7, set the two layout flags and then call ValidateForm. ValidateForm copies the boxes
' and the orientation into the stored options and closes the dialog with OK. The dialog-option
' overrides save and restore box states and orientation through gDialogOptMgr, touching only boxes
' that are visible.
Imports Syvoza.slCommun
Imports Syvoza.slBase


Public Class frmSaveBLOptions
    Inherits frmBaseDlg

    ''' <summary>
    ''' Set only by the ShowDialog overload; every handler writes into it, so the handlers rely on
    ''' that overload having run first.
    ''' </summary>
    Private printOpt As PrintBLOpt

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

    End Sub

    Friend Overloads Function ShowDialog(ByRef options As PrintBLOpt) As DialogResult
        printOpt = options
        If slCommun.Utils.CanViewPAMCaisse Then
            Me.chkPAM.Checked = options.printPAM
        Else
            ' A hidden box is also unchecked, so ValidateForm writes False for it.
            Me.chkPAM.Checked = False
            Me.chkPAM.Visible = False
        End If
        If slCommun.Utils.CanViewPA Then
            Me.chkPVM.Checked = options.printPVM
            ' PA brut is shown only when the user holds the PA right and the caller set
            ' showPABrut.
            If options.showPABrut Then
                Me.chkPABrut.Checked = options.printPABrut
            Else
                Me.chkPABrut.Checked = False
                Me.chkPABrut.Visible = False
            End If

        Else
            Me.chkPABrut.Checked = False
            Me.chkPABrut.Visible = False
        End If

        ' The result is OK only when ValidateForm ran; closing any other way leaves the result
        ' unset by this class.
        Return Me.ShowDialog()
    End Function

    Private Sub ValidateForm()
        printOpt.printPAM = Me.chkPAM.Checked
        printOpt.printPVM = Me.chkPVM.Checked
        printOpt.printPABrut = Me.chkPABrut.Checked
        printOpt.printOrientation = Me.UcPrintOrientation.Orientation
        ' On a modal form, setting DialogResult closes it and makes ShowDialog return this value.
        Me.DialogResult = DialogResult.OK
        Return
    End Sub

    ''' <summary>
    ''' F5, F6 and F7 act like the three buttons; e.Handled keeps the key from further processing.
    ''' </summary>
    Private Sub frmPrintBLOptions_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F5
                'F5=Liste modèle
                printOpt.printDetail = False
                printOpt.printListArt = False
                ValidateForm()
                e.Handled = True
                Return
            Case Keys.F6
                'F6=Grille article
                printOpt.printDetail = True
                printOpt.printListArt = False
                ValidateForm()
                e.Handled = True
                Return
            Case Keys.F7
                'F7=Liste article
                printOpt.printDetail = False
                printOpt.printListArt = True
                ValidateForm()
                e.Handled = True
                Return
            Case Else
                Return
        End Select
    End Sub

    ''' <summary>
    ''' The three layout choices map to the flags: list of models sets both False, article grid sets
    ''' only printDetail, and article list sets only printListArt, so both are never True.
    ''' </summary>
    Private Sub btListe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btListeMod.Click
        printOpt.printDetail = False
        printOpt.printListArt = False
        ValidateForm()
    End Sub

    Private Sub btDetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btGrilleArt.Click
        printOpt.printListArt = False
        printOpt.printDetail = True
        ValidateForm()
    End Sub

    Private Sub btListeArt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btListeArt.Click
        printOpt.printListArt = True
        printOpt.printDetail = False
        ValidateForm()
    End Sub
    ''' <summary>
    ''' Only visible boxes are saved, so a box forced off by missing rights does not overwrite the
    ''' stored preference.
    ''' </summary>
    Protected Overrides Sub SaveDialogOptions()
        If Me.gbPrintOpt.Visible Then
            If chkPAM.Visible Then gDialogOptMgr.SetOption(Me, chkPAM)
            gDialogOptMgr.SetOption(Me, Me.chkPVM)
            If chkPABrut.Visible Then gDialogOptMgr.SetOption(Me, Me.chkPABrut)
        End If

        gDialogOptMgr.SetOption(Me, "Orientation", Me.UcPrintOrientation.Orientation)
        Return
    End Sub

    ''' <summary>
    ''' When nothing is stored, PAM and PVM default to checked, PA brut to unchecked and orientation
    ''' to "2".
    ''' </summary>
    Protected Overrides Sub LoadDialogOptions()
        If Me.gbPrintOpt.Visible Then
            If chkPAM.Visible Then gDialogOptMgr.GetOption(Me, chkPAM, True)
            gDialogOptMgr.GetOption(Me, Me.chkPVM, True)
            If chkPABrut.Visible Then gDialogOptMgr.GetOption(Me, Me.chkPABrut, False)
        End If

        Me.UcPrintOrientation.Orientation = gDialogOptMgr.GetOption(Me, "Orientation", "2")
        Return
    End Sub
End Class
