Imports Syvoza.slBase
Imports Syvoza.slCommun
Imports Syvoza.slTools
Imports Syvoza.slConnect
Imports C1.Data

''' <summary>
''' Entry of the internal delivery notes of an inter-group order: one note per internal order
''' checked in frmDetailBCIG, from the sending store to the store of the order. Each note starts as
''' a temporary copy of its order; the quantities of each store are then entered model by model
''' (frmSaisieBLIG_Modele). Validation numbers the notes, takes the goods out of the sender's stock
''' and writes the statistics, and the dialog returns Ignore; cancelling deletes the temporary
''' notes.
''' </summary>
Public Class frmSaisieBLIG

    Private idExp As Integer
    Private lstBCI As List(Of cBCIInfo)
    Private rowsBon As New ArrayList
    Private retroInfoList As New Dictionary(Of Integer, cRetroInfo)
    Private idCurMod As Integer
    Private saved As Boolean
    Private tr As CBaseTrace = CBaseTrace.GetTracePtr()

    Public Overloads Function ShowDialog(ByVal idExp As Integer, ByVal expName As String, ByVal list As List(Of cBCIInfo), ByVal obs As String) As DialogResult
        Me.idExp = idExp
        lstBCI = list
        lblExp.Text = expName
        tbObs.Text = obs
        lblMags.Text = String.Join(", ", list.Select(Function(b) b.nomMag))
        SetIcon(My.Resources.BL_BLI_16)

        Cursor.Current = Cursors.WaitCursor
        CreateTempBons()
        modelFilter.AllowNewModel = False
        modelFilter.Initialize(-1)
        modelFilter.FillModel()
        RefreshRecap()
        Cursor.Current = Cursors.Default

        MyBase.ShowDialog()
        Return If(saved, DialogResult.Ignore, DialogResult.Cancel)
    End Function

    ''' <summary>
    ''' Copies each internal order into a temporary internal delivery note, with the lines still to
    ''' deliver, and loads the notes and their lines.
    ''' </summary>
    Private Sub CreateTempBons()
        tr.TraceFunctionEntry(False)
        For Each bci As cBCIInfo In lstBCI
            Using qry As New cProcExec("CopyBCToBL")
                qry.AddParam("idBC", bci.id)
                qry.AddParam("CheckStock", False)
                qry.AddParam("pointe", 0)
                qry.AddParam("idBL", 0, ParameterDirection.Output)
                qry.Exec()
                bci.idBLTemp = qry.IntParamValue("idBL")
            End Using
            retroInfoList(bci.idMag) = New cRetroInfo(bci.idMag, False)
        Next

        DSSaisieBL.Fill()
        ' The lines copied from the orders are tagged with their model, as the entry adds them.
        Dim ids As List(Of Long) = (From i As Integer In Enumerable.Range(0, dvLigneBon.Count) Select CLng(dvLigneBon(i)("idArt"))).Distinct().ToList()
        Using dc As New dcBonsDataContext(slConnect.defs.gDBConfigMgr.cxString)
            Dim models As Dictionary(Of Long, Integer) = (From a In dc.Articles Where ids.Contains(a.id) Select a.id, a.idMod).ToDictionary(Function(a) a.id, Function(a) a.idMod)
            For i As Integer = 0 To dvLigneBon.Count - 1
                dvLigneBon(i)("_idMod") = models(CLng(dvLigneBon(i)("idArt")))
            Next
        End Using
        For Each bci As cBCIInfo In lstBCI
            For i As Integer = 0 To dvBL.Count - 1
                If CInt(dvBL(i)("id")) = bci.idBLTemp Then
                    dvBL(i)("obs") = tbObs.Text
                    rowsBon.Add(dvBL(i))
                End If
            Next
        Next
        tr.TraceFunctionExit()
    End Sub

    ''' <summary>
    ''' Enters the quantities of a model for every store.
    ''' </summary>
    Private Sub StartModelEdit(ByVal idMod As Integer)
        Dim coulList As New ArrayList

        idCurMod = idMod
        DSSaisieBon.Fill()
        dvLigneBon.RowFilter = "_idMod = " & idMod
        ' The colours that the notes already hold for this model are shown first.
        For i As Integer = 0 To dvLigneBon.Count - 1
            Dim pos As Integer = dvArtMod2.Find(New Object() {dvLigneBon(i)("idArt"), idExp})
            If pos >= 0 AndAlso Not coulList.Contains(dvArtMod2(pos)("idCoul")) Then coulList.Add(dvArtMod2(pos)("idCoul"))
        Next

        Using f As New frmSaisieBLIG_Modele
            f.ModelDesc = modelFilter.CurrentModelDesc
            f.SetBonsMags(lstBCI)
            f.SetRetroOptions(retroInfoList, -1)
            f.SetData(dvLigneBon, rowsBon, dvArtMod2, dvArtModRetro)
            f.ShowDialog(idMod, coulList)
        End Using
        dvLigneBon.RowFilter = ""
        RefreshRecap()
        modelFilter.FocusModel()
    End Sub

    ''' <summary>
    ''' Lists the quantity of each store in the notes.
    ''' </summary>
    Private Sub RefreshRecap()
        lstRecap.Items.Clear()
        For Each bci As cBCIInfo In lstBCI
            Dim qte As Decimal = 0D
            For i As Integer = 0 To dvLigneBon.Count - 1
                If CInt(dvLigneBon(i)("idLivr")) = bci.idBLTemp Then qte += CDec(dvLigneBon(i)("quantite"))
            Next
            lstRecap.Items.Add(String.Format("{0} : {1}", bci.nomMag, qte))
        Next
    End Sub

    ''' <summary>
    ''' Saves the lines, then numbers each note, makes it definitive, takes its goods out of the
    ''' sender's stock and writes its statistics and a log line.
    ''' </summary>
    Private Sub SaveBons()
        tr.TraceFunctionEntry(False)
        Cursor.Current = Cursors.WaitCursor
        For Each r As C1DataRow In rowsBon
            r("obs") = tbObs.Text
        Next
        DSSaisieBL.Update()
        For Each bci As cBCIInfo In lstBCI
            Dim num As String = CStr(Utils.CalculateNumBon(TypeNumerotationBon.BLInterne, idExp, bci.idMag))
            Using p As New cProcExec("UpdateBL")
                p.AddParam("idBL", bci.idBLTemp)
                p.AddParam("idFact", 0)
                p.AddParam("num", num)
                p.Exec()
            End Using
            slCommun.SqlUtils.ExecSimpleProc("UpdateBLStatusTempo", "idBL", bci.idBLTemp)
            cToolsBon.DoAddStockFromBL(bci.idBLTemp, True, False, True)
            slCommun.SqlUtils.ExecSimpleProc("AddStatAFromBL", "idBL", bci.idBLTemp, "sortieStock", True, "applyMagDest", False)

            Dim total As Double = 0
            Dim qte As Decimal = 0D
            For i As Integer = 0 To dvLigneBon.Count - 1
                If CInt(dvLigneBon(i)("idLivr")) = bci.idBLTemp Then
                    qte += CDec(dvLigneBon(i)("quantite"))
                    total += CDbl(dvLigneBon(i)("prixAchat")) * CDbl(dvLigneBon(i)("quantite"))
                End If
            Next
            Utils.LogOperation(idExp, String.Format(My.Resources.TxtFormatCreationDu0N123, CV.TypeBonText(TypeBon.BLInterne), num, "vers " & bci.nomMag, tbObs.Text), _
                               total, qte, TypeOperation.BonDeLivraison, bci.idBLTemp, True, True)
        Next
        saved = True
        Cursor.Current = Cursors.Default
        tr.TraceFunctionExit()
    End Sub

    Private Sub DeleteTempBons()
        For Each bci As cBCIInfo In lstBCI
            If bci.idBLTemp <> 0 Then slCommun.SqlUtils.ExecSimpleProc("DeleteBL", "idBon", bci.idBLTemp)
        Next
    End Sub

    Private Sub ValidateBons()
        If SyvozaMessage.Show(My.Resources.TxtVoulezVousMettreAJourLesStocksEtLesStatistiques, My.Resources.CréationBLI, SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        SaveBons()
        Close()
    End Sub

#Region "Evènements"
    Private Sub DSSaisieBL_BeforeFill(ByVal sender As Object, ByVal e As C1.Data.FillEventArgs) Handles DSSaisieBL.BeforeFill
        ' The ids are those that CopyBCToBL has just returned.
        Dim ids As List(Of Integer) = lstBCI.Select(Function(b) b.idBLTemp).ToList()
        e.Filter.Add(New C1.Data.FilterCondition(DSSaisieBL, dvBL.TableViewName, "id IN ({0})", ids))
        e.Filter.Add(New C1.Data.FilterCondition(DSSaisieBL, dvLigneBon.TableViewName, "idLivr IN ({0})", ids))
    End Sub

    Private Sub DSSaisieBon_BeforeFill(ByVal sender As Object, ByVal e As C1.Data.FillEventArgs) Handles DSSaisieBon.BeforeFill
        ' The articles of the model with their stock in the sender and in the destination stores.
        Dim mags As List(Of Integer) = lstBCI.Select(Function(b) b.idMag).Concat({idExp}).ToList()
        e.Filter.Add(New C1.Data.FilterCondition(DSSaisieBon, dvArtMod2.TableViewName, "idMod={0}", idCurMod))
        e.Filter.Add(New C1.Data.FilterCondition(DSSaisieBon, dvArtMod2.TableViewName, "article.visible = 1"))
        e.Filter.Add(New C1.Data.FilterCondition(DSSaisieBon, dvArtMod2.TableViewName, "idMag IN ({0})", mags))
        e.Filter.Add(New C1.Data.FilterCondition(DSSaisieBon, dvArtModRetro.TableViewName, "idMod={0}", idCurMod))
        e.Filter.Add(New C1.Data.FilterCondition(DSSaisieBon, dvArtModRetro.TableViewName, "idMag={0}", idExp))
    End Sub

    Private Sub modelFilter_StartEnterModel(ByVal sender As Object, ByVal e As StartEnterModelEventArgs) Handles modelFilter.StartEnterModel
        StartModelEdit(e.IdMod)
    End Sub

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        ValidateBons()
    End Sub

    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        Close()
    End Sub

    Private Sub frmSaisieBLIG_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F8
                ValidateBons()
                e.Handled = True
            Case Keys.F2, Keys.F3
                modelFilter.HandleKeys(e.KeyCode)
                e.Handled = True
        End Select
    End Sub

    Private Sub frmSaisieBLIG_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Notes that were not validated are not kept.
        If Not saved AndAlso lstBCI IsNot Nothing Then DeleteTempBons()
    End Sub
#End Region

End Class
