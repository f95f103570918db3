' Shows a modal picker that lists either credit notes or deposits, depending on the flag passed to
' ShowDialog. ShowDialog stores that mode, sets the title, icon, checkbox visibility and grid
' columns, then fills the grid through RefreshData before the form opens. RefreshData asks
' caisseDataMgr for rows from the current shop, or from all shops (-1) when the global option and
' its checkbox allow it, filtered by the client text. The caller reads Id, Montant, NomClient and
' Obs from the selected row once ValidateSelection has set an OK result.
Imports Syvoza.slTools
Imports Syvoza.slConnect.defs
Imports Syvoza.slBase.defs
Imports Syvoza.slCommun
Imports Syvoza.slCaisse.Defs

Public Class frmAvoirs : Inherits slBase.frmBaseDlg

    ''' <summary>
    ''' Reads the current grid row, so it is only meaningful once a data row is selected; row 0 is
    ''' the header that RefreshData keeps.
    ''' </summary>
    Public ReadOnly Property Id As Integer
        Get
            Return CInt(fgResult(fgResult.Row, coldef.id))
        End Get
    End Property

    Public ReadOnly Property Montant As Double
        Get
            Return CDbl(fgResult(fgResult.Row, coldef.montant))
        End Get
    End Property

    Public ReadOnly Property NomClient As String
        Get
            ' Calling ToString before CStr turns a DBNull client into an empty string instead of
            ' failing the conversion.
            Return CStr(fgResult(fgResult.Row, coldef.client).ToString)
        End Get
    End Property

    Public ReadOnly Property Obs As String
        Get
            Return CStr(fgResult(fgResult.Row, coldef.obs).ToString)
        End Get
    End Property

    ''' <summary>
    ''' True lists credit notes and False lists deposits; ShowDialog sets it, so RefreshData must
    ''' not run before ShowDialog.
    ''' </summary>
    Private _avoir As Boolean

    ''' <summary>
    ''' Grid column indexes; lastCol is the column count, so any new column must go before it.
    ''' </summary>
    Private Enum coldef
        id
        dateAvoir
        client
        montant
        obs
        dateExpiration
        lastCol
    End Enum

    Public Sub New()
        InitializeComponent()

        ' Used as a delay so that typing in tbClient reloads the list only after a 500 ms pause.
        timer.Interval = 500
        AddHandler timer.Tick, AddressOf timer_Tick
    End Sub

    Public Shadows Function ShowDialog(ByVal avoir As Boolean) As DialogResult

        _avoir = avoir
        Me.HelpIndex = slBase.HelpPage.Avoir

        If _avoir Then
            If gDBConfigMgr.IsToto Then
                Me.Text = My.Resources.ListeDesAvoirsEtBonsDeMairie
                ' The warning does not stop the dialog from opening.
                If Not gTxMgr.isConnected Then
                    SyvozaMessage.Show(My.Resources.AttentionLesBonsDeMairieNePeuventPasÊtreUtilisésEnModeHorsConnexion,
                                       My.Resources._SyvozaCaisse, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            Else
                Me.Text = My.Resources.TitleListeDesAvoirs
            End If
            If Not slCommun.defs.gGlobalOptions.AvoirGlobal Then
                chkAvoirsDeTousLesMagasins.Visible = False
            Else
                chkAvoirsDeTousLesMagasins.Text = My.Resources.TxtAvoirsDeTousLesMagasins
            End If
            Me.SetIcon(My.Resources.CaisseAvoir_16)
        Else
            Me.Text = My.Resources.TitleListeDesAcomptes
            ' Only credit notes can be filtered on expiry; AcompteList takes no such argument.
            chkIncludeExpired.Visible = False
            If Not slCommun.defs.gGlobalOptions.AcompteGlobal Then
                chkAvoirsDeTousLesMagasins.Visible = False
            Else
                chkAvoirsDeTousLesMagasins.Text = My.Resources.TxtAcomptesDeTousLesMagasins
            End If
            Me.SetIcon(My.Resources.CaisseAcompte_16)
        End If

        slCommun.Utils.SetGridVisualStyle(Me.fgResult)

        ' lastCol is 6, giving columns 0 to 5, one per enum member before it.
        fgResult.Cols.Count = coldef.lastCol
        fgResult.Cols(coldef.id).Caption = "N°"
        fgResult.Cols(coldef.dateAvoir).Caption = My.Resources.TxtDate
        fgResult.Cols(coldef.dateAvoir).Format = My.Resources.FormatingDateAnnee4Chars
        fgResult.Cols(coldef.client).Caption = My.Resources.TxtClient
        fgResult.Cols(coldef.montant).Caption = My.Resources.TxtMontant
        fgResult.Cols(coldef.montant).Format = "c"

        ' Observations stay hidden in the grid and are shown in tbObs by RefreshObs.
        fgResult.Cols(coldef.obs).Visible = False
        fgResult.Cols(coldef.dateExpiration).Caption = "Validité"
        fgResult.Cols(coldef.dateExpiration).Format = "dd/MM/yyyy"

        ' Fills the grid before the modal loop starts, so the list is already populated when the
        ' form appears.
        RefreshData()

        Return MyBase.ShowDialog()
    End Function

    Private Sub RefreshData()

        Dim dv As C1.Data.C1DataView
        If _avoir Then
            ' With the global option off, the checkbox is hidden and the current shop is always
            ' used. With it on, a checked box passes -1 so every shop is listed.
            If Not slCommun.defs.gGlobalOptions.AvoirGlobal Then
                dv = caisseDataMgr.AvoirList(MyPoste.IdMag, tbClient.Text, chkIncludeExpired.Checked)
            Else
                If chkAvoirsDeTousLesMagasins.Checked Then
                    dv = caisseDataMgr.AvoirList(-1, tbClient.Text, chkIncludeExpired.Checked)
                Else
                    dv = caisseDataMgr.AvoirList(MyPoste.IdMag, tbClient.Text, chkIncludeExpired.Checked)
                End If
            End If
        Else
            If Not slCommun.defs.gGlobalOptions.AcompteGlobal Then
                dv = caisseDataMgr.AcompteList(MyPoste.IdMag, tbClient.Text)
            Else
                If chkAvoirsDeTousLesMagasins.Checked Then
                    dv = caisseDataMgr.AcompteList(-1, tbClient.Text)
                Else
                    dv = caisseDataMgr.AcompteList(MyPoste.IdMag, tbClient.Text)
                End If
            End If
        End If

        Dim r As C1.Win.C1FlexGrid.Row

        ' Keeps only the header row and drops the rows from the previous load.
        fgResult.Rows.Count = 1
        For i As Integer = 0 To dv.Count - 1
            r = fgResult.Rows.Add()

            r(coldef.id) = dv(i)("id")
            r(coldef.dateAvoir) = dv(i)("dateAvAc")
            r(coldef.client) = dv(i)("client")
            r(coldef.montant) = dv(i)("montant")
            r(coldef.obs) = dv(i)("obs")
            If dv(i)("dateValidite") IsNot Nothing Then
                r(coldef.dateExpiration) = dv(i)("dateValidite")
            End If
        Next

        ' With no results there is nothing to pick, so OK is disabled.
        btOK.Enabled = dv.Count > 0
        fgResult.AutoSizeCols()
    End Sub

    Private Sub RefreshObs()
        ' Skips the update until the form is shown and while the header row is current.
        If Me.Visible AndAlso fgResult.Row > 0 Then
            If fgResult(fgResult.Row, coldef.obs) Is DBNull.Value Then
                tbObs.Text = ""
            Else
                tbObs.Text = CStr(fgResult(fgResult.Row, coldef.obs))
            End If
        End If
    End Sub

    Private Sub ValidateSelection()
        ' Only acts when at least one data row exists. Setting DialogResult to None keeps the
        ' modal form open, while OK closes it.
        If fgResult.Rows.Count > 1 Then
            ' A negative id marks an entry that has not yet been saved to the database, and such
            ' an entry cannot be returned.
            If Me.Id < 0 Then
                SyvozaMessage.Show(My.Resources.ErrorVousNePouvezPasSelectionnerUnAvoirOuUnAcompteQuiNOntPasEncoreEteSauvegardesDansLaBase,
                                   My.Resources.TxtAvoirAcompteCarteCadeau, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.DialogResult = Windows.Forms.DialogResult.None
            Else
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        End If
    End Sub

    Private Sub fgResults_DoubleClick(sender As Object, e As System.EventArgs) Handles fgResult.DoubleClick
        ValidateSelection()
    End Sub

    Private Sub frmAvoirs_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        ' Enter in the client box forces an immediate reload and moves focus to the grid. Enter in
        ' the grid validates the current row.
        If e.KeyChar = vbCr Then
            If (Me.ActiveControl Is tbClient) Then
                RefreshData()
                RefreshObs()
                If (fgResult.Rows.Count >= 1) Then
                    Me.ActiveControl = fgResult
                End If
                e.Handled = True
            ElseIf (Me.ActiveControl Is fgResult) Then
                ValidateSelection()
                e.Handled = True
            End If
        End If

    End Sub

    Private Sub btOK_Click(sender As Object, e As System.EventArgs) Handles btOK.Click
        ValidateSelection()
    End Sub


    Private Sub chkAllAvoirs_CheckedChanged(sender As Object, e As EventArgs) Handles chkAvoirsDeTousLesMagasins.CheckedChanged
        RefreshData()
    End Sub

    Private Sub chkIncludeExpired_CheckedChanged(sender As Object, e As EventArgs) Handles chkIncludeExpired.CheckedChanged
        RefreshData()
    End Sub

    Private Sub fgResult_SelChange(sender As Object, e As EventArgs) Handles fgResult.SelChange
        RefreshObs()
    End Sub


    Private Sub btRefresh_Click(sender As Object, e As EventArgs) Handles btRafraichirLaListe.Click
        ' Reloads the data manager's contents from the database before the grid is rebuilt, so
        ' changes made elsewhere appear.
        caisseDataMgr.RefreshDataFromDB()
        RefreshData()
        RefreshObs()
    End Sub

    Dim timer As New Timer
    Dim lastTextChanged As Date = Date.Now

    ''' <summary>
    ''' Every keystroke restarts the timer, so the refresh fires 500 ms after the last keystroke
    ''' rather than after each one.
    ''' </summary>
    Private Sub tbClient_TextChanged(sender As Object, e As EventArgs) Handles tbClient.TextChanged
        lastTextChanged = Date.Now
        timer.Stop()
        timer.Start()
    End Sub
    Private Sub timer_Tick(sender As Object, e As EventArgs)
        RefreshData()
        ' Stopping the timer here limits it to one reload per pause in typing.
        timer.Stop()
    End Sub


    Protected Overrides Sub SaveDialogOptions()
        ' Saves the all-shops checkbox per dialog; LoadDialogOptions restores it and defaults to
        ' unchecked.
        gDialogOptMgr.SetOption(Me, chkAvoirsDeTousLesMagasins)
    End Sub

    Protected Overrides Sub LoadDialogOptions()
        gDialogOptMgr.GetOption(Me, chkAvoirsDeTousLesMagasins, False)
    End Sub

End Class
