' Turns codes, typed or read from a file, into lines of the fgSaisie entry grid, whose last row is
' the blank row where the next code goes. CheckArtCode resolves a code to either a pack (Colis) or
' an article. An article leaves its data in prArt and currentIdArt, which AjoutLigne then reads to
' fill and price the blank row before appending a new one; a pack is expanded into one locked line
' per item inside CheckArtCode itself. CheckQuantity guards stock by adding the quantity already
' on other grid lines, and LoadFile runs the same path for each file line with readingFile set,
' which suppresses prompts and defers errors to DisplayAllErrors.
Imports Syvoza.slBase
Imports Syvoza.slCommun
Imports Syvoza.slCommun.Utils
Imports Syvoza.slTools.cTools
Imports C1.Win.C1FlexGrid
Imports Syvoza.slConnect.cProcExec
Imports Syvoza.slConnect
Imports Syvoza.slTools

Partial Public Class frmSaisieCB
    Inherits frmBaseDlg

    ''' <summary>
    ''' Vérifie si le code passé est un code article
    ''' Si ce n'est pas le cas, vérifie si c'est un colis
    ''' </summary>
    ''' <param name="qteColis">0 if not set</param>
    Private Function CheckArtCode(codeB As String, Optional qteColis As Integer = 0) As Boolean
        codeB = codeB.Trim
        ' Only whole-number codes are accepted; a code of 0 is refused right after conversion.
        If Not IsInteger(codeB) Then
            DisplayError(My.Resources.ErrorFormatDeCodeBarreInvalide)
            Return False
        Else
            Dim qln = CLng(codeB)
            If qln = 0 Then
                DisplayError(My.Resources.ErrorCodeDIVERSInvalide)
                Return False
            Else
                'on essaye d’abord si c’est un colis
                Dim lz = ""
                Using ctx As New dcColisDataContext(gDBConfigMgr.cxString)
                    ' GetIdArtFromCode sets currentIdArt and fills lz. When it yields -1 the pack
                    ' is searched by the EAN held in lz, otherwise by that id.
                    currentIdArt = GetIdArtFromCode(codeB, lz)
                    Dim c = If(currentIdArt = -1, ctx.Colis.FirstOrDefault(Function(l) l.codeB_EAN = lz), ctx.Colis.FirstOrDefault(Function(l) l.id = currentIdArt))
                    If c Is Nothing Then
                        'ce n’est pas un colis: ca doit être un article
                        prArt.ChangeParamValue("idArt", currentIdArt)
                        prArt.ChangeParamValue("codeEAN", lz)
                        prArt.Exec()
                        currentIdArt = prArt.LngParamValue("idArt")
                        If currentIdArt = -1 Then
                            DisplayError(My.Resources.ErrorCodeBarreInvalide & codeB)
                            Return False
                        ElseIf currentIdArt = 0 AndAlso Not gAdminOptMgr.HasRight(PosteAccess.peSaisieDIVERS) Then
                            DisplayError(My.Resources.ErrorArticleDIVERSInterdit)
                            Return False
                        ElseIf (typeDeBon = TypeBon.toBonFourn OrElse typeDeBon = TypeBon.toTransfertFourn) Or typeDeBon = TypeBon.toRetourClient Then
                            'cas d’un BF ou d’un Bfdroit: verif idFourn de l’article = IdDest
                            If IdDest <> prArt.IntParamValue("idFourn") Then
                                DisplayError(String.Format(My.Resources.TxtFormatLeCode0NeCorrespondPasAuFournisseur1, codeB, lblFournT.Text))
                                Return False
                            End If
                        End If

                        ' True tells the caller that prArt and currentIdArt now describe one
                        ' article ready for AjoutLigne.
                        Return True
                    Else
                        ' A qteColis of 0 means no count was supplied, so the user is asked for
                        ' one, starting at 1. The range -100 to 10000 allows a negative count,
                        ' which is how a pack already entered is reduced. Cancelling ends editing
                        ' and adds nothing.
                        If qteColis = 0 Then
                            qteColis = 1
                            If Not EnterInteger(My.Resources.EntrezLeNombreDeColis, qteColis, -100, 10000) Then
                                fgSaisie.FinishEditing(True)
                                Return False
                            End If
                        End If

                        'On traite l’entrée de tous les articles de ce colis 
                        'Pour autant que leur quanti multipliée par la quantité demandée ne soit pas sup au stock 
                        Dim wasReadingFile = readingFile
                        Dim curRow As Integer
                        Dim checkOK = True
                        If Not wasReadingFile Then
                            readingFile = True
                            ClearError()
                            fgSaisie.BeginUpdate()
                        End If
                        ' This first pass only checks every item in the pack and its stock.
                        ' Nothing is added unless every item passes, so a pack goes in whole
                        ' or not at all.
                        For Each l In c.ColisDetails.ToList
                            Dim idArt As Long = l.idArt
                            ' Each item id is fed back through CheckArtCode as a code, which
                            ' reloads prArt and currentIdArt for that item. CheckQuantity then
                            ' tests the item quantity times the pack count: a detail qtt of 2 with
                            ' 3 packs checks 6 units.
                            If CheckArtCode(idArt.ToString, 0) Then
                                curRow = fgSaisie.Rows.Count - 1
                                If Not CheckQuantity(curRow, currentIdArt, l.qtt * qteColis, prArt.DecParamValue("qteStock")) Then checkOK = False
                            Else
                                checkOK = False
                            End If
                        Next
                        If checkOK Then
                            ' The second pass calls CheckArtCode again for each item, because
                            ' AjoutLigne reads prArt and currentIdArt, and those must describe the
                            ' current item, not the last one checked.
                            For Each l In c.ColisDetails.ToList
                                Dim idArt As Long = l.idArt
                                If CheckArtCode(idArt.ToString, 0) Then
                                    curRow = fgSaisie.Rows.Count - 1
                                    If AjoutLigne(curRow) Then
                                        fgSaisie(curRow, 1) = l.idArt
                                        fgSaisie(curRow, 2) = l.qtt * qteColis
                                        ' Pack lines are locked against editing and styled with
                                        ' colisStyle. DeleteLine relies on the lock to refuse
                                        ' removing them one by one.
                                        fgSaisie.Rows(curRow).AllowEditing = False
                                        fgSaisie.Rows(curRow).Style = colisStyle
                                    End If
                                End If
                            Next
                            ' lstColis keeps the running pack count per pack id, so a later
                            ' negative entry for the same pack lowers it.
                            If lstColis.ContainsKey(c.id) Then
                                lstColis(c.id) += qteColis
                            Else
                                lstColis(c.id) = qteColis
                            End If
                        End If
                        fgSaisie.FinishEditing(True)
                        If Not wasReadingFile Then
                            fgSaisie.Select(fgSaisie.Rows.Count - 1, 1)
                            fgSaisie.EndUpdate()
                            readingFile = False
                            DisplayAllErrors()
                        End If
                        ' A pack returns False even when its lines were added, so callers never
                        ' add a separate line for the pack code itself.
                        Return False
                    End If
                End Using
            End If
        End If
    End Function

    ''' <summary>
    ''' Stock is checked only in two cases: the post lacks peBonsSortie in stock-exit mode, or it
    ''' lacks the depot-transfer right on a depot transfer. AndAlso binds tighter than OrElse, which
    ''' gives this grouping. Example: stock 5, qte 3 and 3 more already on other rows gives 5 &lt;
    ''' 6, so the line is refused.
    ''' </summary>
    Private Function CheckQuantity(row As Integer, idArt As Long, qte As Decimal, stockMag As Decimal) As Boolean
        If Not gAdminOptMgr.HasRight(PosteAccess.peBonsSortie) AndAlso SortieStockMode OrElse
           Not gAdminOptMgr.HasRight(PosteAccess.peBonRetourDEPOTOrDEPOTRETOUR) AndAlso (Me.typeDeBon = TypeBon.toTransfertDepotRetour OrElse Me.typeDeBon = TypeBon.toTransfertDepot) Then
            ' The row being entered is excluded so its own quantity is not counted twice.
            Dim qteBon = GetQteBon(row, idArt)
            'si on sort du depot : must have enough stock
            If stockMag < qte + qteBon Then
                DisplayError(String.Format(My.Resources.TxtFormatCode0StocksInsuffisants, idArt))
                Return False
            End If
        End If
        Return True
    End Function

    Private Function AjoutLigne(row As Integer) As Boolean
        Dim prixRetro As Double
        Dim r As Row = fgSaisie.Rows(row)
        Dim prix As Double
        ' Retro pricing applies only in retro or client mode, on the central post or at the depot;
        ' every other case takes the plain purchase price from PAFieldName.
        If (RetroMode OrElse ClientMode) AndAlso (MyPoste.IsCentral OrElse IdMag = gIdDepot) Then
            ' While the mode control is still enabled, the first line disables it and fixes the
            ' mode. trDefaut is replaced by retroInfo.ModeRetro, and trMarge stores the margin
            ' plus 1 as a factor: a margin of 0.25 gives 1.25, so a purchase price of 10 is priced
            ' 12.5. Later lines reuse that mode and MargeRetro while the control stays disabled.
            If UcModeRetrocession1.Enabled Then
                UcModeRetrocession1.Enabled = False
                If UcModeRetrocession1.SelectedTypeRetro = TypeRetro.trDefaut Then
                    UcModeRetrocession1.SelectedTypeRetro = retroInfo.ModeRetro
                ElseIf UcModeRetrocession1.SelectedTypeRetro = TypeRetro.trMarge Then
                    MargeRetro = UcModeRetrocession1.GetMarge() + 1
                End If
            End If
            Select Case UcModeRetrocession1.SelectedTypeRetro
                Case TypeRetro.trMarge
                    prix = prArt.DblParamValue(PAFieldName) * MargeRetro
                Case TypeRetro.trPAExp
                    prix = prArt.DblParamValue(PAFieldName)
                Case TypeRetro.trPA
                    prix = prArt.DblParamValue(PAFieldName)
                Case TypeRetro.trPR1
                    prix = gPrixReventeMgr.ComputePR(currentIdArt, prArt.DblParamValue("dernierPA"), prArt.DblParamValue("pv"), 1)
                Case TypeRetro.trPR2
                    prix = gPrixReventeMgr.ComputePR(currentIdArt, prArt.DblParamValue("dernierPA"), prArt.DblParamValue("pv"), 2)
                Case TypeRetro.trPR3
                    prix = gPrixReventeMgr.ComputePR(currentIdArt, prArt.DblParamValue("dernierPA"), prArt.DblParamValue("pv"), 3)
                Case TypeRetro.trPR4
                    prix = gPrixReventeMgr.ComputePR(currentIdArt, prArt.DblParamValue("dernierPA"), prArt.DblParamValue("pv"), 4)
                Case TypeRetro.trPR5
                    prix = gPrixReventeMgr.ComputePR(currentIdArt, prArt.DblParamValue("dernierPA"), prArt.DblParamValue("pv"), 5)
                Case Else
                    Throw New SyvozaException("Type de rétrocession inconnu: " & CStr(CInt(UcModeRetrocession1.SelectedTypeRetro)))
            End Select
            ' A resale-price mode (trPR1 to trPR5) that yields 0 means the price is undefined. If
            ' the price column is visible and the user is typing, they may set it now through
            ' UpdatePVR; otherwise the line is refused. During a file read with the column
            ' visible, the line is kept at 0 and LoadFile counts it.
            If prix = 0 AndAlso UcModeRetrocession1.SelectedTypeRetro >= TypeRetro.trPR1 AndAlso UcModeRetrocession1.SelectedTypeRetro <= TypeRetro.trPR5 Then
                If fgSaisie.Cols(3).Visible Then
                    If Not readingFile Then
                        ' numPR is the resale price number: 1 for trPR1, counting up through the
                        ' ordered PR modes.
                        Dim numPR As Integer = UcModeRetrocession1.SelectedTypeRetro - TypeRetro.trPR1 + 1
                        If SyvozaMessage.Show(String.Format(My.Resources.TxtFormatLePrixDeRevente0DeLArticle1NEstPasDefini, numPR, currentIdArt), My.Resources.TxtVoulezVousLeDefinirMaintenant, My.Resources.TitleSaisieDeCodes, SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes AndAlso EnterDecimalNumber(String.Format(My.Resources.TxtFormatPrixDeRevente0, numPR), prixRetro) Then
                            Using prPVR As New cProcExec("UpdatePVR")
                                prPVR.AddParam("idArt", currentIdArt)
                                prPVR.AddParam("numPR", numPR)
                                prPVR.AddParam("value", prixRetro)
                                prPVR.Exec()
                            End Using
                            prix = prixRetro
                        End If
                        If prix = 0 Then
                            Return False
                        End If
                    End If
                Else
                    DisplayError(String.Format(My.Resources.TxtFormatLePrixDeReventeDeLArticle0NEstPasDefini, currentIdArt))
                    Return False
                End If
            End If
            ' Column 17 keeps the purchase price in money form; DisplayArtInfo shows it in
            ' lblPAExpT.
            r(17) = CV.CMoney(prArt.DblParamValue(PAFieldName))
        Else
            prix = prArt.DblParamValue(PAFieldName)
        End If
        ' Quantity starts at 1. In retro mode, destination stock (column 14) and selling price
        ' come from prStockArt for the current article; otherwise the selling price comes from
        ' prArt.
        r(2) = 1
        r(5) = currentIdArt
        r(6) = prArt.StrParamValue("nomFourn")
        r(7) = prArt.StrParamValue("nomMod")
        r(0) = prArt.StrParamValue("nomMod")
        r(8) = prArt.StrParamValue("nomCat")
        r(9) = prArt.StrParamValue("nomSCat")
        r(10) = prArt.StrParamValue("couleur")
        r(11) = prArt.StrParamValue("taille")
        r(12) = prArt.StrParamValue("longueur")
        r(13) = prArt.DecParamValue("qteStock")
        r(16) = prArt.StrParamValue("imageFile")
        r(18) = prArt.StrParamValue("obs")
        If RetroMode Then
            prStockArt.ChangeParamValue("idArt", currentIdArt)
            prStockArt.Exec()
            r(14) = prStockArt.DecParamValue("qtt")
            r(4) = prStockArt.DblParamValue("PV")
        Else
            r(4) = prArt.DblParamValue("pv")
        End If
        r(15) = GetModCrit(prArt.IntParamValue("idMod"))
        r(3) = Math.Round(prix, 2)
        ' A new blank row is appended, so the row just filled becomes a data line and the next
        ' code goes into the new last row.
        fgSaisie.Rows.Add()
        ' Cursor moves happen only during manual entry. With quantity entry off, the quantity
        ' stays 1 and focus goes to the price, or to the next row when price entry is also
        ' skipped.
        If Not readingFile Then
            If SkipQtt Then
                fgSaisie(row, 2) = 1
                If SkipPrix Then
                    SelectRow(row + 1)
                Else
                    fgSaisie.StartEditing(row, 3)
                End If
            Else
                fgSaisie.StartEditing(row, 2)
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Column 0 is used when it is visible, otherwise column 1.
    ''' </summary>
    Private Sub SelectRow(r As Integer)
        If fgSaisie.Cols(0).Visible Then
            fgSaisie.Select(r, 0)
        Else
            fgSaisie.Select(r, 1)
        End If
    End Sub

    ''' <summary>
    ''' Called once a quantity is entered: focus moves to the price cell, or to the next row when
    ''' price entry is skipped.
    ''' </summary>
    Private Sub ModifQte(row As Integer)
        If SkipPrix Then
            SelectRow(row + 1)
        Else
            fgSaisie.StartEditing(row, 3)
        End If
    End Sub

    ''' <summary>
    ''' Row 0 is the header, so rows start at 1. Column 2 (quantity) is summed over every row whose
    ''' column 5 holds idArt, except skipRow. Example: rows with 2 and 3 of the same article give 5.
    ''' </summary>
    Private Function GetQteBon(skipRow As Integer, idArt As Long) As Decimal
        'on parcourt le bon pour voir si ce code est déjà là ...
        Dim out As Decimal = 0
        For row As Integer = 1 To fgSaisie.Rows.Count - 1
            If row <> skipRow AndAlso CLng(fgSaisie(row, 5)) = idArt Then
                out += CDec(fgSaisie(row, 2))
            End If
        Next
        Return out
    End Function

    Private Sub DeleteLine(row As Integer)

        ' An empty code cell marks the blank entry row, which is not removed.
        If fgSaisie(row, 1) Is Nothing Then
            Return
        End If

        ' Non-editable rows are pack lines. The message tells the user to enter the pack code with
        ' a negative count instead.
        If Not fgSaisie.Rows(row).AllowEditing Then
            SyvozaMessage.Show(My.Resources.CetArticleFaitPartieDUnColisIlNePeutÊtreEffacé,
                       My.Resources.EntrezLeCodeColisAvecUneQuantitéNégativePourModifierLaQuantité, My.Resources.TitleSaisieDeCodes)
            Return
        End If
        fgSaisie.Rows.Remove(row)
        RefreshArtInfo()
    End Sub

    ''' <summary>
    ''' On the blank entry row, the panel shows the row above when at least one data row exists;
    ''' more than 2 rows means header, a data row and the blank row. With no data row the panel is
    ''' cleared.
    ''' </summary>
    Private Sub RefreshArtInfo()
        If fgSaisie(fgSaisie.Row, 1) Is Nothing Then
            If fgSaisie.Rows.Count > 2 Then
                DisplayArtInfo(fgSaisie.Row - 1)
            Else
                CleanArtInfo()
            End If
        Else
            DisplayArtInfo(fgSaisie.Row)
        End If
    End Sub

    Private Sub CleanArtInfo()
        lblFournArtT.Text = ""
        lblCatT.Text = ""
        lblSCatT.Text = ""
        lblModeleT.Text = ""
        lblCoulT.Text = ""
        lblTailT.Text = ""
        lblCritT.Text = ""
        tTip.SetToolTip(lblCritT, lblCritT.Text)
        lblStockT.Text = ""
        lblStockDestT.Text = ""
        lblLongT.Text = ""
        lblObsT.Text = ""
    End Sub

    Private Sub DisplayArtInfo(row As Integer)
        Dim r As Row = fgSaisie.Rows(row)
        lblFournArtT.Text = CStr(r(6))
        lblCatT.Text = CStr(r(8))
        lblSCatT.Text = CStr(r(9))
        lblModeleT.Text = CStr(r(7))
        lblCoulT.Text = CStr(r(10))
        lblTailT.Text = CStr(r(11))
        lblCritT.Text = CStr(r(15))
        tTip.SetToolTip(lblCritT, lblCritT.Text)
        lblStockT.Text = CStr(r(13))
        lblObsT.Text = CStr(r(18))
        ' Destination stock and the purchase price are written only when their labels are visible.
        ' An empty length hides both length labels instead of showing a blank value.
        If lblStockDestT.Visible Then
            lblStockDestT.Text = CStr(r(14))
        End If
        If lblPAExpT.Visible Then
            lblPAExpT.Text = String.Format("{0:c}", r(17))
        End If
        If CStr(r(12)) = "" Then
            lblLong.Visible = False
            lblLongT.Visible = False
        Else
            lblLong.Visible = True
            lblLongT.Visible = True
            lblLongT.Text = CStr(r(12))
        End If
    End Sub

    Private Sub LoadFile()
        Dim invFormat As cFormatInventaire
        Dim line As Integer = 1

        invFormat = New cFormatInventaire
        Dim openFromButton = False
        Dim nbArtNoPrice = 0

        ' The post's own inventory format wins; the global format is used when the post has none.
        If MyPoste.FormatInventaire = "" Then
            invFormat.Initialize(gGlobalOptions.FormatInventaire)
        Else
            invFormat.Initialize(MyPoste.FormatInventaire)
        End If
        ' With no preset file name, the user picks a file through the format. Cancelling returns
        ' without changes, and openFromButton records that only a file picked here may be offered
        ' for deletion.
        If CodeFileName Is Nothing Then
            CodeFileName = invFormat.OpenFile
            If CodeFileName Is Nothing Then
                Exit Sub
            End If
            openFromButton = True
        End If

        Dim sr As IO.StreamReader

        ' creates the reader, return if an access error occurred            
        Try
            sr = New System.IO.StreamReader(CodeFileName)
        Catch ex As Exception
            SyvozaMessage.Show(My.Resources.ErrorErreurDeLectureDuFichierVerifiezQueLeFichierNEstPas,
                ex.Message, My.Resources.TitleSaisieDeCodes, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
            CodeFileName = Nothing
            Return
        End Try
        ' if I get here, the file is opened 
        readingFile = True
        ClearError()
        Try
            Using fs As New frmStatus
                fs.Show(My.Resources.TxtImportationDeLaListeDesCodes)
                Me.Cursor = Cursors.WaitCursor
                fgSaisie.BeginUpdate()
                Dim sr1 As String

                sr1 = sr.ReadLine.Trim
                ' Whether lines carry a price is decided once, from the first line.
                Dim hasPrice = invFormat.HasPrice(sr1)
                Dim code As String
                Dim prix As Double
                Dim qte As Decimal
                Dim curRow As Integer
                ' Reading stops at the first line that is empty after trimming, or at end of file
                ' through the Peek test.
                While sr1.Length
                    code = invFormat.Code(sr1)
                    qte = invFormat.Qte(sr1)
                    Try
                        ' The file quantity is passed as the pack count, so packs are expanded
                        ' without prompting; a pack returns False and its lines are already added.
                        If CheckArtCode(code, CInt(qte)) Then
                            curRow = fgSaisie.Rows.Count - 1
                            If CheckQuantity(curRow, currentIdArt, qte, prArt.DecParamValue("qteStock")) Then
                                If AjoutLigne(curRow) Then
                                    fgSaisie(curRow, 1) = code
                                    fgSaisie(curRow, 2) = qte
                                    If hasPrice Then
                                        prix = invFormat.Price(sr1)
                                        fgSaisie(curRow, 3) = prix
                                    End If
                                    ' Lines still priced 0 after any file price are counted for
                                    ' the warning shown after loading.
                                    If CDbl(fgSaisie(curRow, 3)) = 0 Then
                                        nbArtNoPrice += 1
                                    End If
                                End If
                            End If
                        End If
                    Catch ex As Exception
                        DisplayError(ex.Message)
                    End Try
                    line += 1

                    If sr.Peek() < 0 Then Exit While
                    sr1 = sr.ReadLine.Trim
                End While
            End Using
        Catch ex As Exception
            SyvozaMessage.Show(String.Format(My.Resources.ErrorErreurDeLectureDuFichierLigne012, line, vbCrLf, ex.Message), My.Resources.TitleSaisieDeCodes, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
            CodeFileName = Nothing
            Return
        Finally
            sr.Close()
            invFormat.Dispose()
            fgSaisie.EndUpdate()
            Me.Cursor = Cursors.Default
            readingFile = False
        End Try

        ' Focus goes back to the first data row; when it is already there, the panel is refreshed
        ' directly.
        If fgSaisie.Row = 1 Then
            RefreshArtInfo()
        Else
            fgSaisie.Row = 1
        End If
        DisplayAllErrors()
        If nbArtNoPrice Then
            SyvozaMessage.Show(String.Format(My.Resources.TxtFormatArticlesNOntPasDePrixDeRetrocession, nbArtNoPrice), My.Resources.TxtModifiezLesPrix, My.Resources.TitleSaisieDeCodes, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        ' Only a file chosen in the dialog is offered for deletion; a preset file name is left
        ' alone.
        If openFromButton AndAlso SyvozaMessage.Show(My.Resources.TxtFinDeTraitement, My.Resources.TxtVoulezVousEffacerLeFichier, My.Resources.TitleSaisieDeCodes, SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            IO.File.Delete(CodeFileName)
        End If
        ' Clearing the name makes the next load ask for a file again.
        CodeFileName = Nothing
    End Sub

    Private Sub DisplayAllErrors()
        ' The dialog appears only when errorList is non-empty, and says that the codes in error
        ' were not added.
        If errorList.Length Then
            Using msg As New frmExtendedMessage
                msg.Add(errorList, frmExtendedMessage.MessageLevel.Erreur)
                msg.ShowDialog(My.Resources.TitleSaisieDeCodes, My.Resources.ErrorDesErreurSeSontProduitesDurantLaLectureDuFichier & vbCrLf & My.Resources.TxtLesCodesNOntPasEteAjoutes)
            End Using
        End If
    End Sub

    Private ReadOnly Property SkipQtt As Boolean
        Get
            ' Quantity entry is skipped when chkVarQtt is unchecked; AjoutLigne then leaves
            ' quantity 1.
            Return chkVarQtt.Checked = False
        End Get
    End Property

    Private ReadOnly Property SkipPrix As Boolean
        Get
            ' Price entry is skipped on a till post, when quantity is skipped, when the visible
            ' price box is unchecked, when purchase prices may not be viewed, or on stock
            ' movements. And binds tighter than OrElse, so the checkbox test is one condition.
            Return MyPoste.IsCaisse OrElse SkipQtt OrElse chkSaisiePrix.Visible And chkSaisiePrix.Checked = False OrElse Not CanViewPA() OrElse typeDeBon = TypeBon.toMouvementStock
        End Get
    End Property
End Class
