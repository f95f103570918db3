' Lists the stock of one selected store as it stood when its inventory was prepared, grouped by
' supplier and category. PreProcessSearch reads that preparation date, and it aborts with an error
' when the store has none. FillGrid then loads the dataset, which DSInventStock_BeforeFill
' restricts to the product filter and the store id. It adds one grid row per data row, working out
' the average purchase price on the way. PostProcessSearch builds the supplier tree and the
' totals. dtPrep, set only by PreProcessSearch, also feeds the title and report header, and
' hashModCrit caches criteria text per model until the form closes.
Imports C1.Win.C1FlexGrid
Imports C1.C1Report
Imports Syvoza.slBase
Imports Syvoza.slCommun
Imports Syvoza.slConnect
Imports Syvoza.slBaseGrid
Imports Syvoza.slStVt
Imports Syvoza.slTools


Partial Public Class frmInventStock
    Inherits frmBaseRech

    ''' <summary>
    ''' Values index fgResult columns, so their order must match myColList entry for entry;
    ''' fourn..patTheo are 0..8, and lastCol (9) equals the column count.
    ''' </summary>
    Private Enum colDef
        fourn
        cat
        scat
        model
        criteres
        pam
        pvm
        qttTheo
        patTheo
        lastCol
    End Enum
    Private dtPrep As Date
    ''' <summary>
    ''' Maps a model id to its criteria text; FillGrid fills it lazily and CloseForm empties it.
    ''' </summary>
    Private hashModCrit As New Dictionary(Of Integer, String)()
    Private WithEvents cmd_ShowCritCol As New C1.Win.C1Ribbon.RibbonToggleButton

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        If Not Me.DesignMode Then
            'Personnalisation du fitre par les options réseau
            Me.szDialog.Controls.Remove(UcProdFilter1)
            ' The designer filter control is taken out of the sizer and a replacement is built
            ' from it; the station option picks the quick or full version, and the replacement is
            ' added back.
            If slBase.defs.MyPoste.LoadSimpleProductFilter Then
                Me.UcProdFilter1 = New ucProdFilterQuick(Me.UcProdFilter1)
            Else
                Me.UcProdFilter1 = New ucProdFilter(Me.UcProdFilter1)
            End If
            Me.szDialog.Controls.Add(UcProdFilter1)
        End If


        Me.szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.Grid


        'toggle button pour montrer les critères
        Me.cmd_ShowCritCol.SmallImage = My.Resources.Criteres_16
        Me.cmd_ShowCritCol.Text = My.Resources.ButtonAfficherLesCriteres
        ' The criteria toggle goes at position 8 of the ribbon bar items.
        Me.stBarMenu.Items.Insert(8, cmd_ShowCritCol)

        colList = myColList
        ' Sorting covers columns fourn through cat, that is indices 0 to 1.
        firstSortCol = colDef.fourn
        lastSortCol = colDef.cat
    End Sub
    Private myColList() As cGridColDesc = { _
                                            New cGridColDesc(My.Resources.ButtonFournisseur, cGridColDesc.gridColType.Dimension), _
                                             New cGridColDesc(My.Resources.ButtonCategorie, cGridColDesc.gridColType.Dimension), _
                                             New cGridColDesc(My.Resources.ButtonSousCategorie, cGridColDesc.gridColType.Dimension), _
                                             New cGridColDesc(My.Resources.TxtModele, cGridColDesc.gridColType.Dimension), _
                                             New cGridColDesc(My.Resources.ButtonCriteres, cGridColDesc.gridColType.Dimension, 1), _
                                             New cGridColDesc(My.Resources.ButtonPAMoyen, cGridColDesc.gridColType.Numeric), _
                                             New cGridColDesc(My.Resources.ButtonPV, cGridColDesc.gridColType.Numeric), _
                                             New cGridColDesc(My.Resources.ButtonStock, cGridColDesc.gridColType.Measure, 2), _
                                             New cGridColDesc(My.Resources.ButtonPATotal, cGridColDesc.gridColType.Numeric, 2) _
                                             }

    Protected Overrides Sub InitializeDialog()
        MyBase.InitializeDialog()
        SetIcon(My.Resources.Invent_Edit_16)
        UcProdFilter1.Init(True)
    End Sub

    Protected Overrides Sub CloseForm()
        MyBase.CloseForm()
        hashModCrit.Clear()
    End Sub

    Protected Overrides Sub PrepareGrid()
        MyBase.PrepareGrid()
        ' Both purchase price columns, the average and the total, are shown only when CanViewPA
        ' allows it.
        fgResult.Cols(colDef.pam).Visible = slCommun.Utils.CanViewPA()
        fgResult.Cols(colDef.patTheo).Visible = slCommun.Utils.CanViewPA()
        FixedRows = 1
        'Montre pas les criteres
        fgResult.Cols(colDef.criteres).Visible = cmd_ShowCritCol.Pressed
        fgResult.AutoSizeCols()
    End Sub
    Protected Overrides Function PreProcessSearch() As Boolean
        ' The procedure returns the store's inventory preparation date as an output parameter; an
        ' unset date means no preparation, so the user is told and False is returned.
        Using proc As New cProcExec("InventGetDate")
            proc.AddParam("idMag", elemSel.MonoSelectionId)
            proc.AddParam("datePrep", , ParameterDirection.Output)
            proc.Exec()
            dtPrep = proc.DateParamValue("datePrep")
            If dtPrep = Nothing Then
                SyvozaMessage.Show(My.Resources.ErrorLInventaireNAPasEtePreparePourCeMagasin, _
                                       My.Resources.TitleEditionDuStock, , Windows.Forms.MessageBoxIcon.Error)

                Return False
            End If
        End Using
        Me.Text = String.Format(My.Resources.TxtFormatEditionDuStockAu0, dtPrep.ToShortDateString)
        Return True
    End Function
    Protected Overrides Function FillGrid() As Integer
        '===> Début du remplissage du tableau
        BeginDatabaseSearch()
        ' Fill raises DSInventStock_BeforeFill, where the filter conditions are attached.
        DSInventStock.Fill()
        If Me.dvInventRechStock.Count = 0 Then
            'No Result
            EndDatabaseSearch()
            Return 0
        End If
        EndDatabaseSearch()


        For i As Integer = 0 To dvInventRechStock.Count - 1
            ' Progress is the fraction of rows done: row 50 of 200 reports 0.25.
            StepProgressBar(i / dvInventRechStock.Count)
            Dim dr As C1.Data.C1DataRow = dvInventRechStock.Item(i)


            With fgResult.Rows.Add()
                .Item(colDef.fourn) = dr.Item("fourn")
                .Item(colDef.model) = dr.Item("nomMod")
                .Item(colDef.cat) = dr.Item("cat")
                .Item(colDef.scat) = dr.Item("SCat")
                .Item(colDef.qttTheo) = dr.Item("qtt")
                .Item(colDef.patTheo) = dr.Item("PAT")
                ' The average price comes from the stock total, so PAT 150 with qtt 3 gives 50; a
                ' zero quantity would divide by zero, so the stored PAM is used instead.
                If CType(dr.Item("qtt"), Integer) <> 0 Then
                    'Calcul du PA moyen à partir du PA total du stock
                    .Item(colDef.pam) = CV.CMoney((CType(dr.Item("PAT"), Double) / CType(dr.Item("qtt"), Integer)))
                Else
                    .Item(colDef.pam) = CV.CMoney(dr.Item("PAM"))
                End If
                .Item(colDef.pvm) = CV.CMoney(dr.Item("PVM"))
                'on prend le liste des critères des prods à la premiere ligne du model seulement
                If fgResult.Cols(colDef.criteres).Visible Then

                    Dim idMod As Integer = CType(dr.Item("idMod"), Integer)
                    ' GetModCrit is queried once per model; later rows of the same model reuse the
                    ' cached string.
                    If Not hashModCrit.ContainsKey(idMod) Then

                        hashModCrit(idMod) = slCommun.Utils.GetModCrit(CType(dr.Item("idMod"), Integer))
                    End If
                    .Item(colDef.criteres) = hashModCrit(idMod)

                End If
            End With
        Next

        Return dvInventRechStock.Count
    End Function
    Protected Overrides Function PostProcessSearch() As Boolean
        'dimension arbre
        fgResult.Tree.Column = CInt(colDef.fourn)


        'Total
        RefreshTotal("{0}", colDef.fourn)
        RefreshTotal("{0}", colDef.cat)

        Return True
    End Function
    Protected Overrides Function GetTextReportHeader() As String
        Return String.Format(My.Resources.TxtFormatStockAu0, dtPrep.ToShortDateString) _
               + " " + elemSel.MonoSelectionName
    End Function

    Protected Overrides Sub PrepareHeaders()
        ' The report header shows the filter description when a product filter is active,
        ' otherwise a plain header table.
        If Me.UcProdFilter1.HasFilter Then
            Me.filterTable = Me.UcProdFilter1.GetFilterHeader(Me.cp)
        Else
            Me.filterTable = Me.cp.PrepareHeaderTable
        End If
    End Sub


    Private Sub UcProdFilter1_FilterChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UcProdFilter1.FilterChanged
        ' Results on screen came from the previous filter, so the action buttons are disabled.
        EnableActionButtons(False)
    End Sub


    Private Sub cmd_ShowCritCol_PressedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_ShowCritCol.PressedChanged
        fgResult.Cols(colDef.criteres).Visible = Me.cmd_ShowCritCol.Pressed

    End Sub

    Private Sub DSInventStock_BeforeFill(ByVal sender As Object, ByVal e As C1.Data.FillEventArgs) Handles DSInventStock.BeforeFill

        Dim filter As String
        filter = UcProdFilter1.Filter
        ' An empty product filter adds no condition, but the store condition below is always
        ' added.
        If filter.Length <> 0 Then
            e.Filter.Add(New C1.Data.FilterCondition(DSInventStock, dvInventRechStock.TableViewName, filter))
        End If


        e.Filter.Add(New C1.Data.FilterCondition(DSInventStock, dvInventRechStock.TableViewName, _
                                                   "idMag = " & CType(elemSel.MonoSelectionId, String)))
    End Sub

    Protected Overrides Sub SaveDialogOptions()
        ' Stored as the text "True" or "False", which LoadDialogOptions parses back with CBool.
        slBase.defs.gDialogOptMgr.SetOption(Me, "ShowCritCol", Me.cmd_ShowCritCol.Pressed.ToString)
    End Sub

    Protected Overrides Sub LoadDialogOptions()
        ' The default "False" keeps the criteria column hidden until the user has chosen
        ' otherwise.
        Me.cmd_ShowCritCol.Pressed = CBool(slBase.defs.gDialogOptMgr.GetOption(Me, "ShowCritCol", "False"))

    End Sub
End Class
