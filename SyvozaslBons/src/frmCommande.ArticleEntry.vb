' Handles the order dialog's article-entry events, stock-shortage warnings, data-load filters and
' saved checkbox options. Events from the model filter and the order-line control are passed on to
' helper methods and to the article-entry control. A stock warning appears in a label that is
' hidden again after an edit or a click on it. The BeforeFill handlers narrow the supplier and
' article loads using form state read at fill time.
Imports Syvoza.slBase
Imports Syvoza.slStVt
Imports Syvoza.slCommun
Imports Syvoza.slConnect
Imports C1.Data

Partial Public Class frmCommande
    Inherits frmBaseDlg

#Region "constantes"
    ''' <summary>
    ''' Members count up from sel = 0, so lastCol is 8, the number of members before it.
    ''' </summary>
    Private Enum coldefRecap
        sel = 0
        qte
        designation
        puSansRemise
        puAvecRemise
        totAvecRemise
        totExp
        marge
        lastCol
    End Enum
#End Region
    ''' <summary>
    ''' Plain holder with public fields; the quantity is Decimal while prices and totals are Double.
    ''' </summary>
    Private Class ligneRecap
        Public idfourn As Integer
        Public idMod As Integer
        Public idGam As Integer
        Public qtt As Decimal
        Public desc As String
        Public puSansRemise As Double
        Public totAvecRemise As Double
        Public totExp As Double
    End Class
#Region "variables"
#End Region
#Region "gestion des lignes récap"
    Private Sub btDelLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDelLine.Click
        DeleteRecapLines()
    End Sub

#End Region
#Region "saisie article"
    Private Sub model_Execute(ByVal sender As System.Object, ByVal e As StartEnterModelEventArgs) Handles modelFilter.StartEnterModel
        StartModelEdit(e.idFourn, e.idMod, e.idGam, e.filterCoul)
    End Sub

    Private Sub modelFilter_CreateModel(ByVal sender As Object, ByVal e As CreateModelEventArgs) Handles modelFilter.CreateModel
        CreateModel(e.IdSCat, e.Modname)
    End Sub

    Private Sub ucCTLBon1_SelectionData(ByVal sender As Object, ByVal e As SelectionDataEventArgs) Handles ucCTLBon1.SelectionData
        Me.UcSaisieArt2.RefreshData(e.elem)
    End Sub

    Private Sub ucCTLBon1_CleanSelectionData(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucCTLBon1.CleanSelectionData
        Me.UcSaisieArt2.CleanData()
    End Sub
#End Region

#Region "tests stocks"
    Private Sub NotEnoughStock(ByVal sender As Object, ByVal e As NotEnoughStockEventArgs) Handles ucCTLBon1.NotEnoughStock
        Beep()
        ' Exactly one missing article gets the singular message; any other count, zero included,
        ' is formatted into the plural message, so 3 shows that text with 3 inserted.
        If e.missing = 1 Then
            Me.lblMissingArt.Text = My.Resources.TxtArticleNAPuEtreAjouteAuBonFauteDeStocksSuffisants
        Else
            Me.lblMissingArt.Text = String.Format(My.Resources.TxtFormatArticlesNOntPuEtreAjoutesAuBonFauteDeStocksSuffisants, e.missing)
        End If

        Me.lblMissingArt.Visible = True
    End Sub

    '19/11/2007
    Private Sub AfterEdit(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucCTLBon1.AfterEdit
        ' Any edit of the lines clears the previous shortage warning, so it only ever reflects the
        ' latest attempt.
        Me.lblMissingArt.Visible = False
    End Sub

    '19/12/2007 Disparition du warning portant sur les articles non disponibles dans ce mode ou non dispo dans le mag
    Private Sub lblMissingArt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblMissingArt.Click
        Me.lblMissingArt.Visible = False
    End Sub
#End Region
#Region "Chargement des onglets"
    Private Sub DSFourn_BeforeFill(ByVal sender As Object, ByVal e As C1.Data.FillEventArgs) Handles DSFourn.BeforeFill
        ' The concatenation yields the filter "type=1"; the second condition drops the row with id
        ' 0.
        e.Filter.Add(New C1.Data.FilterCondition(Me.DSFourn, Me.dvFourn.TableViewName, "type=" & 1))
        e.Filter.Add(New C1.Data.FilterCondition(Me.DSFourn, Me.dvFourn.TableViewName, "id<>0"))
    End Sub
    Private Sub DSSaisieBon_BeforeFill(ByVal sender As Object, ByVal e As C1.Data.FillEventArgs) Handles DSSaisieBon.BeforeFill
        ' idCurMod is read when the fill runs, so it must be set before the data set is filled.
        e.Filter.Add(New C1.Data.FilterCondition(Me.DSSaisieBon, Me.dvArtMod2.TableViewName, "idMod=" & idCurMod))
        e.Filter.Add(New C1.Data.FilterCondition(Me.DSSaisieBon, Me.dvArtMod2.TableViewName, "article.visible = 1"))
        ' In client mode only the idExp location is loaded; otherwise the locations are those
        ' listed in filtermag for the current user id.
        If ClientMode Then
            e.Filter.Add(New C1.Data.FilterCondition(Me.DSSaisieBon, Me.dvArtMod2.TableViewName, "idMag =" & idExp))
        Else
            e.Filter.Add(New C1.Data.FilterCondition(Me.DSSaisieBon, Me.dvArtMod2.TableViewName, "idMag IN (SELECT id FROM filtermag WHERE uid =" & gDBConfigMgr.userId & ")"))
        End If
        ' The retro view is filtered, for the same model and the idExp location, only when the
        ' extra stock info is shown.
        If Me.ShowStockMagExpInfo Then
            e.Filter.Add(New C1.Data.FilterCondition(Me.DSSaisieBon, Me.dvArtModRetro.TableViewName, "idMod=" & idCurMod))
            e.Filter.Add(New C1.Data.FilterCondition(Me.DSSaisieBon, Me.dvArtModRetro.TableViewName, "idMag=" & idExp))
        End If
    End Sub
#End Region

#Region "load/save dialog options"
    Protected Overrides Sub SaveDialogOptions()
        gDialogOptMgr.SetOption(Me, chkEtiq)
        gDialogOptMgr.SetOption(Me, chkPrintBon)
        gDialogOptMgr.SetOption(Me, chkPointe)
    End Sub

    Protected Overrides Sub LoadDialogOptions()
        ' chkEtiq falls back to its current checked state, while the other two default to checked;
        ' the same three boxes are saved above.
        gDialogOptMgr.GetOption(Me, chkEtiq, chkEtiq.Checked)
        gDialogOptMgr.GetOption(Me, chkPrintBon, True)
        gDialogOptMgr.GetOption(Me, chkPointe, True)
    End Sub

#End Region

End Class
