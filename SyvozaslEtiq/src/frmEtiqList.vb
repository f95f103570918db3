' A search form that lists queued label-print entries, filled from dvEtiqPrintList after a
' database fill. Users can delete the ticked entries one stored-procedure call at a time, add a
' range of articles for a single store, or press print, which closes the form with Retry. Each
' grid row keeps a hidden status. Deleted rows stay visible, struck through and locked against
' reselection, and added rows show in bold red. On a cash-register post the store selector is
' locked to the post's store and the search runs automatically.
Imports C1.Data
Imports C1.Win.C1FlexGrid
Imports Syvoza.slCommun.defs
Imports Syvoza.slTools
Imports Syvoza.slTools.SyvozaMessage
Imports Syvoza.slTools.SyvozaMessageBoxButtons
Imports Syvoza.slConnect
Imports Syvoza.slCommun.cGridColDesc
Imports Syvoza.slCommun
Imports Syvoza.slBaseGrid
Imports Syvoza.slBase.defs

Public Class frmEtiqList
    Inherits frmBaseRech

    ''' <summary>
    ''' Grid column indexes. The order must match myColList entry for entry, since every cell is
    ''' read and written through these values.
    ''' </summary>
    Private Enum colDef
        sel = 0
        idArt
        nomMag
        Fourn
        Cat
        SCat
        Model
        Coul
        Taille
        PA
        PV
        Qtt
        id
        idMag
        status
        lastCol
    End Enum

    ''' <summary>
    ''' Values kept in the status column. They drive the row style and ValidateEdit.
    ''' </summary>
    Private Enum statusEnum
        Normal = 0
        Deleted = 1
        Created = 2
    End Enum

#Region "Variable Locale"
    'styles utilisés par les lignes de la grid
    Private STDeleted As CellStyle
    Private STCreated As CellStyle
    Private myColList() As cGridColDesc = { _
         New cGridColDesc(My.Resources.TxtSel, gridColType.Selector, 4) _
       , New cGridColDesc(My.Resources.TxtNum, gridColType.NumStringLeft) _
       , New cGridColDesc(My.Resources.TxtMagasin, gridColType.TextLeft) _
       , New cGridColDesc(My.Resources.TxtFournisseur, gridColType.TextLeft) _
       , New cGridColDesc(My.Resources.TxtCategorie, gridColType.TextLeft) _
       , New cGridColDesc(My.Resources.TxtSousCategorie, gridColType.TextLeft) _
       , New cGridColDesc(My.Resources.TxtModele, gridColType.TextLeft) _
       , New cGridColDesc(My.Resources.TxtCouleur, gridColType.TextLeft) _
       , New cGridColDesc(My.Resources.TxtTaille, gridColType.TextLeft) _
       , New cGridColDesc(My.Resources.TxtPA, gridColType.Numeric2) _
       , New cGridColDesc(My.Resources.TxtPV, gridColType.Numeric2) _
       , New cGridColDesc(My.Resources.TxtQuantite, gridColType.NumStringRight) _
       , New cGridColDesc("id", gridColType.NumStringRight, 1) _
       , New cGridColDesc("idMag", gridColType.NumStringRight, 1) _
       , New cGridColDesc("status", gridColType.NumStringRight, 1) _
     }

#End Region

    Protected Overloads Overrides Sub InitializeDialog()
        MyBase.InitializeDialog()
        SetIcon(My.Resources.EtiqList_16)
        ' All three action buttons start disabled. EnableActionButtons turns delete and print on,
        ' FillGrid turns add on, and OnElemChanged turns add off again.
        btDelEtiq.Enabled = False
        btPrintEtiq.Enabled = False
        btAddArt.Enabled = False
        ' Si c'est un poste CAISSE, on active le mode monoselection
        If MyPoste.IsCaisse Then
            ' A cash-register post works only for its own store: a single selection, the element
            ' selector disabled and the search run automatically.
            gMagSelector.MonoSelection = MyPoste.IdMag

            elemSel.SingleSelection = True
            elemSel.InitSelectionMode()
            elemSel.Enabled = False
            AutoSearch = True
        End If
    End Sub

    Protected Overloads Overrides Sub PrepareGrid()
        MyBase.PrepareGrid()

        ' Cacher les prix si on ne peut pas voir le PA
        fgResult.Cols(colDef.PA).Visible = Syvoza.slCommun.Utils.CanViewPA()

        ' Montrer ou cacher le fournisseur
        fgResult.Cols(colDef.Fourn).Visible = Syvoza.slCommun.Utils.CanShowFourn()


    End Sub

    Protected Overloads Overrides Function FillGrid() As Integer
        Dim row As C1DataRow
        Dim Grow As Row
        Dim n As Integer

        ' With only one store selected, every row shares the same store name, so that column is
        ' hidden.
        If gMagSelector.SelectedElemCount = 1 Then
            fgResult.Cols(colDef.nomMag).Visible = False
        Else
            fgResult.Cols(colDef.nomMag).Visible = True
        End If

        btAddArt.Enabled = True

        BeginDatabaseSearch()

        DSEtiqPrint.Clear()
        DSEtiqPrint.Fill()
        ' EndDatabaseSearch is called on both paths; with no entries the grid gets no rows and 0
        ' is returned.
        If dvEtiqPrintList.Count = 0 Then
            EndDatabaseSearch()
            Return 0
        End If

        EndDatabaseSearch()

        For n = 0 To dvEtiqPrintList.Count - 1
            ' "/" is floating division here; row 50 of 200 reports 0.25.
            Me.StepProgressBar(n / dvEtiqPrintList.Count)

            row = dvEtiqPrintList.Item(n)

            Grow = fgResult.Rows.Add
            Grow.Item(colDef.sel) = False

            ' L'id de l'entrée de la table sert de clef primaire
            Grow.Item(colDef.id) = row("id")

            Grow.Item(colDef.idArt) = row("idArt")
            Grow.Item(colDef.idMag) = row("idMag")
            Grow.Item(colDef.nomMag) = row("nomMag")
            Grow.Item(colDef.Fourn) = row("nomFourn")
            Grow.Item(colDef.Cat) = row("nomCat")
            Grow.Item(colDef.Coul) = row("nomCoul")
            Grow.Item(colDef.Model) = row("nomMod")
            Grow.Item(colDef.PA) = row("PA")
            Grow.Item(colDef.PV) = row("PV")
            Grow.Item(colDef.Qtt) = row("quantite")
            Grow.Item(colDef.SCat) = row("nomSCat")
            Grow.Item(colDef.Taille) = row("nomTail")
            ' Rows read from the database start as Normal; only the delete and add handlers change
            ' this.
            Grow.Item(colDef.status) = statusEnum.Normal
        Next

        ' The count returned is the number of rows added to the grid.
        Return dvEtiqPrintList.Count
    End Function

    Protected Overrides Sub EnableActionButtons(ByVal enabled As Boolean)
        MyBase.EnableActionButtons(enabled)
        btDelEtiq.Enabled = enabled
        btPrintEtiq.Enabled = enabled
    End Sub

    Protected Overrides Sub PrepareHeaders()
        SetDefaultHeaderTable(Nothing)

    End Sub

    ' Suppression des étiquettes en file.
    Private Sub DeleteEtiq(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDelEtiq.Click
        Dim n, nbRows As Integer
        Dim id As Long
        Dim cmd As cProcExec

        ' One command is reused for every ticked row. The placeholder id of 0 is replaced before
        ' each Exec.
        cmd = New cProcExec("DeleteEtiqPrint")

        cmd.AddParam("id", 0)

        nbRows = 0
        ' Each ticked row is deleted in the database right away. It stays in the grid marked
        ' Deleted and is unticked, and ValidateEdit then refuses to tick it again, so a second
        ' click cannot delete it twice.
        For n = firstDataRow To lastDataRow
            If fgResult.Item(n, colDef.sel) Then
                nbRows += 1
                id = CType(fgResult.Item(n, colDef.id), Long)
                cmd.ChangeParamValue("id", id)
                cmd.Exec()

                ' Styles
                fgResult.Rows(n).Style = STDeleted
                fgResult.Item(n, colDef.status) = statusEnum.Deleted

                fgResult.Item(n, colDef.sel) = False
            End If
        Next

        cmd.Dispose()
        cmd = Nothing
    End Sub

    Private Sub AddEtiq(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAddArt.Click
        Dim nbElem As Integer
        Dim idMag As Integer
        Dim artId As Long
        Dim qte As Integer
        Dim dlg As frmEtiqArtSelection
        Dim r As Row
        Dim cmd As cProcExec

        nbElem = gMagSelector.SelectedElemCount

        'Si un seul magasin est choisit.
        If nbElem = 1 Then
            idMag = gMagSelector.SelectedElemId
            dlg = New frmEtiqArtSelection
            If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                qte = dlg.Quantite
                cmd = New cProcExec("AddEtiqArtPrint")
                cmd.AddParam("idArt", CType(0, Long))
                cmd.AddParam("idMag", idMag)
                cmd.AddParam("qte", qte)
                ' The output parameter returns the new entry's id. It is copied into each added
                ' row so that the row can be deleted later without searching again.
                cmd.AddParam("id", CType(0, Integer), ParameterDirection.Output)
                ' The range is inclusive: FirstArt 100 and LastArt 102 queue three entries, each
                ' with the same quantity. If FirstArt is greater than LastArt, nothing is added.
                For artId = dlg.FirstArt To dlg.LastArt
                    cmd.ChangeParamValue("idArt", artId)
                    cmd.Exec()

                    ' Added rows fill only the key, store, article and quantity columns; the name
                    ' and price columns stay empty until the next search.
                    r = AddRow()
                    r.Style = STCreated
                    r.Item(colDef.status) = statusEnum.Created
                    r.Item(colDef.idMag) = idMag
                    r.Item(colDef.idArt) = artId
                    r.Item(colDef.Qtt) = qte
                    r.Item(colDef.id) = cmd.IntParamValue("id")
                Next
                cmd.Dispose()
            End If
            dlg.Dispose()
        Else
            SyvozaMessage.Show( _
            My.Resources.ErrorLAjoutDArticlesNEstAutoriseQuePourUnMagasinALaFois, _
            My.Resources.TitleAjoutDEtiquettes, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End If
    End Sub

    Protected Overrides Function ValidateEdit(ByVal r As Integer, ByVal c As Integer, ByVal cbState As C1.Win.C1FlexGrid.CheckEnum) As Boolean
        ' Only ticking a Deleted row is refused; any other edit is accepted.
        If c = colDef.sel AndAlso CInt(fgResult.Item(r, colDef.status)) = statusEnum.Deleted Then
            Return False
        Else
            Return True
        End If
    End Function

    Protected Overrides Sub OnElemChanged()
        btAddArt.Enabled = False
        MyBase.OnElemChanged()
    End Sub


    Private Sub btPrintEtiq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPrintEtiq.Click
        ' Setting DialogResult to Retry closes a modal form and hands Retry back to whoever opened
        ' it; nothing is printed here.
        DialogResult = Windows.Forms.DialogResult.Retry
    End Sub


    Public Sub New()

        ' Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

        Me.szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.Grid

        ' Add any initialization after the InitializeComponent() call.
        colList = myColList
        fgAllowEdit = True

        ' The selector and article-number columns stay visible while scrolling sideways.
        Me.frozenCols = 2

        ' Styles utilisés par la grille
        STDeleted = fgResult.Styles.Add("Deleted")
        ' Deleted rows show struck through, and created rows show in bold red, matching the
        ' statuses set by the delete and add handlers.
        STDeleted.Font = New Font(fgResult.Styles.Normal.Font, FontStyle.Strikeout)
        STCreated = fgResult.Styles.Add("Created")
        STCreated.Font = New Font(fgResult.Styles.Normal.Font, FontStyle.Bold)
        STCreated.ForeColor = Color.Red

        Me.firstSortCol = colDef.idArt
        Me.lastSortCol = colDef.nomMag
        Me.hasTotalRow = False

        ' Sorting the view by id makes the grid list entries in id order.
        dvEtiqPrintList.Sort = "id"

    End Sub

  
End Class
