' Shows the lines of one bon, limited to one model and optionally one colour, in a size/colour
' grid where quantities can be edited, then writes the edits back to the database. SetData and
' SetMagInfo store the bon, model, colour and store ids; SetModeBon then picks the line view for
' the bon type and fills DSDetailLigneBon, and the BeforeFill handler filters that fill with the
' stored ids. RefreshCtrl converts the filled rows into gridElemBonConsult cells in gridData.
' ProcessCellChange checks each edit against stock and remaining quantities, and UpdateDataView
' writes lines, stock, statistics and the linked order in one transaction. For a supplier delivery
' opened in consultation mode, HandleDoubleClick records requested quantity changes in a separate
' dataset instead.
Imports C1.Data
Imports Syvoza.slCommun
Imports System.Windows.Forms
Imports Syvoza.slTools
Imports Syvoza.slBase
Imports Syvoza.slStVt

Public Class ucCTLBonConsult
    Inherits ucCTLBon

    Public Sub New()
        ' Cet appel est requis par le concepteur.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Id of the displayed bon; used by the fill filters, the change-request rows and every stock
    ''' update.
    ''' </summary>
    Private idBon As Integer
    ''' <summary>
    ''' Colour restriction for the fill; 0 disables the colour filter in
    ''' DSDetailLigneBon_BeforeFill.
    ''' </summary>
    Private idCoul As Integer
    ''' <summary>
    ''' Store ids set by SetMagInfo: stock always moves on idSource, and on idDest only for stock
    ''' exits when the bon is pointed and idDest is non-zero.
    ''' </summary>
    Private idSource As Integer
    Private idDest As Integer
    ''' <summary>
    ''' Multiplier applied to purchase prices before they are passed to the statistics and stock
    ''' updates.
    ''' </summary>
    Private coefRemiseMarge As Double
    Private _isPointe As Boolean
    ''' <summary>
    ''' -1 means not decided yet, 1 means apply stock and statistics updates, 0 means skip them;
    ''' UpdateDataView switches -1 to 1 at the first changed line, and only 1 triggers the warehouse
    ''' update.
    ''' </summary>
    Private _updateStockStat As Integer = -1
    ''' <summary>
    ''' Set only when the user agrees, during UpdateDataView, to apply quantity differences to the
    ''' order linked to this bon.
    ''' </summary>
    Private _updateBC As Boolean = False

    ''' <summary>
    ''' Created only by SetModeBon for a supplier delivery in consultation mode; otherwise these
    ''' stay Nothing, and HandleDoubleClick uses a Nothing dvBon to ignore double-clicks.
    ''' </summary>
    Private DSLivrChanges As C1DataSet
    Private dvLivrChange As C1DataView
    Private dvBon As C1DataView

    ''' <summary>
    ''' Decides whether UpdateDataView removes quantities from the source store or adds them.
    ''' </summary>
    Private ReadOnly Property SortieStock() As Boolean
        Get
            Return Utils.IsTypeBonSortieStock(typeDeBon)
        End Get
    End Property

    Public Property IsPointe() As Boolean
        Get
            Return _isPointe
        End Get
        Set(ByVal Value As Boolean)
            _isPointe = Value
        End Set
    End Property
    Public Property UpdateStockStat() As Integer
        Get
            Return _updateStockStat
        End Get
        Set(ByVal Value As Integer)
            _updateStockStat = Value
        End Set
    End Property
    ''' <summary>
    ''' The fills done later by SetModeBon read idBon, idMod and idCoul, so these must already hold
    ''' the target bon's values before that call.
    ''' </summary>
    Public Overloads Sub SetData(ByVal idBon As Integer, ByVal idMod As Integer, _
                                 ByVal coefRemise As Double, ByVal idCoul As Integer)
        Me.idBon = idBon
        Me.idMod = idMod
        Me.idCoul = idCoul
        coefRemiseMarge = coefRemise
        MyBase.SetData()
    End Sub
    ''' <summary>
    ''' Maps the bon type to the line view to load (ZoomLigneBC for orders, ZoomLigneBL or
    ''' ZoomLigneBLCom for the delivery families) and reloads the lines; a quote becomes read-only
    ''' with no reload, and any other type throws.
    ''' </summary>
    Public Overrides Sub SetModeBon(ByVal typeBon As Syvoza.slBase.TypeBon, ByVal modeVisu As slBase.ModeVisualisation)
        ' Fill takes an array of table view names, so a one-element list is kept and its single
        ' entry replaced with the chosen view.
        Dim params As New List(Of String)(New String() {""})

        typeDeBon = typeBon
        Me.modeVisu = modeVisu
        Select Case typeDeBon
            Case TypeBon.TbCommande, TypeBon.TbCommandeFourn, TypeBon.TbDemandeDeCommande
                AllowEdit(modeVisu = ModeVisualisation.ModeEdition)
                ' Sorting by idArt is required because UpdateDataView, HandleDoubleClick and
                ' CellSelectionInfo locate lines with Find on the article id.
                dvDetailLigneBon.Sort = "idArt"
                dvDetailLigneBon.TableViewName = "ZoomLigneBC"
                params(0) = dvDetailLigneBon.TableViewName
                DSDetailLigneBon.Clear()
                DSDetailLigneBon.Fill(params.ToArray)
            Case TypeBon.TbLivraison, TypeBon.TbLivraisonFourn, TypeBon.TbBAvoir, _
                TypeBon.TbFacture, TypeBon.TbRetourClient, _
                TypeBon.TbSortieRepresentant, TypeBon.TbConsignationAchat
                AllowEdit(modeVisu = ModeVisualisation.ModeEdition)
                dvDetailLigneBon.Sort = "idArt"
                dvDetailLigneBon.TableViewName = "ZoomLigneBL"
                params(0) = dvDetailLigneBon.TableViewName
                DSDetailLigneBon.Clear()
                DSDetailLigneBon.Fill(params.ToArray)
            Case TypeBon.TbLivraisonClient, TypeBon.TbReception, TypeBon.TbRetourFourn
                AllowEdit(modeVisu = ModeVisualisation.ModeEdition)
                dvDetailLigneBon.Sort = "idArt"
                dvDetailLigneBon.TableViewName = "ZoomLigneBLCom"
                params(0) = dvDetailLigneBon.TableViewName
                DSDetailLigneBon.Clear()
                DSDetailLigneBon.Fill(params.ToArray)
            Case TypeBon.TbDevis
                AllowEdit(False)
            Case Else
                Throw New cTools.SyvozaException(String.Format(My.Resources.Resources.ErrorTypeDeBon01NonTraite, typeDeBon, _
                                                               CInt(typeDeBon)))
        End Select

        ' In this mode a dataset separate from the line data holds the bon header and its
        ' LivrChange rows, so recorded change requests are saved on their own, without the line
        ' updates.
        If typeDeBon = TypeBon.TbLivraisonFourn AndAlso modeVisu = ModeVisualisation.ModeConsultation Then
            ' On utilise une Dataset spécial car on est strictement en consultation
            DSLivrChanges = New C1DataSet
            DSLivrChanges.DataLibrary = "slDataLibrary"
            DSLivrChanges.DataSetDef = "DSLivrChanges"
            DSLivrChanges.FillOnRequest = False
            DSLivrChanges.SchemaClassName = "Syvoza.slDataLibrary.DataClass"

            dvLivrChange = New C1DataView()
            dvLivrChange.DataSet = DSLivrChanges
            dvLivrChange.Sort = "idArt"
            dvLivrChange.TableName = "LivrChange"

            dvBon = New C1DataView()
            dvBon.DataSet = DSLivrChanges
            dvBon.TableName = "LivraisonRetour"

            ' Loads only the LivraisonRetour row whose id is idBon and the LivrChange rows whose
            ' idLivr is idBon; dvBon(0) is therefore that single header row.
            Dim filters As New C1.Data.FilterConditions
            filters.Add(New C1.Data.FilterCondition(DSLivrChanges, "LivraisonRetour", _
                                                    "id=" & idBon))
            filters.Add(New C1.Data.FilterCondition(DSLivrChanges, "LivrChange", _
                                                    "idLivr=" & idBon))
            DSLivrChanges.Fill(filters, New String() {"LivraisonRetour", "LivrChange"})
        End If
    End Sub
    ''' <summary>
    ''' When True, double-clicks no longer record change requests, even in PR mode.
    ''' </summary>
    Public Property NoChangeRequest() As Boolean
        Get
            Return _NoChangeRequest
        End Get
        Set(ByVal Value As Boolean)
            _NoChangeRequest = Value
        End Set
    End Property
    Private _NoChangeRequest As Boolean
    Public Sub SetMagInfo(ByVal idSource As Integer, ByVal idDest As Integer)
        Me.idSource = idSource
        Me.idDest = idDest
    End Sub
    ''' <summary>
    ''' isCTL comes back True when the model has more than one size, telling the caller which layout
    ''' was used.
    ''' </summary>
    Public Sub RefreshCtrl(Optional ByRef isCTL As Boolean = False)
        RefreshControl(dvDetailLigneBon, isCTL)
    End Sub
    ''' <summary>
    ''' Colour count comes from the loaded lines, and quality is fixed at one entry. The size count
    ''' chooses the layout: one size, 4 colours gives the first layout with isCTL False, while
    ''' several sizes put the grid first.
    ''' </summary>
    Private Overloads Sub RefreshControl(ByVal dv As C1DataView, ByRef isCTL As Boolean)
        DefineStyles()
        PrepareTailLong()
        nbElemCTL(ListType.typeCouleur) = FillAndSortCTLList(dv, slCoul, "idCoul", "couleur")

        nbElemCTL(ListType.typeQualite) = 1

        If nbElemCTL(ListType.typeTaille) <= 1 Then
            RefreshControlLayout(CTLDataType.CTLVertical, CTLDataType.CTLGrid, _
                                 CTLDataType.CTLHorizontal, CTLDataType.None)
            isCTL = False
        Else
            RefreshControlLayout(CTLDataType.CTLGrid, CTLDataType.CTLHorizontal, _
                                 CTLDataType.CTLVertical, CTLDataType.None)
            isCTL = True
        End If

        ' gridData must be filled before the base refresh, which displays it.
        FillGridData(dv)
        MyBase.RefreshGrid()
    End Sub

    ''' <summary>
    ''' The parameter shadows the dvBon field. Each row is placed at the list index, column and
    ''' colour returned by GetTableIndexesFromId; rows with no slot are skipped, and a later row for
    ''' the same slot replaces the earlier one.
    ''' </summary>
    Public Overloads Sub FillGridData(ByVal dvBon As C1DataView)
        Dim row, index, column, colorNumber As Integer

        For row = 0 To dvBon.Count - 1 Step 1
            If GetTableIndexesFromId(dvBon(row), index, column, colorNumber) Then
                gridData(index, column, colorNumber) = New gridElemBonConsult(dvBon(row), typeDeBon)
            End If
        Next
    End Sub

    ''' <summary>
    ''' For order types in QC or QL display mode, shows read-only derived quantities instead of the
    ''' editable ones. With qtt 10 and qttRest 3, QC shows 3 (remaining) and QL shows 7 (already
    ''' delivered); every other case uses the base refresh.
    ''' </summary>
    Protected Overrides Sub RefreshGrid()
        If slBase.Utils.IsBonCommande(typeDeBon) And _
            (currentDisplayMode = CTLDisplayMode.CTLDisplayModeQL Or _
             currentDisplayMode = CTLDisplayMode.CTLDisplayModeQC) Then
            Dim row, column As Integer

            Dim currentIndex As Integer = ListIndex
            SetColFormat()
            AllowEdit(False)

            Select Case currentDisplayMode
                Case CTLDisplayMode.CTLDisplayModeQC
                    For column = 0 To gridData.GetUpperBound(1)
                        For row = 0 To gridData.GetUpperBound(2)
                            If gridData(currentIndex, column, row) Is Nothing Then
                                ' The +2 shifts past the fixed header rows and columns; empty
                                ' slots clear the cell so values from another list index do not
                                ' remain.
                                fgDetail(column + 2, row + 2) = Nothing
                            Else
                                fgDetail(column + 2, row + 2) = _
                                    DirectCast(gridData(currentIndex, column, row), gridElemBonConsult). _
                                               qttRest
                            End If
                        Next row
                    Next column
                Case CTLDisplayMode.CTLDisplayModeQL
                    For column = 0 To gridData.GetUpperBound(1)
                        For row = 0 To gridData.GetUpperBound(2)
                            If gridData(currentIndex, column, row) Is Nothing Then
                                fgDetail(column + 2, row + 2) = Nothing
                            Else
                                fgDetail(column + 2, row + 2) = _
                                    DirectCast(gridData(currentIndex, column, row), gridElemBonConsult). _
                                               qtt - DirectCast(gridData(currentIndex, column, row), gridElemBonConsult). _
                                                                qttRest
                            End If
                        Next row
                    Next column
                ' Only QC and QL can reach this branch given the outer test, so any other mode is
                ' treated as invalid.
                Case Else
                    Dim ex As New cTools.SyvozaException(My.Resources.Resources.ValeurInvalide)
                    ex.AddParam("currentDisplay", CInt(currentDisplayMode))
                    Throw ex
            End Select

            RecalculateTotal()
        Else
            MyBase.RefreshGrid()
        End If
    End Sub

    ''' <summary>
    ''' Runs only in PR mode when the change-request dataset exists and requests are allowed. A
    ''' request can no longer be edited once the header state is Valide, and a null state is first
    ''' stored as Aucun.
    ''' </summary>
    Protected Overrides Sub HandleDoubleClick(ByVal row As Integer, ByVal col As Integer)
        If Not dvBon Is Nothing AndAlso currentDisplayMode = CTLDisplayMode.CTLDisplayModePR _
            AndAlso Not NoChangeRequest Then
            Dim qtt As gridElemBonConsult
            qtt = DirectCast(gridData(ListIndex, row - fixedRows, col - fixedCols), gridElemBonConsult)
            If Not qtt Is Nothing Then
                If dvBon(0).Item("etatChange") Is DBNull.Value Then dvBon(0).Item("etatChange") = EtatChangeBLI.Aucun
                If DirectCast(dvBon(0).Item("etatChange"), Integer) <> EtatChangeBLI.Valide Then
                    ' The prompt starts from the quantity already requested for this article if a
                    ' LivrChange row exists, otherwise from the line quantity.
                    Dim findRow As Integer = dvLivrChange.Find(qtt.idArt)
                    Dim currentQtt As Decimal
                    If findRow >= 0 Then
                        currentQtt = CDec(dvLivrChange(findRow).Item("qttChange"))
                    Else
                        currentQtt = qtt.qtt
                    End If

                    Dim newQtt As Decimal = currentQtt
                    If cTools.EnterDecimalNumber(My.Resources.Resources.EntrezLaNouvelleQuantité, newQtt, 0, Decimal.MaxValue) Then
                        If newQtt <> currentQtt Then
                            ' Entering the original line quantity again cancels the request. With
                            ' line qtt 12, entering 10 adds a row with qttInitiale 12, qttChange
                            ' 10 and state Demande; entering 12 later deletes that row, and state
                            ' returns to Aucun once no request remains.
                            If findRow >= 0 AndAlso newQtt = qtt.qtt Then
                                dvLivrChange.Delete(findRow)
                                If dvLivrChange.Count = 0 Then dvBon(0).Item("etatChange") = EtatChangeBLI.Aucun
                            Else
                                If findRow >= 0 Then
                                    dvLivrChange(findRow).Item("qttChange") = newQtt
                                    dvBon(0).Item("etatChange") = EtatChangeBLI.Demande
                                Else
                                    Dim dr As C1DataRow = dvLivrChange.AddNew()
                                    dr.Item("idLivr") = idBon
                                    dr.Item("idArt") = qtt.idArt
                                    dr.Item("qttChange") = newQtt
                                    ' No request row exists in this branch, so currentQtt is still
                                    ' the line's own quantity and is recorded as the initial
                                    ' value.
                                    dr.Item("qttInitiale") = currentQtt
                                    dr.EndEdit()
                                    dvBon(0).Item("etatChange") = EtatChangeBLI.Demande
                                End If
                            End If
                            ' Each accepted change is saved immediately, independently of
                            ' UpdateDataView.
                            DSLivrChanges.Update()
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes every grid cell back to its detail line inside one transaction. For types other than
    ''' orders and deliveries of orders, it also updates statistics, stock, purchase prices and the
    ''' linked order when a line's price or quantity changed. Any failure rolls everything back and
    ''' is rethrown wrapped.
    ''' </summary>
    Public Overrides Sub UpdateDataView()
        Dim row, column, color, idart, rowIndex As Integer
        Dim qtt As gridElemBonConsult
        Dim total As Double
        Dim bc As slBons.EBons.Commande = Nothing
        Dim pa, qte As Decimal
        Dim ksEtiq As Long
        ' On aggrege par ks des articles pour optimiser le nombre d'appels à la méthode UpdateEtiq
        Dim ColKsToQte As New Generic.Dictionary(Of Long, Integer)

        ' The linked order is read before the transaction starts; First throws if no
        ' LivraisonRetour row has this id.
        Using dc As New dcBonsDataContext(slConnect.defs.gTxMgr.Cx)
            If Not slBase.Utils.IsBonCommande(typeDeBon) AndAlso Not slBase.Utils.IsBonLivraisonDeCommande(typeDeBon) Then
                bc = dc.LivraisonRetours.First(Function(liv) liv.id = idBon).Commande
            End If

            slConnect.defs.gTxMgr.StartTransaction()
            ' The data context must join the shared transaction so that its stored procedures and
            ' SubmitChanges commit or roll back with everything else.
            dc.Transaction = slConnect.defs.gTxMgr.CurrentTransaction
            Try
                ' Walks every list entry, not just the one on screen, so edits made under other
                ' colours are saved too.
                For row = 0 To ListSize - 1 Step 1
                    For column = 0 To gridData.GetUpperBound(1)
                        For color = 0 To gridData.GetUpperBound(2)
                            If Not gridData(row, column, color) Is Nothing Then
                                qtt = DirectCast(gridData(row, column, color), gridElemBonConsult)

                                idart = qtt.idArt
                                rowIndex = dvDetailLigneBon.Find(idart)
                                If rowIndex < 0 Then
                                    ' A grid cell without a matching loaded line aborts the whole
                                    ' save through the Catch below.
                                    Throw New cTools.SyvozaException(String.Format(My.Resources.Resources.ErrorImpossibleDeTrouverLeBon0, idart))
                                Else
                                    If Not slBase.Utils.IsBonCommande(typeDeBon) AndAlso _
                                        Not slBase.Utils.IsBonLivraisonDeCommande(typeDeBon) Then
                                        pa = CDec(dvDetailLigneBon.Item(rowIndex).Item("prixAchat"))
                                        qte = CDec(dvDetailLigneBon.Item(rowIndex).Item("quantite"))
                                        ksEtiq = CLng(dvDetailLigneBon.Item(rowIndex).Item("idArt"))
                                        ' Stock and statistics are touched only when the stored
                                        ' price or quantity differs from the grid value and
                                        ' updates are not disabled; the order question is asked
                                        ' once, at the first such line, and only if a linked order
                                        ' exists.
                                        If UpdateStockStat <> 0 AndAlso _
                                            ((Convert.ToDouble(pa) <> qtt.pa) Or (qte <> qtt.qtt)) Then
                                            If UpdateStockStat = -1 Then
                                                UpdateStockStat = 1
                                                If Not bc Is Nothing Then
                                                    If SyvozaMessage.Show(My.Resources.Resources.TxtVoulezVousMettreAJourLesQuantitesDuBonDeCommandeAssocie, _
                                                        My.Resources.Resources.TitleMiseAJour, _
                                                        SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                                        _updateBC = True
                                                    End If
                                                End If
                                            End If
                                            If UpdateStockStat = 1 Then
                                                ' Purchase statistics are skipped for consignment
                                                ' purchases and representative exits, which instead,
                                                ' like supplier deliveries from the depot when PR is
                                                ' usable, update sales statistics.
                                                If (typeDeBon <> TypeBon.TbConsignationAchat) AndAlso (typeDeBon <> TypeBon.TbSortieRepresentant) Then
                                                    dc.UpdateStatAFromLigneBL(CType(dvDetailLigneBon.Item(rowIndex).Item("id"), Long), qtt.qtt, qtt.pa * coefRemiseMarge, _
                                                                              typeDeBon = TypeBon.TbLivraison, _
                                                                              IsPointe)
                                                End If
                                                If (typeDeBon = TypeBon.TbConsignationAchat) OrElse (typeDeBon = TypeBon.TbSortieRepresentant) OrElse _
                                                    (typeDeBon = TypeBon.TbLivraisonFourn AndAlso Utils.CanUsePR AndAlso idSource = defs.gIdDepot) Then
                                                    dc.UpdateStatVFromLigneBL(CType(dvDetailLigneBon.Item(rowIndex).Item("id"), Long), qtt.qtt, qtt.pa * coefRemiseMarge)
                                                End If

                                                ' MàJ du stock
                                                If SortieStock Then
                                                    ' For an exit, the old quantity is passed negated as
                                                    ' well as the new one, together with both prices, so
                                                    ' the source store loses stock; the destination
                                                    ' store receives the mirror movement only when
                                                    ' pointed.
                                                    cToolsBon.DoUpdateStockFromLigneBon(dc, idBon, ksEtiq, idSource, -qte, Convert.ToDouble(pa) * coefRemiseMarge, -qtt.qtt, qtt.pa * coefRemiseMarge)
                                                    If (idDest <> 0) AndAlso Me.IsPointe Then
                                                        cToolsBon.DoUpdateStockFromLigneBon(dc, idBon, ksEtiq, idDest, qte, Convert.ToDouble(pa) * coefRemiseMarge, qtt.qtt, qtt.pa * coefRemiseMarge)
                                                    End If
                                                Else
                                                    ' Commande ou Entrée matériel
                                                    cToolsBon.DoUpdateStockFromLigneBon(dc, idBon, ksEtiq, idSource, qte, Convert.ToDouble(pa) * coefRemiseMarge, _
                                                                                              qtt.qtt, qtt.pa * coefRemiseMarge)
                                                    If typeDeBon <> TypeBon.TbConsignationAchat Then
                                                        ' The global option decides whether the new purchase
                                                        ' price is stored for the whole model and colour or
                                                        ' for the single article.
                                                        If slCommun.defs.gGlobalOptions.ModePAArt = ModeModifArticlePA.ArticleAlaCommande Then
                                                            dc.UpdatePACoul(0, CInt(dvDetailLigneBon.Item(rowIndex).Item("idMod")), CInt(dvDetailLigneBon.Item(rowIndex).Item("idCoul")), qtt.pa)
                                                        Else
                                                            dc.UpdatePACoul(ksEtiq, 0, 0, qtt.pa)
                                                        End If
                                                    End If
                                                    ' Only increases are queued for label printing: old
                                                    ' 5 and new 8 queue 3 labels for that article.
                                                    ' Dictionary.Add throws if the same article id is
                                                    ' queued twice, and the save then rolls back.
                                                    If qtt.qtt - qte > 0 Then
                                                        ColKsToQte.Add(ksEtiq, qtt.qtt - qte)
                                                    End If
                                                End If

                                                If _updateBC Then
                                                    ' The linked order's remaining quantity drops by the
                                                    ' increase, so old 5 and new 8 lower quantiteRest by
                                                    ' 3; a decrease raises it.
                                                    Dim ligneBC As EBons.LigneCom = bc.LigneComs.FirstOrDefault(Function(lc) lc.idArt = ksEtiq)
                                                    If Not ligneBC Is Nothing Then
                                                        ligneBC.quantiteRest -= (qtt.qtt - qte)
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If

                                    ' Mise à jour du Bon de consultation
                                    dvDetailLigneBon.Item(rowIndex).Item("prixAchat") = qtt.pa
                                    dvDetailLigneBon.Item(rowIndex).Item("prixVente") = qtt.pv
                                    dvDetailLigneBon.Item(rowIndex).Item("quantite") = qtt.qtt
                                    ' Only order lines carry a remaining quantity.
                                    If slBase.Utils.IsBonCommande(typeDeBon) Then
                                        dvDetailLigneBon.Item(rowIndex).Item("quantiteRest") = qtt.qttRest
                                    End If

                                    ' EndEdit marks the row Modified, which is what the second
                                    ' pass below tests.
                                    dvDetailLigneBon.Item(rowIndex).EndEdit()
                                End If
                            End If
                        Next 'color
                    Next 'column
                Next 'row

                ' Second pass: only rows changed above are sent, through the order or delivery
                ' line procedure matching the bon type; unexpected types abort the save.
                If DSDetailLigneBon.HasChanges Then
                    For row = 0 To dvDetailLigneBon.Count - 1
                        If dvDetailLigneBon.Item(row).RowState = DataRowStateEnum.Modified Then
                            Select Case typeDeBon
                                Case TypeBon.TbDemandeDeCommande, TypeBon.TbCommande, TypeBon.TbCommandeFourn
                                    dc.UpdateLigneBC(CType(dvDetailLigneBon.Item(row).Item("id"), Long), _
                                                     CDec(dvDetailLigneBon.Item(row).Item("quantite")), _
                                                     CDec(dvDetailLigneBon.Item(row).Item("prixAchat")), _
                                                     CDec(dvDetailLigneBon.Item(row).Item("prixVente")), _
                                                     CDec(dvDetailLigneBon.Item(row).Item("quantiteRest")))
                                Case TypeBon.TbLivraison, TypeBon.TbLivraisonClient, TypeBon.TbLivraisonFourn, _
                                     TypeBon.TbBAvoir, TypeBon.TbConsignationAchat, TypeBon.TbReception, _
                                     TypeBon.TbFacture, TypeBon.TbRetourClient, _
                                     TypeBon.TbRetourFourn, TypeBon.TbSortieRepresentant
                                    dc.UpdateLigneBL(CType(dvDetailLigneBon.Item(row).Item("id"), Long), _
                                                     CDec(dvDetailLigneBon.Item(row).Item("quantite")), _
                                                     CDec(dvDetailLigneBon.Item(row).Item("prixAchat")), _
                                                     CDec(dvDetailLigneBon.Item(row).Item("prixVente")))
                                Case Else
                                    Throw New cTools.SyvozaException(String.Format(My.Resources.Resources.TxtFormatTypeDeBon01NonTraiteEnModification, typeDeBon, CInt(typeDeBon)))
                            End Select

                        End If
                        total += CDbl(dvDetailLigneBon.Item(row).Item("prixAchat")) * CDec(dvDetailLigneBon.Item(row).Item("quantite"))
                        qte += CDec(dvDetailLigneBon.Item(row).Item("quantite"))
                    Next
                End If

                ' Pushes the entity changes, such as the linked order's remaining quantities,
                ' inside the same transaction before the commit.
                dc.SubmitChanges()

                slConnect.defs.gTxMgr.CommitTransaction()

                ' Labels are queued only after a successful commit.
                If ColKsToQte.Count <> 0 Then
                    slEtiq.Utils.AddEtiqToPrint(idSource, ColKsToQte)
                End If

            Catch ex As Exception
                slConnect.defs.gTxMgr.RollbackTransaction()
                Throw New cTools.SyvozaException(My.Resources.Resources.ErrorErreurLorsDuStockageDeLaLigneDeBon, ex)
            End Try

            ' Mise à jour de l'entrepot si besoin
            If cBaseEntrepotMgr.IsInUse And UpdateStockStat = 1 Then
                ' Runs after the transaction and only when stock updates were applied during this
                ' save.
                defs.gEntrepotMgr.ProcessEntrepotUpdate()
            End If
        End Using
    End Sub

    ''' <summary>
    ''' In PR mode, validates the edited cell and either applies it to the cell's gridElemBonConsult
    ''' or restores the old value; other modes use the base handling.
    ''' </summary>
    Protected Overrides Sub ProcessCellChange(ByVal row As Integer, ByVal col As Integer)
        If currentDisplayMode = CTLDisplayMode.CTLDisplayModePR Then
            Dim qtt As gridElemBonConsult
            Dim tmpQtt As Decimal
            qtt = DirectCast(gridData(ListIndex, row - fixedRows, col - fixedCols), gridElemBonConsult)
            If slBase.Utils.IsBonCommande(typeDeBon) Then
                ' Without the valued-orders right, a non-request order cannot ask for more than
                ' the stock; the excess is added to MissingStock and the cell is reverted.
                If Not typeDeBon = TypeBon.TbDemandeDeCommande AndAlso _
                   Not slCommun.defs.gAdminOptMgr.HasRight(PosteAccess.AccesBonComValorises) Then
                    tmpQtt = CDec(fgDetail(row, col))
                    If tmpQtt > qtt.qttStock Then
                        MissingStock += (tmpQtt - qtt.qttStock)
                        fgDetail(row, col) = qtt.qtt
                        Exit Sub
                    End If
                End If

                ' A reduction cannot exceed what remains to deliver. With qtt 10 and qttRest 3,
                ' entering 6 (a drop of 4) is reverted and counted in CanceledRef, while entering
                ' 8 leaves qttRest 1; an increase to 12 raises qttRest to 5.
                tmpQtt = qtt.qtt - CDec(fgDetail(row, col))
                If tmpQtt > qtt.qttRest Then
                    fgDetail(row, col) = qtt.qtt
                    CanceledRef += 1
                Else
                    qtt.qtt = CDec(fgDetail(row, col))
                    qtt.qttRest -= tmpQtt
                End If
            Else
                ' Users with the valued-bon right have non-order edits accepted without any stock
                ' check.
                If slCommun.defs.gAdminOptMgr.HasRight(PosteAccess.AccesBon_Valorise) Then
                    qtt.qtt = CDec(fgDetail(row, col))
                Else
                    Select Case typeDeBon
                        Case TypeBon.TbLivraisonClient
                            qtt.qtt = CDec(fgDetail(row, col))
                        Case TypeBon.TbReception, TypeBon.TbRetourFourn
                            ' Here the new absolute quantity is compared with the stock.
                            tmpQtt = CDec(fgDetail(row, col))
                            If tmpQtt > qtt.qttStock Then
                                MissingStock += (tmpQtt - qtt.qttStock)
                                fgDetail(row, col) = qtt.qtt
                                Exit Sub
                            Else
                                qtt.qtt = CDec(fgDetail(row, col))
                            End If
                        Case TypeBon.TbLivraison, TypeBon.TbLivraisonFourn, _
                            TypeBon.TbRetourClient, TypeBon.TbSortieRepresentant
                            ' For these types only the increase must fit in the stock left after
                            ' earlier edits: with qtt 4 and 2 left, entering 7 asks for 3, so
                            ' MissingStock grows by 1 and the cell is reverted.
                            tmpQtt = CDec(fgDetail(row, col)) - qtt.qtt
                            If tmpQtt > qtt.qttStockApresModif Then
                                MissingStock += (tmpQtt - qtt.qttStockApresModif)
                                fgDetail(row, col) = qtt.qtt
                            Else
                                qtt.qtt = CDec(fgDetail(row, col))
                                qtt.qttStockApresModif -= tmpQtt
                            End If
                        Case TypeBon.TbBAvoir, TypeBon.TbFacture, TypeBon.TbConsignationAchat
                            ' For these types the decrease, not the increase, is drawn from the
                            ' remaining stock and reduces it.
                            tmpQtt = qtt.qtt - CDec(fgDetail(row, col))
                            If tmpQtt > qtt.qttStockApresModif Then
                                MissingStock += (tmpQtt - qtt.qttStockApresModif)
                                fgDetail(row, col) = qtt.qtt
                            Else
                                qtt.qtt = CDec(fgDetail(row, col))
                                qtt.qttStockApresModif -= tmpQtt
                            End If
                        Case Else
                            Throw New cTools.SyvozaException(String.Format(My.Resources.Resources.ErrorTypeDeBon01NonTraite, typeDeBon, CInt(typeDeBon)))
                    End Select
                End If
            End If
        Else
            MyBase.ProcessCellChange(row, col)
        End If
    End Sub

    ''' <summary>
    ''' Returns the detail line behind a grid cell, found by the cell's article id, or Nothing when
    ''' the cell is empty or the article is not loaded; the 2 skips the fixed header rows and
    ''' columns.
    ''' </summary>
    Protected Overrides Function CellSelectionInfo(ByVal row As Integer, ByVal col As Integer) As C1DataRow
        Dim currentIndex, oldRowNum As Integer
        Dim qtt As gridElemBonConsult

        currentIndex = ListIndex
        If gridData(currentIndex, row - 2, col - 2) Is Nothing Then
            Return Nothing
        Else
            qtt = DirectCast(gridData(currentIndex, row - 2, col - 2), gridElemBonConsult)
            oldRowNum = dvDetailLigneBon.Find(qtt.idArt)
            If oldRowNum < 0 Then
                Return Nothing
            Else
                Return dvDetailLigneBon.Item(oldRowNum)
            End If
        End If
    End Function

    ''' <summary>
    ''' Applies to whichever view SetModeBon set in TableViewName before calling Fill, so each
    ''' reload keeps only this bon and model and, when idCoul is not 0, this colour.
    ''' </summary>
    Private Sub DSDetailLigneBon_BeforeFill(ByVal sender As Object, ByVal e As C1.Data.FillEventArgs) Handles DSDetailLigneBon.BeforeFill
        ' Filtre des articles en fonction du modèle
        e.Filter.Add(New C1.Data.FilterCondition(DSDetailLigneBon, dvDetailLigneBon.TableViewName, "[idMod] = " & idMod))
        e.Filter.Add(New C1.Data.FilterCondition(DSDetailLigneBon, dvDetailLigneBon.TableViewName, "[idBon] = " & idBon))
        If idCoul <> 0 Then
            e.Filter.Add(New C1.Data.FilterCondition(DSDetailLigneBon, dvDetailLigneBon.TableViewName, "[idCoul] = " & idCoul))
        End If
    End Sub
End Class
