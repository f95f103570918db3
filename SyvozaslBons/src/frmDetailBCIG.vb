' Shows the internal orders grouped under one grouped internal order and lets the user reorder
' them, tick some and create internal delivery notes from the ticked rows. ShowDialog(idBCG)
' stores the group id and loads the header labels through the GetBCIGInfo procedure. That id is
' then shared by the BeforeFill filter, the report header and the printed line list. FillGrid
' turns each dataset row into a grid row. CreateBLI reads the checked rows back and hands them,
' with the sender read at load time, to frmSaisieBLIG.
Imports Syvoza.slCommun
Imports Syvoza.slBaseGrid
Imports C1.Win.C1FlexGrid
Imports Syvoza.slBons.My.Resources

Public Class frmDetailBCIG
    Inherits frmBaseRech

#Region "Enums, types..."

    ''' <summary>
    ''' Each value is used directly as a column index in fgResult, so the order must match myColList
    ''' entry for entry. PrepareGrid also relies on fixed indices: qteCom=6, totCom=7, qteRest=8,
    ''' totRest=9.
    ''' </summary>
    Public Enum colDef
        selection
        numero
        id
        dateCom
        nomMag
        nomDest
        qteCom
        totCom
        qteRest
        totRest
        pvtcom
        pvm
        comRetro
        rang
        idDest
        lastCol
    End Enum

#End Region
#Region "Attributes"
    ' Column definition
    Private myColList As New List(Of cGridColDesc) From {
            New cGridColDesc(My.Resources.ButtonSel, cGridColDesc.gridColType.colCheck, 4),
            New cGridColDesc(My.Resources.ButtonNumero, cGridColDesc.gridColType.colString),
            New cGridColDesc("idBC", cGridColDesc.gridColType.colInt, 1),
            New cGridColDesc(My.Resources.ButtonDateCom, cGridColDesc.gridColType.colDate),
            New cGridColDesc(My.Resources.ButtonExpediteur, cGridColDesc.gridColType.colString),
            New cGridColDesc(My.Resources.ButtonDestinataire, cGridColDesc.gridColType.colString),
            New cGridColDesc(My.Resources.ButtonQte, cGridColDesc.gridColType.colQte, 2),
            New cGridColDesc(My.Resources.ButtonMontant, cGridColDesc.gridColType.colMoney, 2),
            New cGridColDesc(My.Resources.ButtonQte, cGridColDesc.gridColType.colQte, 2),
            New cGridColDesc(My.Resources.ButtonMontant, cGridColDesc.gridColType.colMoney, 2),
            New cGridColDesc(My.Resources.ButtonPVT, cGridColDesc.gridColType.colMoney, 3),
            New cGridColDesc(My.Resources.ButtonPVM, cGridColDesc.gridColType.colMoney),
            New cGridColDesc("comRetro", cGridColDesc.gridColType.colFloat, 1),
            New cGridColDesc("rang", cGridColDesc.gridColType.colInt, 1),
            New cGridColDesc("idDest", cGridColDesc.gridColType.colInt, 1)}

    ' Internal usage
    Private idBCG As Integer = 0
    ''' <summary>
    ''' Filled from the GetBCIGInfo output and passed as the sender to frmSaisieBLIG when notes are
    ''' created.
    ''' </summary>
    Private idExp As Integer
#End Region
#Region "Constructors"
    Sub New()
        InitializeComponent()

        Me.szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.Grid

        ' Registers pvm as a column averaged from pvtcom over qteCom, the same ratio FillGrid
        ' computes for each row.
        AddAverageCol(colDef.pvm, colDef.pvtcom, colDef.qteCom)
        totalLabelCol = colDef.numero
        ' Two fixed rows are needed because PrepareGrid uses row 0 as a merged group caption above
        ' the normal column captions.
        fixedRows = 2

        fgAllowEdit = True
        ColList = myColList

        ' Sorting on rang first shows the orders in their stored sequence, which MoveUp and
        ' MoveDown then let the user change.
        firstSortCol = colDef.rang

        SetIcon(My.Resources.BCI_Rech_16)


    End Sub
#End Region
#Region "Init"
    ''' <summary>
    ''' Use this overload rather than the plain ShowDialog, because idBCG must be set before the
    ''' search runs. The BeforeFill filter, report title and PostPrintGrid all read it.
    ''' </summary>
    Public Overloads Function ShowDialog(idBCG As Integer) As System.Windows.Forms.DialogResult
        Me.idBCG = idBCG

        ' Display the header infos from the BCG
        Using ld As New slConnect.cProcExec("GetBCIGInfo")
            ld.AddParam("idBon", idBCG)
            ld.AddParam("idexp", 0, ParameterDirection.Output)
            ld.AddParam("nomExp", "", 50, ParameterDirection.Output)
            ld.AddParam("dateBon", Now, ParameterDirection.Output)
            ld.AddParam("numero", "", 10, ParameterDirection.Output)
            ld.AddParam("comment", "", 256, ParameterDirection.Output)
            ld.Exec()

            idExp = ld.IntParamValue("idExp")
            lblExp.Text = ld.StrParamValue("nomExp")
            lblDate.Text = ld.DateParamValue("dateBon").ToShortDateString()
            ' The label shows the group id itself, while lblRef gets the reference returned in the
            ' "numero" output.
            lblNum.Text = idBCG
            lblRef.Text = ld.StrParamValue("numero")
            tbObs.Text = ld.StrParamValue("comment")
        End Using

        Return MyBase.ShowDialog()
    End Function
    Protected Overrides Sub PrepareGrid()
        MyBase.PrepareGrid()

        ' With purchase-price rights, row 0 is merged over the quantity/amount pairs (columns 6–7
        ' and 8–9), because equal Data in adjacent cells of a merging row renders as one cell.
        ' Without them, the amount columns are hidden and the group captions go straight onto the
        ' quantity columns.
        If slCommun.Utils.CanViewPA() Then
            Dim rg As CellRange
            With Me.fgResult.Rows(0)
                .AllowMerging = True
                .TextAlign = TextAlignEnum.CenterCenter
                .Style.Font = New Font(.Style.Font, FontStyle.Bold)
            End With
            rg = Me.fgResult.GetCellRange(0, 6, 0, 7)
            rg.Data = ButtonCommande
            rg = Me.fgResult.GetCellRange(0, 8, 0, 9)
            rg.Data = ButtonRestant
        Else
            Me.fgResult.Cols(colDef.totCom).Visible = False
            Me.fgResult.Cols(colDef.totRest).Visible = False

            Me.fgResult.Cols(colDef.qteCom).Caption = ButtonCommande
            Me.fgResult.Cols(colDef.qteRest).Caption = ButtonRestant
        End If
    End Sub
    Protected Overrides Function PreProcessSearch() As Boolean

        ' All stores are selected so that no store filter narrows the list. Storing the order date
        ' as both ends of the range limits the range to that single day.
        gMagSelector.SelectAllElem()

        ' Store date range
        slCommun.Utils.StoreDateRange(lblDate.Text, lblDate.Text)

        Return MyBase.PreProcessSearch()
    End Function
    ''' <summary>
    ''' The dataset fill is filtered by the BeforeFill handler to the orders of this group.
    ''' EndDatabaseSearch is reached on both the empty and the non-empty path.
    ''' </summary>
    Protected Overrides Function FillGrid() As Integer

        ' Call dataset filling
        BeginDatabaseSearch()
        DSRechBCInterne.Fill()

        If dvCom.Count = 0 Then
            EndDatabaseSearch()
            Return 0
        End If

        EndDatabaseSearch()

        Dim rw As Row
        Dim dr As C1.Data.C1DataRow
        Dim iQte As Integer
        For i = 0 To dvCom.Count - 1

            ' The fraction is floating-point, e.g. row 5 of 20 gives 0.25.
            StepProgressBar(i / dvCom.Count)
            dr = dvCom.Item(i)

            rw = fgResult.Rows.Add
            iQte = CInt(dr.Item("qteCom"))
            ' Every row starts ticked, so by default CreateBLI takes all orders.
            rw.Item(colDef.selection) = True
            rw.Item(colDef.id) = dr.Item("id")
            rw.Item(colDef.numero) = dr.Item("numero")

            rw.Item(colDef.idDest) = dr.Item("idDest")
            rw.Item(colDef.nomDest) = dr.Item("nomDest")

            rw.Item(colDef.nomMag) = dr.Item("nomMag")
            rw.Item(colDef.dateCom) = dr.Item("dateCom")

            rw.Item(colDef.totCom) = dr.Item("Tot_com")
            rw.Item(colDef.totRest) = dr.Item("Tot_rest")

            rw.Item(colDef.qteCom) = iQte

            rw.Item(colDef.qteRest) = dr.Item("qteRest")

            rw.Item(colDef.pvtcom) = dr.Item("PVTCom")
            rw.Item(colDef.comRetro) = dr.Item("comRetro")
            rw.Item(colDef.rang) = dr.Item("rang")

            ' The average price is PVTCom divided by the ordered quantity, e.g. 120 / 8 = 15. A
            ' zero quantity yields 0 instead of dividing by zero.
            If iQte = 0 Then
                rw.Item(colDef.pvm) = 0
            Else
                rw.Item(colDef.pvm) = CV.CMoney(CDbl(dr.Item("PVTCom")) / iQte)
            End If

        Next

        Return dvCom.Count

    End Function
    Protected Overrides Function PostProcessSearch() As Boolean
        ' When the total row shows no remaining quantity, there is nothing left to deliver, so the
        ' creation button is disabled.
        If CInt(Me.fgResult(totalRow, colDef.qteRest)) = 0 Then
            Me.btCreationDesBonsDeLivraisonInternes.Enabled = False
        End If

        Return True
    End Function
    Protected Overrides Sub ZoomGrid(gridRow As Row)
        Using dlg As New frmDetailBCInterne
            ' Only an OK result reruns the search, refreshing the rows after the order may have
            ' changed.
            If dlg.ShowDialog(CInt(gridRow.Item(colDef.id)), slBaseGrid.defs.AutoPrintMode.None) = System.Windows.Forms.DialogResult.OK Then
                ProcessStartSearch()
            End If
        End Using
    End Sub
#End Region
#Region "Function"
    Private Sub MoveUp()
        ' The first data row sits just below totalRow, so the total row and the header rows never
        ' get swapped.
        If Me.fgResult.Row > totalRow + 1 Then
            Me.fgResult.Rows.Move(Me.fgResult.Row, Me.fgResult.Row - 1)
        End If
    End Sub
    Private Sub MoveDown()
        ' The last data row cannot move further down.
        If Me.fgResult.Row <> lastDataRow Then
            Me.fgResult.Rows.Move(Me.fgResult.Row, Me.fgResult.Row + 1)
        End If
    End Sub
    Private Sub CreateBLI()
        Dim al As New List(Of cBCIInfo)
        Dim u As cBCIInfo

        ' Rows are read in their current grid order, so any reordering with MoveUp/MoveDown
        ' carries over into the list handed to frmSaisieBLIG. The destination id and name fill the
        ' idMag and nomMag fields.
        For i As Integer = firstDataRow To lastDataRow
            If CType(Me.fgResult(i, colDef.selection), Boolean) Then
                u = New cBCIInfo
                u.id = Me.fgResult(i, colDef.id)
                u.idMag = Me.fgResult(i, colDef.idDest)
                u.nomMag = Me.fgResult(i, colDef.nomDest)
                u.comRetro = Me.fgResult(i, colDef.comRetro)
                al.Add(u)
            End If
        Next

        ' With nothing ticked, a message is shown and no dialog opens.
        If al.Count = 0 Then
            slTools.SyvozaMessage.Show(My.Resources.VousDevezSélectionnerAuMoinsUnBon, My.Resources.SélectionInvalide)
            Return
        End If

        Using dlg As New frmSaisieBLIG
            ' Only DialogResult.Ignore counts as notes created. It flags HasChanges and reloads
            ' the grid; any other result leaves everything unchanged.
            If dlg.ShowDialog(Me.idExp, Me.lblExp.Text, al, Me.tbObs.Text) = System.Windows.Forms.DialogResult.Ignore Then
                ' Re-launch search
                Me._hasChanges = True
                ProcessStartSearch()
            End If
        End Using

    End Sub

#End Region
#Region "Report"
    Protected Overrides Function GetTextReportHeader() As String
        Return "Bon de commande interne groupé N° " & idBCG
    End Function
    Protected Overrides Sub PrepareHeaders()
        ' r is the next free header row, so optional lines stay packed. With an empty reference,
        ' the observations go on row 1.
        Dim r As Integer = 1

        headerTable = cp.PrepareHeaderTable()

        headerTable.Cells(0, 0).Text = TxtExpediteur & lblExp.Text
        ' A non-zero Length converts to True, so an empty reference or comment adds no header
        ' line.
        If lblRef.Text.Length Then
            headerTable.Cells(r, 0).Text = Référence & lblRef.Text
            r = r + 1
        End If
        If tbObs.Text.Length Then
            headerTable.Cells(r, 0).Text = Observations & tbObs.Text
        End If
    End Sub
    Protected Overrides Sub PostPrintGrid()

        ' Without a group id, only the base printing runs and no line list is added.
        If idBCG = 0 Then
            MyBase.PostPrintGrid()
            Return
        End If

        cp.NewLine(3)

        cp.AddText("Liste des modèles", CGridPrinter.PrintStyleEnum.BigCenterBold)
        cp.NewLine()

        Dim bf As New List(Of String)
        Dim totalQte As Decimal = 0
        Dim totalPA As Double = 0
        Dim totalPv As Double = 0

        Dim t As C1.C1Preview.RenderTable

        ' The PA column exists only with purchase-price rights. Every row added to this table
        ' below must therefore include or omit the PA value in the same way, or the cells shift.
        t = cp.PrepareTableLignesBon(lightTable:=False, displayPa:=Utils.CanViewPA(), displayRemise:=True, displayPu:=False, displayPuTtc:=False, displayPuDevise:=False)

        bf.Add(ButtonFournisseur)
        bf.Add(ButtonDesignation)
        bf.Add(ButtonQte)
        If Utils.CanViewPA() Then bf.Add(TxtPA)
        bf.Add(TxtPV)

        cp.AddTableLignesBonText(t, bf, CGridPrinter.PrintStyleEnum.bold)
        bf.Clear()

        bf.Add("")
        cp.AddTableLignesBonText(t, bf, CGridPrinter.PrintStyleEnum.normal)

        Using sd As New slConnect.cProcExec("ListBCGLines")
            sd.AddParam("id", idBCG)
            Dim dr As SqlClient.SqlDataReader = sd.ExecReader

            While dr.Read
                bf.Clear()
                bf.Add(dr.GetString(0).ToString())
                bf.Add(dr.GetString(1))
                bf.Add(dr.GetDecimal(2).ToString())
                If Utils.CanViewPA() Then
                    bf.Add(dr.GetDecimal(3).ToString("c"))
                End If
                bf.Add(dr.GetDecimal(4).ToString("c"))

                cp.AddTableLignesBonText(t, bf, CGridPrinter.PrintStyleEnum.normal)

                totalQte += dr.GetDecimal(2)
                totalPv += dr.GetDecimal(4)
                ' totalPA is summed whatever the rights are, but it is printed only when CanViewPA
                ' allows it.
                totalPA += dr.GetDecimal(3)
            End While

            dr.Close()
            dr = Nothing
        End Using

        bf.Clear()
        bf.Add("")
        cp.AddTableLignesBonText(t, bf, CGridPrinter.PrintStyleEnum.normal)

        ' Ligne de total
        bf.Add(TxtTOTAL)
        ' bf still holds the empty string from the blank row. The total row is therefore "",
        ' TOTAL, quantity, PA, PV, which puts the label under the designation column and each
        ' total under its own column.
        bf.Add(totalQte)
        If Utils.CanViewPA() Then
            bf.Add(totalPA.ToString("c"))
        End If
        bf.Add(totalPv.ToString("c"))
        cp.AddTableLignesBonText(t, bf, CGridPrinter.PrintStyleEnum.bold)

        cp.AddElement(t)

        MyBase.PostPrintGrid()
    End Sub

#End Region
#Region "Control event"
    Private Sub btCreationDesBonsDeLivraisonInternes_Click(sender As Object, e As EventArgs) Handles btCreationDesBonsDeLivraisonInternes.Click
        CreateBLI()
    End Sub
    Private Sub btUp_Click(sender As Object, e As EventArgs) Handles btUp.Click
        MoveUp()
    End Sub
    Private Sub btDown_Click(sender As Object, e As EventArgs) Handles btDown.Click
        MoveDown()
    End Sub

    Private Sub DSRechBCInterne_BeforeFill(sender As Object, e As C1.Data.FillEventArgs) Handles DSRechBCInterne.BeforeFill
        ' Limits the filled view to the orders linked to this group through
        ' CommandeGroupe_Commande. idBCG is an Integer, so the interpolated text is always a
        ' number.
        e.Filter.Add(New C1.Data.FilterCondition(DSRechBCInterne, dvCom.TableViewName,
                     $"id in (select idCommande from CommandeGroupe_Commande where idCommandeGroupe={idBCG})"))
    End Sub

#End Region

    ''' <summary>
    ''' Tells the caller after closing whether delivery notes were created. It is set only in
    ''' CreateBLI.
    ''' </summary>
    Public ReadOnly Property HasChanges As Boolean
        Get
            Return Me._hasChanges
        End Get
    End Property

    Private _hasChanges As Boolean = False
End Class
