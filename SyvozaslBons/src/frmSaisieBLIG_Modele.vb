' Wraps a bon-editing control for one model in a modal dialog. Callers supply data through
' SetBonsMags, SetRetroOptions and SetData, then call the ShowDialog overload, which loads the
' display-mode list, initializes and refreshes the control for the model id, and focuses its first
' cell. F3 or the add button closes with OK only when the retrocession check passes. Escape or the
' cancel button closes with Cancel. Selection events from the control fill or clear the article
' panel, and stock-shortage events show a label that hides again after the next edit or a click.
Imports Syvoza.slBase
Imports Syvoza.slStVt
Imports Syvoza.slTools
Imports System.Collections.Generic
Imports Syvoza.slCommun

Public Class frmSaisieBLIG_Modele

    Public Property ModelDesc() As String
        Get
            Return Me.lblModDesc.Text
        End Get
        Set(ByVal value As String)
            Me.lblModDesc.Text = value
        End Set
    End Property

    Public Sub SetBonsMags(ByVal lstBCI As List(Of cBCIInfo))
        Me.ucCTLBon1.SetBonsMags(lstBCI)
    End Sub

    Public Sub SetRetroOptions(ByVal retroInfoList As Dictionary(Of Integer, cRetroInfo), marge As Double)
        Me.ucCTLBon1.SetRetroOptions(retroInfoList, marge)
    End Sub

    Public Sub SetData(ByRef dvLigneBon As C1.Data.C1DataView, ByVal rowsBon As ArrayList, ByRef dvArtModele As C1.Data.C1DataView, ByVal dvArtModRetro As C1.Data.C1DataView)

        Me.ucCTLBon1.SetData(dvLigneBon, rowsBon, dvArtModele, dvArtModRetro)
    End Sub

    ''' <summary>
    ''' Binding the data source and setting the index can raise SelectedIndexChanged, so the display
    ''' mode and edit rights are pushed to the control here, before Init and RefreshControl run.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal idMod As Integer, ByVal existingCoulList As ArrayList) As System.Windows.Forms.DialogResult

        Me.cbDisplayType.DisplayMember = "Value"
        Me.cbDisplayType.ValueMember = "ID"
        Me.cbDisplayType.DataSource = slStVt.defs.displayModes
        Me.cbDisplayType.SelectedIndex = 0

        ' Hides any shortage message left over from an earlier showing of the same form instance.
        Me.lblMissingArt.Visible = False

        ucCTLBon1.Init()
        ucCTLBon1.RefreshControl(idMod, existingCoulList)
        Me.ucCTLBon1.SelectFirstCell()
        Me.ucCTLBon1.Select()

        Return MyBase.ShowDialog()
    End Function

    ''' <summary>
    ''' UpdateDataView runs only after CheckPARetro succeeds. On failure the user sees an error and
    ''' the dialog stays open, because the callers set DialogResult only when this returns True.
    ''' </summary>
    Private Function ValidateEdit() As Boolean
        If Me.ucCTLBon1.CheckPARetro Then
            Me.ucCTLBon1.UpdateDataView()
            Return True
        Else
            SyvozaMessage.Show(My.Resources.TxtImpossibleDeValiderLaRetrocessionDeCertainsArticles & vbNewLine _
                    & My.Resources.TxtCorrigezLeProblemeAvantDeValiderVotreSaisie, _
                    My.Resources.TitleErreurDeSaisie, icon:=Windows.Forms.MessageBoxIcon.Error)
            Return False
        End If
    End Function

    ''' <summary>
    ''' Always returns True, so neither Escape nor the cancel button can be refused.
    ''' </summary>
    Private Function CancelEdit() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Cycles through the modes and wraps around. With three items, index 2 goes back to 0 and
    ''' index 1 goes to 2. The index change then triggers OnDisplayModeChange.
    ''' </summary>
    Private Sub ChangeDisplayMode()
        If Me.cbDisplayType.SelectedIndex = Me.cbDisplayType.Items.Count - 1 Then
            Me.cbDisplayType.SelectedIndex = 0
        Else
            Me.cbDisplayType.SelectedIndex += 1
        End If
    End Sub

    Private Sub OnDisplayModeChange()
        Me.ucCTLBon1.ChangeDisplayMode(Me.cbDisplayType.SelectedValue, Me.ucCTLBon1.Visible)

        ' Editing is turned off only in DetailsAcheteur mode for users without the PXACH right.
        ' Every other case turns it back on, so switching away from that mode restores editing.
        If Me.cbDisplayType.SelectedValue = CTLDisplayMode.DetailsAcheteur AndAlso Not slCommun.defs.gAdminOptMgr.HasRight(slBase.PosteAccess.PXACH) Then
            Me.ucCTLBon1.AllowEdit(False)
        Else
            Me.ucCTLBon1.AllowEdit(True)
        End If
    End Sub

    Private Sub frmSaisieBLIG_Modele_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' F3 and Escape mirror the two buttons, and F4 cycles the display mode. Each key is marked
        ' handled even when validation fails. Setting DialogResult closes the modal form.
        Select Case e.KeyCode
            Case Keys.F3
                If Me.ValidateEdit() Then

                    Me.DialogResult = Windows.Forms.DialogResult.OK
                End If
                e.Handled = True
            Case Keys.F4
                Me.ChangeDisplayMode()
                e.Handled = True
            Case Keys.Escape
                If Me.CancelEdit() Then
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                End If
                e.Handled = True
        End Select

    End Sub

    Private Sub btAddToRecap_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAddToRecap.Click
        If Me.ValidateEdit() Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub btCancelEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btCancelEdit.Click
        If Me.CancelEdit() Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    Private Sub cbDisplayType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbDisplayType.SelectedIndexChanged
        Me.OnDisplayModeChange()
    End Sub

    Private Sub ucCTLBon1_SelectionData(sender As Object, e As SelectionDataEventArgs) Handles ucCTLBon1.SelectionData
        Me.UcSaisieArt2.RefreshData(e.Elem)
    End Sub

    Private Sub ucCTLBon1_CleanSelectionData(sender As Object, e As EventArgs) Handles ucCTLBon1.CleanSelectionData
        Me.UcSaisieArt2.CleanData()
    End Sub

    Private Sub NotEnoughStock(sender As Object, e As NotEnoughStockEventArgs) Handles ucCTLBon1.NotEnoughStock
        Beep()
        ' A count of 1 uses the singular message. Any other count is formatted into the plural
        ' one, so 3 missing articles produce that text with 3.
        If e.Missing = 1 Then
            lblMissingArt.Text = My.Resources.TxtArticleNAPuEtreAjouteAuBonFauteDeStocksSuffisants
        Else
            lblMissingArt.Text = String.Format(My.Resources.TxtFormatArticlesNOntPuEtreAjoutesAuBonFauteDeStocksSuffisants, e.Missing)
        End If

        Me.lblMissingArt.Visible = True
    End Sub

    ''' <summary>
    ''' Any edit in the control clears the shortage warning.
    ''' </summary>
    Private Sub AfterEdit(sender As Object, e As EventArgs) Handles ucCTLBon1.AfterEdit
        Me.lblMissingArt.Visible = False
    End Sub

    Private Sub lblMissingArt_Click(sender As Object, e As EventArgs) Handles lblMissingArt.Click
        Me.lblMissingArt.Visible = False
    End Sub
End Class
