' Prepares an order and voucher entry dialog for one voucher type. ShowDialog first stores the
' type in typeDeBon, because every mode property at the end of the class is read from it. It then
' sets the icon, access level and help page, checks rights, and picks the sender and destinations.
' How it picks them depends on whether the post is central. It then sizes one recap list per
' destination, binds either the order or the delivery data views, and only then shows the form.
' Cancelling any step returns Abort without the form appearing.
Imports System
Imports Syvoza.slCommun
Imports Syvoza.slBase
Imports Syvoza.slTools

Partial Public Class frmCommande
    Inherits Syvoza.slBase.frmBaseDlg

    Protected Friend WithEvents Label1 As System.Windows.Forms.Label
    Protected Friend WithEvents lblTPAExp As System.Windows.Forms.Label
    Protected Friend WithEvents lblTotalPAExp As C1.Win.C1Input.C1Label
    Protected Friend WithEvents lblTMarge As System.Windows.Forms.Label
    Protected Friend WithEvents lblMarge As C1.Win.C1Input.C1Label

#Region "Membres"

    ''' <summary>
    ''' Disposed in Dispose only on the disposing path, and only when the designer's components
    ''' container exists.
    ''' </summary>
    Private newArtMgr As New cNewArtMgr
    Private PAPVModHash As New Hashtable
    Private stocksUpdated As Boolean = False
    Private statsUpdated As Boolean = False
    Private modeRetro As TypeRetro = TypeRetro.aucune
    Private margeRetro As Double = -1

#End Region

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' The base class is always disposed last, whether or not disposing is set.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
                newArtMgr.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Set after InitializeComponent because C1Sizer1 is created there.
        C1Sizer1.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.Grid
    End Sub

#End Region

