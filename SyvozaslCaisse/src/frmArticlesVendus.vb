Imports Syvoza.slCommun.cGridColDesc

Imports Syvoza.slBase.defs
Imports Syvoza.slCommun
Imports Syvoza.slCommun.defs
Imports C1.Data
Imports Syvoza.slTools
Imports Syvoza.slConnect

''' <summary>
''' Liste des articles vendus par les magasins choisis sur la période: les lignes de ticket des
''' caisses de ces jours (la vue CaisseListeArt de l'édition de caisse), sans les lignes des ventes
''' modifiées depuis ou annulées.
''' </summary>
Public Class frmArticlesVendus
    Inherits Syvoza.slBaseGrid.frmBaseRech

    Private tr As CBaseTrace = CBaseTrace.GetTracePtr
    Private idCaisses As New List(Of Integer)

    ''' <summary>
    ''' Values index the grid columns, so their order must match myColList.
    ''' </summary>
    Private Enum coldef
        heure
        idArt
        fourn
        model
        cat
        coul
        taille
        quantite
        PV
        remise
        vendeur
        lastCol
    End Enum

    Public Sub New()
        ' Cet appel est requis par le concepteur Windows Form.
        InitializeComponent()
        ' Set after InitializeComponent, which leaves the sizer at None.
        Me.szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.Grid
        Me.ColList = myColList
        fgAllowEdit = False
        ' A till station sees its own store only and searches on open.
        If MyPoste.IsCaisse Then
            AutoSearch = True
        End If
    End Sub

    Private myColList As New List(Of cGridColDesc) From {
        New cGridColDesc(My.Resources.TxtDate, gridColType.DateTime),
        New cGridColDesc(My.Resources.TxtCodeBarre, gridColType.gcLong),
        New cGridColDesc("Fournisseur", gridColType.text),
        New cGridColDesc("Modèle", gridColType.text),
        New cGridColDesc("Catégorie", gridColType.text),
        New cGridColDesc("Couleur", gridColType.text),
        New cGridColDesc("Taille", gridColType.text),
        New cGridColDesc(My.Resources.TxtQuantite, gridColType.Decimal, 2),
        New cGridColDesc(My.Resources.TxtMontant, gridColType.curr, 2),
        New cGridColDesc("Remise", gridColType.curr, 2),
        New cGridColDesc(My.Resources.TxtVendeur, gridColType.text)
    }

    Public Overloads Function ShowDialog() As DialogResult
        SetIcon(My.Resources.VenteParVente_16)

        Return MyBase.ShowDialog()
    End Function

    Protected Overrides Sub PostInitializeDialog()
        ' On a till, the store is fixed to the station's and the period is today, all before
        ' InitializeDialog.
        If MyPoste.IsCaisse Then
            gMagSelector.MonoSelection = MyPoste.IdMag
            elemSel.Visible = False
            elemSel.MonoSelectionId = MyPoste.IdMag
            ucDateSel.StartDate(Now.Date)
            ucDateSel.EndDate(Now.Date)
        End If
        InitializeDialog()
    End Sub

    Protected Overrides Function FillGrid() As Integer
        tr.TraceFunctionEntry()
        ucDateSel.Store()

        Dim mags As List(Of Integer) = gMagSelector.SelectedElemListOfInt()
        Dim du As Date = ucDateSel.StartDate.Date
        Dim au As Date = ucDateSel.EndDate.Date

        BeginDatabaseSearch()
        ' The tills of the chosen stores and days; their lines are then loaded by till id.
        Using dc As New dcCaisseDataContext(gDBConfigMgr.cxString)
            idCaisses = dc.Caisses.Where(Function(c) mags.Contains(c.idMag) AndAlso c.date >= du AndAlso c.date <= au).Select(Function(c) c.id).ToList
        End Using
        DSCaisseJour.Clear()
        If idCaisses.Count > 0 Then DSCaisseJour.Fill()
        EndDatabaseSearch()

        For cnt As Integer = 0 To dvCaisseListeArt.Count - 1
            StepProgressBar(cnt / dvCaisseListeArt.Count)
            Dim r As C1DataRow = dvCaisseListeArt.Item(cnt)
            With fgResult.Rows.Add
                .Item(coldef.heure) = r("heure")
                .Item(coldef.idArt) = r("idArt")
                .Item(coldef.fourn) = r("fourn")
                .Item(coldef.model) = r("model")
                .Item(coldef.cat) = r("cat")
                .Item(coldef.coul) = r("coul")
                .Item(coldef.taille) = r("taille")
                .Item(coldef.quantite) = r("quantite")
                .Item(coldef.PV) = r("PV")
                .Item(coldef.remise) = r("remise")
                .Item(coldef.vendeur) = String.Format("{0} {1}", r("Prenom"), r("Nom")).Trim
            End With
        Next

        tr.TraceFunctionExit(dvCaisseListeArt.Count)
        Return dvCaisseListeArt.Count
    End Function

    Private Sub DSCaisseJour_BeforeFill(ByVal sender As Object, ByVal e As C1.Data.FillEventArgs) Handles DSCaisseJour.BeforeFill
        ' As in the till edit screen: the lines of sales modified since are left out.
        e.Filter.Add(New FilterCondition(DSCaisseJour, dvCaisseListeArt.TableViewName, "idPreviousTicket IS NULL"))
        e.Filter.Add(New FilterCondition(DSCaisseJour, dvCaisseListeArt.TableViewName, "idCaisse IN ({0})", idCaisses))
        ' Nor are the lines of cancelled sales, as in the till's figures (cCaisseInfo).
        e.Filter.Add(New FilterCondition(DSCaisseJour, dvCaisseListeArt.TableViewName, "(ISNULL(optionTicket, 0) & {0}) = 0", CInt(slBase.TicketOptions.Annule)))
    End Sub

    Protected Overrides Sub PrepareHeaders()
        SetDefaultHeaderTable(ucDateSel)
    End Sub

    Private Sub ucDateSel_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucDateSel.ValueChanged
        EnableActionButtons(False)
    End Sub

End Class
