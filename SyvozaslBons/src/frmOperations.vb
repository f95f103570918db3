' Search screen for logged operations, listing them in a grid that the user can filter by
' operation type, open in detail, delete or export. The constructor supplies the column list and
' grid flags. InitializeDialog binds the type combo and, when MyPoste.IsCaisse is set, locks the
' store selector to the station's own store. PrepareGrid then adjusts column visibility, images
' and tooltips. ZoomGrid either opens a detail form itself or raises an event for the host to
' handle. DeleteSelection removes Logs rows under a temporarily raised access level and reruns the
' search, and ExportInvent sums inventory quantities per article before writing them out.
Imports C1.Win.C1FlexGrid
Imports Syvoza.slTools
Imports Syvoza.slBase
Imports Syvoza.slBons.EBons
Imports Syvoza.slCommun
Imports Syvoza.slConnect
Imports System.Linq
Imports System.Windows.Forms
Imports Syvoza.slBaseGrid
Imports System.Collections.Generic

''' -----------------------------------------------------------------------------
''' Project	 : slBons
''' Class	 : Bons.frmOperations
''' 
''' -----------------------------------------------------------------------------
''' <summary>
''' Ecran de recherche des operations
''' </summary>
''' <remarks>
''' </remarks>

Partial Public Class frmOperations
    Inherits Syvoza.slBaseGrid.frmBaseRech

    ''' <summary>
    ''' Each member is a grid column index and must stay in the same order as the entries of
    ''' _myColList; adding a column means editing both, with lastCol kept last.
    ''' </summary>
    Private Enum colDef
        sel
        lieu
        nomLieu
        dateOp
        operation
        magasin
        qte
        montant
        stocksUpdated
        statsUpdated
        id
        typeOp
        idOperation
        lastCol
    End Enum

    ''' <summary>
    ''' Thirteen descriptors, one per colDef member before lastCol. The three hidden numeric columns
    ''' carry the keys read by ZoomGrid, DeleteSelection and ExportInvent.
    ''' </summary>
    Private _myColList As New List(Of cGridColDesc) From {
        New cGridColDesc(My.Resources.ButtonSel, cGridColDesc.gridColType.ctCkBoxCheckVisible, 4),
        New cGridColDesc("", cGridColDesc.gridColType.ctStr),
        New cGridColDesc(My.Resources.ButtonPoste, cGridColDesc.gridColType.ctStr),
        New cGridColDesc(My.Resources.ButtonDate, cGridColDesc.gridColType.ctDateEu),
        New cGridColDesc(My.Resources.ButtonOperation, cGridColDesc.gridColType.ctStr),
        New cGridColDesc("Magasin", cGridColDesc.gridColType.ctStr),
        New cGridColDesc(My.Resources.ButtonQuantite, cGridColDesc.gridColType.ctNumber),
        New cGridColDesc(My.Resources.ButtonMontant, cGridColDesc.gridColType.ctFloat_2decim),
        New cGridColDesc(My.Resources.ButtonStocks, cGridColDesc.gridColType.ctCkBox),
        New cGridColDesc(My.Resources.ButtonStats, cGridColDesc.gridColType.ctCkBox),
        New cGridColDesc("id", cGridColDesc.gridColType.ctHiddenNumeric, 1),
        New cGridColDesc("typeOp", cGridColDesc.gridColType.ctHiddenNumeric, 1),
        New cGridColDesc("idOperation", cGridColDesc.gridColType.ctHiddenNumeric, 1)
    }
    ''' <summary>
    ''' Maps the lieu cell value ("C" or "M") to the image shown in that column; filled in
    ''' PrepareGrid.
    ''' </summary>
    Dim _imageMapTypePoste As New Hashtable

    Public Sub New()

        ' Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

        'Ajustement de la hauteur en fonction de la fenetre
        szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.VerticalFixed

        ' Grid editing is enabled and the total row is turned off before the column list is handed
        ' to the base search form.
        fgAllowEdit = True
        hasTotalRow = False

        ColList = _myColList

        If slBase.defs.MyPoste.IsCaisse Then
            RevertToOldLevel = True
        End If

    End Sub

    Protected Overrides Sub InitializeDialog()

        SetIcon(My.Resources.Operations_16)

        ' The store selector is hidden and reduced to a single selection fixed on the station's
        ' IdMag, so searches stay confined to that store. The selection mode is initialised before
        ' the id is set and stored.
        If slBase.defs.MyPoste.IsCaisse Then
            elemSel.Visible = False
            elemSel.SingleSelection = True
            elemSel.InitSelectionMode()
            elemSel.MonoSelectionId = slBase.defs.MyPoste.IdMag
            elemSel.StoreMonoSelection()
        End If

        ' Liste des types d'opération
        cbTypeOp.DisplayMember = "Value"
        cbTypeOp.ValueMember = "ID"
        ' DataSource is assigned after DisplayMember and ValueMember so the binding uses them; the
        ' "Toutes" entry carries -1 as its ID.
        cbTypeOp.DataSource = _lstTypeOp

        ' The base initialisation runs after the combo is bound.
        MyBase.InitializeDialog()

    End Sub

    Protected Overrides Sub PrepareGrid()
        MyBase.PrepareGrid()

        ' The amount column is hidden for users who may not view purchase prices.
        If Not Utils.CanViewPA() Then
            fgResult.Cols(colDef.montant).Visible = False
        End If

        'Remplissage des images poste
        _imageMapTypePoste.Add("C", My.Resources.DetailII_etiq)
        _imageMapTypePoste.Add("M", My.Resources.Caisse_256)
        fgResult.Cols(colDef.lieu).ImageMap = _imageMapTypePoste
        ' Lieu cells show only the mapped image, centred, with no text.
        fgResult.Cols(colDef.lieu).ImageAndText = False
        fgResult.Cols(colDef.lieu).ImageAlign = ImageAlignEnum.CenterCenter

        ' UserData holds the tooltip text that MouseEnterCell displays for these two columns.
        fgResult.Cols(colDef.stocksUpdated).UserData = My.Resources.TxtIndiqueSiLesStocksOntEteModifies
        fgResult.Cols(colDef.statsUpdated).UserData = My.Resources.TxtIndiqueSiLesStatistiquesOntEteModifies

        fgResult.Cols(colDef.stocksUpdated).Format = My.Resources.FormatingON_YesNo
        fgResult.Cols(colDef.statsUpdated).Format = My.Resources.FormatingON_YesNo

        ' The store column is shown only on a central station.
        fgResult.Cols(colDef.magasin).Visible = slBase.defs.MyPoste.IsCentral

    End Sub

    Protected Overrides Sub ZoomGrid(gridRow As Row)

        ' Rows with no operation type cannot be opened, so the user is told and nothing else
        ' happens.
        If gridRow(colDef.typeOp) Is Nothing Then
            SyvozaMessage.Show(My.Resources.TxtCetteLigneNEstPasAssocieeAvecUneOperation, My.Resources.TitleDetailDUneOperation)
            Exit Sub
        End If

        Dim myTypeOperation As TypeOperation = CInt(gridRow(colDef.typeOp))
        Dim myIdOperation As Integer = CInt(gridRow(colDef.idOperation))
        Select Case myTypeOperation

            Case TypeOperation.saBonCde

                ' The typeBon value returned by the stored procedure chooses the detail form;
                ' daNone means the order was not found.
                Dim myTypeBonCde As DestType = SqlUtils.ExecReturnProc("GetBCInfo", "idBon", myIdOperation, "typeBon", -1)

                Select Case myTypeBonCde

                    Case DestType.daNone

                        SyvozaMessage.Show(My.Resources.TxtLeBonDeCommandeAssocieACetteOperationNAPasEteTrouve, My.Resources.TitleDetailDUneOperation)
                        Exit Sub

                    Case DestType.daClient

                        Using myFrm As New frmDetailBC
                            myFrm.ShowDialog(myIdOperation, slBaseGrid.defs.AutoPrintMode.amNone)
                        End Using

                    Case DestType.daInterne

                        Using myFrm As New frmDetailBCInterne
                            myFrm.ShowDialog(myIdOperation, slBaseGrid.defs.AutoPrintMode.amNone)
                        End Using

                    ' Orders of this kind are not shown here; the host handles them through
                    ' ShowBonClient.
                    Case DestType.daPuVers
                        RaiseEvent ShowBonClient(Me, New ShowBonClientEventArgs(myTypeOperation, myIdOperation))

                End Select

            Case TypeOperation.saBonLiv

                Dim myTypeBonLiv As TypeBonLivraison = SqlUtils.ExecReturnProc("GetBLInfo", "idBon", myIdOperation, "typeBon", -1)

                Select Case myTypeBonLiv

                    Case TypeBonLivraison.saNone
                        SyvozaMessage.Show(My.Resources.TxtLeBonDeLivraisonOuDeRetourAssocieACetteOperationNAPas, My.Resources.TitleDetailDUneOperation)
                        Exit Sub

                    Case TypeBonLivraison.saLivVente, TypeBonLivraison.saLivAVide
                        Using myFrm As New frmDetailBL
                            myFrm.ShowDialog(myIdOperation, slBaseGrid.defs.AutoPrintMode.amNone)
                        End Using

                    ' Internal deliveries, departures, transfers and goods returns share the
                    ' internal delivery detail form.
                    Case _
                    TypeBonLivraison.saLivInterne,
                    TypeBonLivraison.saDepart,
                    TypeBonLivraison.saTransfertInterne,
                    TypeBonLivraison.saRetourMarchandise
                        Using myFrm As New frmDetailBLInterne
                            myFrm.ShowDialog(myIdOperation, slBaseGrid.defs.AutoPrintMode.amNone)
                        End Using

                    ' These delivery kinds are also passed to the host through ShowBonClient.
                    Case TypeBonLivraison.saBonLivCaisse, TypeBonLivraison.saBonRetourUC
                        RaiseEvent ShowBonClient(Me, New ShowBonClientEventArgs(myTypeOperation, myIdOperation))

                End Select

            Case TypeOperation.saFact

                Dim myTypeFact As Syvoza.slBase.TypeFact = SqlUtils.ExecReturnProc("GetFactInfo", "idBon", myIdOperation, "typeBon", -1)

                If myTypeFact <> TypeFact.saNone Then

                    ' The free flag comes from the operation text, e.g. "Facture libre" gives True
                    ' and "Facture" gives False.
                    RaiseEvent ShowFactureAvoir(Me, New ShowFactureAvoirEventArgs(myIdOperation, CStr(gridRow(colDef.operation)).Contains(" libre")))

                Else

                    SyvozaMessage.Show(My.Resources.TxtLaFactureOuLAvoirAssocieACetteOperationNAPasEteTrouve, My.Resources.TitleDetailDUneOperation)

                End If

            Case TypeOperation.saInvent

                RaiseEvent ShowInvent(Me, New ShowInventEventArgs(myIdOperation))

            Case Slbase.TypeOperation.saoperNone
                'Rien à faire pour l'instant

            Case TypeOperation.saAutomat
                ' The operation text and its id are passed to the host to show the automation log.
                RaiseEvent ShowAutomatisationLog(Me, New ShowAutomatisationLogEventArgs(gridRow(colDef.operation), gridRow(colDef.idOperation)))

        End Select

    End Sub

    ''' <summary>
    ''' Raised by ZoomGrid for operation kinds whose detail this form does not open itself.
    ''' </summary>
    Public Event ShowBonClient As EventHandler(Of ShowBonClientEventArgs)
    Public Event ShowFactureAvoir As EventHandler(Of ShowFactureAvoirEventArgs)
    Public Event ShowInvent As EventHandler(Of ShowInventEventArgs)
    Public Event ShowAutomatisationLog As EventHandler(Of ShowAutomatisationLogEventArgs)

    Protected Overrides Sub PrepareHeaders()
        SetDefaultHeaderTable(ucDateSel)
    End Sub

    Private Sub DeleteSelection()

        ' The current level is saved so the Finally block can restore it after a possible raise to
        ' levConstruct.
        Dim myAccess As AccessLevel = slBase.defs.gAccessRights.GetLevel
        Try

        ' ChangeLevel is tried only when the user lacks levConstruct; if both checks fail, an
        ' access error is shown.
        If slBase.defs.gAccessRights.HasLevel(slBase.AccessLevel.levConstruct) OrElse slBase.defs.gAccessRights.ChangeLevel(slBase.AccessLevel.levConstruct) Then

            Dim myCpt As Integer = CountCheckedRows()
            Dim myMsg As String

            ' With no checked row, nothing is asked or deleted.
            If myCpt = 0 Then
                ' Pas de sélection -> Do Nothing
            Else
                If myCpt = 1 Then
                    myMsg = My.Resources.TxtVoulezVousReellementSupprimerLaLigneSelectionnee
                Else
                    myMsg = String.Format(My.Resources.TxtVoulezVousReellementSupprimerLes0LignesSelectionnees, myCpt)
                End If
                If SyvozaMessage.Show(myMsg, My.Resources.TitleConfirmation, slTools.SyvozaMessageBoxButtons.slYesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                    Using myDC As New dcBonsDataContext(slConnect.defs.gDBConfigMgr.cxString)

                        ' Checked fiscal closing and purge rows are skipped without notice.
                        ' First() throws if no Logs row has the id, and then nothing is submitted.
                        For Each le As Row In CheckedRows()
                            If CInt(le(colDef.typeOp)) <> slBase.TypeOperation.saClotureFiscale AndAlso CInt(le(colDef.typeOp)) <> slBase.TypeOperation.saPurge Then
                                myDC.Logs.DeleteOnSubmit(myDC.Logs.Where(Function(l) l.id = CInt(le(colDef.id))).First())
                            End If
                        Next

                        ' All deletions go in one SubmitChanges, after which the search reruns so
                        ' the grid drops the removed rows.
                        myDC.SubmitChanges()

                        ProcessStartSearch()

                    End Using
                End If
            End If

        Else

            SyvozaMessage.Show(My.Resources.DroitsDAccèsInsuffisants, My.Resources.ErreurDAccès, slTools.SyvozaMessageBoxButtons.slOk, MessageBoxIcon.Hand)

        End If

        Finally
        ' Runs even when the deletion throws, so the user never keeps the raised level.
        slBase.defs.gAccessRights.ChangeLevel(myAccess)
        End Try

    End Sub

    Protected Overrides Sub MouseEnterCell(row As Integer, col As Integer)
        ' The tooltip follows the column under the mouse, using text stored in its UserData.
        If col >= 0 AndAlso row >= 0 AndAlso row <= fgResult.Rows.Count Then
            tTip.SetToolTip(fgResult, CStr(fgResult.Cols(col).UserData))
        End If
    End Sub

    Private Sub btDelete_Click(sender As Object, e As EventArgs) Handles btDelete.Click
        DeleteSelection()
    End Sub

    Private Sub frmOperations_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' F2 is a keyboard shortcut for the same deletion as the delete button.
        If e.KeyCode = Keys.F2 Then
            DeleteSelection()
        End If
    End Sub

    Private Sub cbTypeOp_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbTypeOp.SelectedIndexChanged
        ' The export button appears only while the inventory filter is selected; "Toutes" (-1)
        ' hides it.
        btExportInvent.Visible = (CInt(cbTypeOp.SelectedValue) = slBase.TypeOperation.saInvent)
    End Sub

    Private Sub btExportInvent_Click(sender As Object, e As EventArgs) Handles btExportInvent.Click
        ExportInvent()
    End Sub

    Dim _filterBeginOperation As String = ""

    Public Property FilterBeginOperation As String
        Get
            Return _filterBeginOperation
        End Get
        Set(ByVal value As String)
            _filterBeginOperation = value
        End Set
    End Property

    'Init dropdown lists
    Private _lstTypeOp() As ListItem = {
                New ListItem("Toutes", -1),
                New ListItem("Commandes", slBase.TypeOperation.saBonCde),
                New ListItem("Livraisons", slBase.TypeOperation.saBonLiv),
                New ListItem("Factures", slBase.TypeOperation.saFact),
                New ListItem("Inventaires", slBase.TypeOperation.saInvent),
                New ListItem("Purges", slBase.TypeOperation.saPurge),
                New ListItem("Synchro caisses", slBase.TypeOperation.saSynchro),
                New ListItem("Impression", slBase.TypeOperation.saPrint),
                New ListItem("Clôture fiscale", slBase.TypeOperation.saClotureFiscale),
                New ListItem("Automatisations", slBase.TypeOperation.saAutomat),
                New ListItem("Autres", slBase.TypeOperation.saoperNone)
                }

    ''' <summary>
    ''' Writes the articles and quantities of the checked inventories to a file in the
    ''' inventory format of the station (or of the global options).
    ''' </summary>
    Private Sub ExportInvent()
        ' A SortedList keyed by article id, so the exported table is ordered by article.
        Dim artTable As New SortedList

        For Each r As Row In CheckedRows()
            ' Only checked inventory rows are read; other checked rows are ignored.
            If r(colDef.typeOp) Is Nothing OrElse CInt(r(colDef.typeOp)) <> slBase.TypeOperation.saInvent Then Continue For
            Using p As New cProcExec("InventGetLog")
                p.AddParam("idLog", CInt(r(colDef.idOperation)))
                Using dr As SqlClient.SqlDataReader = p.ExecReader()
                    While dr.Read()
                        ' Reader columns: 0 article id, 1 quantity. An article in several
                        ' inventories adds up.
                        Dim idArt As Long = dr.GetInt64(0)
                        ' Quantities add up across inventories: 3 for an article in one and 5 in
                        ' another give 8. CInt rounds each decimal quantity to even, so 2.5
                        ' becomes 2 and 3.5 becomes 4.
                        artTable(idArt) = CInt(If(artTable.Contains(idArt), artTable(idArt), 0)) + CInt(dr.GetDecimal(1))
                    End While
                End Using
            End Using
        Next
        ' If no article was found, no file is written and the user is told.
        If artTable.Count = 0 Then
            SyvozaMessage.Show(My.Resources.TxtAucunBonNAEteSelectionnePourCetteOperation, My.Resources.ExportInventaires)
            Exit Sub
        End If
        ' cFormatInventaire writes the table and is disposed once the export ends.
        Using f As New cFormatInventaire
            f.ExportTable(artTable)
        End Using
    End Sub

End Class
