Imports Syvoza.slBase
Imports Syvoza.slBaseGrid
Imports Syvoza.slCommun
Imports Syvoza.slEtiq
Imports Syvoza.slTools

Public Class frmRechArtSpec
    Inherits frmBaseRech

    ''' <summary>
    ''' Column order here fixes the grid column indices, so it must stay in step with colDef (Type
    ''' 0, Code 1, Libellé 2, P.V. 3, P.A. 4).
    ''' </summary>
    Private myColList As New List(Of cGridColDesc)(New cGridColDesc() _
        {New cGridColDesc("Type", cGridColDesc.gridColType.gcString), _
         New cGridColDesc("Code", cGridColDesc.gridColType.gcLong), _
         New cGridColDesc("Libellé", cGridColDesc.gridColType.gcString), _
         New cGridColDesc("P.V.", cGridColDesc.gridColType.gcCurrency), _
         New cGridColDesc("P.A.", cGridColDesc.gridColType.gcCurrency)})

    ''' <summary>
    ''' Shadows hides the base form's colDef, so the grid index names used in this class resolve to
    ''' these values; lastCol evaluates to 5, one past the last column.
    ''' </summary>
    Public Shadows Enum colDef
        typeStr = 0
        id = 1
        label = 2
        PV = 3
        PA = 4
        lastCol
    End Enum

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        fgAllowEdit = False
        hasTotalRow = False
        ColList = myColList
        handleRowColChange = False

        szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.Grid

        SetIcon(My.Resources.Article_Hors_Stock_16)

    End Sub

    Protected Overrides Sub PrepareGrid()
        MyBase.PrepareGrid()
        ' Runs after the base setup so the P.A. column already exists; it is hidden unless the
        ' current user may view purchase prices.
        fgResult.Cols(colDef.PA).Visible = slCommun.Utils.CanViewPA()
    End Sub

    Protected Overloads Overrides Function FillGrid() As Integer

        BeginDatabaseSearch()

        ' Clearing before Fill keeps rows from an earlier search from appearing twice in the view.
        DSArtSpecial.Clear()
        DSArtSpecial.Fill()

        EndDatabaseSearch()

        If dvArtSpecial.Count = 0 Then
            Return 0
        End If

        Dim i As Integer

        For i = 0 To dvArtSpecial.Count - 1

            ' The fraction stays below 1 inside the loop: with 4 rows it steps 0, 0.25, 0.5, 0.75.
            StepProgressBar(CDbl(i) / CDbl(dvArtSpecial.Count))

            Dim dr As C1.Data.C1DataRow = dvArtSpecial.Item(i)

            Dim gridRow As C1.Win.C1FlexGrid.Row = fgResult.Rows.Add()

            ' Only these two types get a label; any other type value leaves the Type cell empty.
            Select Case CType(dr("type"), TypeArticleSpecial)
                Case TypeArticleSpecial.ChèqueCadeau
                    gridRow(colDef.typeStr) = "Chèque cadeau"
                Case TypeArticleSpecial.Service
                    gridRow(colDef.typeStr) = "Service"
            End Select

            gridRow(colDef.id) = dr("id")
            gridRow(colDef.label) = dr("libelle")
            gridRow(colDef.PA) = dr("PA")
            gridRow(colDef.PV) = dr("pv")

        Next

        Return dvArtSpecial.Count

    End Function

    Protected Overrides Sub ZoomGrid(gridRow As C1.Win.C1FlexGrid.Row)

        Dim idArt As Long = gridRow(colDef.id)

        ' Narrowing the shared view to the one id hands the edit form only the zoomed article.
        dvArtSpecial.RowFilter = "id=" & idArt

        Using frm As New frmEditArtSpe()
            If frm.ShowDialog(dvArtSpecial) = DialogResult.OK Then
                ' The filter is reset on both outcomes so later fills see every row again.
                dvArtSpecial.RowFilter = ""
                UpdateData()
            Else
                dvArtSpecial.RowFilter = ""
            End If
        End Using

    End Sub

    ''' <summary>
    ''' Saves pending dataset changes and reruns the search to refresh the grid; on any failure the
    ''' pending changes are discarded instead.
    ''' </summary>
    Private Sub UpdateData()

        Try
            DSArtSpecial.Update()

            ProcessStartSearch()

        Catch ex As Exception
            ' A failure naming IX_Libelle is reported as a duplicate label; every other error
            ' shows its own message.
            If cTools.ExceptionContains(ex, "IX_Libelle") = True Then
                SyvozaMessage.Show(My.Resources.CeLibelléDArticleExisteDéjàLesModificationsNOntPasÉtéEnregistrées, Text)
            Else
                SyvozaMessage.Show(My.Resources.ErreurDeModificationDeLArticle, ex.Message, Text)
            End If

            DSArtSpecial.RejectChanges()

        End Try

    End Sub

    Private Sub rbChequeCadeau_CheckedChanged(sender As Object, e As EventArgs)
        If Visible Then ProcessStartSearch()
    End Sub

    Private Sub rbService_CheckedChanged(sender As Object, e As EventArgs)
        If Visible Then ProcessStartSearch()
    End Sub

    Private Sub btNew_Click(sender As Object, e As EventArgs) Handles btNew.Click

        Using frm As New frmEditArtSpe()
            ' The new article is saved only when the dialog returns OK.
            If (frm.ShowDialog = DialogResult.OK) Then
                UpdateData()
            End If
        End Using

    End Sub

    Private Sub btPrintEtiq_Click(sender As Object, e As EventArgs) Handles btPrintEtiq.Click
        cEtiqPrint.StartPrint(EtiqPrintOpt.ArticleHorsStock, True, False)
    End Sub

End Class
