' Dialog that gathers print options for a bon before printing. The caller passes a PrintBCOpt and
' a TypeBon to ShowDialog, which sets up the panels and checkboxes and then opens the form
' modally. Each button or function key picks a layout by setting printDetail, printListArt and,
' for the quantity layouts, printMode. It then calls ValidateForm, which copies the checkbox,
' orientation, copy-count and printer choices into the same options object and closes the dialog.
' The PAM and PVM checkboxes and the orientation are saved and restored through gDialogOptMgr.
#Region " Imports "

Imports Syvoza.slBase
Imports Syvoza.slCommun
Imports Syvoza.slStVt
#End Region

Public Class frmPrintBCOptions
    Inherits Syvoza.slBase.frmBaseDlg

#Region "Déclarations"
    ''' <summary>
    ''' Options object that ShowDialog receives and every handler writes into; all handlers assume
    ''' ShowDialog has set it.
    ''' </summary>
    Private printOpt As PrintBCOpt
    Private _hideModeSelector As Boolean

    ''' <summary>
    ''' Write-only from outside; set it before ShowDialog, because it is read only there.
    ''' </summary>
    Public Property HideModeSelector As Boolean
        Private Get
            Return _hideModeSelector
        End Get
        Set(value As Boolean)
            _hideModeSelector = value
        End Set
    End Property

#End Region

#Region "Constructeurs"
    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

    End Sub
    ''' <summary>
    ''' Detailed printing is the default until a button or key chooses otherwise.
    ''' </summary>
    Friend Overloads Function ShowDialog(ByRef options As PrintBCOpt, typeBon As TypeBon) As DialogResult

        printOpt = options
        printOpt.printDetail = True
        ' When true, pnlSaisie takes pnlConsult's position and pnlConsult is hidden; when false,
        ' only pnlSaisie is hidden.
        If HideModeSelector Then
            pnlSaisie.Left = pnlConsult.Left
            pnlConsult.Visible = False
        Else
            pnlSaisie.Visible = False

        End If
        chkPVM.Checked = options.printPVM
        ' Without the CanViewPAMCaisse right, PAM is forced off and hidden, so ValidateForm stores
        ' False and SaveDialogOptions skips it.
        If slCommun.Utils.CanViewPAMCaisse Then
            chkPAM.Checked = options.printPAM
        Else
            chkPAM.Checked = False
            chkPAM.Visible = False
        End If

        ' Bons for clients show the PAM checkbox under the resale-price label; the option it sets
        ' is still printPAM.
        If slBase.Utils.IsBonClient(typeBon) Then chkPAM.Text = My.Resources.ButtonPrixRevente

        Return MyBase.ShowDialog()

    End Function

#End Region

#Region "Méthodes publiques"

#End Region

#Region "Evènements"

    ''' <summary>
    ''' Keyboard shortcuts mirror the buttons: F5 no detail, F2/F6 quantity, F3 restitution, F4
    ''' reception, F7 article list. F5 and F7 leave printMode as it was.
    ''' </summary>
    Private Sub frmPrintBCOptions_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F5
                printOpt.printDetail = False
                printOpt.printListArt = False
                e.Handled = True
                ValidateForm()
            Case Keys.F2, Keys.F6
                printOpt.printDetail = True
                printOpt.printListArt = False
                printOpt.printMode = CTLDisplayMode.Quantity
                e.Handled = True
                ValidateForm()
            Case Keys.F3
                printOpt.printDetail = True
                printOpt.printListArt = False
                printOpt.printMode = CTLDisplayMode.RestitutionQuantity
                e.Handled = True
                ValidateForm()

            Case Keys.F4
                printOpt.printDetail = True
                printOpt.printListArt = False
                printOpt.printMode = CTLDisplayMode.ReceptionQuantity
                e.Handled = True
                ValidateForm()
            Case Keys.F7
                printOpt.printDetail = False
                printOpt.printListArt = True
                e.Handled = True
                ValidateForm()

        End Select


    End Sub

    ''' <summary>
    ''' Shared final step of every choice. Setting DialogResult to OK closes the modal form and ends
    ''' ShowDialog with OK.
    ''' </summary>
    Protected Sub ValidateForm()

        UcPrinterList1.SetPrinter()

        printOpt.printOrientation = UcPrintOrientation.Orientation
        printOpt.printPAM = chkPAM.Checked
        printOpt.printPVM = chkPVM.Checked
        printOpt.proFormat = chkProforma.Checked
        printOpt.nbr = CInt(tbNbrPrint.Value)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub


    Private Sub btQtt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btQtt.Click, btQtt2.Click
        printOpt.printMode = slStVt.CTLDisplayMode.Quantity
        printOpt.printDetail = True
        printOpt.printListArt = False

        ValidateForm()


    End Sub

    Private Sub btQttRest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btQttRest.Click
        printOpt.printMode = slStVt.CTLDisplayMode.RestitutionQuantity
        printOpt.printDetail = True
        printOpt.printListArt = False
        ValidateForm()


    End Sub

    Private Sub btQttRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btQttRec.Click
        printOpt.printMode = slStVt.CTLDisplayMode.ReceptionQuantity

        printOpt.printDetail = True
        printOpt.printListArt = False

        ValidateForm()


    End Sub


    Private Sub btNoDetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNoDetail.Click, btNoDetail2.Click
        printOpt.printDetail = False
        printOpt.printListArt = False
        ValidateForm()

    End Sub

    Private Sub btListeArt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btListeArt.Click
        printOpt.printListArt = True
        printOpt.printDetail = False
        ValidateForm()

    End Sub

    Private Sub btListeArt2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btListeArt2.Click
        printOpt.printListArt = True
        printOpt.printDetail = False
        ValidateForm()

    End Sub

    Protected Overrides Sub SaveDialogOptions()
        ' PAM is saved only while visible, so users without the right don't overwrite the stored
        ' value.
        If chkPAM.Visible Then
            gDialogOptMgr.SetOption(Me, chkPAM)
        End If
        gDialogOptMgr.SetOption(Me, chkPVM)
        ' The orientation is stored as the string of its enum value and converted back with CType
        ' on load.
        gDialogOptMgr.SetOption(Me, "Orientation", CStr(UcPrintOrientation.Orientation))

    End Sub


    Protected Overrides Sub LoadDialogOptions()
        If chkPAM.Visible Then
            gDialogOptMgr.GetOption(Me, chkPAM, True)
        End If
        gDialogOptMgr.GetOption(Me, chkPVM, True)
        ' When nothing has been stored, "2" is used as the default orientation.
        UcPrintOrientation.Orientation = CType(gDialogOptMgr.GetOption(Me, "Orientation", "2"), EPrintMode)

    End Sub
#End Region

End Class