#Region "Initialisation pour saisie"

    ''' <summary>
    ''' Returns Abort, without showing the form, when any of these is refused or cancelled: the
    ''' rights check, a store or client selector, the retro check, InitDisplay or the supplier
    ''' choice. Otherwise it returns the base ShowDialog result.
    ''' </summary>
    Public Function ShowDialog(ByVal bonType As Syvoza.slBase.TypeBon) As DialogResult
        typeDeBon = bonType

        'test droit utilisateur
        Select Case typeDeBon
            Case TypeBon.Commande
                Me.SetIcon(My.Resources.BC_Mod_16)
                Me.HelpIndex = HelpPage.Commande_Saisie
            Case TypeBon.Livraison
                Me.SetIcon(My.Resources.BL_Mod_16)
                Me.RequiredAccess = UserAccess.Livraison
                Me.HelpIndex = HelpPage.Commande_Saisie
            Case TypeBon.Retour
                Me.SetIcon(My.Resources.BR_Mod_16)
                Me.RequiredAccess = UserAccess.SaisieBCL
                Me.HelpIndex = HelpPage.Commande_Saisie
            Case TypeBon.Sortie
                Me.SetIcon(My.Resources.Fact_Mod_16)
                Me.RequiredAccess = UserAccess.Livraison
                Me.HelpIndex = HelpPage.Commande_Saisie
            Case TypeBon.CommandeInterne
                Me.SetIcon(My.Resources.BI_Mod_16)
                Me.RequiredAccess = UserAccess.SaisieBCL
            Case TypeBon.SortieInternePourVente
                Me.RequiredAccess = UserAccess.Livraison
                Me.SetIcon(My.Resources.BCI_Mod_16)
            Case TypeBon.SortieInternePourCreation
                Me.RequiredAccess = UserAccess.SaisieBCL
                Me.SetIcon(My.Resources.BC_Mod_16)
            Case TypeBon.LivraisonInterne
                Me.SetIcon(My.Resources.BL_Mod_16)
                Me.RequiredAccess = UserAccess.SaisieBCL
            Case TypeBon.RetourInterne
                Me.SetIcon(My.Resources.BR_Mod_16)
                Me.RequiredAccess = UserAccess.Livraison
            Case TypeBon.CreationStock
                Me.SetIcon(My.Resources.BI_CreaStock_16)
                Me.RequiredAccess = UserAccess.Livraison
            Case TypeBon.SortieStock
                Me.SetIcon(My.Resources.BI_SortieStock_16)
                Me.RequiredAccess = UserAccess.Reception
            Case TypeBon.SortieInterneMagasin     'creation vente , choix client
                Me.SetIcon(My.Resources.Fact_Mod_16)
                Me.RequiredAccess = UserAccess.SaisieBCL
            Case Else
                Throw New cTools.SyvozaException("Type de bon inconnu " & CType(typeDeBon, Integer))
        End Select

        If slBase.defs.MyPoste.IsCaisse Then
            Me.RevertToOldLevel = True
        End If

        ' Runs after the Select, so the RequiredAccess chosen for this voucher type is already
        ' set.
        If Not CheckRights(False) Then Return DialogResult.Abort

        ' destCount set in this block sizes recapList and decides whether the multi-destination
        ' panel is shown.
        If slBase.defs.MyPoste.IsCentral Then
            Select Case typeDeBon
                Case TypeBon.Sortie, TypeBon.Retour, TypeBon.CreationStock
                    ' Only the destination store is chosen here; idExp keeps its current value.
                    If Not gMagSelector.SelectOneElem(Nothing, -1, My.Resources.TxtMagasinBis) Then Return DialogResult.Abort
                    destCount = 1
                Case TypeBon.SortieStock
                    If Not gMagSelector.SelectOneElem(Nothing, -1, My.Resources.TxtMagasinBis) Then Return DialogResult.Abort
                    ' For a stock exit, the selected store is also the sender.
                    idExp = gMagSelector.SelectedElemId
                    destCount = 1

                Case TypeBon.CommandeInterne
                    Dim expName As String = Nothing

                    ' The depot is the default sender, and it is passed to the selector so it can
                    ' be preselected.
                    idExp = gIdDepot
                    If Not gMagSelector.SelectOneElem(expName, idExp, My.Resources.TxtMagasinExpediteur) _
                        Then Return DialogResult.Abort
                    Me.lblFournT.Text = expName

                    If Not gMagSelector.SelectMultiElem(My.Resources.TxtMagasinsDestinataires, idExp) Then Return DialogResult.Abort
                    ' For example, choosing three stores gives destCount 3, three recap lists and
                    ' a visible store list.
                    destCount = gMagSelector.SelectedElemCount

                    If Not Utils.CanCreateCommandeInterne(gMagSelector.SelectedElemList) Then Return DialogResult.Abort
                    FillRetroInfo()

                ' Same flow as CommandeInterne: a single sender, several destination stores, then
                ' the retro check.
                Case TypeBon.SortieInternePourVente
                    Dim expName As String = Nothing

                    idExp = gIdDepot
                    If Not gMagSelector.SelectOneElem(expName, idExp, My.Resources.TxtMagasinExpediteur) _
                        Then Return DialogResult.Abort
                    Me.lblFournT.Text = expName

                    If Not gMagSelector.SelectMultiElem(My.Resources.TxtMagasinsDestinataires, idExp) Then Return DialogResult.Abort
                    destCount = gMagSelector.SelectedElemCount

                    If Not Utils.CanCreateCommandeInterne(gMagSelector.SelectedElemList) Then Return DialogResult.Abort
                    FillRetroInfo()

                ' The depot is the fixed sender, and exactly one client is chosen as destination.
                Case TypeBon.LivraisonInterne, TypeBon.SortieInternePourCreation, TypeBon.SortieInterneMagasin
                    idExp = gIdDepot
                    Me.lblFournT.Text = gMagSelector.ElemName(idExp)

                    If Not gClientSelector.SelectOneElem(My.Resources.TxtClients) Then Return DialogResult.Abort

                    destCount = 1
                    FillRetroInfo()

                Case TypeBon.RetourInterne
                    idExp = gIdDepot
                    Me.lblFournT.Text = gMagSelector.ElemName(idExp)

                    ' The supplier caption is relabelled, because for an internal return the
                    ' chosen client is the sending side.
                    Me.lblFourn.Text = My.Resources.ButtonDestinataire
                    If Not gClientSelector.SelectOneElem(Nothing, -1, My.Resources.TxtClientExpediteur) Then Return DialogResult.Abort

                    destCount = 1
                    FillRetroInfo()

                Case Else

                    ' Other types let several stores be selected, with idExp passed to the
                    ' selector.
                    If Not gMagSelector.SelectMultiElem(My.Resources.TxtMagasins, idExp) Then Return DialogResult.Abort
                    destCount = gMagSelector.SelectedElemCount
            End Select
        Else
            ' On a non-central post, the post's own store is always involved, and destCount is
            ' forced to 1 after the internal-creation check.
            Select Case typeDeBon
                Case TypeBon.SortieStock
                    idExp = slBase.defs.MyPoste.IdMag
                    gMagSelector.MonoSelection = slBase.defs.MyPoste.IdMag

                Case TypeBon.SortieInternePourVente
                    Dim expName As String = Nothing

                    idExp = gIdDepot
                    ' The post's own store is passed as an extra argument to the sender selection,
                    ' then made the single destination.
                    If Not gMagSelector.SelectOneElem(expName, idExp, My.Resources.TxtMagasinExpediteur, slBase.defs.MyPoste.IdMag _
                        ) Then Return DialogResult.Abort
                    Me.lblFournT.Text = expName
                    gMagSelector.MonoSelection = slBase.defs.MyPoste.IdMag
                    FillRetroInfo()

                Case TypeBon.CommandeInterne
                    idExp = slBase.defs.MyPoste.IdMag
                    ' Here the post's store is the sender, and one destination store is picked.
                    If Not gMagSelector.SelectOneElem(Nothing, -1, My.Resources.TxtMagasinDestinataire) Then _
                        Return DialogResult.Abort
                    FillRetroInfo()

                Case Else
                    gMagSelector.MonoSelection = slBase.defs.MyPoste.IdMag
            End Select
            'test droit à créer en interne
            If Not Utils.CanCreateCommandeInterne(slBase.defs.MyPoste.IdMag) Then Return DialogResult.Abort
            destCount = 1
        End If

        ' The dates start at the current time, and the entry, bottom and control panels stay
        ' hidden until later steps show them.
        lblQtt.CustomFormat = gGlobalOptions.QttStringFormat

        dtpDate.Value = Now
        dtpDateLivr.Value = Now
        dtpDateRegl.Value = Now
        UcSaisieArt2.Visible = False
        If ClientMode Then UcSaisieArt2.ClientMode()
        pnBas.Visible = False
        ucCTLBon1.Visible = False

        ' StoredInCommandeTable decides which data set and views the rest of the form edits: order
        ' tables or delivery tables.
        If StoredInCommandeTable Then
            DSSaisie = DSSaisieBC
            dvBon = dvBonCommande
            dvLigneBon = dvLigneCom
        Else
            DSSaisie = DSSaisieBL
            dvBon = dvBonLivr
            dvLigneBon = dvLigneLivr
        End If

        'Infos recap : - quantité et prix annexe divers pour un article
        ReDim recapList(destCount - 1)
        Dim i As Integer
        ' Indices run from 0 to destCount - 1, so with one destination the array holds a single
        ' ArrayList.
        For i = 0 To destCount - 1
            recapList(i) = New ArrayList()
        Next

        SetRecapGrid()

        ' Discounts are initialised only for client-type vouchers.
        If ClientMode Then InitRemise()

        ' With several destinations, the list box is bound to the client selection or the store
        ' selection, and per-destination totals replace the sender totals. With one destination,
        ' its name goes into lblMagT.
        If destCount > 1 Then
            pnMag.Visible = True
            lbMagasins.DisplayMember = "raison_sociale"
            lbMagasins.ValueMember = "id"
            Dim dvElem As C1.Data.C1DataView
            If ClientMode Then
                dvElem = gClientSelector.SelectedElemList
            Else
                dvElem = gMagSelector.SelectedElemList
            End If
            lbMagasins.DataSource = dvElem

            pnTotaux.Visible = True
            pnTotauxExp.Visible = False
            lblMagT.Visible = False
            lblMag.Visible = False
        Else
            pnMag.Visible = False
            pnTotaux.Visible = False
            If ClientMode Then
                lblMagT.Text = gClientSelector.SelectedElemName
            Else
                lblMagT.Text = gMagSelector.SelectedElemName
            End If
        End If

        ' A failed display initialisation aborts before the window opens.
        If Not InitDisplay() Then Return DialogResult.Abort

        dtpDate.Select()

        ' The supplier is chosen last and overwrites idExp. On a central post, Sortie and Retour
        ' therefore pick a store first and then a supplier.
        If SingleFournMode Then
            DSFourn.Fill()
            Using frm As New slCommun.frmCombo
                If frm.ShowDialog(My.Resources.TxtSelectionDuFournisseur, dvFourn, "raison_sociale", "id") = Windows.Forms.DialogResult.OK Then
                    ' ResultValue is cast to Integer, so the combo's value member "id" must hold
                    ' an integer.
                    idExp = CType(frm.ResultValue, Integer)
                    Me.lblFournT.Text = frm.Result
                Else
                    Return Windows.Forms.DialogResult.Abort
                End If
            End Using
        End If

        Return MyBase.ShowDialog()
    End Function

#End Region

#Region "Propriétés type de bon."

    ''' <summary>
    ''' True when Utils classes the type as stored in the order tables. This picks DSSaisieBC over
    ''' DSSaisieBL.
    ''' </summary>
    Private ReadOnly Property StoredInCommandeTable() As Boolean
        Get
            Return Utils.IsTypeBonCommande(typeDeBon)
        End Get
    End Property

    ''' <summary>
    ''' Types that prompt for a single supplier before the form opens.
    ''' </summary>
    Private ReadOnly Property SingleFournMode() As Boolean
        Get
            Return typeDeBon = TypeBon.Commande OrElse typeDeBon = TypeBon.LivraisonExterne OrElse _
               typeDeBon = TypeBon.Sortie OrElse typeDeBon = TypeBon.Retour OrElse _
               typeDeBon = TypeBon.Livraison
        End Get
    End Property

    ''' <summary>
    ''' Types treated as taking goods out of stock, including returns and every internal exit type.
    ''' </summary>
    Private ReadOnly Property SortieStockMode() As Boolean
        Get
            Return typeDeBon = TypeBon.Retour OrElse typeDeBon = TypeBon.CommandeInterne OrElse typeDeBon = TypeBon.SortieInternePourVente _
                OrElse typeDeBon = TypeBon.LivraisonInterne OrElse typeDeBon = TypeBon.SortieStock OrElse _
                typeDeBon = TypeBon.SortieInternePourCreation OrElse typeDeBon = TypeBon.SortieInterneMagasin
        End Get
    End Property

    ''' <summary>
    ''' Adds SortieInterneMagasin to the types Utils classes as client vouchers. This switches the
    ''' selectors, list binding and discount setup to clients.
    ''' </summary>
    Private ReadOnly Property ClientMode() As Boolean
        Get
            Return Utils.IsTypeBonClient(typeDeBon) OrElse typeDeBon = TypeBon.SortieInterneMagasin
        End Get
    End Property

    ''' <summary>
    ''' Only the two types that choose several destinations on a central post. FillRetroInfo is also
    ''' called for other internal types in ShowDialog.
    ''' </summary>
    Private ReadOnly Property RetroMode() As Boolean
        Get
            Return typeDeBon = TypeBon.CommandeInterne OrElse typeDeBon = TypeBon.SortieInternePourVente
        End Get
    End Property

    ''' <summary>
    ''' Types for which the sender store's stock information is relevant.
    ''' </summary>
    Private ReadOnly Property ShowStockMagExpInfo() As Boolean
        Get
            Return typeDeBon = TypeBon.CommandeInterne OrElse typeDeBon = TypeBon.SortieStock OrElse typeDeBon = TypeBon.SortieInternePourVente
        End Get
    End Property

    Private ReadOnly Property UsePrixRevente() As Boolean
        Get
            ' Resale prices apply in retro or client mode.
            Return RetroMode OrElse ClientMode
        End Get
    End Property

    Private ReadOnly Property CanPointe() As Boolean
        Get
            ' Marking is allowed only for internal orders entered on the central post.
            Return typeDeBon = TypeBon.CommandeInterne AndAlso slBase.defs.MyPoste.IsCentral
        End Get
    End Property

#End Region

End Class
