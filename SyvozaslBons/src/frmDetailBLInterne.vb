' Shows and edits one internal delivery note (retrocession, stock exit, stock creation, stock
' creation by reference or internal order delivery) by overriding hooks of its base dialog.
' InitializeDialog reads the note's first row in dvBon, chooses the note kind from its "type"
' column and shows or hides controls to match, before handing over to the base initialization. A
' margin change is written straight to the database inside a transaction, and for retrocessions it
' also rebuilds stock and statistics before the grid is reloaded and the change is logged. Saving
' wraps the base save in a transaction, and the stock and stats hooks add this note's own
' procedures. Printing goes either to a ticket printer, with a fixed 40-column layout, or to the
' base grid print.
Imports C1.C1Report
Imports System.Data.SqlClient
Imports System.Text
Imports Syvoza.slBase
Imports Syvoza.slCommun
Imports Syvoza.slCommun.defs
Imports Syvoza.slTools
Imports System.Math
Imports Syvoza.slBaseGrid.defs
Imports Syvoza.slConnect

Public Class frmDetailBLInterne

    ''' <summary>
    ''' Change-request state of the note, reread from the "etatChange" column each time
    ''' RefreshChangeStatus runs; Aucun stands for a DBNull column.
    ''' </summary>
    Private etatChange As EtatChangeBLI

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        ' Pour le moment on doit bloquer la possibilité de re-dimensionner le formulaire
        szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.Grid
        ' Sets the base-class mode to ModeBon.Bon in the constructor, before the dialog is shown.
        Me.modeDeBon = slBase.ModeBon.Bon
    End Sub

    ''' <summary>
    ''' Entry point that passes the note id and the automatic print mode unchanged to the base
    ''' dialog.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal idBon As Integer, ByVal printMode As AutoPrintMode) As DialogResult
        Return MyBase.ShowDialog(idBon, printMode)
    End Function

    Protected Overloads Overrides Sub RefreshPrintModeBoundControls()
        With tbMarge
            ' Reloads the margin box from the stored comRetro value before the base refresh, so
            ' the printed margin matches the database row.
            .Value = dvBon.Item(0)("comRetro")
        End With

        MyBase.RefreshPrintModeBoundControls()
    End Sub

    'Called by the base class to retrieve the coef. ACH / VTE associated
    'with the specified dialog/margin type
    Protected Overloads Overrides Sub InitializeDialog()
        ' Activé en mode editeur de code (initialisation du tbMarge 
        ' directement lors d'un ".Focus()"
        Me.selectAllOnInit = True

        With Me.tbMarge
            ' comRetro must hold a number: CType of DBNull to Double throws, so a note with no
            ' comRetro fails here.
            .Value = CType(Me.dvBon.Item(0)("comRetro"), Double)
        End With

        ' Keeps the loaded coefficient; ChangeMarge reads it as the old value when it computes the
        ' stock difference.
        Me.coefRemiseMarge = CType(Me.dvBon.Item(0)("comRetro"), Double)

        Me.tbNum.ReadOnly = True

        ' The row's type picks the layout. Each branch sets the caption text, icon, source and
        ' destination labels and typeDeBon, and hides the margin and destination controls where
        ' they do not apply.
        Select Case CType(CInt(Me.dvBon.Item(0)("type")), TypeBonLivraison)
            Case TypeBonLivraison.BLI 'Bon de retrocession
                MyBase.SetIcon(My.Resources.BI_Base_16)
                Me.typeBonText = My.Resources.TxtRetrocession
                Me.lblTSource.Text = My.Resources.TxtMagasin
                Me.lblTDest.Text = My.Resources.TxtDestinataire
                Me.typeDeBon = TypeBon.RetroProd
                ' Margin controls stay visible only for users allowed to see purchase prices.
                If Not Utils.CanViewPA() Then
                    Me.tbMarge.Visible = False
                    Me.btChangeMarge.Visible = False
                    Me.lblMarge.Visible = False
                End If
                Me.chkPointe.Visible = False
            Case TypeBonLivraison.BLX 'Bon de sortie stock
                Me.typeBonText = My.Resources.TxtSortieStock
                MyBase.SetIcon(My.Resources.BI_SortieStock_16)
                Me.lblTSource.Text = My.Resources.TxtMagasin
                Me.lblTDest.Visible = False
                Me.lblDest.Visible = False
                Me.typeDeBon = TypeBon.SortieStock
                Me.tbMarge.Visible = False
                Me.btChangeMarge.Visible = False
                Me.lblMarge.Visible = False
                Me.btChangeDest.Visible = False
                Me.chkPointe.Visible = False
                Me.btPrintEtiq.Visible = False
            Case TypeBonLivraison.BLQ 'Bon de création de stock
                Me.typeBonText = My.Resources.TxtCreationDeStock
                MyBase.SetIcon(My.Resources.BI_CreaStock_16)
                Me.lblTSource.Text = My.Resources.TxtMagasin
                Me.lblTDest.Visible = False
                Me.lblDest.Visible = False
                Me.typeDeBon = TypeBon.CreationDeStock
                Me.tbMarge.Visible = False
                Me.btChangeMarge.Visible = False
                Me.lblMarge.Visible = False
                Me.btChangeDest.Visible = False
                Me.chkPointe.Visible = False

            Case TypeBonLivraison.BLCB 'Bon de création de stock
                Me.typeBonText = My.Resources.TxtCreationDeStockParReference
                MyBase.SetIcon(My.Resources.BI_CreaStockCB_16)
                Me.lblTSource.Text = My.Resources.TxtMagasin
                Me.lblTDest.Visible = False
                Me.lblDest.Visible = False
                Me.typeDeBon = TypeBon.CreationDeStock
                Me.tbMarge.Visible = False
                Me.btChangeMarge.Visible = False
                Me.lblMarge.Visible = False
                Me.btChangeDest.Visible = False
                Me.chkPointe.Visible = False

            Case TypeBonLivraison.BLCI 'Livraison interne
                Me.typeBonText = My.Resources.TxtLivraisonDeCommandeInterne
                Me.typeDeBon = TypeBon.LivraisonInterne
                MyBase.SetIcon(My.Resources.BI_Base_16)
                ' The in-memory row is relabelled BLI, while typeDeBon stays LivraisonInterne, so
                ' the rest of this form still treats it as an internal order delivery.
                Me.dvBon.Item(0)("type") = TypeBonLivraison.BLI
                Me.lblTSource.Text = My.Resources.TxtMagasin
                Me.lblTDest.Text = My.Resources.TxtDestinataire
                If Not Utils.CanViewPA() Then
                    Me.tbMarge.Visible = False
                    Me.btChangeMarge.Visible = False
                    Me.lblMarge.Visible = False
                End If
                Me.btChangeDest.Visible = False
                If MyPoste.IsCaisse Then
                    Me.chkPointe.Visible = False
                End If
                ' Stock checking is skipped only when the station has the TicketR right and the
                ' global option allows negative quantities on BLC; with And, both parts are always
                ' evaluated.
                Me.CheckStocks = Not (gAdminOptMgr.HasRight(PosteAccess.TicketR) And gGlobalOptions.AutoriserQttNegSurBLC)
                ' The label checkbox shows only on a central station.
                Me.chkEtiq.Visible = MyPoste.IsCentral
            Case Else
                ' Any other type value aborts initialization with the raw type, the note number
                ' and its id in the message.
                Throw New cTools.SyvozaException(String.Format(My.Resources.ErrorTypeDeBonInterneInconnu0BonN1NInterne2, _
                                                                CType(Me.dvBon.Item(0)("type"), Integer), Me.tbNum.Text, Me.IdBon))
        End Select

        ' Si on a le droit à la modif des bons, on regarde s'il n'y a pas déjà un bon très très semblable...
        If (MyPoste.IsCaisse AndAlso typeDeBon <> TypeBon.LivraisonInterne AndAlso (Not modeSaisieCB)) OrElse _
            (Not Me.dvBon.Item(0)("idFact") Is DBNull.Value) Then
            ' Read-only when the note is already invoiced, or on a till for any kind other than
            ' internal delivery outside barcode entry; otherwise the pointed flag is loaded, with
            ' any non-zero value meaning pointed.
            Me.SetReadOnlyMode()
        Else
            Me.IsPointe = CType(dvBon(0)("pointe"), Integer) <> 0
        End If

        If Me.dvBon.Item(0)("idFact") Is DBNull.Value Then
            ' Observations become editable only while no invoice is linked; otherwise they keep
            ' their designer state.
            Me.tbObs.Enabled = True
        End If

        If (Me.ReadOnlyMode Or Me.modeSaisieCB) Then
            ' Read-only or barcode entry blocks margin changes.
            Me.btChangeMarge.Enabled = False
            Me.btChangeDest.Visible = False
        End If

        ' The destination button ends up hidden here whatever the branches above set.
        btChangeDest.Visible = False

        ' The base initialization runs last, so it already sees typeDeBon, typeBonText and the
        ' read-only state set above.
        MyBase.InitializeDialog()
    End Sub

    Private Sub frmDetailBLInterne_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' For internal deliveries, colour display is forced on and its checkbox hidden, and the
        ' grid sorts on one column at a time.
        If typeDeBon = TypeBon.LivraisonInterne Then
            chkShowCoul.Checked = True
            chkShowCoul.Visible = False
            fgResult.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.SingleColumn
        End If
    End Sub

    Protected Overrides Sub PrepareGrid()
        MyBase.PrepareGrid()
        If Utils.CanViewPAMCaisse Then
            With fgResult
                ' Writes the purchase-price caption into header row 0 over columns 12 to 15;
                ' without the right, only columns 13 to 15 are hidden and column 12 stays visible.
                Dim r As C1.Win.C1FlexGrid.CellRange = .GetCellRange(0, 12, 0, 15)
                r.Data = My.Resources.ButtonPrixAchat
            End With
        Else
            fgResult.Cols(13).Visible = False
            fgResult.Cols(14).Visible = False
            fgResult.Cols(15).Visible = False
        End If

        If typeDeBon = TypeBon.LivraisonInterne Then
            ' Column 2 is shown for internal deliveries and formatted as Y/N.
            fgResult.Cols(2).Format = "Y;N"
            fgResult.Cols(2).Visible = True
        End If
    End Sub

    Protected Overrides Sub ZoomGrid(gridRow As C1.Win.C1FlexGrid.Row)
        MyBase.ZoomGrid(gridRow)

        ' After a zoom the change-request button is updated from fresh data.
        RefreshChangeStatus()
    End Sub

    Protected Overrides Sub PostFillGrid()
        MyBase.PostFillGrid()

        ' Same refresh once the grid has been filled.
        RefreshChangeStatus()
    End Sub

    Private Sub RefreshChangeStatus()
        ' The change-request button applies only to retrocessions that are not invoiced, outside
        ' barcode entry and automatic printing; in every other case it is hidden.
        If typeDeBon = TypeBon.RetroProd AndAlso Me.dvBon(0)("idFact") Is DBNull.Value _
                AndAlso ModeSaisieCB = False AndAlso Not AutoPrint Then
            ' Clears and refills the dataset so etatChange reflects edits made in frmDetailChanges
            ' or elsewhere, not the state loaded when the dialog opened.
            DSBon.Clear()
            DSBon.Fill(New String() {Me.dvBon.TableViewName})
            If dvBon.Item(0)("etatChange") Is DBNull.Value Then
                etatChange = EtatChangeBLI.Aucun
            Else
                etatChange = CType(dvBon.Item(0)("etatChange"), EtatChangeBLI)
            End If
            Select Case etatChange
                Case EtatChangeBLI.Aucun
                    ' Aucun and Demande share the same icon; only the tooltip tells them apart.
                    btChanges.Image = My.Resources.ChangeAsk_16
                    tTip.SetToolTip(btChanges, "Faire une demande de modification")
                Case EtatChangeBLI.Demande
                    btChanges.Image = My.Resources.ChangeAsk_16
                    tTip.SetToolTip(btChanges, "Demande de modification en cours")
                Case EtatChangeBLI.Accepte
                    btChanges.Image = My.Resources.ChangeAccept_16
                    tTip.SetToolTip(btChanges, "Demande de modification acceptée")
                Case EtatChangeBLI.Rejet
                    btChanges.Image = My.Resources.ChangeReject_16
                    tTip.SetToolTip(btChanges, "Demande de modification rejetée")
            End Select
        Else
            btChanges.Visible = False
        End If
    End Sub

    Private Shared Sub ChangeDest()
    End Sub

    ''' <summary>
    ''' Prompts for a new margin and does nothing if the prompt is cancelled or the value equals the
    ''' current box value. The stored comRetro is always updated. For a retrocession, a pointed note
    ''' also gets its stock adjusted by the difference: old 1.10 and new 1.25 send diffComRetro
    ''' 0.15. Purchase stats are then deleted and rebuilt.
    ''' </summary>
    Private Sub ChangeMarge()
        Dim oldCoef As Double = Me.coefRemiseMarge
        Dim newCoef As Double = CType(Me.tbMarge.Value, Double)
        If cTools.EnterDecimalNumber("Entrez la nouvelle marge", newCoef) _
                AndAlso newCoef <> CType(Me.tbMarge.Value, Double) Then
            Me.tbMarge.Value = newCoef
            Me.coefRemiseMarge = newCoef
            Me.coefChanged = True

            'Si on est sur une retro, on sauvegarde la modif de suite
            Try
                ' The database updates below share one transaction, so a failing procedure rolls
                ' back every update made before it.
                gTxMgr.StartTransaction()

                slCommun.SqlUtils.ExecSimpleProc("UpdateBLComRetro", "idBL", Me.IdBon, "comRetro", newCoef)

                If Me.typeDeBon = TypeBon.RetroProd Then
                    ' Mise à jour des stocks
                    If Me.IsPointe Then
                        slCommun.SqlUtils.ExecSimpleProc("UpdateStockFromBLI", "idBon", Me.idBon, "diffComRetro", Me.coefRemiseMarge - oldCoef)
                    End If

                    ' Mise à jour du stat ach...
                    slCommun.SqlUtils.ExecSimpleProc("DeleteStatFromBL", "idBL", Me.idBon)
                    ' applyMagDest follows IsPointe, so destination-side statistics are included
                    ' only for a pointed note.
                    slCommun.SqlUtils.ExecSimpleProc("AddStatAFromBL", "idBL", Me.idBon, "sortieStock", True, "applyMagDest", Me.IsPointe)

                    ' Mise à jour du stat valo...
                    If Utils.CanUsePR AndAlso CType(Me.dvBon(0)("idMag"), Integer) = gIdDepot Then
                        slCommun.SqlUtils.ExecSimpleProc("AddStatVFromBL", "idBL", Me.IdBon, "sortieStock", True)
                    End If
                End If

                gTxMgr.CommitTransaction()

                ' Captured before the reload so the logged amount is the change in the total: 500
                ' before and 520 after gives +20 for the source.
                Dim oldTotal As Double = Me.initialTotal

                ' Fin de la transaction dans laquelle sont mis à jour les prix et coefs
                Me.ProcessStartSearch()

                If Me.typeDeBon = TypeBon.RetroProd Then
                    ' Column 15 of the total row holds the new total after ProcessStartSearch has
                    ' reloaded the grid.
                    Utils.LogOperation(Me.idSource, String.Format(My.Resources.TxtFormatModificationDuBonDe0N12Du3DdMMYy, typeBonText, Me.tbNum.Text, "vers " + Me.lblDest.Text, Me.lblDate.Value), CType(Me.fgResult(totalRow, 15), Double) - oldTotal, 0, TypeOperation.MODIFIER, Me.IdBon, True, True)
                    If Me.IsPointe Then
                        ' For a pointed note the destination gets the opposite amount, -20 in the
                        ' example above.
                        Utils.LogOperation(Me.idDest, String.Format(My.Resources.TxtFormatModificationDuBonDe0N12Du3DdMMYy, typeBonText, Me.tbNum.Text, "depuis " + Me.lblSource.Text, Me.lblDate.Value), -(CType(Me.fgResult(totalRow, 15), Double) - oldTotal), 0, TypeOperation.MODIFIER, Me.IdBon, True, True)
                    End If
                End If
            Catch ex As Exception
                gTxMgr.RollbackTransaction()
                ' Any failure in the block rolls back and is rethrown wrapped in the delivery-note
                ' update error.
                Throw New cTools.SyvozaException(My.Resources.ErrorErreurDeMiseAJourDuBonDeLivraison, ex)
            End Try
        End If
    End Sub

    Protected Overrides Function SaveDataChanges() As Boolean
        ' The pointed flag can only be raised here, never cleared: it becomes true if it already
        ' was, or if the checkbox is visible and checked.
        Me.IsPointe = Me.IsPointe OrElse (Me.chkPointe.Visible AndAlso Me.chkPointe.Checked)

        Try
            gTxMgr.StartTransaction()

            ' A false result from the base save rolls back everything done in the transaction and
            ' is passed on to the caller.
            If Not MyBase.SaveDataChanges() Then
                gTxMgr.RollbackTransaction()
                Return False
            End If

            gTxMgr.CommitTransaction()

            Return True
        Catch ex As Exception
            gTxMgr.RollbackTransaction()
            ' Exceptions roll back and are rethrown wrapped, so callers see one error type.
            Throw New cTools.SyvozaException(My.Resources.ErrorErreurDeMiseAJourDuBonDeLivraison, ex)
        End Try
    End Function

    Protected Overrides Function GetNumBon() As String
        ' Numbers the note with the standard scheme, from the source store id and the destination
        ' id.
        Return Utils.CalculateNumBon(TypeNumerotationBon.StandardBon, CType(Me.dvBon.Item(0)("idMag"), Integer), Me.idDest)
    End Function

    Protected Overrides Sub UpdateStocks()
        MyBase.UpdateStocks()

        ' Mise à jour des stocks
        cToolsBon.DoAddStockFromBL(Me.idBon, True, Me.IsPointe, True, False)
    End Sub

    Protected Overrides Sub UpdateStats()
        MyBase.UpdateStats()

        ' Mise à jour du stat ach...
        slCommun.SqlUtils.ExecSimpleProc("AddStatAFromBL", "idBL", Me.idBon, "sortieStock", True, "applyMagDest", Me.IsPointe)

        ' Mise à jour du stat valo...
        If Utils.CanUsePR AndAlso CType(Me.dvBon(0)("idMag"), Integer) = gIdDepot Then
            slCommun.SqlUtils.ExecSimpleProc("AddStatVFromBL", "idBL", Me.IdBon, "sortieStock", True)
        End If
    End Sub

    #Region "Impression du ticket"

    Protected Overrides Sub ProcessPrintGrid()
        ' Stations set to print retrocession tickets get the ticket layout instead of the base
        ' grid print.
        If MyPoste.PrintRetroTicket Then
            Me.PrintTicketRetro()
        Else
            MyBase.ProcessPrintGrid()
        End If
    End Sub

    Protected Overrides Sub PrepareHeaders()
        MyBase.PrepareHeaders()
        ' Extra header cells are filled only for a retrocession printed with gross purchase
        ' prices: the margin in cell (0,1) if it is visible, and the global margin and gain in row
        ' 1 when HasPAExp is set.
        If Me.typeDeBon = TypeBon.RetroProd AndAlso Not Me.printOpt Is Nothing AndAlso Me.printOpt.printPABrut Then
            If Me.tbMarge.Visible Then
                Me.headerTable.Cells(0, 1).Text = My.Resources.TxtMarge + CType(Me.tbMarge.Value, String)
            End If

            If Me.HasPAExp Then
                Me.headerTable.Cells(1, 0).Text = My.Resources.TxtMargeGlobale + CType(Me.lblMargeGlobale.Value, String)
                Me.headerTable.Cells(1, 1).Text = My.Resources.TxtGainGlobal + Me.lblGainGlobal.Text
            End If
        End If
    End Sub

    Private Sub PrintTicketRetro()
        If Utils.UseFiscalPrinter() Then
            ' A fiscal printer cannot print notes, so the user is warned and nothing is printed.
            SyvozaMessage.Show(My.Resources.ImpressionDeBonsNonSupportéeSurUneImprimanteFiscale, My.Resources.TitleAttention)
            Return
        End If
        ' Number of blank lines between ticket blocks.
        Const lfCount As Integer = 1

        ' On commence par imprimer l'entete
        Dim ticket As New cTicketPrinter()
        Try
            ' If the printer did not open, the error is shown and the Finally block still disposes
            ' it.
            If Not ticket.IsOpen Then
                cTicketPrinter.DisplayPrinterError()
                Return
            End If

            Dim gainTotal As Decimal

            ' On imprime l'entete...
            Try
                ticket.PrintLn(String.Format(My.Resources.TxtFormatLe0_Date, Me.lblDate.Text), TicketLineMode.Bold Or TicketLineMode.AutoBreak)
                ticket.LineFeed(lfCount)

                With Me.sourceInfo
                    ' Affichage des infos magasin / fournisseur
                    'Ses infos (colle à gauche)
                    If .nom.Length Then ticket.PrintLn(.nom, TicketLineMode.Bold)
                    If .societe.Length Then ticket.PrintLn(.societe, TicketLineMode.Bold)
                    If .adress.Length Then ticket.PrintLn(.adress)
                    If .adress2.Length Then ticket.PrintLn(.adress2)
                    If (.codeP & .ville).Length Then ticket.PrintLn(.codeP & " " & .ville)
                    If .pays.Length Then ticket.PrintLn(.pays)
                    If .tel.Length Then ticket.PrintLn(.tel)
                    If .fax.Length Then ticket.PrintLn(.fax)
                    If .eMail.Length Then ticket.PrintLn(.eMail)
                End With
                ticket.LineFeed(lfCount)

                If typeDeBon = TypeBon.LivraisonInterne OrElse typeDeBon = TypeBon.RetroProd Then
                    With Me.destInfo
                        Dim lgn As Integer
                        Dim space As New StringBuilder

                        ' Destination lines are pushed right: the padding is 40 minus the longest
                        ' field, capped at 30. A longest field of 18 gives 22 spaces; one of 35 is
                        ' capped, gives 10 spaces and runs past column 40. The postcode test
                        ' includes the joining space.
                        lgn = Math.Max(.nom.Length, .societe.Length)
                        lgn = Math.Max(lgn, .adress.Length)
                        lgn = Math.Max(lgn, .adress2.Length)
                        lgn = Math.Max(lgn, (.codeP + " " + .ville).Length)
                        lgn = Math.Max(lgn, .pays.Length)
                        lgn = 40 - Math.Min(30, lgn)
                        space.Append(" "c, lgn)

                        ' Ses infos (justifiés à droite)
                        If .nom.Length Then ticket.PrintLn(space.ToString & .nom, TicketLineMode.Bold)
                        If .societe.Length Then ticket.PrintLn(space.ToString & .societe, TicketLineMode.Bold)
                        If .adress.Length Then ticket.PrintLn(space.ToString & .adress)
                        If .adress2.Length Then ticket.PrintLn(space.ToString & .adress2)
                        If (.codeP + .ville).Length Then ticket.PrintLn(space.ToString & .codeP + " " + .ville)
                        If .pays.Length Then ticket.PrintLn(space.ToString & .pays)
                    End With
                    ticket.LineFeed(lfCount)
                End If

                ' Ensuite on imprime le type de retro + N°
                If Me.AutoPrint Then
                    If Me.IsPointe Then
                        ticket.PrintLn(My.Resources.TxtCreationDuStockSur, TicketLineMode.NormalText Or TicketLineMode.InverseText)
                        If Now.ToShortDateString() <> CType(Me.lblDate.Value, String) Then
                            ticket.PrintLn(String.Format(My.Resources.TxtFormatBonDeRetrocessionN0Du1, Me.tbNum.Text, CType(Me.lblDate.Value, String)))
                        Else
                            ticket.PrintLn(My.Resources.TxtFormatBonDeRetrocessionN + Me.tbNum.Text)
                        End If
                    Else
                        ticket.PrintLn(String.Format(My.Resources.TxtFormatBonDe0N1, Me.typeBonText, Me.tbNum.Text))
                        ticket.LineFeed(1)
                        If typeDeBon = TypeBon.RetroProd Then
                            ticket.PrintLn(My.Resources.TxtCreationDuStockAEffectuer, TicketLineMode.NormalText Or TicketLineMode.InverseText)
                        End If
                    End If
                Else
                    ' Manual printing shows only the note kind and number.
                    ticket.PrintLn(String.Format(My.Resources.TxtFormatBonDe0N1, Me.typeBonText, Me.tbNum.Text))
                End If

                ticket.LineFeed(lfCount)

                ' On imprime la liste des articles
                If gGlobalOptions.UseEANFourn Then
                    ' The column header matches the line layout chosen below.
                    ticket.PrintLn(My.Resources.TxtREFDESIGNATIONQTE, TicketLineMode.FontB Or TicketLineMode.Bold)
                Else
                    ticket.PrintLn(My.Resources.TxtREFDESIGNATIONQTEBis, TicketLineMode.FontB Or TicketLineMode.Bold)
                End If

                ' Reader columns as used here: 0 is an Int64 reference, 1 and 2 are strings (EAN
                ' and designation), and 3 is a decimal amount.
                Using exec As New cProcExec("ListBLLinesForTicketPrint")
                    Dim r As SqlDataReader

                    exec.AddParam("id", Me.IdBon)

                    r = exec.ExecReader()

                    If gGlobalOptions.UseEANFourn Then
                        While r.Read
                            ' Widths 13+1+22+1+3 make 40 characters; values longer than their
                            ' width are not cut and shift the rest of the line.
                            ticket.PrintLn(String.Format("{0,-13} {1,-22} {2,3}", r.GetString(1), r.GetString(2), r.GetDecimal(3)))
                            ' gainTotal adds up column 3, the same value printed in the last
                            ' column of each line.
                            gainTotal += r.GetDecimal(3)
                        End While
                    Else
                        While r.Read
                            ' The internal reference layout is 6+1+29+1+3, also 40 characters.
                            ticket.PrintLn(String.Format("{0,-6} {1,-29} {2,3}", r.GetInt64(0).ToString(), r.GetString(2), r.GetDecimal(3)))
                            gainTotal += r.GetDecimal(3)
                        End While
                    End If
                    r.Close()
                    r = Nothing
                End Using
                ticket.LineFeed(lfCount)

                ' On rappelle le gain global
                ticket.PrintLn(String.Format(My.Resources.TxtTOTAL03, gainTotal), TicketLineMode.Bold)
                ticket.EndTicket()
            Catch ex As Exception
                ' Print errors are shown to the user and not rethrown.
                SyvozaMessage.Show(ex.Message, My.Resources.TitleAttention)
            End Try
        Finally
            ' on release le ticket printer
            If ticket IsNot Nothing Then
                ' The printer is released whether printing succeeded, failed or returned early.
                ticket.Dispose()
            End If
        End Try
    End Sub

    #End Region

    Private Sub btChangeDest_Click(sender As Object, e As EventArgs) Handles btChangeDest.Click
        ChangeDest()
    End Sub

    Private Sub frmDetailBLInterne_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' F6 acts like the destination button, but only while that button is both enabled and
        ' visible.
        If e.KeyCode = Keys.F6 AndAlso Me.btChangeDest.Enabled AndAlso Me.btChangeDest.Visible Then
            ChangeDest()
        End If
    End Sub

    Private Sub frmDetailBLInterne_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        ' Enter moves focus between the observations and margin boxes in both directions, and is
        ' marked handled so it goes no further; Enter in any other control is left alone.
        If CType(e.KeyChar, String) = vbCr Then
            If Me.ActiveControl Is tbObs Then
                Me.ActiveControl = Me.tbMarge
                e.Handled = True
            ElseIf Me.ActiveControl Is Me.tbMarge Then
                Me.ActiveControl = Me.tbObs
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub btChanges_Click(sender As Object, e As EventArgs) Handles btChanges.Click
        Using changes As New frmDetailChanges
            ' The change-request dialog gets the note id; the status is refreshed on OK and again
            ' below whatever the result.
            If changes.ShowDialog(Me.IdBon) = System.Windows.Forms.DialogResult.OK Then
                RefreshChangeStatus()
            End If
        End Using

        RefreshChangeStatus()
    End Sub

    Private Sub btChangeMarge_Click(sender As Object, e As EventArgs) Handles btChangeMarge.Click
        ChangeMarge()
    End Sub

    Protected Overrides Sub SaveDialogOptions()
        MyBase.SaveDialogOptions()

        ' Saves both checkbox states per dialog.
        gDialogOptMgr.SetOption(Me, Me.chkAffichageDesPrixDachatExpediteur)
        gDialogOptMgr.SetOption(Me, Me.chkPointe)
    End Sub

    Protected Overrides Sub LoadDialogOptions()
        MyBase.LoadDialogOptions()

        ' Toujours coché par défaut pour l'instant
        gDialogOptMgr.GetOption(Me, Me.chkPointe, True)
        If Utils.CanViewPA Then
            ' The sender purchase-price option is restored only for users allowed to see purchase
            ' prices, with its current state as the default; otherwise the checkbox is hidden.
            gDialogOptMgr.GetOption(Me, Me.chkAffichageDesPrixDachatExpediteur, Me.chkAffichageDesPrixDachatExpediteur.Checked)
        Else
            Me.chkAffichageDesPrixDachatExpediteur.Visible = False
        End If
    End Sub
End Class
