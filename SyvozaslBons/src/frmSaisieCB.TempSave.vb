' Saves a note entered in the barcode grid, either a delivery note or an order, first as a
' temporary record and then for good. SaveBonTemporaire checks the date, reason, row count and
' prices, then hands off to SaveBLTemp or SaveBCTemp. Each of those inserts a header flagged tempo
' = 1 and its lines inside one gTxMgr transaction, merging grid rows by article through
' ProcessSaveLignes. After the commit the note is either saved for good straight away
' (AutoValidation) or shown through DisplayBon, and it is deleted if the user refuses.
' DisplayError and ClearError send messages to errorList while readingFile is set, and to rtbError
' otherwise.
Imports Syvoza.slTools
Imports Syvoza.slBase
Imports Syvoza.slCommun
Imports Syvoza.slConnect
Imports Syvoza.slConnect.defs
Imports Syvoza.slBase.defs

Partial Public Class frmSaisieCB
    Inherits slBase.frmBaseDlg

#Region "Privates"

    ''' <summary>
    ''' Lets the user pick a package from a list and feeds the chosen value to CheckArtCode. Any
    ''' exception is wrapped in a SyvozaException with a package-retrieval message.
    ''' </summary>
    Private Sub GetColisByName()

        Try
            ' The list is queried only while listColis is Nothing. Once loaded, even as an empty
            ' list, later calls reuse it without querying again.
            If listColis Is Nothing Then

                Using dc As New dcColisDataContext(slConnect.defs.gDBConfigMgr.cxString)

                    ' For supplier note types, a package is kept only if the model of the first
                    ' article of its first detail belongs to IdDest. Packages with an empty name
                    ' are excluded in both branches.
                    If IsTypeBonFournisseur(Me.typeDeBon) Then
                        listColis = (From c In dc.Colis _
                                    Where c.nom <> "" AndAlso c.ColisDetails.First.Articles.First.Model.idFourn = Me.IdDest _
                                    Select New ListItem With {.ID = CInt(c.id), .Value = c.nom}).Distinct.ToList
                    Else
                        listColis = (From c In dc.Colis _
                                    Where c.nom <> "" _
                                    Select New ListItem With {.ID = CInt(c.id), .Value = c.nom}).ToList
                    End If
                End Using

            End If

            ' An empty list reports that no package matches the supplier and returns without
            ' opening the selection dialog.
            If listColis.Count = 0 Then
                DisplayError(My.Resources.AucunColisNeCorrespondÀCeFournisseur)
                Exit Sub
            End If

            Using frm As New frmCombo
                ' Cancelling the selection leaves the grid untouched.
                If frm.ShowDialog(My.Resources.SélectionDuColis, listColis, "Value", "ID") = DialogResult.Cancel Then
                    Exit Sub
                End If
                ' The second argument to CheckArtCode is 0 when chkVarQtt is checked and 1
                ' otherwise.
                If chkVarQtt.Checked Then
                    CheckArtCode(CStr(frm.ResultValue), 0)
                Else
                    CheckArtCode(CStr(frm.ResultValue), 1)
                End If

            End Using

        Catch ex As Exception
            Throw New cTools.SyvozaException(My.Resources.ErreurDeRécupérationDuColis, ex)
        End Try

    End Sub

    ''' <summary>
    ''' While a file is being read, each message is appended to errorList on its own line, silently.
    ''' Otherwise rtbError is replaced with the single message and a beep sounds.
    ''' </summary>
    Private Sub DisplayError(ByVal errTxt As String)

        If readingFile Then
            errorList &= errTxt & vbNewLine
            Exit Sub
        End If

        rtbError.Clear()
        rtbError.SelectedText = errTxt
        Beep()

    End Sub

    ''' <summary>
    ''' Resets whichever error target DisplayError is currently writing to.
    ''' </summary>
    Private Sub ClearError()
        If readingFile Then
            errorList = ""
        Else
            rtbError.Clear()
        End If

    End Sub
    ''' <summary>
    ''' Validates the entry before any database write, then dispatches to the order or delivery-note
    ''' save.
    ''' </summary>
    Private Sub SaveBonTemporaire()

        ' Vérifie la plage de date
        If CDate(dtpDate.Value) < Now.AddDays(-15) OrElse CDate(dtpDate.Value) > Now.AddDays(15) Then
            ' The accepted window is 15 days either side of now, including the time of day. For
            ' example, a note dated 20 days ago asks for confirmation, and answering No returns
            ' focus to the date picker.
            If SyvozaMessage.Show(My.Resources.LaDateDuBonEstEnDehorsDUnePlageDeDateDeUnMois, My.Resources.ConfirmezVousLOpération, Text, SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                dtpDate.Select()
                Exit Sub
            End If
        End If

        Try
            ' Every Exit Sub below still passes through the Finally block, so the controls are
            ' re-enabled on each validation failure. The date check above runs before the controls
            ' are disabled.
            DisableControls()

            ' A reason is required only for client transfers and credit notes.
            If typeBL = TypeBonLivraison.TransfertClient OrElse typeBL = TypeBonLivraison.Avoir Then
                If tbMotif.Text.Length = 0 Then
                    DisplayError(My.Resources.TxtVousDevezEntrerUnMotif)
                    tbMotif.Select()
                    Exit Sub
                Else
                    ClearError()
                End If
            End If

            With fgSaisie
                ' Data rows run from 1 to Rows.Count - 2, so at least three rows are needed for
                ' one entered code.
                If .Rows.Count <= 2 Then
                    SyvozaMessage.Show(My.Resources.TxtVousDevezEntrezAuMoins1CodeAvantDeValiderLeBon, My.Resources.TitleSaisieDeCodes, SyvozaMessageBoxButtons.Ok, MessageBoxIcon.Stop)
                    Exit Sub
                Else
                    ClearError()
                End If
            End With

            Dim r As Integer
            With Me.fgSaisie
                For r = 1 To .Rows.Count - 2
                    ' Column 3 holds the price. The first row with a zero price stops the save and
                    ' selects that cell.
                    If CDbl(.Item(r, 3)) = 0 Then
                        SyvozaMessage.Show(My.Resources.TxtTousLesPrixDoiventEtreEntresAvantDeValiderLe, My.Resources.TitleSaisieDeCodes, SyvozaMessageBoxButtons.Ok, MessageBoxIcon.Stop)
                        .Select(r, 3)
                        Exit Sub
                    End If
                Next
            End With

            If Me.CommandeMode Then
                SaveBCTemp()
            Else
                SaveBLTemp()
            End If

        Finally
            EnableControls()
        End Try

    End Sub


    ''' <summary>
    ''' Set by SaveBonDefinitif once its transaction has committed: from then on the note is saved
    ''' for good, and a later failure (printing, exports) no longer deletes it.
    ''' </summary>
    Dim bonDefinitifCommitted As Boolean = False

    ''' <summary>
    ''' Writes a temporary delivery note and its lines in one transaction, then confirms it or
    ''' deletes it.
    ''' </summary>
    Private Sub SaveBLTemp()

        Try
            ' Vérifie que si c'est un bon BLC que l'on ne vend pas deux fois la même chose
            ' Et bien identifier l'erroné dans le message adressé à l'utilisateur
            If _isDorsatecBLC Then
                Dim idArt As Int64
                ' rowDict maps each article id to the last row seen with it. Repeats of an article
                ' are accepted only if they carry the same lot (column 19) and expiry date (column
                ' 20), because ProcessSaveLignes merges them into one line with a single lot.
                Dim rowDict As New Dictionary(Of Long, Integer)
                Dim r As Integer
                With Me.fgSaisie
                    For r = 1 To .Rows.Count - 2
                        idArt = CLng(.Item(r, 5))
                        If rowDict.ContainsKey(idArt) Then
                            If (CStr(.Item(r, 19)) = CStr(.Item(rowDict(idArt), 19))) AndAlso (CDate(.Item(r, 20)) = CDate(.Item(rowDict(idArt), 20))) Then Continue For
                            SyvozaMessage.Show(String.Format(My.Resources.LesLignes0Et1OntLesMêmesCodes2MaisPasLesMêmesInformationsDeLot, r, rowDict(idArt), idArt), My.Resources.SéparezLesEnDeuxBons, My.Resources.TitleErreurDeSaisie)
                            ' This exit happens before the transaction starts, so nothing needs
                            ' rolling back.
                            Exit Sub
                        End If
                        rowDict(idArt) = r
                    Next
                End With
            End If

            Dim bPointe As Boolean
            bPointe = True

            ' The transaction covers the header insert and every line insert.
            gTxMgr.StartTransaction()

            ' Store transfers are left unchecked when the station is a till or chkPointe is
            ' cleared. Every other case is saved as checked.
            If Me.typeBL = TypeBonLivraison.TransfertMagasin _
            AndAlso (slBase.defs.MyPoste.IsCaisse OrElse Not Me.chkPointe.Checked) Then
                bPointe = False
            End If
            Using pc As New cProcExec("AddBL")
                With pc
                    .AddParam("type", Me.typeBL)

                    .AddParam("idMag", Me.IdMag)

                    .AddParam("idFourn", Me.IdDest)
                    .AddParam("numero", Me.tbNum.Text)
                    .AddParam("dateLivr", CDate(Me.dtpDate.Value).ToShortDateString)

                    .AddParam("pointe", bPointe)
                    .AddParam("idFact", DBNull.Value)
                    .AddParam("totAtypique", 0)
                    ' The discount is sent scaled by 100, so 0.05 in tbRemise becomes 5.
                    .AddParam("remise", CDbl(Me.tbRemise.Value) * 100)
                    .AddParam("comRetro", Me.MargeRetro)
                    .AddParam("obs", Me.tbMotif.Text)
                    ' tempo = 1 marks the header as temporary until SaveBonDefinitif runs. The new
                    ' id comes back through the output parameter and is kept in IdBon.
                    .AddParam("tempo", 1)
                    .AddParam("id", 0, ParameterDirection.Output)
                    .Exec()

                    Me.IdBon = .IntParamValue("id")
                End With
            End Using

            ' The parameters are declared once with placeholder values; ProcessSaveLignes
            ' overwrites them and executes the procedure once per article.
            Using pc As New cProcExec("AddLigneLivr")
                With pc

                    .AddParam("idLivr", Me.IdBon)
                    .AddParam("idArt", 0L)
                    .AddParam("qte", 0D)
                    .AddParam("PA", 0D)
                    .AddParam("PV", 0D)
                    .AddParam("PAExp", 0D)

                    ' Lot and expiry parameters exist only for Dorsatec BLC notes, which matches
                    ' ProcessSaveLignes setting them only in that case.
                    If _isDorsatecBLC Then
                        .AddParam("lot", String.Empty)
                        .AddParam("dateLimite", String.Empty)
                    End If

                End With

                ProcessSaveLignes(pc)
            End Using

            gTxMgr.CommitTransaction()

        Catch ex As Exception
            ' Any failure during the insert undoes the header and all lines, then is rethrown
            ' wrapped in a pre-save error.
            gTxMgr.RollbackTransaction()
            Throw New cTools.SyvozaException(My.Resources.ErrorErreurDePreSauvegardeDuBon, ex)
        End Try

        ' The confirmation dialog runs after the commit. If the user cancels, or the dialog or the
        ' final save fails before the final save commits, the committed temporary document is
        ' deleted again.
        bonDefinitifCommitted = False
        Try
            If Me.AutoValidation Then
                SaveBonDefinitif()
            Else
                If DisplayBon() Then
                    SaveBonDefinitif()
                Else
                    SqlUtils.ExecSimpleProc("DeleteBL", "idBon", Me.IdBon)
                End If
            End If
        Catch
            ' A failure after SaveBonDefinitif has committed keeps the note. An earlier failure
            ' removes the temporary note before the exception propagates.
            If Not bonDefinitifCommitted Then SqlUtils.ExecSimpleProc("DeleteBL", "idBon", Me.IdBon)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Order counterpart of SaveBLTemp, using AddBC and AddLigneCom, with no lot data and no
    ''' checked flag.
    ''' </summary>
    Private Sub SaveBCTemp()

        Try
            gTxMgr.StartTransaction()

            Using pc As New cProcExec("AddBC")
                With pc

                    .AddParam("idMag", Me.IdMag)
                    .AddParam("idFourn", Me.IdDest)
                    .AddParam("numero", Me.tbNum.Text)
                    .AddParam("dateCom", CDate(Me.dtpDate.Value).ToShortDateString)
                    .AddParam("dateLiv", CDate(Me.dtpDateLivr.Value).ToShortDateString)
                    ' The payment date takes the same value as the delivery date.
                    .AddParam("dateRegl", CDate(Me.dtpDateLivr.Value).ToShortDateString)
                    .AddParam("remise", CDbl(Me.tbRemise.Value) * 100)
                    .AddParam("comRetro", Me.MargeRetro)
                    .AddParam("obs", Me.tbMotif.Text)
                    .AddParam("tempo", 1)
                    .AddParam("id", 0, ParameterDirection.Output)
                    .Exec()

                    Me.IdBon = .IntParamValue("id")
                End With
            End Using

            Using pc As New cProcExec("AddLigneCom")
                With pc

                    .AddParam("idCom", Me.IdBon)
                    .AddParam("idArt", 0L)
                    .AddParam("qte", 0D)
                    .AddParam("PA", 0D)
                    .AddParam("PV", 0D)
                    .AddParam("PAExp", 0D)

                End With

                ProcessSaveLignes(pc)
            End Using

            gTxMgr.CommitTransaction()

        Catch ex As Exception
            gTxMgr.RollbackTransaction()
            Throw New cTools.SyvozaException(My.Resources.ErrorErreurDePreSauvegardeDuBon, ex)
        End Try

        ' Under auto-validation the final save runs outside the Try, so an exception from it
        ' propagates without deleting the temporary order.
        If Me.AutoValidation Then
            SaveBonDefinitif()
        Else
            Try
                If DisplayBon() Then
                    SaveBonDefinitif()
                Else
                    SqlUtils.ExecSimpleProc("DeleteBC", "idBon", Me.IdBon)
                End If
            Catch
                SqlUtils.ExecSimpleProc("DeleteBC", "idBon", Me.IdBon)
                Throw
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Merges grid rows by article id and executes pr once per distinct article. Quantities (column
    ''' 2) are summed, while prices, PAExp and lot come from the article's first row. For example,
    ''' rows 1 (article 7, qty 2), 2 (article 9, qty 1) and 3 (article 7, qty 3) give article 7 with
    ''' qty 5, priced from row 1, and article 9 with qty 1.
    ''' </summary>
    Private Sub ProcessSaveLignes(ByVal pr As cProcExec)

        Dim ldq As New Dictionary(Of Long, Decimal)
        Dim lidxArt As New Dictionary(Of Long, Integer)
        Dim idArt As Int64
        Dim r As Integer

        With Me.fgSaisie
            For r = 1 To .Rows.Count - 2
                idArt = CLng(.Item(r, 5))
                If ldq.ContainsKey(idArt) Then
                    ldq(idArt) += CDec(.Item(r, 2))
                Else
                    ldq(idArt) = CDec(.Item(r, 2))
                    lidxArt(idArt) = r
                End If
            Next
        End With

        For Each idArt In ldq.Keys

            r = lidxArt(idArt)

            pr.ChangeParamValue("idArt", idArt)
            pr.ChangeParamValue("qte", ldq(idArt))
            ' PA is the grid price divided by MargeRetro and passed through CV.CMoney. For
            ' example, 12 with MargeRetro 1.2 gives 10 before conversion.
            pr.ChangeParamValue("PA", CV.CMoney(CDbl(Me.fgSaisie.Item(r, 3)) / Me.MargeRetro))
            pr.ChangeParamValue("PV", Me.fgSaisie.Item(r, 4))
            pr.ChangeParamValue("PAExp", Me.fgSaisie.Item(r, 17))

            If _isDorsatecBLC Then

                pr.ChangeParamValue("lot", Me.fgSaisie.Item(r, 19))
                pr.ChangeParamValue("dateLimite", Me.fgSaisie.Item(r, 20))

            End If

            pr.Exec()
        Next

        ldq.Clear()
        lidxArt.Clear()

    End Sub

    ''' <summary>
    ''' Opens the detail form for the saved note in entry mode, with no auto-print. BC and CSE are
    ''' chosen by typeDeBon; every other note type is chosen by typeBL. Returns True only when the
    ''' form closes with OK, which is what lets the callers go on to SaveBonDefinitif.
    ''' </summary>
    Protected Overridable Function DisplayBon() As Boolean
        Select Case Me.typeDeBon
            Case TypeBon.BC
                Using frmD As New frmDetailBC
                    frmD.SetSaisieCBMode()
                    DisplayBon = (frmD.ShowDialog(Me.IdBon, slBaseGrid.defs.AutoPrintMode.None) = DialogResult.OK)
                End Using
            Case TypeBon.CSE
                Using frmD As New frmDetailBCInterne
                    frmD.SetSaisieCBMode()
                    DisplayBon = (frmD.ShowDialog(Me.IdBon, slBaseGrid.defs.AutoPrintMode.None) = DialogResult.OK)
                End Using
            Case Else
                Select Case typeBL
                    Case TypeBonLivraison.Vente, TypeBonLivraison.Retour
                        Using frmD As New frmDetailBL
                            frmD.SetSaisieCBMode()
                            DisplayBon = (frmD.ShowDialog(Me.IdBon, slBaseGrid.defs.AutoPrintMode.None) = DialogResult.OK)
                        End Using
                    Case TypeBonLivraison.TransfertMagasin, TypeBonLivraison.TransfertClient, TypeBonLivraison.Avoir
                        Using frmD As New frmDetailBLInterne
                            frmD.SetSaisieCBMode()
                            DisplayBon = (frmD.ShowDialog(Me.IdBon, slBaseGrid.defs.AutoPrintMode.None) = DialogResult.OK)
                        End Using
                    Case Else
                        ' A delivery type with no detail form throws; the calling save's handler
                        ' then deletes the temporary note.
                        Throw New cTools.SyvozaException(String.Format(My.Resources.TypeDeBonNonTraité01, CInt(typeBL), typeBL))
                End Select
        End Select
    End Function

#End Region

End Class
