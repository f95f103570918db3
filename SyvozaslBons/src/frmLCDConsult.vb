' Shows a consultation dialog for the lines of one model in a document, built on frmLigComDetail.
' Callers store the store ids and the discount coefficient through SetInfo, and the inherited
' SetMode must set typeDeBon first: ShowDialog takes the title, the icon and the display-mode list
' from it, and throws for any type it does not list. ShowDialog then loads the grid
' UcCTLBonConsult1 and the article detail panel, and shows the form modally. When the grid reports
' rejected quantities or missing stock, lblMissingArt shows a message; the next edit or a click on
' the label hides it.
Imports Syvoza.slBase
Imports Syvoza.slCommun.Utils
Imports Syvoza.slCommun.defs
Imports Syvoza.slTools.cTools
Imports Syvoza.slStVt
Imports Syvoza.slStVt.defs

Public Class frmLCDConsult
    Inherits frmLigComDetail

    ''' <summary>
    ''' Store ids set by SetInfo. idDest reaches the grid only for BRC documents, but on a checkout
    ''' post it still decides whether destination stock is hidden.
    ''' </summary>
    Private idSource As Integer
    Private idDest As Integer
    ''' <summary>
    ''' Passed unchanged to the grid's SetData when the dialog opens.
    ''' </summary>
    Private coefRemiseMarge As Double
    Private _isPointe As Boolean

    Public Sub New()
        InitializeComponent()
        Me.C1Sizer1.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.Proportional
    End Sub

    ''' <summary>
    ''' Only ShowDialog reads these values, so this must be called before it.
    ''' </summary>
    Public Sub SetInfo(ByVal idSource As Integer, ByVal idDest As Integer, ByVal coefRemise As Double)
        Me.idSource = idSource
        Me.idDest = idDest
        coefRemiseMarge = coefRemise
    End Sub

    ''' <summary>
    ''' NoChangeRequest and IsPointe are copied into the grid here, so set them before calling. The
    ''' grid first receives its data, mode, store info, flags and display mode, and only then
    ''' RefreshCtrl.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal idBon As Integer, ByVal idMod As Integer, ByVal idCoul As Integer) As DialogResult

        Me.idBon = idBon
        Me.idMod = idMod

        ' Both members are set before DataSource. The combo then shows "Value", and the base
        ' form's OnDisplayModeChange can cast SelectedValue, which is the ID, to a CTLDisplayMode.
        cbDisplayType.DisplayMember = "Value"
        cbDisplayType.ValueMember = "ID"

        Select Case typeDeBon
            Case TypeBon.BC
                windowsTitle = My.Resources.TitleDetailLigneDeCommande
                SetIcon(My.Resources.BC_Rech_16)
            Case TypeBon.BL
                windowsTitle = My.Resources.TitleDetailLigneDeLivraison
                SetIcon(My.Resources.BL_Rech_16)
            Case TypeBon.VP, TypeBon.VPI, TypeBon.VPA
                windowsTitle = My.Resources.TitleDetailLigneDeLivraison
                SetIcon(My.Resources.BL_Rech_16)
            Case TypeBon.BR
                windowsTitle = My.Resources.TitleDetailLigneDeRetour
                SetIcon(My.Resources.BR_Rech_16)
            Case TypeBon.BI
                windowsTitle = My.Resources.TitleDetailLigneDeCreationDeStock
                SetIcon(My.Resources.BI_CreaStock_16)
            Case TypeBon.BRC
                windowsTitle = My.Resources.TitleDetailLigneDeBonDeRetrocession
                SetIcon(My.Resources.BI_Rech_16)
            Case TypeBon.FI
                windowsTitle = My.Resources.TitleDetailLigneDeSortieDeStock
                SetIcon(My.Resources.BI_SortieStock_16)
            Case TypeBon.BLC
                windowsTitle = My.Resources.TitleDetailLigneDeBonsDeLivraisonClient
                SetIcon(My.Resources.BL_Rech_16)
            Case TypeBon.BRCC
                windowsTitle = My.Resources.TitleDetailLigneDeBonsDeRetourClient
                SetIcon(My.Resources.BR_Rech_16)
            Case TypeBon.BCCL
                windowsTitle = My.Resources.TitleDetailLigneDeBonsDeCommandeClient
                SetIcon(My.Resources.BC_Rech_16)
            Case TypeBon.BCI
                windowsTitle = My.Resources.TitleDetailLigneDeBonsDeCommandeInterne
                SetIcon(My.Resources.BCI_Base_16)
            Case Else
                ' The message shows both the type's name and its numeric value.
                Throw New SyvozaException(String.Format(My.Resources.ErrorTypeDeBon01NonTraite, typeDeBon, CInt(typeDeBon)))
        End Select

        ' Order documents use the extended lists, others the plain ones. Users without CanViewPA
        ' always get the caisse list. With CanViewPA, client documents get the slStVt.defs caisse
        ' list and all other documents get the general list.
        If ModeCommande Then
            If CanViewPA() Then
                If slBase.Utils.IsBonClient(typeDeBon) Then
                    cbDisplayType.DataSource = slStVt.defs.extendedDisplayModesCaisse
                Else
                    cbDisplayType.DataSource = extendedDisplayModes
                End If
            Else
                cbDisplayType.DataSource = extendedDisplayModesCaisse
            End If
        Else
            If CanViewPA() Then
                If slBase.Utils.IsBonClient(typeDeBon) Then
                    cbDisplayType.DataSource = slStVt.defs.displayModesCaisse
                Else
                    cbDisplayType.DataSource = displayModes
                End If
            Else
                cbDisplayType.DataSource = displayModesCaisse
            End If
        End If

        Me.lblMissingArt.Visible = False

        ' ucBon is WithEvents in the base form. This assignment hooks the base handlers
        ' (selection, F8, Escape) to this grid. It happens after the combo is bound, so the grid
        ' receives the display mode once, explicitly, at the ChangeDisplayMode call below.
        ucBon = UcCTLBonConsult1

        UcCTLBonConsult1.SetData(idBon, idMod, coefRemiseMarge, idCoul)
        UcCTLBonConsult1.SetModeBon(typeDeBon, modeVisu)

        UcCTLBonConsult1.NoChangeRequest = Me.NoChangeRequest
        ' Only retrocession documents pass a destination store; every other type passes 0.
        If typeDeBon = TypeBon.BRC Then
            UcCTLBonConsult1.SetMagInfo(idSource, idDest)
        Else
            UcCTLBonConsult1.SetMagInfo(idSource, 0)
        End If
        UcCTLBonConsult1.IsPointe = Me.IsPointe
        UcCTLBonConsult1.ChangeDisplayMode(currentDisplayMode, False)
        Dim res As DialogResult
        UcCTLBonConsult1.RefreshCtrl()

        ucDetArtBon1.SetMode(typeDeBon)
        ' On a checkout post, a stock column is hidden when its store is not the post's own store
        ' and gMagSelector has no name for it. For example, when idSource equals MyPoste.IdMag,
        ' source stock stays visible.
        If MyPoste.IsCaisse Then
            If idSource <> MyPoste.IdMag AndAlso gMagSelector.ElemName(idSource) Is Nothing Then
                ucDetArtBon1.HideStockExp()
            End If

            If idDest <> MyPoste.IdMag AndAlso gMagSelector.ElemName(idDest) Is Nothing Then
                ucDetArtBon1.HideStockDest()
            End If
        End If
        ucDetArtBon1.SetModelData(idMod)

        ' Gives the grid a starting selection before the modal loop begins.
        Me.UcCTLBonConsult1.SelectFirstCell()

        res = MyBase.ShowDialog()

        Return res

    End Function

    Property IsPointe() As Boolean
        Get
            Return _isPointe
        End Get
        Set(ByVal value As Boolean)
            _isPointe = value
        End Set
    End Property

    ''' <summary>
    ''' True only when the grid reports exactly 1; any other value gives False.
    ''' </summary>
    Public ReadOnly Property UpdateStockStat() As Boolean
        Get
            Return UcCTLBonConsult1.UpdateStockStat = 1
        End Get
    End Property

    ''' <summary>
    ''' The cast expects the consultation grid's element type; any other gridElem throws
    ''' InvalidCastException.
    ''' </summary>
    Protected Overrides Sub SetDataSelection(ByVal elem As gridElem)
        ucDetArtBon1.RefreshData( _
            CType(elem, gridElemBonConsult))
    End Sub

    Private Sub CanceledReferences(ByVal sender As Object, _
                                   ByVal e As CanceledRefEventArgs) _
                                   Handles UcCTLBonConsult1.CanceledReferences

        ' e.Canceled is the number of lines left unchanged. A count of 1 uses the singular
        ' message; any other count is formatted into the plural message.
        Beep()
        If e.Canceled = 1 Then
            Me.lblMissingArt.Text = My.Resources.ErrorUneQuantiteNAPasEteModifieeCarLaQuantiteRecueSerait
        Else
            Me.lblMissingArt.Text = String.Format(My.Resources.ErrorQuantitesNOntPasEteModifieesCarLaQuantiteRecueSerait, e.Canceled)
        End If
        Me.lblMissingArt.Visible = True
    End Sub

    Private Sub NotEnoughStock(ByVal sender As Object, ByVal e As NotEnoughStockEventArgs) Handles UcCTLBonConsult1.NotEnoughStock
        Beep()
        ' e.Missing is the shortage count, handled the same way: singular text for 1, formatted
        ' text otherwise.
        If e.Missing = 1 Then
            Me.lblMissingArt.Text = My.Resources.TxtIlManque1ArticleEnStockPourEffectuerCetteOperation
        Else
            Me.lblMissingArt.Text = String.Format(My.Resources.TxtFormatIlManque0ArticlesEnStockPourEffectuerCetteOperation, e.Missing)
        End If
        Me.lblMissingArt.Visible = True
    End Sub

    ''' <summary>
    ''' Any successful edit clears the last warning.
    ''' </summary>
    Private Sub AfterEdit(ByVal sender As Object, ByVal e As EventArgs) Handles UcCTLBonConsult1.AfterEdit
        Me.lblMissingArt.Visible = False
    End Sub

    Private Sub lblMissingArt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblMissingArt.Click
        Me.lblMissingArt.Visible = False
    End Sub

End Class
