' Specializes the base bon detail dialog by the row's "type". It sets labels, icon, typeDeBon and
' control visibility, then hides or relabels grid columns. It also manages the "remise" discount
' that drives coefRemiseMarge, and when gDBConfigMgr.IsToto is set, it hosts per-row parcel
' buttons and marks rows dispatched through LigneLivrDispatches, keyed by "mod_coul".
' InitializeDialog must set typeDeBon before the base runs, because Load, PrepareGrid, the search
' post-processing and the update overrides all branch on it.
Imports Syvoza.slBase
Imports Syvoza.slConnect
Imports Syvoza.slCommun
Imports Syvoza.slTools.cTools
Imports Syvoza.slBaseGrid.defs
Imports C1.Win.C1FlexGrid

Partial Public Class frmDetailBL
  Inherits Syvoza.slBons.frmDetailBaseBL

  Private tr As Syvoza.slTools.CBaseTrace = Syvoza.slTools.CBaseTrace.GetTracePtr()

  ''' <summary>
  ''' Holds one HostedControl per parcel button created in PostProcessSearchToto; fgResult_Paint
  ''' walks this list on every repaint.
  ''' </summary>
  Private bntColisList As New List(Of Syvoza.slCommun.HostedControl)

  ''' <summary>
  ''' Exposes the base two-argument ShowDialog under this type without adding behavior.
  ''' </summary>
  Public Overloads Function ShowDialog(ByVal idBon As Integer, ByVal printMode As Syvoza.slBaseGrid.defs.AutoPrintMode) As DialogResult
    Return MyBase.ShowDialog(idBon, printMode)
  End Function
  ''' <summary>
  ''' Copies the discount into tbRemise before the base refresh, so the printed controls show the
  ''' current value; DBNull becomes 0.
  ''' </summary>
  Protected Overrides Sub RefreshPrintModeBoundControls()
    If Me.dvBon.Item(0)("remise") Is DBNull.Value Then
      Me.tbRemise.Value = 0
    Else
      Me.tbRemise.Value = Me.dvBon.Item(0)("remise")
    End If

    MyBase.RefreshPrintModeBoundControls()
  End Sub

  Protected Overrides Sub InitializeDialog()
    Me.tr.TraceFunctionEntry(False)
    Me.tr.TraceVar("TypeBon", CInt(Me.dvBon.Item(0)("type")), TraceLevel.Verbose)
    ' A missing discount is taken as 0, as in RefreshPrintModeBoundControls.
    Me.tbRemise.Value = If(Me.dvBon.Item(0)("remise") Is DBNull.Value, 0, CDbl(Me.dvBon.Item(0)("remise")))
    ' Turns the percentage into a multiplier, e.g. a remise of 15 gives 1 - 15/100 = 0.85.
    Me.coefRemiseMarge = 1 - CDbl(Me.tbRemise.Value) / 100
    Me.lblGainGlobal.Visible = False
    Me.lblMargeGlobale.Visible = False
    Me.lblTGainGlobal.Visible = False
    Me.lblTMargeGlobale.Visible = False
    Me.selectAllOnInit = False
    ' Each known type picks its text, icon, typeDeBon and hidden controls; any other value throws
    ' with the raw type, the bon number and IdBon.
    Select Case CType(Me.dvBon.Item(0)("type"), Syvoza.slBase.TypeBonLivraison)
      Case TypeBonLivraison.Livraison
        Me.typeBonText = My.Resources.TxtLivraison
        Me.SetIcon(My.Resources.BL_Rech_16)
        Me.typeDeBon = Syvoza.slBase.TypeBon.blFournisseur
        Me.chkEtiq.Visible = False
        Me.lblRemiseFourn.Visible = False
        Me.chkPrint.Visible = False
      Case TypeBonLivraison.LivraisonDevis
        Me.typeBonText = My.Resources.TxtRetour
        Me.SetIcon(My.Resources.BR_Rech_16)
        Me.typeDeBon = Syvoza.slBase.TypeBon.brFournisseur
        Me.chkEtiq.Visible = False
        Me.btPrintEtiq.Visible = False
        Me.lblRemiseFourn.Visible = False
        Me.chkPrint.Visible = False
      Case TypeBonLivraison.LivraisonDeCommande
        Me.typeBonText = My.Resources.TxtLivraisonDeCommande
        Me.typeDeBon = Syvoza.slBase.TypeBon.blFournDesCde
        Me.SetIcon(My.Resources.BL_Rech_16)
        Me.lblRemiseFourn.Visible = False
        ' After typeDeBon is set to blFournDesCde, the in-memory row type is rewritten to
        ' Livraison, so later code must test typeDeBon rather than the row to recognise this case.
        Me.dvBon.Item(0)("type") = Syvoza.slBase.TypeBonLivraison.Livraison
      Case Else
        Throw New SyvozaException(String.Format(My.Resources.TxtFormatTypeDeBonInconnu0BonN1NInterne2, _
                                                 CInt(Me.dvBon.Item(0)("type")), Me.tbNum.Text, Me.IdBon))
    End Select

    ' The discount button stays disabled when ReadOnlyMode or modeSaisieCB is set.
    If (Me.ReadOnlyMode Or Me.modeSaisieCB) Then
      Me.btChangeRemise.Enabled = False
    End If
    Me.chkAffichageDesPrixDachatExpediteur.Visible = False
    ' Runs last so the base initialisation sees typeDeBon and typeBonText already set.
    MyBase.InitializeDialog()
    Me.tr.TraceFunctionExit()
  End Sub

  Private Sub frmDetailBL_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
              Handles MyBase.Load

    ' For blFournDesCde, chkShowCoul is forced on and hidden, and sorting is limited to a single
    ' column.
    If (Me.typeDeBon = Syvoza.slBase.TypeBon.blFournDesCde) Then
      Me.chkShowCoul.Checked = True
      Me.chkShowCoul.Visible = False
      Me.fgResult.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.SingleColumn
    End If
  End Sub

  Protected Overrides Sub PrepareGrid()
    MyBase.PrepareGrid()

    ' Column indexes are positional, so they must match the layout built by the base PrepareGrid.
    Me.fgResult.Cols.Item(3).Visible = False
    Me.fgResult.Cols.Item(12).Visible = False

    ' With permission, header cells 12 to 15 of row 0 become one range with the purchase-price
    ' caption; otherwise columns 13 to 15 are hidden too, and 12 is already hidden.
    If (CanViewPAMCaisse()) Then
      Dim rg As CellRange = Me.fgResult.GetCellRange(0, 12, 0, 15)
      rg.Data = My.Resources.ButtonPrixAchat
    Else
      Me.fgResult.Cols.Item(13).Visible = False
      Me.fgResult.Cols.Item(14).Visible = False
      Me.fgResult.Cols.Item(15).Visible = False
    End If
    If (Me.typeDeBon = Syvoza.slBase.TypeBon.blFournDesCde) Then
      Me.fgResult.Cols.Item(2).Format = "Y;N"
      Me.fgResult.Cols.Item(2).Visible = True
      ' lblRemiseFourn's design-time text serves as a format string fed with destInfo.remise
      ' divided by 100, e.g. 20 becomes 0.2.
      Me.lblRemiseFourn.Text = String.Format(Me.lblRemiseFourn.Text, destInfo.remise / 100.0)
      ' The label is shown only when the bon's discount, with null read as 0, differs from
      ' destInfo.remise.
      If If(Me.dvBon.Item(0)("remise") Is DBNull.Value, 0, CDbl(Me.dvBon.Item(0)("remise"))) <> destInfo.remise Then
        Me.lblRemiseFourn.Visible = True
      End If
    End If
  End Sub

  '---------------------------------------------------------------------------
  ' PostProcessSearch
  '---------------------------------------------------------------------------
  Protected Overrides Function PostProcessSearch() As Boolean
    ' The extra row setup runs before the base post-processing.
    If (gDBConfigMgr.IsToto) Then
      Me.PostProcessSearchToto()
    End If

    Return MyBase.PostProcessSearch()
  End Function
  ''' <summary>
  ''' Acts only for blFournisseur. Parcel buttons are added only when the form is editable, and
  ''' modeSaisieCB leaves the method before column 20 is filled as well.
  ''' </summary>
  Private Sub PostProcessSearchToto()
    If Me.typeDeBon = Syvoza.slBase.TypeBon.blFournisseur Then
      If (Not Me.ReadOnlyMode) Then
        If modeSaisieCB Then
          Exit Sub
        End If
        Me.fgResult.Cols.Item(19).Visible = True
        For curLine As Integer = firstDataRow To lastDataRow
          Dim colisBtn As New Button()
          colisBtn.BackColor = Control.DefaultBackColor
          colisBtn.TextAlign = ContentAlignment.TopCenter
          ' The row index in Tag is how btnColisRapide finds its grid line.
          colisBtn.Tag = curLine
          colisBtn.Image = My.Resources.colis_16
          AddHandler colisBtn.Click, AddressOf Me.btnColisRapide

          Me.tTip.SetToolTip(colisBtn, "Création de colis")

          ' Binds the button to cell (curLine, 19) so it can be repositioned on paint.
          Me.bntColisList.Add(New Syvoza.slCommun.HostedControl(Me.fgResult, colisBtn, curLine, 19))
        Next
      End If

      Me.fgResult.Cols.Item(20).Visible = True
      ' The query is deferred, so each Contains call in the loop is evaluated while the context is
      ' open; the loop must stay inside the Using.
      Using dc As New dcBonsDataContext(gDBConfigMgr.cxString)
        Dim validModAndCoul = From x In dc.LigneLivrDispatches _
                              Where x.IdBon = Me.IdBon _
                              Select x.mod_coul

        For curLine As Integer = firstDataRow To lastDataRow
          ' The key is column 0 and column 18 joined by "_", e.g. 12 and 5 give "12_5", the same
          ' format SaveDispatchOK stores.
          If validModAndCoul.Contains(String.Format("{0}_{1}", Me.fgResult(curLine, 0), Me.fgResult(curLine, 18))) Then
            Me.fgResult(curLine, 20) = True
          End If
        Next
      End Using
    End If
  End Sub

  ''' <summary>
  ''' Repositions every hosted button whenever the grid repaints, so the buttons follow their cells.
  ''' </summary>
  Private Sub fgResult_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles fgResult.Paint
    For Each hc As Syvoza.slCommun.HostedControl In Me.bntColisList
      hc.UpdatePosition()
    Next
  End Sub

  ''' <summary>
  ''' Reads model, colour and price from the clicked row, resolves a single article on this bon,
  ''' then opens the parcel entry form and records the dispatch on OK.
  ''' </summary>
  Private Sub btnColisRapide(ByVal sender As Object, ByVal e As EventArgs)
    Dim btn As Button = CType(sender, Button)
    Dim curLine As Integer = CInt(btn.Tag)
    Dim idMod As Integer = CInt(Me.fgResult(curLine, 0))
    Dim idCoul As Integer = CInt(Me.fgResult(curLine, 18))
    Dim pvHT As Decimal = CDec(Me.fgResult(curLine, 9))

    Dim idArt As Long
    Using dc As New dcBonsDataContext(gDBConfigMgr.cxString)
      Dim l = (From ll In dc.LigneLivrs _
               Join a In dc.Articles On ll.idArt Equals a.id _
               Where ll.idLivr = Me.IdBon _
               And a.idMod = idMod _
               And a.idCoul = idCoul _
               Select a.id).ToList()

      ' Exactly one article of this model and colour must be on the bon; none or several shows a
      ' message and stops.
      If l.Count <> 1 Then
        Syvoza.slTools.SyvozaMessage.Show(My.Resources.CeBonContientPlusieursArticlesDeCeModèleEtDeCetteCouleur, My.Resources.CetteLigneNEstPasUtilisablePourUnColisRapide, My.Resources.ColisRapide)
        Exit Sub
      End If

      idArt = l.First
    End Using

    Using f As New frmSaisieColisArticle()
      Dim cot As String = ""
      Dim refFourn As String = Me.fgResult(curLine, 6)
      ' Only the second "-" part of column 8 is used, e.g. "A - 42" gives "42", appended as "ref
      ' 42"; with no dash the reference stays as is.
      Dim s() As String = CStr(Me.fgResult(curLine, 8)).Split(CChar("-"))
      If s.Length >= 2 Then
        cot = s(1).Trim()
        refFourn += String.Format(" {0}", cot)
      End If
      ' Only an OK result records the dispatch and ticks column 20.
      If f.ShowDialog(idArt, pvHT, refFourn, 0, 1) = Windows.Forms.DialogResult.OK Then
        Me.SaveDispatchOK(idMod, idCoul)
        Me.fgResult(curLine, 20) = True
      End If
    End Using
  End Sub

  ''' <summary>
  ''' Inserts a dispatch row only if none exists for this bon and mod_coul, so repeated parcels
  ''' leave one row per pair.
  ''' </summary>
  Private Sub SaveDispatchOK(ByVal idMod As Integer, ByVal idCoul As Integer)
    Using dc As New dcBonsDataContext(gDBConfigMgr.cxString)
      Dim mod_coul As String = String.Format("{0}_{1}", idMod, idCoul)
      Dim ld = (From x In dc.LigneLivrDispatches _
                Where x.IdBon = Me.IdBon _
                And x.mod_coul = mod_coul).FirstOrDefault()
      If ld Is Nothing Then
        Dim newLD As New EBons.LigneLivrDispatch()
        newLD.IdBon = Me.IdBon
        newLD.mod_coul = mod_coul
        dc.LigneLivrDispatches.InsertOnSubmit(newLD)
        dc.SubmitChanges()
      End If
    End Using
  End Sub

  ''' <summary>
  ''' EnterPercent receives and returns a fraction, e.g. a remise of 10 is passed as 0.10, and an
  ''' answer of 0.15 becomes 15. An unchanged value causes no database work.
  ''' </summary>
  Private Sub ChangeRemise()
    Dim newRemise As Double = CDbl(Me.tbRemise.Value) / 100
    Dim oldCoef As Double = Me.coefRemiseMarge
    If EnterPercent(My.Resources.TxtEntrezLaNouvelleRemise, newRemise) Then
      newRemise *= 100
      If newRemise <> CDbl(Me.tbRemise.Value) Then
        Me.tbRemise.Value = newRemise
        Me.coefRemiseMarge = 1 - newRemise / 100
        Me.coefChanged = True
        Try
          gTxMgr.StartTransaction()
          slCommun.SqlUtils.ExecSimpleProc("UpdateBLRemise", "idBL", Me.IdBon, "remise", newRemise)
          If (Me.typeDeBon = Syvoza.slBase.TypeBon.blFournisseur) Then
            ' diffRemise is the change in multiplier, e.g. 10% to 15% gives 0.85 - 0.90 = -0.05.
            slCommun.SqlUtils.ExecSimpleProc("UpdateStockFromBL", "idBon", Me.IdBon, "diffRemise", Me.coefRemiseMarge - oldCoef)

            ' For blFournisseur, stats are deleted and then rebuilt from the bon inside the same
            ' transaction.
            slCommun.SqlUtils.ExecSimpleProc("DeleteStatFromBL", "idBL", Me.idBon)
            slCommun.SqlUtils.ExecSimpleProc("AddStatAFromBL", "idBL", Me.idBon, "sortieStock", False, "applyMagDest", False)
          End If

          gTxMgr.CommitTransaction()
          ' The total is captured before the search reruns, so the log records the new total at
          ' (totalRow, 15) minus the old one.
          Dim oldTotal As Double = Me.initialTotal
          MyBase.ProcessStartSearch()
          If (Me.typeDeBon = Syvoza.slBase.TypeBon.blFournisseur) Then
            LogOperation(idSource, _
                         String.Format(My.Resources.TxtFormatModificationDuBonDe0N12Du3DdMMYy, _
                                       Me.typeBonText, Me.tbNum.Text, _
                                       "vers " + Me.lblDest.Text, Me.lblDate.Value), _
                         CDbl(Me.fgResult.Item(Me.totalRow, 15)) - oldTotal, _
                         0, _
                         Syvoza.slBase.TypeOperation.ModifBL, _
                         Me.IdBon, _
                         False, _
                         True)
          End If
        Catch ex As Exception
          ' Any failure in the procedures or the logging rolls back and is rethrown wrapped with
          ' the update error text.
          gTxMgr.RollbackTransaction()
          Throw New SyvozaException(My.Resources.ErrorErreurDeMiseAJourDuBonDeLivraison, ex)
        End Try
      End If
    End If

  End Sub

  ''' <summary>
  ''' Acts only in ParCoul mode. Both procedures are built once with placeholder parameters, and
  ''' their values are swapped per row.
  ''' </summary>
  Protected Overrides Sub UpdatePAPV()
    If (gGlobalOptions.ModePAArt = ModeModifArticlePA.ParCoul) Then
      Me.tr.TraceMsg("ModeModifArticlePA.ParCoul", TraceLevel.Verbose)
      Dim cpePA As New cProcExec("UpdatePACoul")
      cpePA.AddParam("idMod", 0)
      cpePA.AddParam("idCoul", 0)
      cpePA.AddParam("PA", 0D)

      Dim cpePV As New cProcExec("UpdatePVCoul")
      cpePV.AddParam("idMag", Me.idSource)
      cpePV.AddParam("idMod", 0)
      cpePV.AddParam("idCoul", 0)
      cpePV.AddParam("PV", 0D)

      Try
      For i As Integer = Me.firstDataRow To Me.lastDataRow
        If Not Me.fgResult.Rows.Item(i).IsNode Then
          ' The gray check in column 2 is read from the row itself when colours are shown,
          ' otherwise from its parent node row.
          If Me.chkShowCoul.Checked AndAlso Me.fgResult.GetCellCheck(i, 2) = CheckEnum.TSGrayed Then
            Continue For
          ElseIf Not Me.chkShowCoul.Checked AndAlso Me.fgResult.GetCellCheck(Me.fgResult.Rows.Item(i).Node.GetNode(NodeTypeEnum.Parent).Row.Index, 2) = CheckEnum.TSGrayed Then
            Continue For
          ElseIf (CDbl(Me.fgResult.Item(i, 16)) = 0) Then
            Continue For
          ElseIf (CDbl(Me.fgResult.Item(i, 14)) <> 0) Then
            cpePA.ChangeParamValue("idMod", Me.fgResult.Item(i, 0))
            cpePA.ChangeParamValue("idCoul", Me.fgResult.Item(i, 18))
            cpePA.ChangeParamValue("PA", Me.fgResult.Item(i, 14))
            cpePA.Exec()

            cpePV.ChangeParamValue("idMod", Me.fgResult.Item(i, 0))
            cpePV.ChangeParamValue("idCoul", Me.fgResult.Item(i, 18))
            cpePV.ChangeParamValue("PV", Me.fgResult.Item(i, 16))
            cpePV.Exec()
          End If
        End If
      Next

      Finally
      ' Disposal runs in Finally so both procedures are released even if an Exec throws.
      cpePA.Dispose()
      cpePA = Nothing

      cpePV.Dispose()
      cpePV = Nothing
      End Try
    End If
  End Sub

  Protected Overrides Sub UpdateStocks()
    MyBase.UpdateStocks()
    ' After the base update, stock is also added from this bon with the flags shown.
    cToolsBon.DoAddStockFromBL(Me.IdBon, False, False, True, True)
  End Sub
  Protected Overrides Sub UpdateStats()
    MyBase.UpdateStats()

    ' Stats are added from the bon after the base update, with sortieStock and applyMagDest off.
    slCommun.SqlUtils.ExecSimpleProc("AddStatAFromBL", "idBL", Me.idBon, "sortieStock", False, "applyMagDest", False)
  End Sub

  Protected Overrides Sub PrepareHeaders()
    MyBase.PrepareHeaders()

    ' The header shows the discount as text, e.g. 12.5 gives the remise caption followed by "12.5
    ' %".
    Me.headerTable.Cells(0, 1).Text = My.Resources.TxtRemise + CStr(Me.tbRemise.Value) + " %"
  End Sub

  Private Sub btChangeRemise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btChangeRemise.Click
    Me.ChangeRemise()
  End Sub

  ''' <summary>
  ''' Enter moves focus from tbNum to tbRemise, then to tbObs; on other controls the key is left
  ''' unhandled.
  ''' </summary>
  Private Sub frmDetailBL_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
    If (e.KeyChar = vbCr) Then
      If (Me.ActiveControl Is Me.tbNum) Then
        Me.ActiveControl = Me.tbRemise
        e.Handled = True
      ElseIf (Me.ActiveControl Is Me.tbRemise) Then
        Me.ActiveControl = Me.tbObs
        e.Handled = True
      End If
    End If
  End Sub
End Class
