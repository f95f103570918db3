' Sets up a barcode-driven slip-entry dialog for one of several slip types (TypeBon) and chooses
' the stores or partners involved before the form is shown. ShowDialog records the type, sets the
' required access and icon, checks rights and prepares the grid. It then runs one of InitCLR,
' InitRetro, InitCrea or InitClient to fix IdMag and IdDest, and only after that builds the
' article lookup procedure and the model-entry helper. The Init routines also fill shared state
' used by the rest of the class: typeBL, typeBonText, updateStockColis, retroInfo and the header
' labels. On Load, control visibility follows the slip type, and a slip set aside earlier in a
' per-type XML file can be reloaded or deleted.
Imports Syvoza.slBase
Imports Syvoza.slConnect
Imports System.Collections.Generic
Imports C1.Win.C1FlexGrid
Imports Syvoza.slTools
Imports Syvoza.slcommun
Imports Syvoza.slStock
Imports C1.Win.C1Input

Partial Public Class frmSaisieCB
    Inherits frmBaseDlg

    Dim errorList As String = ""
    Dim printCanceled As Boolean = False
    ''' <summary>
    ''' Stays 0 unless an Init routine finds the depot (gIdDepot) on one side of the movement;
    ''' InitRetro can set it from either the sender or the destination.
    ''' </summary>
    Dim updateStockColis As Integer = 0 '-1 si sortie, +1 si arrivée
    Dim typeDeBon As TypeBon
    Dim stocksUpdated As Boolean = False
    Dim statsUpdated As Boolean = False
    Private lstColis As New Dictionary(Of Int64, Int32)


    ''' <summary>
    ''' The sizer mode is set after InitializeComponent because the sizer control only exists once
    ''' the designer code has run.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        C1Sizer1.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.Grid
    End Sub


    ''' <summary>
    ''' Also releases the two stored-procedure objects built during initialisation. Each is
    ''' null-checked because prStockArt is created only by InitRetro for types other than
    ''' BonSortieStockDiff, and prArt only once ShowDialog reaches InitArtProc.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
                If Not prArt Is Nothing Then
                    prArt.Dispose()
                End If
                If Not prStockArt Is Nothing Then
                    prStockArt.Dispose()
                End If

            End If
        End If
        MyBase.Dispose(disposing)
    End Sub


    ''' <summary>
    ''' One set-aside file per slip type, in the application folder. CStr on the enum gives its
    ''' numeric value, so a type whose value is 3 maps to "&lt;startup folder&gt;\3.xml".
    ''' </summary>
    Private ReadOnly Property SaveTempFileName As String
        Get
            Return Application.StartupPath & "\" & CStr(typeDeBon) & ".xml"
        End Get
    End Property

    ''' <summary>
    ''' Steps run in a fixed order. The type is set first because InitGrid reads _isDorsatecBLC.
    ''' RequiredAccess is set before CheckRights. InitArtProc and the model-entry helper come after
    ''' the Init* call because they use the IdMag and IdDest it chooses. Returns Abort, without
    ''' showing the form, when rights fail or a selection is cancelled.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal typeBon As TypeBon) As DialogResult
        typeDeBon = typeBon
        ' True only when the database is configured for Dorsatec and the slip is a client delivery
        ' (BLC); InitGrid uses it to show columns 19 and 20.
        _isDorsatecBLC = (gDBConfigMgr.IsDorsatec AndAlso typeDeBon = TypeBon.BonLivDorsatecBLC)
        ' Totals, number and IdBon are cleared on every call so nothing from an earlier slip
        ' carries into this one.
        SuccessfullySaved = False
        TotalBon = 0
        QteBon = 0
        tbNum.Text = ""
        Me.IdBon = 0

        dtpDate.Value = Now
        dtpDateLivr.Value = Now
        ' BonCommande sets no RequiredAccess here, so it is checked against whatever value the
        ' property already holds.
        Select Case typeDeBon
            Case TypeBon.BonCommande
                SetIcon(My.Resources.BC_CodeBarre_16)
            Case TypeBon.BonLiv
                RequiredAccess = UserAccess.Stocks
                SetIcon(My.Resources.BL_CodeBarre_16)
            Case TypeBon.BonReception
                RequiredAccess = UserAccess.Reception
                SetIcon(My.Resources.BR_CodeBarre_16)
            Case TypeBon.BonInterne
                RequiredAccess = UserAccess.Stocks
                Me.RevertToOldLevel = True
                SetIcon(My.Resources.BCI_CodeBarre_16)
            Case TypeBon.BonRetro
                Me.RequiredAccess = UserAccess.Reception
                RevertToOldLevel = True
                ' For retrocession slips, column 3 shows the resale price instead of the purchase
                ' price.
                fgSaisie.Cols(3).Caption = My.Resources.ButtonPrixRevente
                SetIcon(My.Resources.BI_CodeBarre_16)
            Case TypeBon.BonStockDiff
                RequiredAccess = UserAccess.Stocks
                RevertToOldLevel = True
                SetIcon(My.Resources.BI_CreaStockCB_16)
            Case TypeBon.BonSortieStockDiff
                RequiredAccess = UserAccess.SortieStockDiff
                RevertToOldLevel = True
                SetIcon(My.Resources.BI_SortieStockCB_16)
            Case TypeBon.BonCommandeDorsatecCLI
                RequiredAccess = UserAccess.Reception
                SetIcon(My.Resources.BC_CodeBarre_16)
            Case TypeBon.BonLivDorsatecBLC
                RequiredAccess = UserAccess.Reception
                SetIcon(My.Resources.BL_CodeBarre_16)
            Case TypeBon.BonRetourDorsatecRetourC
                RequiredAccess = UserAccess.Stocks
                SetIcon(My.Resources.BR_CodeBarre_16)
            Case Else
                ' An unknown type fails here, before any rights check or grid setup.
                Throw New cTools.SyvozaException("Type de bon inconnu " & typeBon)
        End Select

        If Not CheckRights(False) Then
            Return DialogResult.Abort
        End If
        Dim res As Boolean
        InitGrid()
        ClearError()
        tbRemise.Value = 0

        ' Each Init routine returns False when the user cancels one of its selection dialogs or,
        ' in InitRetro, when rights on the destination are refused.
        Select Case typeDeBon
            Case TypeBon.BonCommande, TypeBon.BonLiv, TypeBon.BonReception
                res = InitCLR()
            Case TypeBon.BonRetro, TypeBon.BonSortieStockDiff, TypeBon.BonInterne
                res = InitRetro()
            Case TypeBon.BonStockDiff
                res = InitCrea()
            Case TypeBon.BonLivDorsatecBLC, TypeBon.BonCommandeDorsatecCLI, TypeBon.BonRetourDorsatecRetourC
                ' Client slips relabel column 3 the same way as retrocession slips.
                fgSaisie.Cols(3).Caption = My.Resources.ButtonPrixRevente
                res = InitClient()
        End Select
        If Not res Then
            Me.Close()
            Return DialogResult.Abort
        End If

        ' typeBonText is only known at this point because the Init routine just set it.
        Me.Text = String.Format(My.Resources.TxtFormatSaisieDe0, typeBonText)
        ' Must follow the Init routine: the article procedure is bound to the final IdMag and the
        ' helper to IdMag and IdDest.
        InitArtProc()
        InitAssistanceSaisieModele()

        ' The base ShowDialog raises Load, so frmSaisieCB_Load always sees the type and the stores
        ' already chosen.
        Return MyBase.ShowDialog()
    End Function

    Private Sub frmSaisieCB_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Me.DesignMode Then
            Return
        End If

        InitInterface()
        ' With no CodeFileName this is manual entry, so a slip set aside earlier for this type can
        ' be offered; with a file, the set-aside button is hidden and the file is loaded instead.
        If CodeFileName Is Nothing Then
            If My.Computer.FileSystem.FileExists(SaveTempFileName) Then
                Using dlg As New frmMessageBox()
                    dlg.CancelText = My.Resources.LblEffacer
                    ' Yes reloads the file if CheckReprise accepts it; Cancel, relabelled as
                    ' Erase, deletes it; No leaves it on disk for a later session.
                    Select Case dlg.ShowDialog(My.Resources.TxtUnBonAPrecedemmentEteMisDeCote & vbCrLf & My.Resources.TxtVoulezVousLeRecharger, My.Resources.TitleSaisieDeBon, SyvozaMessageBoxButtons.YesNoCancel,
                                               MessageBoxIcon.Question)
                        Case Windows.Forms.DialogResult.Yes
                            If CheckReprise() Then
                                Reprise()
                                _usingTempFile = True 'pour ne pas effacer le fichier temporaire en cas d'annulation
                            Else
                                ' A rejected reload jumps to the No branch, which does nothing, so
                                ' the file is kept rather than deleted.
                                GoTo case2
                            End If
                        Case Windows.Forms.DialogResult.Cancel
                            Try
                                ' A failed delete is ignored so the form still opens.
                                My.Computer.FileSystem.DeleteFile(SaveTempFileName)
                            Catch ex As Exception
                            End Try
                        Case Windows.Forms.DialogResult.No
