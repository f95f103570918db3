' Runs a dialog for store-level extended options: loyalty formula, cash-drawer password and
' maximum discount. ShowDialog checks Config rights and loads each setting before showing the
' form. ValidateForm writes them back and then saves the ticket options.
Imports Syvoza.slBase
Imports Syvoza.slFidele
Imports Syvoza.slCommun

Public Class frmOptionsExt
    Inherits slBase.frmBaseDlg

    ''' <summary>
    ''' Set by the defaults button, so that validation saves an empty local formula even when
    ''' nothing differs.
    ''' </summary>
    Private cleanFormule As Boolean = False

    Public Sub New()
        InitializeComponent()

        RevertToOldLevel = True
    End Sub

    Overloads Function ShowDialog() As DialogResult
        SetIcon(My.Resources.OptionsExt_16)
        HelpIndex = HelpPage.OptionsExtendedSpec
        RequiredAccess = slBase.UserAccess.Config

        ' Without Config rights the dialog is never shown and Abort is returned.
        If Not CheckRights(False) Then
            Return DialogResult.Abort
        End If

        ' When loyalty is shared across stores, the local loyalty panel is hidden and not loaded.
        If slCommun.defs.gGlobalOptions.ShareFidelInMags Then
            pnlFidel.Visible = False
        Else
            chkUseFidel.Checked = slFidele.utils.UseFidelite
            UcFormuleFidel1.Initialize(slFidele.utils.GetFormuleFidelite())
        End If

        tbDrawerPass.Text = slCommun.defs.gTicketOptMgr.OpenDrawerPass

        If slCommun.cMaxRemise.CaisseAllowMagChange Then
            ' A non-empty station-specific rule wins; otherwise the global rule is loaded.
            If slBase.defs.MyPoste.OptMaxRemise.Length Then
                ucMaxRemise1.Initialize(slBase.defs.MyPoste.OptMaxRemise)
            Else
                ucMaxRemise1.Initialize(slCommun.defs.gGlobalOptions.OptMaxRemise)
            End If
        Else
            ucMaxRemise1.Visible = False
        End If

        Return MyBase.ShowDialog()
    End Function

    Private Sub ValidateForm()
        If Not slCommun.defs.gGlobalOptions.ShareFidelInMags Then
            ' Any change is saved as the Boolean text joined to the formula by a pipe, for example
            ' "True|" followed by the formula.
            If slCommun.defs.gGlobalOptions.FormuleFidel <> UcFormuleFidel1.GetFormule() _
                    OrElse (slCommun.defs.gGlobalOptions.UseFidel <> chkUseFidel.Checked) Then
                SaveFormuleFidel(chkUseFidel.Checked & "|" & UcFormuleFidel1.GetFormule)
            ElseIf cleanFormule Then
                SaveFormuleFidel("")
            End If
        End If

        ' Visibility marks whether the discount control was loaded in ShowDialog.
        If ucMaxRemise1.Visible = True Then
            slBase.defs.MyPoste.OptMaxRemise = ucMaxRemise1.Formule
        End If

        slCommun.defs.gTicketOptMgr.OpenDrawerPass = tbDrawerPass.Text
        slCommun.defs.gTicketOptMgr.SaveOptions()

        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' The formula is stored on the station and sent to the SaveFormuleFidel procedure for its
    ''' store id.
    ''' </summary>
    Private Sub SaveFormuleFidel(ByVal formule As String)
        slBase.defs.MyPoste.FormuleFideliteLocale = formule

        SqlUtils.ExecSimpleProc("SaveFormuleFidel", "idMag", slBase.defs.MyPoste.IdMag, _
            "formule", formule)
    End Sub

    Private Sub btDefaultFidel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDefaultFidel.Click
        UcFormuleFidel1.Initialize(slCommun.defs.gGlobalOptions.FormuleFidel)
        chkUseFidel.Checked = slCommun.defs.gGlobalOptions.UseFidel
        cleanFormule = True
    End Sub

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        ValidateForm()
    End Sub

    Private Sub frmOptions_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F8 Then
            ValidateForm()
        End If
    End Sub

End Class
