' Saves a finished voucher (order or delivery note) inside one database transaction, sets it aside
' to an XML file and reloads it, and gates cell editing in the entry grid. SaveBonDefinitif runs
' the save steps in a fixed order: numbering, final status, stock, stats, colis, totals and log.
' It then runs printing, temp-file cleanup and warehouse or tracking exports after the commit, so
' a failure there leaves the voucher saved. MiseDeCote writes the grid rows and header to
' SaveTempFileName. CheckReprise and Reprise read that file back, with readingFile keeping
' fgSaisie_StartEdit out of the way while rows are filled.
Imports Syvoza.slStock
Imports System.Transactions
Imports Syvoza.slCommun.defs
Imports Syvoza.slConnect.defs
Imports Syvoza.slCommun
Imports Syvoza.slBase
Imports Syvoza.slBase.defs
Imports Syvoza.slTools
Imports Syvoza.slTools.cTools
Imports Syvoza.slTools.cSqlTools
Imports Syvoza.slBaseGrid.cBaseGridOperations
Imports Syvoza.slConnect
Imports Syvoza.slBaseGrid
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Input
Imports Syvoza.slEtiq
Imports System.Xml
Imports System.Xml.Serialization
Imports System.IO
Imports Syvoza.slBaseGrid.defs

Partial Public Class frmSaisieCB
    Inherits frmBaseDlg

