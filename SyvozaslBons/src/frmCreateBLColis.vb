' Dialog listing the parcel lines attached to idBon, proposing a quantity to take for each, and
' showing the contents of the selected parcel. ShowDialog fills fgBonColis from the database
' before the form is shown. Changing rows in fgBonColis loads that parcel's details into fgColis.
' When checkStocks is set, edits are checked against the stock column. After the dialog closes,
' the caller uses FillLstColis to collect the non-zero quantities from column 5.
Imports Syvoza.slCommun
Imports Syvoza.slConnect
Imports C1.Win.C1FlexGrid
Public Class frmCreateBLColis
    Private checkStocks As Boolean
    Private idBon As Integer
    Dim penImage As Image

    Public Sub New(ByVal idBon As Integer, ByVal checkStocks As Boolean)

        ' Cet appel est requis par le concepteur.
        Me.checkStocks = checkStocks
        Me.idBon = idBon
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        slCommun.Utils.SetGridVisualStyle(Me.fgBonColis)
        slCommun.Utils.SetGridVisualStyle(Me.fgColis)

        penImage = My.Resources.Pen_16
        ' The pen icon in the header of column 5 marks the quantity column that FillLstColis reads
        ' back.
        Me.fgBonColis.SetCellImage(0, 5, penImage)
    End Sub

    Public Overloads Function ShowDialog() As DialogResult
        With New dcColisDataContext(slConnect.defs.gDBConfigMgr.cxString)
            Dim reqColis = From c In .LigneComColis Where c.idCom = Me.idBon Select idColis = c.idColis, nom = c.Coli.nom, c.quantite, c.quantiteRest, qtt = c.Coli.qtt
            ' Keeping only the header row clears earlier data, so a repeated ShowDialog does not
            ' duplicate lines.
            fgBonColis.Rows.Count = 1
            For Each c In reqColis
                Dim r As Row = fgBonColis.Rows.Add
                r.Item(0) = c.idColis
                r.Item(1) = c.nom
                r.Item(2) = c.quantite
                r.Item(3) = c.quantiteRest
                r.Item(4) = c.qtt

                ' With stock checking, the proposal is capped by stock: qtt 3 and quantiteRest 5
                ' give 3. Without it, the full remaining quantity is proposed.
                If checkStocks Then
                    r.Item(5) = Math.Min(c.qtt, c.quantiteRest)
                Else
                    r.Item(5) = c.quantiteRest
                End If
            Next c

            Me.fgBonColis.AutoSizeCols()

            ' Row 0 is the header, so row 1 is the first parcel line.
            Me.fgBonColis.Select(1, 1)

        End With

        Return MyBase.ShowDialog()
    End Function
    Public Sub FillLstColis(ByVal lstColis As Dictionary(Of Long, Integer))
        ' Starts at 1 to skip the header; lines left at 0 are omitted, and Add throws if the same
        ' parcel id appears twice.
        For i As Integer = 1 To Me.fgBonColis.Rows.Count - 1
            If CType(Me.fgBonColis(i, 5), Integer) <> 0 Then
                lstColis.Add(CType(Me.fgBonColis(i, 0), Long), CType(Me.fgBonColis(i, 5), Integer))
            End If
        Next
    End Sub
    Private Sub DisplayColisDetail()
        'Need to show sub elements
        Static hz As Integer = -1
        Dim idColis As Long

        If Me.fgBonColis.Row > 0 Then
            If hz <> Me.fgBonColis.Row Then
                hz = Me.fgBonColis.Row
                idColis = CType(Me.fgBonColis(hz, 0), Long)
                With New dcColisDataContext(slConnect.defs.gDBConfigMgr.cxString)
                    ' First throws if no parcel with this id exists.
                    Dim leColi = (From c In .Colis Where c.id = idColis Select c).First()

                    ' The column captions and visibility below are reapplied after every bind of
                    ' the detail collection.
                    Me.ColisBindingSource.DataSource = leColi.ColisDetails

                    CType(Me.fgColis.Cols.Item("idColis"), RowCol).Visible = False
                    Me.fgColis.Cols.Item("idArt").Caption = "Code article"

                    Me.fgColis.Cols.Item("qtt").Caption = "Quantité"
                    CType(Me.fgColis.Cols.Item("Coli"), RowCol).Visible = False

                    Me.fgColis.AutoSizeCols()
                End With
            End If
        End If

    End Sub

    Private Sub fgBonColis_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgBonColis.RowColChange
        ' The Visible check ignores row changes raised while ShowDialog fills and selects the grid
        ' before the form appears.
        If Me.Visible Then
            Me.DisplayColisDetail()
        End If
    End Sub

    Private Sub fgBonColis_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles fgBonColis.ValidateEdit
        If checkStocks Then
            ' With stock checking on, the edit is cancelled with a beep when the edited value is
            ' not a number or exceeds the stocked quantity in column 4.
            If Not IsNumeric(Me.fgBonColis.Editor.Text) OrElse CInt(Me.fgBonColis.Editor.Text) > CInt(Me.fgBonColis.Item(e.Row, 4)) Then
                Beep()
                e.Cancel = True
            End If
        End If
    End Sub
End Class
