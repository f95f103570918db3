' Form that finds a loyalty card by client id or internal number, lists its purchase history in
' fgDetail and totals the purchases still usable. CheckFidel fills dvFidel (card) and
' dvFidelDetail (history) through DSFidel, and PrepareData calls it and stores cFidel before the
' form is shown, because the Load handler's RefreshInfo reads both dvFidel's first row and cFidel.
' PrepareData sorts unused history rows into caller-supplied expired and usable id lists and, when
' given an article list, hands the totals to cFidel.ComputeFidelite. Edits go through frmClient
' and are saved from DSFidel, and deletion runs a stored procedure and closes with Retry.
Imports C1.Win.C1FlexGrid
Imports Syvoza.slCommun.defs
Imports Syvoza.slCommun.Utils
imports Syvoza.slBase.defs
Imports Syvoza.slTools
Imports Syvoza.slTools.cTools
imports Syvoza.slCommun.SqlUtils

Public Class frmFidelInfo
    Inherits Syvoza.slBase.frmBaseDlg

    ''' <summary>
    ''' The member order is used directly as the fgDetail column index in PrepareData, so it must
    ''' follow the grid's column order.
    ''' </summary>
    Private Enum colDef
        dateAchat
        idArt
        desc
        qte
        prixVente
        prixVendu
        utilise
        depasse
        lastcol
    End Enum
    ''' <summary>
    ''' Set only by PrepareData; RefreshInfo depends on it being set first.
    ''' </summary>
    Dim cFidel As ucBaseFidel
    ''' <summary>
    ''' After CheckFidel this is the card's real id, even when the number typed matched numInterne
    ''' instead.
    ''' </summary>
    Dim idClient As Integer

    Public ReadOnly Property GetClientName() As String
        Get
            ' Needs a loaded card row; intitule is stored as an integer code and turned into text
            ' by GetIntitule.
            Return Syvoza.slCommun.Utils.GetIntitule(CInt(dvFidel.Item(0).Item("intitule"))) & " " & _
                       Me.tbPrenom.Text & " " & Me.tbNom.Text
        End Get
    End Property

    Private Sub frmFidelInfo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RefreshInfo()
        SetIcon(My.Resources.Fidel_16)
    End Sub

    Private Sub RefreshInfo()
        Me.Text = My.Resources.TxtCarteDeFideliteN & idClient

        ' The length serves as a Boolean, so any non-empty internal number is shown in the title.
        If dvFidel.Item(0).Item("numInterne").ToString.Length Then
            Me.Text &= " (" & dvFidel.Item(0).Item("numInterne") & ")"
        End If
        lblRemiseCourante.Text = cFidel.GetRemiseVente(False)

        ' In fixed-rate mode the label comes from the card's own txFixe, where a null or zero
        ' value means no rate was set; {0:p} shows 0.05 as 5 percent.
        If utils.GetCurrentModeFidel = defs.modeFidelEnum.remiseFixe Then
            If dvFidel.Item(0).Item("txFixe") Is System.DBNull.Value OrElse _
                (CDbl(dvFidel.Item(0).Item("txFixe")) = 0) Then
                Me.lblInfoFormule.Text = "Taux de remise fixe non paramétré dans la fiche du client."
            Else
                Me.lblInfoFormule.Text = String.Format("Remise fixe de {0:p} sur tous les achats.", _
                                                       CDbl(dvFidel.Item(0).Item("txFixe")))
            End If
        Else
            Me.lblInfoFormule.Text = cFidel.GetReadableFormule(False)
        End If
    End Sub

    ''' <summary>
    ''' Tries the value as a card id first, then as numInterne. Returns False with a message if no
    ''' card matches or if the card belongs to another store.
    ''' </summary>
    Public Function CheckFidel(ByVal numClient As Integer) As Boolean
        idClient = numClient
        Dim lstCond As New C1.Data.FilterConditions

        ''chercher infos client
        lstCond.Add(New C1.Data.FilterCondition(DSFidel, dvFidel.TableName, "id=" & idClient))
        DSFidel.Fill(lstCond, dvFidel.TableName)

        If dvFidel.Count = 0 Then
            ''client numerote
            lstCond.Clear()
            lstCond.Add(New C1.Data.FilterCondition(DSFidel, dvFidel.TableName, "numInterne=" & idClient))
            DSFidel.Fill(lstCond, dvFidel.TableName)

            If dvFidel.Count = 0 Then
                SyvozaMessage.Show( _
                My.Resources.ErrorAucuneCarteDeFideliteNeCorrespondACeNumero, _
                My.Resources.TxtEchecDeLaRecherche, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            Else
                ' Replaces the internal number with the real id so the history filter below uses
                ' the card's key.
                idClient = CInt(dvFidel.Item(0).Item("id"))
                lstCond.Clear()
                lstCond.Add(New C1.Data.FilterCondition(DSFidel, dvFidel.TableName, "id=" & idClient))
            End If
        End If

        ''chercher historique achat
        lstCond.Add(New C1.Data.FilterCondition(DSFidel, dvFidelDetail.TableName, "idCarteFidel=" & idClient))

        DSFidel.Fill(lstCond, False)

        ' Applies only when cards are not shared between stores and this station is a checkout;
        ' the card's idMag must equal the station's store.
        If Not gGlobalOptions.ShareFidelInMags AndAlso MyPoste.IsCaisse AndAlso CInt(dvFidel.Item(0).Item("idMag")) <> MyPoste.IdMag Then
            SyvozaMessage.Show( _
                My.Resources.ErrorCetteCarteDeFideliteNEstPasUtilisableDansCeMagasin, _
                My.Resources.TxtEchecDeLaRecherche, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' The two lists are appended to, never cleared, so the caller must supply them. On False,
    ''' cFidel is not stored and the grid is left untouched.
    ''' </summary>
    Public Function PrepareData(ByVal numClient As Integer, ByVal cFidel As ucBaseFidel, ByVal artList As SortedList, _
                                ByRef lstDepasses As Collections.ArrayList, _
                                ByRef lstUtilisables As Collections.ArrayList) As Boolean
        If Not CheckFidel(numClient) Then
            Return False
        End If
        ' Exactly one of the article id and description columns is visible, depending on
        ' CanShowFourn.
        Me.fgDetail.Cols(2).Visible = Syvoza.slCommun.Utils.CanShowFourn
        Me.fgDetail.Cols(1).Visible = Not Syvoza.slCommun.Utils.CanShowFourn

        Me.cFidel = cFidel
        ' Keeps only the header row before refilling.
        fgDetail.Rows.Count = 1
        Dim row As Row
        Dim articleFidel As C1.Data.C1DataRow
        Dim CA As Double = 0
        Dim qTotArt As Integer = 0
        For i As Integer = 0 To dvFidelDetail.Count - 1

            articleFidel = dvFidelDetail(i)
            row = fgDetail.Rows.Add

            row(colDef.dateAchat) = articleFidel.Item("dateAchat")

            row(colDef.idArt) = articleFidel.Item("idArt")
            row(colDef.desc) = articleFidel.Item("description")
            row(colDef.qte) = articleFidel.Item("quantite")

            row(colDef.prixVente) = articleFidel.Item("pVente")
            row(colDef.prixVendu) = articleFidel.Item("pVendu")
            row(colDef.utilise) = articleFidel.Item("utilise")
            row(colDef.depasse) = articleFidel.Item("depasse")

            ' Rows already used or expired are shown but add nothing to the totals or lists.
            If Not CBool(articleFidel.Item("utilise")) And Not CBool(articleFidel.Item("depasse")) Then
                ' A non-negative sale past cFidel's date limit is marked expired in the grid only.
                ' A negative amount never expires and lowers the total: usable amounts 30 and -10
                ' give CA 20.
                If CDbl(articleFidel.Item("pVendu")) >= 0 AndAlso cFidel.DateDepassee(CDate(articleFidel.Item("dateAchat"))) Then
                    row(colDef.depasse) = True
                    lstDepasses.Add(CLng(articleFidel.Item("id")))
                Else
                    lstUtilisables.Add(CLng(articleFidel.Item("id")))
                    CA += CDbl(articleFidel.Item("pVendu"))
                    qTotArt += CInt(articleFidel.Item("quantite"))

                    ' Takes the date of the first usable row in dvFidelDetail order, provided the
                    ' label starts out empty.
                    If lblFidDate.Value Is DBNull.Value Then
                        lblFidDate.Value = articleFidel.Item("dateAchat")
                    End If
                End If
            End If
        Next

        If dvFidelDetail.Count Then
            Syvoza.slCommun.Utils.AdjustGridOnCol(fgDetail, colDef.desc)
            fgDetail.Select(fgDetail.Rows.Count - 1, 0)
        End If

        lblArticles.Value = qTotArt
        lblCA.Value = CA
        ' With no usable amount, the reference date becomes the current time.
        If CA = 0 Then
            lblFidDate.Value = Now
        End If

        ' Without an article list the form only displays the card.
        If artList Is Nothing Then
            Return True
        End If

        ' Fixed mode passes a quantity of 0 and the rate in place of the amount, dated now.
        If utils.GetCurrentModeFidel = defs.modeFidelEnum.remiseFixe Then
            Dim txFixe As Double = 0
            If Not dvFidel.Item(0).Item("txFixe") Is System.DBNull.Value Then
                txFixe = CDbl(dvFidel.Item(0).Item("txFixe"))
            End If
            cFidel.ComputeFidelite(artList, 0, txFixe, Now)
        Else
            cFidel.ComputeFidelite(artList, qTotArt, CA, CType(lblFidDate.Value, Date))
        End If

        Return True
    End Function

    Private Sub ChangeInfoClient()
        Using frm As New frmClient
            ' frmClient edits the dvFidel row directly. On a failed save, a violation of the
            ' IX_CarteFidel index gets its own message, and RejectChanges brings the dataset back
            ' in line with the database.
            If frm.ShowDialog(dvFidel) = Windows.Forms.DialogResult.OK Then
                Try
                    DSFidel.Update()
                    RefreshInfo()
                Catch ex As Exception
                    If ExceptionContains(ex, "IX_CarteFidel") Then
                        SyvozaMessage.Show(My.Resources.ErrorCeClientExisteDejaDansLaBaseLaCarteNePeutPasEtreCreee, My.Resources.TxtCarteDeFidelite)
                    Else
                        SyvozaMessage.Show(String.Format(My.Resources.ErrorErreurDeModificationDuClient0, ex.Message), My.Resources.TxtCarteDeFidelite)
                    End If
                    DSFidel.RejectChanges()
                End Try
            End If
        End Using
    End Sub

    Private Sub DeleteFidel()
        If SyvozaMessage.Show(My.Resources.TxtVousAvezDemandeLEffacementDeCeClient, _
                              My.Resources.TxtConfirmezVousLOperation, My.Resources.TxtFidelite, SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            ExecSimpleProc("DeleteFidel", "id", idClient)
            ' Retry is the result the caller receives after a deletion.
            Me.DialogResult = Windows.Forms.DialogResult.Retry
        End If
    End Sub

    Private Sub btChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btChange.Click
        ChangeInfoClient()
    End Sub

    Private Sub frmRechFidel_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' F2 gives the same edit as the Change button.
        If e.KeyCode = Keys.F2 Then
            ChangeInfoClient()
            e.Handled = True
        End If
    End Sub

    Private Sub btDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDelete.Click
        DeleteFidel()
    End Sub

    Private Sub frmFidelInfo_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Re-fits the description column to the new width.
        Syvoza.slCommun.Utils.AdjustGridOnCol(fgDetail, colDef.desc)
    End Sub
End Class