#Region " Gestion de l'enregistrement "

    ''' <summary>
    ''' Hides the form, asks about purchase stats, then saves everything inside gTxMgr's
    ''' transaction. bonDefinitifCommitted is set only after the commit; any earlier exception rolls
    ''' back and is rethrown wrapped in a SyvozaException.
    ''' </summary>
    Protected Overridable Sub SaveBonDefinitif()
        Cursor.Current = Cursors.WaitCursor
        Me.Hide()

        ' The purchase-stats question is asked only for Achat and Perimes vouchers entered by
        ' hand. It is skipped on a till station that has a nocs.txt file; answering No clears
        ' UpdateStatA.
        If TypeDeBon = TypeBon.Achat OrElse TypeDeBon = TypeBon.Perimes Then
            If Not AutoValidation Then
                If Not (My.Computer.FileSystem.FileExists("nocs.txt") AndAlso MyPoste.IsCaisse) Then
                    If SyvozaMessage.Show(My.Resources.Resources.TxtVoulezVousAjouterCesElementsAuxStatistiquesAchats, My.Resources.Resources.TitleGestionDesStatistiques, SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                        UpdateStatA = False
                    End If
                End If
            End If
        End If

        ' An internal delivery between two shops, neither being the depot, goes through the depot
        ' when RetroViaCentral is on. The voucher is then split into two delivery notes further
        ' down instead of being numbered and logged once.
        Dim bDuplicate As Boolean = TypeDeBon = TypeBon.BLInterne AndAlso gGlobalOptions.RetroViaCentral AndAlso IdMag <> gIdDepot AndAlso IdDest <> gIdDepot

        Try
            gTxMgr.StartTransaction()           ' Sauvegarde du bon à proprement parler

            If Not bDuplicate Then
                ComputeNumBon()
            End If

            SetNonTempStatus()

            ' Orders touch neither stock nor stats; only their number, status, colis, totals and
            ' log are written.
            If Not CommandeMode Then            ' Impacts sur les stocks sauf s'il s'agit d'une commande
                UpdateStock()

                If UpdateStatA And Not bDuplicate Then
                    UpdateStatsAchat()              ' Impacts sur les stats achats
                End If

                ' Sales stats come either from client documents or from an internal delivery
                ' leaving the depot when CanUsePR allows it.
                If ClientMode Then                  ' Impacts sur les stats ventes dans les pièces commerciales
                    UpdateStatsVente()
                ElseIf TypeDeBon = TypeBon.BLInterne AndAlso CanUsePR() AndAlso IdMag = gIdDepot Then
                    UpdateStatsVente()
                End If
            End If
            ' ComputeTotaux must run before WriteLog and the duplicate branch, since both log
            ' TotalBon and QteBon.
            SaveColis()
            ComputeTotaux()
            If Not bDuplicate Then
                WriteLog()                          ' Impacts dans le log des opérations
            End If

            If bDuplicate Then
                Dim id As Integer
                Dim num As String
                ' DuplicateBL creates the depot-to-destination copy and returns its id through the
                ' output parameter idBL2.
                Using p As New cProcExec("DuplicateBL")
                    p.AddParam("idBL", IdBon)
                    p.AddParam("idDepot", gIdDepot)
                    p.AddParam("idBL2", 0, ParameterDirection.Output)
                    p.Exec()
                    id = p.IntParamValue("idBL2")
                End Using

                ' Each half gets its own number: the original note is numbered shop to depot, the
                ' copy depot to destination. The same UpdateBL command is run twice, with only
                ' idBL and num changed between runs.
                tbNum.Text = CalculateNumBon(TypeNumerotationBon.BLInterne, IdMag, gIdDepot)
                num = CalculateNumBon(TypeNumerotationBon.BLInterne, gIdDepot, IdDest)
                Using p As New cProcExec("UpdateBL")
                    p.AddParam("idBL", IdBon)
                    p.AddParam("idFact", 0)
                    p.AddParam("num", tbNum.Text)
                    p.Exec()
                    p.ChangeParamValue("idBL", id)
                    p.ChangeParamValue("num", num)
                    p.Exec()
                End Using

                ' Purchase stats for the split are written here as a stock exit linking both
                ' notes, in place of UpdateStatsAchat, which is skipped for duplicates.
                Using p As New cProcExec("AddStatAFromBL")
                    p.AddParam("idBL", IdBon)
                    p.AddParam("sortieStock", True)
                    p.AddParam("applyMagDest", CanPointe AndAlso chkPointe.Checked)
                    p.AddParam("idBL2", id)
                    p.Exec()
                End Using

                statsUpdated = True

                ' One log line for each half, on the source shop and on the depot; a third goes on
                ' the destination when the note is checked in (pointé).
                LogOperation(IdMag, String.Format(My.Resources.TxtFormatCreationDu0N123, TypeBonText, tbNum.Text, "vers dépôt", tbMotif.Text), TotalBon, QteBon, TypeOperation.BonDeLivraison, IdBon, True, True)
                LogOperation(gIdDepot, String.Format(My.Resources.TxtFormatCreationDu0N123, TypeBonText, num, "dépôt vers " & lblFournT.Text, tbMotif.Text), TotalBon, QteBon, TypeOperation.BonDeLivraison, id, False, False)

                If CanPointe AndAlso chkPointe.Checked Then
                    LogOperation(IdDest, String.Format(My.Resources.TxtFormatPointageDuBonDeRetrocessionN0De1, num, "dépôt"), TotalBon, QteBon, TypeOperation.BonDeLivraison, id, True, True)
                End If
            End If

            gTxMgr.CommitTransaction()
        Catch ex As Exception
            gTxMgr.RollbackTransaction()
            Throw New SyvozaException(My.Resources.ErrorErreurDeSauvegardeDuBon, ex)
        End Try
        ' Everything from here runs outside the transaction, so its errors cannot undo the save.
        bonDefinitifCommitted = True

        If chkPrintEtiq.Checked AndAlso CanPrintEtiq Then
            Try
                ' A label printing error is only shown to the user; saving goes on.
                PrintEtiquette(typeDeBon, IdBon, False)
            Catch ex As Exception
                SyvozaMessage.Show(ex.Message, My.Resources.TitleSaisieDeBon, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

        ' Petit hack permet de détecter l'annulation de l'impression et de faire une erreur silencieuse
        If Not printCanceled Then
            PrintBon()
        End If

        ' Si on arrive à cet endroit alors TOUT le bon a été sauvegardé (donc c'est la fin de la transaction)
        ' Il faut donc effacer le bon temporaire (il contient déjà TOUTES les informations depuis la fin de la 
        ' saisie 
        If _usingTempFile Then
            Try
                ' The temp file is no longer needed once the voucher is committed; a failed delete
                ' is ignored.
                My.Computer.FileSystem.DeleteFile(SaveTempFileName)
            Catch ex As Exception
                ' On ne fait rien
            End Try
        End If

        If cBaseEntrepotMgr.IsInUse AndAlso Not CommandeMode Then
            gEntrepotMgr.ProcessEntrepotUpdate()
        End If

        If cBaseEffitraceMgr.IsInUse Then
            ' Only BC, BCInterne and BLInterne vouchers are exported through gEffitraceMgr; other
            ' types send nothing.
            If TypeDeBon = TypeBon.BC Then
                gEffitraceMgr.GenCommandeFournisseur(IdBon)
            ElseIf TypeDeBon = TypeBon.BCInterne Then
                gEffitraceMgr.GenCommandeInterne(IdBon)
            ElseIf TypeDeBon = TypeBon.BLInterne Then
                gEffitraceMgr.GenRetourMag(IdBon)
            End If
        End If
        ' Success is flagged and the dialog returns OK only after every step above has run without
        ' throwing.
        _successfullySaved = True
        Cursor.Current = Cursors.Default
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes the colis quantities in lstColis for this voucher. It uses gTxMgr's connection and
    ''' current transaction, so the inserts commit or roll back with the rest of the save.
    ''' </summary>
    Private Sub SaveColis()
        If lstColis.Count = 0 Then
            Return
        End If

        Using l As New dcColisDataContext(gTxMgr.cx)
            l.Transaction = gTxMgr.CurrentTransaction
            If CommandeMode Then
                For Each id As Long In lstColis.Keys
                    ' For an order, the remaining quantity starts equal to the ordered quantity.
                    l.LigneComColis.InsertOnSubmit(New EColis.LigneComColi With {.idCom = IdBon, .idColis = id, .quantite = lstColis(id), .quantiteRest = lstColis(id)})
                Next
            Else
                For Each id As Long In lstColis.Keys
                    l.LigneLivrColis.InsertOnSubmit(New EColis.LigneLivrColi With {.idLivr = IdBon, .idColis = id, .quantite = lstColis(id)})
                    ' On a delivery, each colis stock moves by updateStockColis times its
                    ' quantity. For example, with -1 and 3 colis, qtt drops by 3. First throws if
                    ' no colis has that id, which makes the whole save roll back.
                    If updateStockColis <> 0 Then
                        With l.Colis.First(Function(c) c.id = id)
                            .qtt += updateStockColis * lstColis(id)
                        End With
                    End If
                Next
            End If
            ' All pending inserts and stock changes go to the database in one submit.
            l.SubmitChanges()
        End Using
    End Sub

    ' Permet d'intercaler d'affecter un numéro de bon spécifique au moment de la Sauvegarde
    Private Sub ComputeNumBon()
        ' Each order type writes its new number through UpdateBC, each delivery type through
        ' UpdateBL. The number is also put in tbNum so later logging and printing use it.
        Select Case TypeDeBon
            Case typeBon.BC
                ' Supplier orders keep the number typed by the user unless AutoNumBC is on.
                If gGlobalOptions.AutoNumBC Then
                    tbNum.Text = CalculateNumBon(TypeNumerotationBon.BCPerso, IdMag)
                    slCommun.SqlUtils.ExecSimpleProc("UpdateBC", "idBC", IdBon, "num", tbNum.Text)
                End If
            Case typeBon.BCInterne
                tbNum.Text = CalculateNumBon(TypeNumerotationBon.BCInterne, IdMag)
                slCommun.SqlUtils.ExecSimpleProc("UpdateBC", "idBC", IdBon, "num", tbNum.Text)
            Case typeBon.Retrocession
                tbNum.Text = CalculateNumBon(TypeNumerotationBon.Retrocession, IdMag)
                slCommun.SqlUtils.ExecSimpleProc("UpdateBC", "idBC", IdBon, "num", tbNum.Text)

            Case Else
                ' A plain BL keeps its entered number and skips UpdateBL entirely. An unknown
                ' typeBL throws, which rolls the save back.
                Select Case typeBL
                    Case TypeBonLivraison.BL
                        Exit Sub
                    Case TypeBonLivraison.BLInterne
                        ' Internal delivery numbering depends on both the source shop and the
                        ' destination.
                        tbNum.Text = CalculateNumBon(TypeNumerotationBon.BLInterne, IdMag, IdDest)
                    Case TypeBonLivraison.PREInterne
                        tbNum.Text = CalculateNumBon(TypeNumerotationBon.BPInterne, IdMag)
                    Case TypeBonLivraison.PREInterneManu
                        ' Both internal picking variants share the BPInterne numbering sequence.
                        tbNum.Text = CalculateNumBon(TypeNumerotationBon.BPInterne, IdMag)
                    Case TypeBonLivraison.BPF
                        tbNum.Text = CalculateNumBon(TypeNumerotationBon.BPFournisseur, IdMag)
                    Case TypeBonLivraison.BLFact, TypeBonLivraison.BHFact
                        tbNum.Text = CalculateNumBon(TypeNumerotationBon.BLFact, IdMag)
                    Case Else
                        Throw New SyvozaException(String.Format(My.Resources.TypeDeBonNonTraité01, CInt(typeBL), typeBL))
                End Select

                Using p As New cProcExec("UpdateBL")
                    p.AddParam("idBL", IdBon)
                    p.AddParam("idFact", 0)
                    p.AddParam("num", tbNum.Text)
                    p.Exec()
                End Using
        End Select
    End Sub

    ''' <summary>
    ''' Clears the temporary status of the voucher in the order table or the delivery table,
    ''' depending on CommandeMode.
    ''' </summary>
    Private Sub SetNonTempStatus()
        If CommandeMode Then
            slCommun.SqlUtils.ExecSimpleProc("UpdateBCStatusTempo", "idBC", IdBon)
        Else
            slCommun.SqlUtils.ExecSimpleProc("UpdateBLStatusTempo", "idBL", IdBon)
        End If
    End Sub

    Private Sub UpdateStock()
        ' The fourth argument is true for BL, Achat, and BLInterne whose retrocession mode is not
        ' Bons; the fifth only for BL.
        cToolsBon.DoAddStockFromBL(IdBon, SortieStockMode, CanPointe AndAlso chkPointe.Checked, _
            TypeDeBon = TypeBon.BL OrElse TypeDeBon = TypeBon.Achat OrElse _
            (TypeDeBon = TypeBon.BLInterne AndAlso UcModeRetrocession1.SelectedTypeRetro <> TypeRetro.Bons), TypeDeBon = TypeBon.BL)
        ' stocksUpdated is later passed to LogOperation by WriteLog.
        stocksUpdated = True
    End Sub

    ''' <summary>
    ''' Does nothing in ClientMode. Otherwise it adds purchase stats for the note and sets
    ''' statsUpdated for the log.
    ''' </summary>
    Private Sub UpdateStatsAchat()
        If Not ClientMode Then
            Using p As New cProcExec("AddStatAFromBL")
                p.AddParam("idBL", IdBon)
                p.AddParam("sortieStock", SortieStockMode)
                p.AddParam("applyMagDest", CanPointe AndAlso chkPointe.Checked)
                p.Exec()
            End Using
            statsUpdated = True
        End If
    End Sub

    Private Sub UpdateStatsVente()
        Using p As New cProcExec("AddStatVFromBL")
            p.AddParam("idBL", IdBon)
            p.AddParam("sortieStock", SortieStockMode)
            p.Exec()
        End Using
    End Sub

    ''' <summary>
    ''' Sums the entry rows from row 1 to the row before last, leaving out the header row and the
    ''' last row (Reprise's entry row). Column 2 is quantity and column 3 unit price, and the
    ''' discount is applied as a fraction. Example: rows 2×10 and 1×5 give QteBon 3 and TotalBon 25,
    ''' and tbRemise 0.1 turns that into 22.5.
    ''' </summary>
    Private Sub ComputeTotaux()
        ' Récupération des objets utiles (PA pour les impacts stats achats et total
        Dim row As Integer
        TotalBon = 0
        QteBon = 0
        For row = 1 To fgSaisie.Rows.Count - 2
            QteBon += CDec(fgSaisie.Item(row, 2))
            TotalBon += CDec(fgSaisie.Item(row, 2)) * CDbl(fgSaisie.Item(row, 3))
        Next

        TotalBon *= (1 - CDbl(tbRemise.Value))
    End Sub

    ''' <summary>
    ''' Builds the party text for the log line: supplier name in brackets, or "vers" plus
    ''' destination. Orders log as BonDeCommande and deliveries as BonDeLivraison. A delivery typeBL
    ''' not listed leaves the text empty.
    ''' </summary>
    Private Sub WriteLog()
        Dim strF As String = ""
        Select Case typeDeBon
            Case TypeBon.BC
                strF = "(" & lblFournT.Text & ")"
                LogOperation(IdMag, String.Format(My.Resources.TxtFormatCreationDu0N123, TypeBonText, tbNum.Text, strF, tbMotif.Text), TotalBon, QteBon, TypeOperation.BonDeCommande, IdBon, stocksUpdated, statsUpdated)
            Case TypeBon.BCInterne
                strF = "vers " & lblFournT.Text
                LogOperation(IdMag, String.Format(My.Resources.TxtFormatCreationDu0N123, TypeBonText, tbNum.Text, strF, tbMotif.Text), TotalBon, QteBon, TypeOperation.BonDeCommande, IdBon, stocksUpdated, statsUpdated)
            Case TypeBon.Retrocession
                strF = "vers " & lblFournT.Text
                LogOperation(IdMag, String.Format(My.Resources.TxtFormatCreationDu0N123, TypeBonText, tbNum.Text, strF, tbMotif.Text), TotalBon, QteBon, TypeOperation.BonDeCommande, IdBon, stocksUpdated, statsUpdated)
            Case Else
                Select Case typeBL
                    Case TypeBonLivraison.BL : strF = "(" & lblFournT.Text & ")"
                    Case TypeBonLivraison.BLInterne : strF = "vers " & lblFournT.Text
                    Case TypeBonLivraison.PREInterne : strF = ""
                    Case TypeBonLivraison.PREInterneManu : strF = ""
                    Case TypeBonLivraison.BPF : strF = "(" & lblFournT.Text & ")"
                    Case TypeBonLivraison.BLFact, TypeBonLivraison.BHFact : strF = "(" & lblFournT.Text & ")"
                End Select
                LogOperation(IdMag, String.Format(My.Resources.TxtFormatCreationDu0N123, TypeBonText, tbNum.Text, strF, tbMotif.Text), TotalBon, QteBon, TypeOperation.BonDeLivraison, IdBon, stocksUpdated, statsUpdated)
                ' A checked-in delivery is also logged on the destination shop, naming the source
                ' shop.
                If CanPointe AndAlso chkPointe.Checked Then
                    LogOperation(IdDest, String.Format(My.Resources.TxtFormatPointageDuBonDeRetrocessionN0De1, tbNum.Text, lblMagT.Text), TotalBon, QteBon, TypeOperation.BonDeLivraison, IdBon, stocksUpdated, statsUpdated)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Opens the detail form for the voucher type in laser auto-print mode. Only the internal order
    ''' form reports back a cancelled print, through printCanceled.
    ''' </summary>
    Protected Overridable Sub PrintBon()
        ' And now, imprimer le bon en question (imprimante laser)
        Select Case typeDeBon
            Case typeBon.BC
                Using f1 As New frmDetailBC
                    f1.ShowDialog(IdBon, AutoPrintMode.Laser)
                End Using
            Case typeBon.BCInterne
                Using f11 As New frmDetailBCInterne
                    f11.ShowDialog(IdBon, AutoPrintMode.Laser)
                    printCanceled = f11.PrintCanceled
                End Using
            Case Else
                Select Case typeBL
                    Case TypeBonLivraison.BL, TypeBonLivraison.BPF
                        Using f2 As New frmDetailBL
                            f2.ShowDialog(IdBon, AutoPrintMode.Laser)
                        End Using
                    Case TypeBonLivraison.BLInterne, TypeBonLivraison.PREInterne, TypeBonLivraison.PREInterneManu
                        Using f4 As New frmDetailBLInterne
                            ' The checked-in mark is printed only when the checkbox is both shown
                            ' and ticked.
                            f4.IsPointe = chkPointe.Visible AndAlso chkPointe.Checked
                            f4.ShowDialog(IdBon, AutoPrintMode.Laser)
                        End Using
                    ' Other delivery types, including BLFact and BHFact, throw here. The voucher
                    ' is already committed at this point.
                    Case Else
                        Throw New slTools.cTools.SyvozaException(String.Format(My.Resources.TypeDeBonNonTraité01, CInt(typeBL), typeBL))
                End Select
        End Select
    End Sub

#End Region

#Region " Mise de coté et reprise "

    ''' <summary>
    ''' Sets the current entry aside in SaveTempFileName, after confirming that any file already set
    ''' aside may be overwritten. Declining leaves both the old file and SuccessfullySaved
    ''' unchanged.
    ''' </summary>
    Private Sub MiseDeCote()
        If My.Computer.FileSystem.FileExists(SaveTempFileName) Then
            If SyvozaMessage.Show(My.Resources.TxtUnBonDeMemeTypeADejaEteMisDeCoteVoulezVousEffacerLe, My.Resources.TitleSaisieDeBon, SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                ' On efface le fichier actuel s'il existe
                My.Computer.FileSystem.DeleteFile(SaveTempFileName)
            Else
                Exit Sub
            End If
        End If

        Using b As New cBonTemp
            b.obs = tbMotif.Text
            b.mag = lblMagT.Text
            b.fourn = lblFournT.Text
            b.num = tbNum.Text
            b.dateBon = CDate(dtpDate.Value)
            b.dateLivr = CDate(dtpDateLivr.Value)
            b.remise = tbRemise.Value
            b.typeRetro = UcModeRetrocession1.SelectedTypeRetro
            b.margeRetro = UcModeRetrocession1.GetMarge
            Dim j As Integer
            ' The same rows as in ComputeTotaux are written. The code is read from column 5, and
            ' lot and DLU are stored only for the Dorsatec BLC layout.
            For j = 1 To fgSaisie.Rows.Count - 2
                Dim bl As New cBonTemp.cLineBon
                bl.code = CLng(fgSaisie.Item(j, 5))
                bl.qtt = CDec(fgSaisie.Item(j, 2))
                bl.PA = CDbl(fgSaisie.Item(j, 3))
                If _isDorsatecBLC Then
                    bl.lot = CStr(fgSaisie.Item(j, 19))
                    bl.dlu = CStr(fgSaisie.Item(j, 20))
                End If
                b.lines.Add(bl)
            Next

            'Serialization de type XML
            Dim xs As New XmlSerializer(b.GetType)
            ' FileMode.Create replaces the file if it still exists.
            Using xmlStream As New FileStream(SaveTempFileName, FileMode.Create)
                xs.Serialize(xmlStream, b)
                xmlStream.Close()
            End Using
        End Using
        ' Setting the voucher aside counts as a successful save for the caller.
        SuccessfullySaved = True
    End Sub

    ''' <summary>
    ''' Loads the set-aside voucher and compares only its shop and supplier labels with the current
    ''' selection. It returns False only when they differ and the user declines to load it.
    ''' </summary>
    Private Function CheckReprise() As Boolean
        ' Vérification de la cohérence du bon à reprendre avec le bon courant
        Dim b As New cBonTemp
        Dim xs As New XmlSerializer(b.GetType)
        Using xmlStr As New FileStream(SaveTempFileName, FileMode.Open)
            ' lecture du fichier
            b = CType(xs.Deserialize(xmlStr), cBonTemp)
        End Using

        Dim diffText As String = ""
        If lblMagT.Text <> b.mag Then
            ' Each difference line is the field caption followed by the value stored in the file.
            diffText &= lblMag.Text & b.mag & vbCrLf
        End If
        If lblFournT.Text <> b.fourn Then
            diffText &= lblFourn.Text & b.fourn
        End If

        ' A non-zero length converts to True, so the question is asked only when a difference was
        ' found.
        If diffText.Length Then
            If SyvozaMessage.Show(My.Resources.DesDifférencesOntÉtéTrouvéesEntreLeBonSauvegardéSurLeDisqueEtLesInformationsSélectionnées, diffText, My.Resources.VoulezVousContinuerLeChargement, My.Resources.TitleSaisieDeBon, SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                Return False
            End If
        End If

        b.Dispose()
        Return True
    End Function

    ''' <summary>
    ''' Restores header fields and retrocession settings from the temp file, then rebuilds grid rows
    ''' one by one through the normal entry checks.
    ''' </summary>
    Private Sub Reprise()
        Dim code As Long
        Dim qtt As Decimal
        Dim bon As New cBonTemp
        Dim linePos As Integer = 1
        Dim xs As New XmlSerializer(bon.GetType)
        Using xmlStr As New FileStream(SaveTempFileName, FileMode.Open)
            ' lecture du fichier
            bon = CType(xs.Deserialize(xmlStr), cBonTemp)
        End Using

        tbMotif.Text = bon.obs
        tbNum.Text = bon.num
        dtpDate.Value = bon.dateBon
        dtpDateLivr.Value = bon.dateLivr
        tbRemise.Value = bon.remise

        ' Statistiques Rétrocession
        UcModeRetrocession1.SelectedTypeRetro = bon.typeRetro
        UcModeRetrocession1.SetMarge(bon.margeRetro)

        ' readingFile stops fgSaisie_StartEdit from blocking or beeping while rows are filled in
        ' code.
        readingFile = True
        ClearError()
        Try
            Using f As New frmStatus
                f.Show(My.Resources.TxtImportationDeLaListeDesCodes)
                Me.Cursor = Cursors.WaitCursor
                fgSaisie.BeginUpdate()

                For Each ln As cBonTemp.cLineBon In bon.lines
                    code = ln.code
                    qtt = ln.qtt
                    ' A line is added only if its article code and its quantity against stock
                    ' (qteStock from prArt) pass the checks and AjoutLigne accepts the row.
                    ' Failing lines are skipped and the loop moves on.
                    If CheckArtCode(CStr(code), 0) Then  ' if code is OK
                        Dim row As Integer
                        ' The last grid row is the free entry row that each restored line is
                        ' written into.
                        row = fgSaisie.Rows.Count - 1
                        If CheckQuantity(row, currentIdArt, qtt, prArt.DecParamValue("qteStock")) Then ' if qtt OK
                            If AjoutLigne(row) Then
                                fgSaisie.Item(row, 1) = code 'set code
                                fgSaisie.Item(row, 2) = qtt 'set qtt
                                fgSaisie.Item(row, 3) = ln.PA 'set PA
                                If _isDorsatecBLC Then 'set lot & DLU
                                    fgSaisie.Item(row, 19) = ln.lot
                                    fgSaisie.Item(row, 20) = ln.dlu
                                End If
                            End If
                        End If
                    End If
                    ' linePos counts file lines from 1 so the error message names the line that
                    ' failed.
                    linePos += 1
                Next
            End Using
        Catch ex As Exception
            ' An exception stops loading the remaining lines. Finally still resets the grid,
            ' cursor and readingFile, but DisplayAllErrors and the move to row 1 are skipped.
            SyvozaMessage.Show(String.Format(My.Resources.ErrorErreurDeLectureDuFichierLigne012, linePos, vbCrLf, ex.Message), My.Resources.TitleSaisieDeCodes, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Finally
            fgSaisie.EndUpdate()
            Me.Cursor = Cursors.Default
            readingFile = False
        End Try

        ' Premier ? on lance l'affichage des infos
        If fgSaisie.Row = 1 Then
            RefreshArtInfo()
        Else
            fgSaisie.Row = 1
        End If
        DisplayAllErrors()
        bon.Dispose()
    End Sub
#End Region

#Region " Gestion du grid "

    ''' <summary>
    ''' Outside file loading, column 0 and the code column 1 are locked once they hold a value.
    ''' Columns 2 and up stay locked until the row has an article code, and each refusal beeps and
    ''' cancels the edit.
    ''' </summary>
    Private Sub fgSaisie_StartEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgSaisie.StartEdit
        If readingFile Then
            Exit Sub
        End If

        ClearError()
        ' gestion colonne no (non modifiable)
        If e.Col = 0 Then
            If Not fgSaisie.Item(e.Row, 0) Is Nothing Then
                Beep()
                e.Cancel = True
            End If
        End If
        ' Gestion colonne code article (non modifiable)
        If e.Col = 1 And Not fgSaisie.Item(e.Row, 1) Is Nothing Then
            Beep()
            e.Cancel = True
        End If
        ' Colonnes non modifiables si code article non encore fourni
        If (e.Col >= 2 And fgSaisie.Item(e.Row, 1) Is Nothing) Then
            Beep()
            e.Cancel = True
        End If
    End Sub

#End Region

End Class
