' Search dialog that identifies a loyalty customer by number or by name, or creates a new one.
' ShowDialog pre-fills the number, turns off name search and creation when the transaction manager
' is not connected, then shows the base dialog. The keyboard handlers close it: Enter on a valid
' number or in the name field returns OK, End with both fields empty cancels, and F2 opens
' creation. After OK, callers read idFidel and SearchName.
Imports Syvoza.slCommun
Imports Syvoza.slTools
Imports Syvoza.slConnect
Imports System.Windows.Forms
Imports C1.Win.C1Input

Public Class frmRechFidel
    Inherits Syvoza.slBase.frmBaseDlg

    Public Sub New()
        InitializeComponent()
    End Sub

    Public ReadOnly Property idFidel() As Integer
        Get
            ' An empty number field holds DBNull, so 0 means no number was entered.
            If tbNum.Value IsNot DBNull.Value Then Return CInt(tbNum.Value)
            Return 0
        End Get
    End Property
    Public ReadOnly Property SearchName() As String
        Get
            Return tbNom.Text
        End Get
    End Property

    Public Overloads Function ShowDialog(Optional ByVal numClient As Integer = 0) As DialogResult
        Me.SetIcon(My.Resources.FidelRechEtend_16)
        ' 0 means no preset customer, so the number field stays blank.
        If numClient <> 0 Then tbNum.Value = numClient
        tbNum.SelectAll()
        ' Offline, only lookup by number remains possible.
        If Not slConnect.defs.gTxMgr.isConnected Then
            tbNom.Enabled = False
            btCreate.Enabled = False
        End If
        Return MyBase.ShowDialog()
    End Function

    ''' <summary>
    ''' On OK the new customer's id goes into the number field and the dialog closes with OK, so the
    ''' caller reads it through idFidel. On cancel this dialog stays open.
    ''' </summary>
    Private Sub CreateFidel()
        Using frm As New frmClient()
            If frm.ShowDialog() = DialogResult.OK Then
                tbNum.Value = frm.idClient
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        End Using
    End Sub
    Private Sub frmRechFidel_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F2 works only while creation is enabled, which means only when connected.
        If e.KeyCode = Keys.F2 AndAlso btCreate.Enabled Then
            CreateFidel()
            e.Handled = True
        ElseIf e.KeyCode = Keys.End AndAlso tbNum.TextLength = 0 AndAlso tbNom.TextLength = 0 Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            e.Handled = True
        End If
    End Sub
    Private Sub frmRechFidel_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = vbCr Then
            If Me.ActiveControl Is tbNum Then        ' validation de la zone de num
                If tbNum.Text.Length = 0 Then       ' aucun num entré
                    If tbNom.Enabled Then
                        tbNom.Select()              ' on passe à la zone de nom
                        e.Handled = True
                    End If
                ElseIf Not cTools.IsInteger(tbNum.Text) Then
                    SyvozaMessage.Show(My.Resources.ErrorLeNombreEntreEstInvalide, _
                                       My.Resources.TitleErreurDeSaisie, , MessageBoxIcon.Exclamation)
                    e.Handled = True                ' pas un entier
                Else
                    ' Commits the typed text into Value before closing, so idFidel returns the
                    ' parsed number rather than a stale value.
                    tbNum.ValidateText()
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    e.Handled = True
                End If
            ElseIf Me.ActiveControl Is tbNom Then
                ' Enter in the name field returns OK with an empty number, so the caller searches
                ' by SearchName.
                Me.DialogResult = Windows.Forms.DialogResult.OK
                e.Handled = True
            End If
        End If
    End Sub
    Private Sub btCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCreate.Click
        CreateFidel()
    End Sub
    '=====================================================================
    Private Sub tbNum_ValidationError(ByVal sender As System.Object, ByVal e As C1.Win.C1Input.ValidationErrorEventArgs) Handles tbNum.ValidationError
        ' The number control's own validation error message is appended to the generic message.
        SyvozaMessage.Show(My.Resources.ErrorLeNombreEntreEstInvalide & Chr(13) & Chr(10) & _
                           e.ErrorInfo.ErrorMessage, My.Resources.TitleErreurDeSaisie, , _
                           MessageBoxIcon.Exclamation)
    End Sub
End Class
