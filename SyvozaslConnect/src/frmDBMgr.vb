' Dialog that edits the database server and database names kept in the shared gDBConfigMgr object.
' The load handler fills the two text boxes from it, using defaults when a value is unset. The OK
' handler writes both names back only when neither box is empty.
Imports Syvoza.slTools
Public Class frmDBMgr
    Inherits slBase.frmBaseDlg
    Private tr As CBaseTrace = CBaseTrace.GetTracePtr()

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        If Application.ProductName = "Admin" Then
            MyBase.HelpIndex = slBase.HelpPage.BDDConxParams
        Else
            MyBase.HelpIndex = slBase.HelpPage.Conn
        End If
    End Sub

    Private Sub frmDBMgr_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'on rempli les champs par défaut
        If gDBConfigMgr.server Is Nothing Then
            tbServerName.Text = "(local)"
        Else
            tbServerName.Text = gDBConfigMgr.server
        End If
        If gDBConfigMgr.database Is Nothing Then
            tbDBName.Text = "Detail"
        Else
            tbDBName.Text = gDBConfigMgr.database
        End If

    End Sub
    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        tr.TraceFunctionEntry(False)
        'on vérfie que rien n'est vide
        If tbServerName.Text.Length = 0 Or tbDBName.Text.Length = 0 Then
            SyvozaMessage.Show(My.Resources.TxtVousDevezEntrerUnNomDeServeurDeBaseDeDonneeEtUnNomDeBaseDeDonnees, _
               My.Resources.TxtErreurDeSaisie, Nothing, MessageBoxIcon.Exclamation)
            ' Setting DialogResult to None keeps the dialog open after OK so the user can correct
            ' the input, and the stored names stay unchanged.
            Me.DialogResult = Windows.Forms.DialogResult.None
        Else
            gDBConfigMgr.server = tbServerName.Text
            gDBConfigMgr.database = tbDBName.Text

        End If
        tr.TraceFunctionExit()

    End Sub
End Class
