' Shows one grid row per store linked to the current workstation, with sales, objective, basket,
' margin and footfall columns. On load, the quantity column takes its type and format from the
' global options, then InitData builds the rows and RefreshData is called. A double-click on a
' central workstation raises ZoomCaisse with the store id of the selected row.
Imports C1.Win.C1FlexGrid
Imports Syvoza.slBase.defs
Imports Syvoza.slConnect.defs
Imports Syvoza.slCommun
Imports Syvoza.slCommun.defs
Imports Syvoza.slCaisse.ECaisse
Imports Syvoza.slBase

Public Class ucCaisseTBGrid

    Public Event ZoomCaisse(ByVal idMag As Integer)

    ''' <summary>
    ''' Each value is a grid column index, so the order must match the grid's column layout.
    ''' </summary>
    Private Enum coldef
        nom = 0
        ca
        obj
        nbrVt
        nbrArt
        artPVt
        panMoy
        marge
        txMarge
        passage
        transfo
        closed
        idMag
    End Enum

    Private Sub ucCaisseTBGrid_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Skips database access and global options while the control is hosted in the designer.
        If DesignMode Then Return

        With fgResult
            .Cols(coldef.nbrArt).DataType = gGlobalOptions.QttType
            .Cols(coldef.nbrArt).Format = gGlobalOptions.QttStringFormat
        End With

        InitData()
        RefreshData()
    End Sub

    Private Sub InitData()
        With fgResult
            .BeginUpdate()
            slCommun.Utils.SetGridVisualStyle(fgResult)

            Using dc As New dcCaisseDataContext(gDBConfigMgr.cxString)
                Dim lMags = From m In dc.FournMags Join mv In dc.magViews On m.id Equals mv.idMag _
                           Where mv.idPoste = MyPoste.PosteId _
                           Select New With {.id = m.id, .raison_sociale = m.raison_sociale, .nomCourt = m.nomCourt}
                ' If any linked store has a short name, only stores with a short name are listed;
                ' otherwise all linked stores are listed.
                If (From m In dc.FournMags Join mv In dc.magViews On m.id Equals mv.idMag _
                    Where mv.idPoste = MyPoste.PosteId _
                    Where m.nomCourt <> Nothing).Any Then
                    lMags = From m In lMags Where m.nomCourt <> Nothing
                End If
                For Each mag In lMags
                    ' Every row starts with zero figures and is marked not closed, and the store
                    ' id goes in the hidden column that DoZoomCaisse reads.
                    Dim rMag = fgResult.Rows.Add
                    rMag.Item(coldef.nom) = mag.raison_sociale
                    rMag.Item(coldef.ca) = 0
                    rMag.Item(coldef.obj) = 0
                    rMag.Item(coldef.panMoy) = 0
                    rMag.Item(coldef.marge) = 0
                    rMag.Item(coldef.nbrArt) = 0
                    rMag.Item(coldef.nbrVt) = 0
                    rMag.Item(coldef.artPVt) = 0
                    rMag.Item(coldef.passage) = 0
                    rMag.Item(coldef.transfo) = 0
                    rMag.Item(coldef.closed) = False
                    rMag.Item(coldef.idMag) = mag.id
                Next
            End Using

            fgResult.Cols(coldef.idMag).Visible = False

            ' pas levée aux franchisés
            If MyPoste.IsCaisse OrElse Not slCommun.Utils.CanViewPA() Then
                ' Margin columns are hidden on cash-register workstations or when purchase prices
                ' may not be viewed.
                fgResult.Cols(coldef.marge).Visible = False
                fgResult.Cols(coldef.txMarge).Visible = False
            End If

            .Tree.Column = 0
            .EndUpdate()
        End With

    End Sub

    Private Sub DoZoomCaisse()

        ' Row 0 and the last row are never zoomed.
        If fgResult.Row > 0 And fgResult.Row < fgResult.Rows.Count - 1 Then
            Dim oRow As Row = fgResult.Rows(fgResult.Row)
            ' A store with revenue 0 and 0 sales is ignored, but revenue 0 with 3 sales still
            ' zooms.
            If CDbl(oRow.Item(coldef.ca)) <> 0.0 OrElse CDec(oRow.Item(coldef.nbrVt)) <> 0 Then
                RaiseEvent ZoomCaisse(oRow(coldef.idMag))
            End If
        End If

    End Sub

    ''' <summary>
    ''' Set while a zoom is running so a second double-click cannot start a nested zoom.
    ''' </summary>
    Dim ir As Boolean
    Private Sub fgResult_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgResult.DoubleClick
        If Not MyPoste.IsCentral Then Return
        If ir Then Return
        ir = True
        DoZoomCaisse()
        ir = False
    End Sub

    Public Sub SetBackColor(ByVal col As System.Drawing.Color)
        fgResult.Styles.EmptyArea.BackColor = col
    End Sub
End Class