case2:
                            'rien à faire
                    End Select
                End Using
            End If
        Else
            btSaveTemp.Visible = False
        End If
        If Not (CodeFileName Is Nothing) Then
            LoadFile()
            ' With AutoValidation, the loaded slip is saved at once through SaveBonTemporaire.
            If AutoValidation Then
                SaveBonTemporaire()
            End If
        End If

    End Sub

    Private Sub InitGrid()
        ' Rows left over from an earlier slip are dropped, leaving two rows.
        fgSaisie.Rows.Count = 2
        ' Columns 5 to 20 start hidden. Only the Dorsatec BLC case shows 19 and 20 again.
        For i = 5 To 20
            fgSaisie.Cols(i).Visible = False
        Next
        If _isDorsatecBLC Then
            fgSaisie.Cols(19).Visible = True
            fgSaisie.Cols(20).Visible = True
        End If
        ' Columns 3 and 4 are alternatives: a till station hides 3 and shows 4 read-only, any
        ' other station hides 4.
        If MyPoste.IsCaisse Then
            fgSaisie.Cols(3).Visible = False
            fgSaisie.Cols(4).AllowEditing = False
        Else
            fgSaisie.Cols(4).Visible = False
        End If
        ' Column 3 is also hidden for users who may not see purchase prices, whatever the station
        ' type.
        If Not Utils.CanViewPA Then
            fgSaisie.Cols(3).Visible = False
        End If

        Select Case typeDeBon
            Case TypeBon.BonLivDorsatecBLC
            Case Else
        End Select
        ' Quantity columns 2, 13 and 14 all take the global quantity type and format, so decimal
        ' and whole-unit quantities display alike.
        fgSaisie.Cols(2).DataType = gGlobalOptions.QttType
        fgSaisie.Cols(2).Format = gGlobalOptions.QttStringFormat

        fgSaisie.Cols(13).DataType = gGlobalOptions.QttType
        fgSaisie.Cols(13).Format = gGlobalOptions.QttStringFormat

        fgSaisie.Cols(14).DataType = gGlobalOptions.QttType
        fgSaisie.Cols(14).Format = gGlobalOptions.QttStringFormat
        fgSaisie.AllowSorting = AllowSortingEnum.None
        ' Red style named "Colis", kept in colisStyle for use elsewhere in the class.
        colisStyle = fgSaisie.Styles.Add("Colis")
        colisStyle.ForeColor = Color.Red

    End Sub

    ''' <summary>
    ''' Runs from Load, after ShowDialog has set the type and the modes it reads.
    ''' </summary>
    Private Sub InitInterface()
        lblFournT.Visible = typeDeBon <> TypeBon.BonSortieStockDiff AndAlso typeDeBon <> TypeBon.BonStockDiff
        lblFourn.Visible = lblFournT.Visible
        ' AndAlso binds tighter than OrElse: a delivery slip always shows the number box, an order
        ' only when automatic order numbering is off.
        tbNum.Visible = typeDeBon = TypeBon.BonLiv OrElse typeDeBon = TypeBon.BonCommande AndAlso Not gGlobalOptions.AutoNumBC
        lblNum.Visible = tbNum.Visible
        tbRemise.Visible = typeDeBon = TypeBon.BonCommande OrElse typeDeBon = TypeBon.BonLiv OrElse ClientMode
        lblRemise.Visible = tbRemise.Visible
        UcModeRetrocession1.Visible = (RetroMode OrElse ClientMode) AndAlso MyPoste.IsCentral
        ' Supplier fields per article are shown only for slip types that are not supplier slips,
        ' and only when supplier display is allowed.
        lblFournArt.Visible = Not Utils.IsTypeBonFournisseur(typeDeBon) And slCommun.Utils.CanShowFourn()
        lblFournArtT.Visible = Me.lblFournArt.Visible
        lblStockDest.Visible = RetroMode
        lblStockDestT.Visible = lblStockDest.Visible
        lblPAExp.Visible = (typeDeBon = TypeBon.BonRetro OrElse typeDeBon = TypeBon.BonLivDorsatecBLC) AndAlso Utils.CanViewPA
        lblPAExpT.Visible = lblPAExp.Visible
        dtpDateLivr.Visible = CommandeMode
        lblDateLivr.Visible = dtpDateLivr.Visible

        chkPrintEtiq.Visible = CanPrintEtiq
        chkPointe.Visible = CanPointe
        ' Depends on column 3 visibility, which InitGrid has already set in ShowDialog before Load
        ' runs.
        chkSaisiePrix.Visible = MyPoste.IsCentral AndAlso fgSaisie.Cols(3).Visible AndAlso Utils.CanViewPA AndAlso Not (typeDeBon = TypeBon.BonSortieStockDiff)
        ' Internal orders put the delivery date where the discount box sits, since that box is
        ' hidden for this type unless ClientMode is on.
        If typeDeBon = TypeBon.BonInterne Then
            dtpDateLivr.Left = tbRemise.Left
            dtpDateLivr.Top = tbRemise.Top
            lblDateLivr.Left = lblRemise.Left
            lblDateLivr.Top = lblRemise.Top
        End If
    End Sub

    Protected Overrides Sub SetVisualStyle()
        MyBase.SetVisualStyle()
        ' Set after the base style so the error box blends with the form's background.
        rtbError.BackColor = BackColor
    End Sub


    ''' <summary>
    ''' Store comes from a selector on a central station when IdMag is not preset, otherwise from
    ''' the station itself; the supplier is then picked from the dvFourn combo unless IdDest is
    ''' preset.
    ''' </summary>
    Private Function InitCLR() As Boolean
        Dim nom As String = Nothing
        If MyPoste.IsCentral Then
            If IdMag = 0 Then
                If Not gMagSelector.SelectOneElem(nom, IdMag) Then
                    Return False
                End If
                lblMagT.Text = nom
            Else
                lblMagT.Text = gMagSelector.ElemName(IdMag)
            End If
        Else
            IdMag = MyPoste.IdMag
            lblMagT.Text = MyPoste.MagName
        End If
        DSFourn.Fill()
        If IdDest = 0 Then
            Using cmb As New frmCombo
                If cmb.ShowDialog(My.Resources.TxtSelectionDuFournisseur, dvFourn, "raison_sociale", "id") = Windows.Forms.DialogResult.OK Then
                    IdDest = cmb.ResultValue
                    lblFournT.Text = cmb.Result
                Else
                    Return False
                End If
            End Using

        Else
            ' With a preset IdDest, only the supplier name is read from fournmag.
            lblFournT.Text = SqlUtils.GetStringFromBase("select raison_sociale from fournmag  WITH (nolock) where id=" & IdDest)
        End If

        Select Case typeDeBon
            Case TypeBon.BonCommande
                typeBonText = My.Resources.TitleBonDeCommande
                ' DataView.Find searches the view's sort key, so this lookup relies on dvFourn
                ' being sorted by raison_sociale; the stored percentage is divided by 100, e.g. 15
                ' becomes 0.15.
                Dim i As Int32 = dvFourn.Find(lblFournT.Text)
                tbRemise.Value = CDbl(dvFourn(i).Item("remise")) / 100
            Case TypeBon.BonLiv
                typeBonText = My.Resources.TitleBonDeLivraison
                typeBL = TypeBonLivraison.bonLiv
                ' Only deliveries into the depot count as a parcel arrival; returns from the depot
                ' (below) count as an exit.
                If IdMag = gIdDepot Then updateStockColis = +1
                Dim i As Int32 = dvFourn.Find(lblFournT.Text)

                tbRemise.Value = CDbl(dvFourn(i).Item("remise")) / 100
            Case TypeBon.BonReception
                typeBonText = My.Resources.TitleBonDeRetour
                typeBL = TypeBonLivraison.bonRetour
                If IdMag = gIdDepot Then updateStockColis = -1
        End Select
        Return True
    End Function

    ''' <summary>
    ''' IdMag is the sending store and IdDest the receiving one; the labels are renamed to match
    ''' below.
    ''' </summary>
    Private Function InitRetro() As Boolean
        Dim nom As String = Nothing

        If MyPoste.IsCentral Then
            If IdMag = 0 Then
                ' On a central station the depot is the preselected sender when none is given.
                IdMag = gIdDepot
                If Not gMagSelector.SelectOneElem(nom, IdMag, My.Resources.TxtMagasinExpediteur, IdDest) Then
                    Return False
                End If
            Else
                nom = gMagSelector.ElemName(IdMag)
            End If

        Else
            ' On other stations only internal orders let the user choose the sender; other types
            ' send from the station's own store.
            If typeDeBon = TypeBon.BonInterne Then
                If IdMag = 0 Then
                    IdMag = gIdDepot
                    If Not gMagSelector.SelectOneElem(nom, IdMag, My.Resources.TxtMagasinExpediteur, MyPoste.IdMag) Then
                        Return False
                    End If
                Else
                    nom = gMagSelector.ElemName(IdMag)
                End If
            Else
                nom = MyPoste.MagName
                IdMag = MyPoste.IdMag
            End If

        End If
        lblMagT.Text = nom

        lblMag.Text = My.Resources.ButtonExpediteur & ":"
        lblFourn.Text = My.Resources.ButtonDestinataire & ":"

        Select Case typeDeBon
            Case TypeBon.BonSortieStockDiff
                typeBL = TypeBonLivraison.BonSortieStockDiff
                typeBonText = My.Resources.TitleBonDeSortieDeStock
                ' A stock exit has no other party, so the destination is the sending store itself.
                IdDest = IdMag
                If IdMag = gIdDepot Then updateStockColis = -1
            Case TypeBon.BonInterne
                typeBonText = My.Resources.TitleBonDeCommandeInterne
                ' On a till station an internal order always goes to the station's own store, with
                ' no selection.
                If MyPoste.IsCaisse Then
                    IdDest = MyPoste.IdMag
                    lblFournT.Text = MyPoste.MagName
                Else
                    If IdDest = 0 Then
                        If Not gMagSelector.SelectOneElem(nom, IdDest, My.Resources.TxtMagasinDestinataire, IdMag) Then
                            Return False
                        End If
                    Else
                        nom = gMagSelector.ElemName(IdDest)
                    End If
                    lblFournT.Text = nom
                End If
            Case TypeBon.BonRetro
                typeBL = TypeBonLivraison.BonRetro
                typeBonText = My.Resources.TitleBonDeRetrocession
                If IdDest = 0 Then
                    If Not gMagSelector.SelectOneElem(nom, IdDest, My.Resources.TxtMagasinDestinataire, IdMag) Then
                        Return False
                    End If
                Else
                    nom = gMagSelector.ElemName(IdDest)
                End If
                lblFournT.Text = nom
                ' Leaving the depot counts as an exit, arriving there as an arrival; between two
                ' other stores the value stays 0.
                If IdMag = gIdDepot Then
                    updateStockColis = -1
                ElseIf IdDest = gIdDepot Then
                    updateStockColis = +1
                End If
        End Select
        ' The destination must pass the internal-order rights check, or initialisation fails and
        ' the form is not shown.
        If Not Utils.CanCreateCommandeInterne(IdDest) Then
            Return False
        End If

        ' Stock lookups for these types run against the destination store; idArt starts at 0 and
        ' the three outputs start at 0.
        If typeDeBon <> TypeBon.BonSortieStockDiff Then
            prStockArt = New cProcExec("getStockArt")
            prStockArt.AddParam("idArt", CLng(0))
            prStockArt.AddParam("idMag", CInt(IdDest))
            prStockArt.AddParam("qtt", 0D, System.Data.ParameterDirection.Output)
            prStockArt.AddParam("PA", 0D, System.Data.ParameterDirection.Output)
            prStockArt.AddParam("PV", 0D, System.Data.ParameterDirection.Output)

            ' The retrocession mode control is set up only on a central station or when the depot
            ' is the sender.
            If MyPoste.IsCentral OrElse IdMag = gIdDepot Then
                retroInfo = New cRetroInfo(IdDest, False)
                UcModeRetrocession1.InitializeControl(DestType.MAGASIN)
                ' InitialTypeRetro of -1 means no preset. Automatique resolves to the
                ' destination's own mode from retroInfo, a margin preset also applies MargeRetro,
                ' and any preset locks the control.
                If Me.InitialTypeRetro <> -1 Then
                    If InitialTypeRetro = TypeRetro.Automatique Then
                        UcModeRetrocession1.SelectedTypeRetro = retroInfo.ModeRetro
                    Else
                        UcModeRetrocession1.SelectedTypeRetro = InitialTypeRetro
                    End If
                    If UcModeRetrocession1.SelectedTypeRetro = TypeRetro.Marge Then
                        UcModeRetrocession1.SetMarge(MargeRetro)
                    End If
                    UcModeRetrocession1.Enabled = False
                ElseIf IdDest = gIdDepot Then
                    ' Without a preset, a destination of gIdDepot selects mode value 2.
                    UcModeRetrocession1.SelectedTypeRetro = 2
                End If
            End If
        End If
        lblMotif.Text = My.Resources.LblMOtif

        Return True
    End Function

    ''' <summary>
    ''' Stock creation uses one store as both sender and destination; a central station always asks
    ''' for it, even when IdMag is already set.
    ''' </summary>
    Private Function InitCrea() As Boolean
        Dim nom As String = Nothing
        If MyPoste.IsCentral Then
            If Not gMagSelector.SelectOneElem(nom, IdMag, My.Resources.TxtMagasinDestinataire) Then
                Return False
            End If
            IdDest = IdMag
        Else
            IdMag = MyPoste.IdMag
            IdDest = MyPoste.IdMag
            nom = MyPoste.MagName
        End If
        lblFournT.Text = nom
        lblMagT.Text = nom

        typeBL = TypeBonLivraison.BonCreationDeStock
        typeBonText = My.Resources.TitleBonDeCreationDeStock
        lblMotif.Text = My.Resources.LblMOtif
        If IdMag = gIdDepot Then updateStockColis = +1
        Return True
    End Function


    ''' <summary>
    ''' Client slips always ship from the depot to a client chosen here; discount and retrocession
    ''' mode come from that client's retroInfo.
    ''' </summary>
    Private Function InitClient() As Boolean
        Dim nom As String = Nothing
        IdMag = gIdDepot
        lblMag.Text = My.Resources.LblDepot
        lblMagT.Text = gMagSelector.ElemName(IdMag)
        If Not gClientSelector.SelectOneElem(nom, IdDest) Then
            Return False
        End If
        lblFourn.Text = My.Resources.ButtonClient & ":"
        lblFournT.Text = nom
        retroInfo = New cRetroInfo(IdDest, True)
        UcModeRetrocession1.InitializeControl(DestType.CLIENT)
        UcModeRetrocession1.SelectedTypeRetro = retroInfo.ModeRetro

        Select Case typeDeBon
            Case TypeBon.BonLivDorsatecBLC
                typeBonText = My.Resources.TitleBonDeLivraisonClient
                typeBL = TypeBonLivraison.BonLivClient
                ' IdMag was set to gIdDepot above, so this test always holds here and in the
                ' return case.
                If IdMag = gIdDepot Then updateStockColis = -1
            ' Client orders set neither typeBL nor updateStockColis.
            Case TypeBon.BonCommandeDorsatecCLI
                typeBonText = My.Resources.TitleBonDeCommandeClient
            Case TypeBon.BonRetourDorsatecRetourC
                typeBonText = My.Resources.TitleBonDeRetourClient
                typeBL = TypeBonLivraison.BonRetoureClient
                If IdMag = gIdDepot Then updateStockColis = +1
        End Select
        ' Client discount is stored as a percentage, e.g. 10 becomes 0.1.
        tbRemise.Value = CDbl(retroInfo.Remise / 100)
        Return True
    End Function

    ''' <summary>
    ''' Bound to the final IdMag, so it must run after the Init routine. idArt and codeEAN are
    ''' InputOutput so an article can be found by either and both come back filled; the numbers
    ''' after string defaults are their maximum lengths.
    ''' </summary>
    Private Sub InitArtProc()
        'init prArt
        prArt = New cProcExec("GetArtInfo")
        prArt.AddParam("idMag", IdMag)
        prArt.AddParam("idArt", CLng(0), System.Data.ParameterDirection.InputOutput)
        prArt.AddParam("codeEAN", "", 15, System.Data.ParameterDirection.InputOutput)
        prArt.AddParam("qteStock", 0D, System.Data.ParameterDirection.Output)
        prArt.AddParam("pv", 0D, System.Data.ParameterDirection.Output)
        prArt.AddParam("pvs", 0D, System.Data.ParameterDirection.Output)
        prArt.AddParam("pam", 0D, System.Data.ParameterDirection.Output)
        prArt.AddParam("dernierPA", 0D, System.Data.ParameterDirection.Output)
        prArt.AddParam("idFourn", CInt(0), System.Data.ParameterDirection.Output)
        prArt.AddParam("nomFourn", "", 32, System.Data.ParameterDirection.Output)
        prArt.AddParam("idMod", CInt(0), System.Data.ParameterDirection.Output)
        prArt.AddParam("nomMod", "", 50, System.Data.ParameterDirection.Output)
        prArt.AddParam("nomSCat", "", 50, System.Data.ParameterDirection.Output)
        prArt.AddParam("idCat", CInt(0), System.Data.ParameterDirection.Output)
        prArt.AddParam("nomCat", "", 50, System.Data.ParameterDirection.Output)
        prArt.AddParam("couleur", "", 25, System.Data.ParameterDirection.Output)
        prArt.AddParam("taille", "", 10, System.Data.ParameterDirection.Output)
        prArt.AddParam("longueur", "", 10, System.Data.ParameterDirection.Output)
        prArt.AddParam("tva", 0D, System.Data.ParameterDirection.Output)
        prArt.AddParam("imageFile", "", 256, System.Data.ParameterDirection.Output)
        prArt.AddParam("obs", "", 255, System.Data.ParameterDirection.Output)

    End Sub

    Private Sub InitAssistanceSaisieModele()
        If MyPoste.AssistanceSaisieModeles Then
            ' Supplier slips pass IdDest, the supplier, to the helper; all other types pass 0.
            If (typeDeBon = TypeBon.BonCommande OrElse typeDeBon = TypeBon.BonLiv) Or typeDeBon = TypeBon.BonReception Then
                _assistSaisieModel = New cAssistSaisieModel(fgSaisie, 0, IdMag, IdDest)
            Else
                _assistSaisieModel = New cAssistSaisieModel(fgSaisie, 0, IdMag, 0)
            End If
        Else
            ' With no model-entry assistance, its column 0 is hidden.
            fgSaisie.Cols(0).Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Fits the grid on column 0, kept at least 80 wide, when the model column is shown, and on
    ''' column 5 otherwise.
    ''' </summary>
    Private Sub AdjustGrid()
        If fgSaisie.Cols(0).Visible Then
            Utils.AdjustGridOnCol(fgSaisie, 0)
            fgSaisie.Cols(0).Width = Math.Max(fgSaisie.Cols(0).Width, 80)
        Else
            Utils.AdjustGridOnCol(fgSaisie, 5)
        End If
    End Sub

End Class
