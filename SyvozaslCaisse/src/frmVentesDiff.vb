Imports Syvoza.slBase
Imports Syvoza.slTools

''' <summary>
''' Choix d'une vente différée à saisir. Les ventes différées sont les lignes de _DSVenteDiff (le
''' fichier local VentesDiff.xml quand il existe, sinon la base, comme cVenteDiffOld); les lignes
''' consécutives de même date forment une vente. Sur OK, VenteDiff donne la vente choisie, que
''' l'appelant passe à frmVente.ShowDialog(cVenteDiff).
''' </summary>
Public Class frmVentesDiff

    Private tr As CBaseTrace = CBaseTrace.GetTracePtr
    Private vdFileName As String = Application.StartupPath & "\Data\VentesDiff.xml"

    ''' <summary>
    ''' Values are grid column indexes; lastCol gives the column count.
    ''' </summary>
    Private Enum coldef
        dateVente
        vendeur
        client
        nbrArt
        total
        lastCol
    End Enum

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>Vente de la ligne sélectionnée, Nothing sans sélection</summary>
    Public ReadOnly Property VenteDiff() As cVenteDiff
        Get
            If fgVentes.Row < fgVentes.Rows.Fixed Then Return Nothing
            Return CType(fgVentes.Rows(fgVentes.Row).UserData, cVenteDiff)
        End Get
    End Property

    Public Overloads Function ShowDialog() As DialogResult
        SetIcon(My.Resources.VenteParVente_16)

        RequiredAccess = UserAccess.VentesDiff
        RevertToOldLevel = True
        If Not CheckRights(False) Then
            Return DialogResult.Abort
        End If

        ' As cVenteDiffOld: the local file first, else the database; offline without the file the
        ' list stays empty.
        If IO.File.Exists(vdFileName) Then
            Syvoza.slCommun.Utils.ReadCryptedXML(DSVenteDiff, vdFileName)
        ElseIf slConnect.defs.gTxMgr.isConnected Then
            DSVenteDiff.Fill()
        End If
        FillGrid()

        Return MyBase.ShowDialog()
    End Function

    ''' <summary>
    ''' One grid row per sale: a sale starts when the date changes from the previous line, as in
    ''' cVenteDiffOld.SaveToDB, and takes the id, seller and client of its first line.
    ''' </summary>
    Friend Sub FillGrid()
        tr.TraceFunctionEntry()

        fgVentes.Cols.Count = coldef.lastCol
        fgVentes.Cols.Fixed = 0
        fgVentes.Cols(coldef.dateVente).Caption = My.Resources.TxtDateVente
        fgVentes.Cols(coldef.dateVente).DataType = GetType(Date)
        fgVentes.Cols(coldef.vendeur).Caption = My.Resources.TxtVendeur
        fgVentes.Cols(coldef.client).Caption = My.Resources.TxtClient
        fgVentes.Cols(coldef.nbrArt).Caption = My.Resources.TxtQte
        fgVentes.Cols(coldef.total).Caption = My.Resources.TxtTotal
        fgVentes.Cols(coldef.total).Format = "c"

        fgVentes.Rows.Count = 1
        Dim vd As cVenteDiff = Nothing
        Dim gridRow As C1.Win.C1FlexGrid.Row = Nothing
        Dim lastDate As String = ""
        For i As Integer = 0 To dvVenteDiff.Count - 1
            Dim r As C1.Data.C1DataRow = dvVenteDiff.Item(i)
            If vd Is Nothing OrElse lastDate <> CStr(r("dateVente")) Then
                lastDate = CStr(r("dateVente"))
                vd = New cVenteDiff
                vd.idVenteDiff = CInt(r("id"))
                vd.idVendeur = CInt(r("vendeurId"))
                vd.nomVendeur = r("vendeurStr").ToString
                vd.dateVente = CDate(lastDate)
                gridRow = fgVentes.Rows.Add()
                gridRow.UserData = vd
                gridRow(coldef.dateVente) = vd.dateVente
                gridRow(coldef.vendeur) = vd.nomVendeur
                gridRow(coldef.client) = r("nomClient").ToString
                gridRow(coldef.nbrArt) = 0.0
                gridRow(coldef.total) = 0.0
            End If
            vd.addArt(CLng(r("codeB")), CDbl(r("qte")), CDbl(r("pVendu")))
            gridRow(coldef.nbrArt) = CDbl(gridRow(coldef.nbrArt)) + CDbl(r("qte"))
            gridRow(coldef.total) = CDbl(gridRow(coldef.total)) + CDbl(r("qte")) * CDbl(r("pVendu"))
        Next

        ' With no sale, OK stays disabled and only Cancel closes the dialog.
        btOK.Enabled = fgVentes.Rows.Count > 1
        fgVentes.AutoSizeCols()

        tr.TraceFunctionExit(fgVentes.Rows.Count - 1)
    End Sub

    Private Sub ValidateSelection()
        ' btOK has no DialogResult of its own: OK is set here only, None keeps the dialog open
        ' when no sale is selected.
        If VenteDiff Is Nothing Then
            DialogResult = Windows.Forms.DialogResult.None
        Else
            DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub btOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btOK.Click
        ValidateSelection()
    End Sub

    Private Sub fgVentes_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgVentes.DoubleClick
        ValidateSelection()
    End Sub

End Class
