' Shows print options for a bon and records the user's choices in the PrintBLOpt handed to
' ShowDialog: which price columns to print, the layout, the orientation and the number of copies.
' ShowDialog shows or hides the price checkboxes according to user rights and bon type, then runs
' the base modal dialog. Three buttons, or F5/F6/F7, set the two layout flags and call
' ValidateForm, which copies the control values into printOpt and closes with OK.
' SaveDialogOptions and LoadDialogOptions keep the visible checkboxes, orientation and copy count
' through gDialogOptMgr.
Imports Syvoza.slCommun
Imports Syvoza.slBase
Imports Syvoza.slCommun.Utils
Imports Syvoza.slBase.defs
Imports Syvoza.slBase.Utils

Public Class frmPrintBLOptions
    Inherits frmBaseDlg

#Region "Declaration"

    ''' <summary>
    ''' Set only by ShowDialog and written by the handlers and ValidateForm, so ShowDialog must run
    ''' before any button or key is used.
    ''' </summary>
    Dim printOpt As PrintBLOpt
#End Region

#Region "Initialisation" ' ##############################################################

#End Region

#Region "Methodes"

    Friend Function ShowDialog(ByRef options As PrintBLOpt, ByVal typeDeBon As TypeBon) As DialogResult
        Me.printOpt = options

        ' A hidden checkbox is also forced unchecked, so ValidateForm always writes False for a
        ' price the user may not see.
        If slCommun.Utils.CanViewPAMCaisse = True Then
            chkPANet.Checked = options.printPAM
        Else
            chkPANet.Checked = False
            chkPANet.Visible = False
        End If

        'pour l'instant (bug 7138) 
        'on ne permet le choix de la PV que si le droit
        If slCommun.Utils.CanViewPA = True Then
            chkPVM.Checked = options.printPVM
            ' Gross price needs both the right and options.showPABrut; failing either hides and
            ' clears it.
            If options.showPABrut = True Then
                chkPABrut.Checked = options.printPABrut
            Else
                chkPABrut.Checked = False
                chkPABrut.Visible = False
            End If

        Else
            chkPABrut.Checked = False
            chkPABrut.Visible = False
        End If
        ' Runs after the rights checks and overrides them for client bons: the two remaining boxes
        ' are relabelled and PVM is always hidden and cleared.
        If slBase.Utils.IsBonClient(typeDeBon) Then
            chkPABrut.Text = My.Resources.PRBrut
            chkPANet.Text = My.Resources.ButtonPrixAchat
            chkPVM.Visible = False
            chkPVM.Checked = False
        End If
        tbNbrPrint.Value = printOpt.nbr
        Return MyBase.ShowDialog()
    End Function

    ''' <summary>
    ''' The layout flags must already be set by the caller; setting DialogResult to OK closes the
    ''' modal dialog.
    ''' </summary>
    Protected Sub ValidateForm()
        '====================================================
        UcPrinterList1.SetPrinter()
        '====================================================
        printOpt.printOrientation = UcPrintOrientation.Orientation
        printOpt.printPAM = chkPANet.Checked
        printOpt.printPVM = chkPVM.Checked
        printOpt.printPABrut = chkPABrut.Checked
        printOpt.nbr = Convert.ToInt32(tbNbrPrint.Value)
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub frmPrintBLOptions_KeyDown(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles Me.KeyDown
        '===========================================================
        Select Case e.KeyCode
            ' F5, F6 and F7 set the same flags as the list, detail and article-list buttons;
            ' Handled stops the key from going further.
            Case Keys.F5
                printOpt.printDetail = False
                printOpt.printListArt = False
                ValidateForm()
                e.Handled = True
            Case Keys.F6
                printOpt.printDetail = True
                printOpt.printListArt = False
                ValidateForm()
                e.Handled = True
            Case Keys.F7
                printOpt.printDetail = False
                printOpt.printListArt = True
                ValidateForm()
                e.Handled = True
        End Select
        '===========================================================
    End Sub

    Private Sub btListe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btListeMod.Click
        printOpt.printDetail = False
        printOpt.printListArt = False
        ValidateForm()
    End Sub

    Private Sub btDetail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btGrilleArt.Click
        printOpt.printDetail = True
        printOpt.printListArt = False
        ValidateForm()
    End Sub

    Private Sub btListeArt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btListeArt.Click
        printOpt.printListArt = True
        printOpt.printDetail = False
        ValidateForm()
    End Sub
    ''' <summary>
    ''' Only visible checkboxes are saved, so a hidden one keeps whatever value was stored before.
    ''' </summary>
    Protected Overrides Sub SaveDialogOptions()
        If gbPrintOpt.Visible Then
            If chkPANet.Visible Then
                gDialogOptMgr.SetOption(Me, chkPANet)
            End If
            If chkPVM.Visible Then
                gDialogOptMgr.SetOption(Me, chkPVM)
            End If
            If chkPABrut.Visible Then
                gDialogOptMgr.SetOption(Me, chkPABrut)
            End If
        End If
        ' The orientation enum is stored as its integer text so that LoadDialogOptions can convert
        ' it back with CInt.
        gDialogOptMgr.SetOption(Me, "Orientation", CStr(CInt(UcPrintOrientation.Orientation)))
        gDialogOptMgr.SetOption(Me, "nbr", CStr(tbNbrPrint.Value))
    End Sub

    Protected Overrides Sub LoadDialogOptions()
        If gbPrintOpt.Visible Then
            If chkPANet.Visible Then
                gDialogOptMgr.GetOption(Me, chkPANet, True)
            End If
            If chkPVM.Visible Then
                gDialogOptMgr.GetOption(Me, chkPVM, True)
            End If
            If chkPABrut.Visible Then
                gDialogOptMgr.GetOption(Me, chkPABrut, False)
            End If
        End If
        ' If nothing is stored, orientation 2 and one copy are used; CInt throws if a stored value
        ' is not numeric.
        UcPrintOrientation.Orientation = CType(CInt(gDialogOptMgr.GetOption(Me, "Orientation", "2")), Syvoza.slCommun.defs.EPrintMode)
        tbNbrPrint.Value = CInt(gDialogOptMgr.GetOption(Me, "nbr", "1"))

    End Sub
#End Region

End Class
