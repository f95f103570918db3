' Search form that lists records from DSRechBCG, limited to those whose idExp equals gIdDepot, in
' a read-only grid with two header rows. It overrides the frmBaseRech hooks. PreProcessSearch
' stores the sender and date selections, and FillGrid reloads the data view and copies each record
' into the grid. ZoomGrid opens the chosen record in frmDetailBCIG and reruns the search when that
' dialog reports changes.
Imports Syvoza.slCommun
Imports Syvoza.slBaseGrid
Imports C1.Win.C1Command
Imports System.Runtime.InteropServices
Imports C1.Win.C1FlexGrid

Partial Public Class frmRechBCIG
	Inherits slBaseGrid.frmBaseRech

#Region "Variables"

    'Liste des colonnes du grid
    Private myColList As List(Of cGridColDesc) = New List(Of cGridColDesc) From {
        New cGridColDesc("Numéro", cGridColDesc.gridColType.coltext),
        New cGridColDesc("Référence", cGridColDesc.gridColType.coltext),
        New cGridColDesc("Date", cGridColDesc.gridColType.coldate),
        New cGridColDesc(My.Resources.ButtonQte, cGridColDesc.gridColType.coldecimal, 2),
        New cGridColDesc(My.Resources.ButtonMontant, cGridColDesc.gridColType.colmontant, 2),
        New cGridColDesc(My.Resources.ButtonQte, cGridColDesc.gridColType.coldecimal, 2),
        New cGridColDesc(My.Resources.ButtonMontant, cGridColDesc.gridColType.colmontant, 2)
    }

#End Region


#Region "Window Events"

    ''' <summary>
    ''' Grid column indexes, in the same order as myColList; lastCol equals the number of data
    ''' columns, 7.
    ''' </summary>
    Public Enum colDef

        id = 0
        reference
        dateCom
        qteCom
        totCom
        qteRest
        totRest
        lastCol
    End Enum


    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.Grid

        ' Two fixed rows: row 0 carries the group captions written in PrepareGrid, above the
        ' column captions.
        fixedRows = 2
        Me.fgAllowEdit = False

        Me.ColList = myColList
        Me.SetIcon(My.Resources.BCI_Rech_16)

    End Sub

#End Region

#Region "Implémentations Formulaire"

    ''' <summary>
    ''' Both selectors are preset to the current depot before the base initialization runs.
    ''' </summary>
    Protected Overrides Sub InitializeDialog()
        elemSel.Title = My.Resources.TxtExpediteur
        gMagSelector.MonoSelection = gIdDepot
        elemSel.MonoSelectionId = gIdDepot

        MyBase.InitializeDialog()
    End Sub

    'Preparation de l'entête du grid
    Protected Overrides Sub PrepareGrid()
        MyBase.PrepareGrid()

        'le fg contient 3 lignes:
        Dim myRow As Row = fgResult.Rows(0)
        myRow.AllowMerging = True
        myRow.TextAlign = TextAlignEnum.CenterCenter
        myRow.Style.Font = New Font(myRow.Style.Font, FontStyle.Bold)
        ' Setting Data on a range writes the caption into every cell of it; because row 0 allows
        ' merging, columns 3–4 and 5–6 each show one merged header.
        Dim result As CellRange = fgResult.GetCellRange(0, colDef.qteCom, 0, (colDef.totCom))
        result.Data = My.Resources.ButtonCommande

        result = fgResult.GetCellRange(0, colDef.qteRest, 0, colDef.totRest)
        result.Data = My.Resources.ButtonRestant

    End Sub

    Protected Overrides Function PreProcessSearch() As Boolean
        elemSel.StoreMonoSelection()
        Me.UcDateSel.Store()
        Return MyBase.PreProcessSearch()
    End Function

    'Grid preparé et alimenter avec les resultats de la recherche
    Protected Overrides Function FillGrid() As Integer
        Me.BeginDatabaseSearch()

        DSRechBCG.Clear()
        DSRechBCG.Fill()

        ' An empty result returns 0 without touching the grid; on both paths the search is ended
        ' before any rows are added.
        If (dvCom.Count = 0) Then
            Me.EndDatabaseSearch()
            Return 0
        End If

        ' On ferme la connexion avec SQL Server
        Me.EndDatabaseSearch()

        Dim i As Integer
        Dim dr As C1.Data.C1DataRow
        For i = 0 To dvCom.Count - 1

            ' The division is floating point, so the progress goes 0, 0.25, 0.5, 0.75 for 4
            ' records and never reaches 1 inside the loop.
            Me.StepProgressBar(i / dvCom.Count)
            dr = dvCom.Item(i)
            Dim row As Row = fgResult.Rows.Add()
            row(colDef.id) = dr("id")
            row(colDef.reference) = dr("numero")
            row(colDef.dateCom) = dr("dateBon")
            row(colDef.totCom) = dr("Tot_com")
            row(colDef.totRest) = dr("Tot_rest")
            row(colDef.qteCom) = dr("qteCom")
            row(colDef.qteRest) = dr("qteRest")

        Next
        ' The returned count is the number of grid rows added.
        Return dvCom.Count
    End Function

    'Fonction déclencher lors du double click sur un bon de la liste
    Protected Overloads Overrides Sub ZoomGrid(ByVal gridRow As C1.Win.C1FlexGrid.Row)
        Using builder As New frmDetailBCIG
            ' The hidden id column gives the record to open, converted to Integer.
            builder.ShowDialog(CInt(gridRow(colDef.id)))
            If (builder.HasChanges) Then
                ProcessStartSearch()
            End If
        End Using
    End Sub

    Private Sub DSRechBCG_BeforeFill(ByVal sender As Object, ByVal e As C1.Data.FillEventArgs) Handles DSRechBCG.BeforeFill
        ' Added before each fill, so every search is limited to the current depot; the id is
        ' concatenated into the filter text.
        e.Filter.Add(New C1.Data.FilterCondition(DSRechBCG, _
           dvCom.TableViewName, _
           "idExp=" & gIdDepot))

    End Sub


#End Region

End Class
