' Drives the quantity entry grid for one model on a bon. It loads the model's sizes, colours and
' lengths, lets the user choose colours and default prices, and then fills gridData with one
' gridElemBonSaisie per list, line and column. Each cell takes its quantity and prices from
' existing bon lines, or computes them from stock and retrocession rules. SetModeBon, SetBonsMags
' and SetData (plus SetRetroData and SetRetroOptions when stock rows are shown) must run before
' RefreshControl builds the grid. Cell edits update the cells, cap quantities to stock when
' checkStocks is set, and can create new articles through NewArtMgr. UpdateDataView writes
' everything back to dvLigne and dvArtMod.
Imports Syvoza.slCommun
Imports Syvoza.slConnect
Imports Syvoza.slTools
Imports Syvoza.slBase
Imports System.ComponentModel
Imports Syvoza.slStVt

Public Class ucCTLBonSaisie

    ''' <summary>
    ''' Shared trace object; the public methods wrap their work in entry and exit traces.
    ''' </summary>
    Private tr As CBaseTrace = CBaseTrace.GetTracePtr

    ''' <summary>
    ''' Lines of the bon being edited; an empty view means a new bon, otherwise the control is in
    ''' modification mode.
    ''' </summary>
    Private dvLigne As C1.Data.C1DataView
    ' si sous total commande à -1 tous les articles vont être créés comme nouveaux
    Private useSamePAPV As Boolean
    ' pour savoir si en modif
    Private modeModif As Boolean
    ' info sur les affichages de stock
    Private retroInfoList As Dictionary(Of Integer, cRetroInfo)
    ' Marge à appliquer pour le prix de rétro
    Private margeRetro As Double = -1
    ' dataview avec la liste des articles pour le modèle pour les rétros
    Private dvArtModRetro As C1.Data.C1DataView
    ' Tableau de gridElem vers les destinations, avec une clef expediteur
    Private gridDataRetro(1, 1, 1) As gridElemRetro
    ' dataview avec la liste des articles pour le modèle
    Private dvArtMod As C1.Data.C1DataView
    ' Modèle courant
    Private currentModel As Model
    ' Taux de TVA
    Private txTVA As Nullable(Of Decimal)
    ''' <summary>
    ''' Grid row whose sender stock is currently displayed in fixed row 1; RefreshInfoPanel compares
    ''' against it so the stock block is only redrawn when the selection moves to another group.
    ''' </summary>
    Private rootRow As Integer = 0
    ''' <summary>
    ''' Grid row whose receiver stock is currently displayed in fixed row 2 in retro modes; 0 means
    ''' none.
    ''' </summary>
    Private curRow As Integer = 0

    ' identifiant du groupe d'articles sélectionné
    Private currentIdGri As Integer
    ' Flag pour savoir si on doit contrôler les stocks
    Private checkStocks As Boolean = False
    ' liste des prix pour un nouvel article
    Private prList(5) As Double
    ' Flag pour savoir si on doit demander les PRs
    Private askPR As Boolean
    ' Id du premier nouvel article
    Private firstIdNewArt As Long

    ''' <summary>
    ''' Designer constructor; nothing else is set up until SetModeBon and SetData are called.
    ''' </summary>
    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

    End Sub

#Region "Propriétés"

    ''' <summary>
    ''' Collects the articles, stock entries, EANs and PR lists created in this session; it must be
    ''' set before any article is created or UpdateDataView runs.
    ''' </summary>
    Public Property NewArtMgr As cNewArtMgr

    ''' <summary>
    ''' Default purchase price chosen in the price dialog, or taken from the first line or article;
    ''' used for new cells and as the fallback in FindPriceInLine.
    ''' </summary>
    Public Property PrixAchat As Double

    Public Property PrixVente As Double

    Public Property RowFourn As C1.Data.C1DataRow

    ''' <summary>
    ''' True for stock exits, client documents and retro documents; these modes reserve extra fixed
    ''' rows at the top of the grid for stock figures.
    ''' </summary>
    Private ReadOnly Property ShowStockInfo() As Boolean
        Get
            Return typeDeBon = TypeBon.SortieStock OrElse ClientMode OrElse RetroMode
        End Get
    End Property

    ''' <summary>
    ''' Client and retro documents price their lines from resale rules, so RefreshControl skips the
    ''' purchase and sale price dialog for them.
    ''' </summary>
    Private ReadOnly Property UsePrixRevente() As Boolean
        Get
            Return RetroMode OrElse ClientMode
        End Get
    End Property

    Private ReadOnly Property RetroMode() As Boolean
        Get
            Return typeDeBon = TypeBon.Retrocession OrElse typeDeBon = TypeBon.ConsignationSortieStock
        End Get
    End Property

    Private ReadOnly Property ClientMode() As Boolean
        Get
            Return typeDeBon = TypeBon.Facture OrElse typeDeBon = TypeBon.ProForma OrElse typeDeBon = TypeBon.Reprise OrElse typeDeBon = TypeBon.Avoir
        End Get
    End Property

    ''' <summary>
    ''' Receipts, supplier orders, shipments, store transfers and pro formas default to the last
    ''' purchase price column; every other type uses the average purchase price column.
    ''' </summary>
    Private ReadOnly Property PAFieldName() As String
        Get
            If typeDeBon = TypeBon.BonReception OrElse typeDeBon = TypeBon.BonCommandeFournisseur OrElse typeDeBon = TypeBon.BonExpedition OrElse typeDeBon = TypeBon.TransfertMagasins OrElse typeDeBon = TypeBon.ProForma Then
                Return "dernierPA"
            End If
            Return "PrixAchatMoy"
        End Get
    End Property

    ''' <summary>
    ''' PRs are handled only in creation mode, when PR use is allowed and the workstation is set to
    ''' enter resale prices on new articles.
    ''' </summary>
    Private ReadOnly Property ManagePR() As Boolean
        Get
            Return modeVisu = ModeVisualisation.Creation AndAlso Utils.CanUsePR() AndAlso slBase.defs.MyPoste.EnterPReventeOnNewArt
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Must be called before SetData and RefreshControl, because the fixed row count and the stock
    ''' check flag set here drive the grid layout and ProcessCellChange.
    ''' </summary>
    Public Overrides Sub SetModeBon(ByVal typeBon As TypeBon, ByVal modevisu As ModeVisualisation)

        Me.typeDeBon = typeBon
        Me.modeVisu = modevisu

        ' Si on doit la garder affichée, calcule le nombre de lignes fixes
        If ShowStockInfo Then
            If RetroMode Then
                Me.fixedRows = 4
            Else
                Me.fixedRows = 3
            End If
        End If

        Me.DefineStyles()

        Me.AllowEdit(True)

        ' Stock is capped on entry only when the workstation lacks the matching right: the receipt
        ' right for exit-type documents, or the sale right for takebacks and consignment exits.
        ' With the right, checkStocks stays False and any quantity is accepted.
        If Not slCommun.defs.gAdminOptMgr.HasRight(PosteAccess.BonReceptionStock) AndAlso (typeDeBon = slBase.TypeBon.SortieStock OrElse typeDeBon = slBase.TypeBon.Facture OrElse typeDeBon = slBase.TypeBon.Avoir OrElse typeDeBon = slBase.TypeBon.BonExpedition OrElse typeDeBon = slBase.TypeBon.Retrocession) Then
            checkStocks = True
        ElseIf Not slCommun.defs.gAdminOptMgr.HasRight(PosteAccess.BonVenteStock) AndAlso (typeDeBon = slBase.TypeBon.Reprise OrElse typeDeBon = slBase.TypeBon.ConsignationSortieStock) Then
            checkStocks = True
        End If

        ' The parcel context menu is never available in this entry grid.
        ctxMenuColis.Enabled = False

    End Sub

    ''' <summary>
    ''' Builds the destination list (clients or stores, depending on the mode) and pairs each
    ''' destination position with the bon generated for it. rowsBon must be in the same order as the
    ''' selector list and hold at least as many rows, because position i is matched with rowsBon(i).
    ''' </summary>
    Public Sub SetBonsMags(ByVal rowsBon As ArrayList)

        Dim dv As C1.Data.C1DataView
        Dim i As Integer

        tr.TraceFunctionEntry()

        If ClientMode Then
            dv = slCommun.defs.gClientSelector.SelectedElemList
        Else
            dv = slCommun.defs.gMagSelector.SelectedElemList
        End If
        slMag = New cInfoListDestBon

        ' Slot 4 of nbElemCTL holds the number of destinations; RefreshControl uses it to pick the
        ' grid layout.
        nbElemCTL(4) = FillCTLList(dv, slMag, "id", "raison_sociale")

        tr.TraceMsg("Nombre de bons: " & slMag.Count, TraceLevel.Verbose)

        ' Enregistre l'id du bon génré en fonction de l'id de destination
        For i = 0 To slMag.Count - 1
            slMag.AddIdBonInfo(i, CInt(CType(rowsBon(i), C1.Data.C1DataRow).Item("id")))
        Next

        tr.TraceFunctionExit()

    End Sub

    ''' <summary>
    ''' After the base grid is built, labels the stock rows reserved by SetModeBon and makes them
    ''' read-only so they cannot be typed into.
    ''' </summary>
    Protected Overrides Sub FillCTLMGrid()

        MyBase.FillCTLMGrid()

        If ShowStockInfo Then

            Dim row As C1.Win.C1FlexGrid.Row

            ' Définition bloc stock expéditeur
            row = Me.fgDetail.Rows(1)
            row(0) = My.Resources.ButtonStockExp
            row.AllowEditing = False
            row.Style = Me.styleTotalHRetro

            If RetroMode Then

                ' Définition bloc stock destinataire
                row = Me.fgDetail.Rows(2)
                row(0) = My.Resources.ButtonStockDest
                row.AllowEditing = False
                row.Style = Me.styleTotalHRetro

            End If

            Me.fgDetail.AutoSizeCols()

            ' Collapses the tree to its first level so that each group starts folded.
            Me.fgDetail.Tree.Show(0)

        End If

    End Sub

    ''' <summary>
    ''' Resets the per-model state before RefreshControl. The article view passed here is filtered,
    ''' sorted and extended with new rows by later calls, so the caller's view is modified in place.
    ''' </summary>
    Public Sub SetData(ByRef dvLigneBon As C1.Data.C1DataView, ByVal rowsBon As ArrayList, ByRef dvArtModele As C1.Data.C1DataView)

        Me.CanUseLigneType = True
        MyBase.SetData()

        Me.dvLigne = dvLigneBon
        Me.dvArtMod = dvArtModele

        rootRow = 0
        curRow = 0

        askPR = False
        firstIdNewArt = 0
        ' Clears prList slots 1 to 5, which hold PR numbers 1 to 5; slot 0 is left unchanged.
        Array.Clear(prList, 1, 5)

    End Sub

    Public Sub SetRetroData(ByVal dvArtModR As C1.Data.C1DataView)

        Me.dvArtModRetro = dvArtModR

    End Sub

    ''' <summary>
    ''' marge is a fraction applied as (1 + marge) in famar mode; for example 0.2 turns a sender
    ''' average price of 10 into 12.
    ''' </summary>
    Public Sub SetRetroOptions(ByVal retroInfoList As Dictionary(Of Integer, cRetroInfo), ByVal marge As Double)

        Me.margeRetro = marge
        Me.retroInfoList = retroInfoList

    End Sub

    ''' <summary>
    ''' Loads one model into the grid and returns False when the user cancels or the model cannot be
    ''' used. The order matters: the model and VAT rate are loaded first, then the size, colour and
    ''' length tables, then the colour choice (which builds the article filter), then the lists and
    ''' layout, then the default prices, and finally the grid data.
    ''' </summary>
    Public Function RefreshControl(ByVal idMod As Integer, ByVal idGam As Integer, ByVal selectCoul As Boolean, ByVal existingCoulList As ArrayList) As Boolean

        Dim i As Integer
        Dim coulHash As Hashtable
        Dim tmpStr As System.Text.StringBuilder
        Dim varQtt As Boolean
        Dim fc As New C1.Data.FilterConditions()
        Dim PA, PV As Double
        Dim idCoulTmp As Integer
        Dim pname As String

        Me.idMod = idMod

        ' Récupère le modèle courant
        Using dc As New dcModelDataContext(slConnect.defs.gDBConfigMgr.cxString)
            ' First throws if the model id does not exist, so idMod must be a stored model.
            Me.currentModel = dc.Models.First(Function(m) m.id = idMod)

            dc.GetModTVA(idMod, txTVA)
        End Using

        ' With existing bon lines, cells are filled from those lines and UpdateDataView updates or
        ' deletes them instead of only adding new ones.
        If dvLigne.Count = 0 Then
            modeModif = False
        Else
            modeModif = True
        End If

        ' Pour vider DS de données
        Me.DSModCTL.Clear()
        fc.Clear()

        ' Colours are restricted to the model and the selected group; sizes and lengths only to
        ' the model.
        fc.Add(New C1.Data.FilterCondition(Me.dvCoul.TableView, "[idMod]=" & idMod & " AND [idGam]=" & idGam))
        fc.Add(New C1.Data.FilterCondition(Me.dvTail.TableView, "[idMod]=" & idMod))

        ' Lengths are loaded only when the length option is on; otherwise only the size and colour
        ' tables are filled.
        If slCommun.defs.gGlobalOptions.UseLongueur Then
            fc.Add(New C1.Data.FilterCondition(Me.dvLong.TableView, "[idMod]=" & idMod))
            Me.DSModCTL.Fill(fc, False)
        Else
            Me.DSModCTL.Fill(fc, New String() {Me.dvTail.TableViewName, Me.dvCoul.TableViewName})
        End If

        ' Called after the tables are refilled so that the grid can react to a changed list of
        ' sizes, colours or lengths before it is rebuilt.
        CheckGridChange()

        varQtt = False

        ' Fabrique la chaine de filtre pour avoir les lignes dont l'Id est dans coulHash
        tmpStr = New System.Text.StringBuilder()
        coulHash = Nothing

        pname = PAFieldName

        ' on prend tous les articles cohérents avec la couleur en cours pour ne pas se poser de question lorsque l'utilisateur
        ' n'a pas de stock pour un magasin ou que sais-je
        dvArtMod.RowFilter = ""
        If selectCoul = True Then
            ' Sélectionne les couleurs
            Me.dvCoul.Sort = ""
            ' Find below searches on this sort key, so it must be the colour id.
            dvArtMod.Sort = "idCoul"
            ' on ne modifie que les couleurs dans le modèle
            For i = 0 To Me.dvCoul.Count - 1
                If (dvArtMod.Find(Me.dvCoul(i).Item("idCoul")) >= 0) Then
                    ' Colours that already have at least one article in the model get a trailing
                    ' "¤" marker in the selection dialog.
                    Me.dvCoul(i).Item("nomCoul") = CStr(Me.dvCoul(i).Item("nomCoul")) & "¤"
                End If
            Next

            Me.dvCoul.Sort = "nomCoul"
            Using frmSelCoul As New frmSelectCoul
                ' Abort means the model has no usable article, Cancel stops loading, Ignore
                ' returns a selection taken outside the group, and OK returns a selection within
                ' the group.
                Select Case frmSelCoul.ShowDialog(Me.dvCoul, existingCoulList, Me.modeVisu)
                    Case DialogResult.Abort
                        DisplayNoArticleInModelErrorMessage()
                        Return False
                    Case DialogResult.Cancel
                        Return False
                    Case DialogResult.Ignore
                        ' pas de couleur avec le groupe trouvé, autoriser selection coul et prendre un groupe non défini
                        coulHash = frmSelCoul(True)
                    Case DialogResult.OK
                        ' couleur avec le groupe trouvé
                        coulHash = frmSelCoul(False)
                End Select
            End Using

            ' Créé la liste des couleurs
            Me.nbElemCTL(1) = Me.FillCTLList(coulHash, slCoul)

        Else
            ' In modification mode, or in creation mode without the right to create article
            ' prices, only colours that already have articles are offered; with none, loading
            ' stops with the explanatory message.
            If Me.modeVisu = ModeVisualisation.Modification OrElse Me.modeVisu = ModeVisualisation.Creation AndAlso (Not slCommun.Utils.CanCreateArticlePrice()) Then
                coulHash = New Hashtable
                dvArtMod.Sort = "idCoul"
                For i = 0 To Me.dvCoul.Count - 1
                    If (dvArtMod.Find(Me.dvCoul(i).Item("idCoul"))) >= 0 Then
                        coulHash.Add(CInt(Me.dvCoul(i).Item("idCoul")), CStr(Me.dvCoul(i).Item("nomCoul")))
                    End If
                Next
                If coulHash.Count = 0 Then
                    DisplayNoArticleInModelErrorMessage()
                    Return False
                End If
                ' Tout sélectionné => créé la liste des couleurs
                Me.nbElemCTL(1) = Me.FillCTLList(coulHash, slCoul)
            Else
                coulHash = New Hashtable

                ' Tout créer => créé la liste des couleurs
                For i = 0 To Me.dvCoul.Count - 1
                    coulHash.Add(CInt(Me.dvCoul(i).Item("idCoul")), CStr(Me.dvCoul(i).Item("nomCoul")))
                Next
                Me.nbElemCTL(1) = Me.FillCTLList(coulHash, slCoul)
            End If
        End If

        ' Builds a filter such as "(idCoul=3 or idCoul=7 )" from the selected colours: each key
        ' appends "idCoul=N or ", and the last three characters "or " are then cut off.
        tmpStr.Append("(")
        For Each idCoulTmp In coulHash.Keys
            tmpStr.AppendFormat("idCoul={0} or ", idCoulTmp)
            If Not varQtt Then
                ' varQtt becomes True when a selected colour has no article yet; the price dialog
                ' receives this flag.
                If dvArtMod.Find(idCoulTmp) < 0 Then
                    varQtt = True
                End If
            End If
        Next
        ' Supprime le dernier OR
        tmpStr.Length -= 3
        tmpStr.Append(")")

        ' Default prices come from the model when it has no article, otherwise from the first
        ' article of the unfiltered view, using the purchase price column chosen for this bon
        ' type.
        If dvArtMod.Count = 0 Then
            PA = CDbl(currentModel.PA)
            PV = CDbl(currentModel.PV)
        Else
            PA = CDbl(dvArtMod(0).Item(pname))
            PV = CDbl(dvArtMod(0).Item("prixVente"))
        End If

        ' Filtre la liste des articles pour supprmer les coueurs non présentes
        dvArtMod.RowFilter = tmpStr.ToString
        ' UpdateDataView finds articles with a two-value key of article id and destination id, so
        ' this sort order must stay as it is.
        dvArtMod.Sort = "idArt, idMag"

        ' Filtre la liste des rétros si elle existe
        If Not dvArtModRetro Is Nothing Then
            dvArtModRetro.RowFilter = tmpStr.ToString
        End If

        Me.nbElemCTL(3) = FillCTLList(Me.dvLong, slLong, "idLong", "nomLong")

        Me.nbElemCTL(2) = FillCTLList(Me.dvTail, slTail, "idTail", "nomTail")

        ' Fonction de l'existance des listes, définit les données affichées dans les Combos
        If nbElemCTL(3) <= 1 Then
            If nbElemCTL(4) <= 1 Then
                RefreshControlLayout(CTLDataType.dt0, CTLDataType.dt1, CTLDataType.dt2, CTLDataType.dt0)
            Else
                RefreshControlLayout(CTLDataType.dt0, CTLDataType.dt1, CTLDataType.dt2, CTLDataType.dt4)
            End If
        Else
            If nbElemCTL(4) <= 1 Then
                RefreshControlLayout(CTLDataType.dt1, CTLDataType.dt3, CTLDataType.dt2, CTLDataType.dt0)
            Else
                RefreshControlLayout(CTLDataType.dt1, CTLDataType.dt3, CTLDataType.dt2, CTLDataType.dt4)
            End If
        End If

        ' Client and retro documents take their prices from the resale rules in the fill methods,
        ' so they never force the same prices on every article.
        If UsePrixRevente Then
            useSamePAPV = False
        Else

            ' Détermine si tous les articles d'un modèle ont le même prix d'achat et de vente, si oui, utilise par défaut ces prix
            Dim samePrix As Boolean = False

            ' In modification mode the first bon line gives the defaults, and samePrix is set as
            ' soon as one line's purchase or sale price differs from it; otherwise the articles of
            ' the model are compared in the same way.
            If modeModif Then
                PA = CDbl(dvLigne(0).Item("prixAchat"))
                PV = CDbl(dvLigne(0).Item("prixVente"))
                For i = 1 To dvLigne.Count - 1
                    If PA <> CDbl(dvLigne(i).Item("prixAchat")) Or PV <> CDbl(dvLigne(i).Item("prixVente")) Then
                        samePrix = True
                        Exit For
                    End If
                Next
            ElseIf dvArtMod.Count <> 0 Then
                PA = CDbl(dvArtMod(0).Item(pname))
                PV = CDbl(dvArtMod(0).Item("prixVente"))
                For i = 1 To dvArtMod.Count - 1
                    If (PA <> CDbl(dvArtMod(i).Item(pname))) Or (PV <> CDbl(dvArtMod(i).Item("prixVente"))) Then
                        samePrix = True
                        Exit For
                    End If
                Next
            End If

            ' Si la liste des couleurs choisie par l'util est différente de la liste des couleurs existantes dans le bon
            If existingCoulList Is Nothing OrElse existingCoulList.Count <> coulHash.Count Then
                Using frmSelPAPV As New frmPAPV(Me.RowFourn)
                    If frmSelPAPV.ShowDialog(PA, PV, samePrix, varQtt, modeModif) = DialogResult.Cancel Then
                        Return False
                    End If
                    Me.PrixAchat = frmSelPAPV.PA
                    Me.PrixVente = frmSelPAPV.PV
                    ' ForceNew makes every cell without a quantity use the dialog prices instead
                    ' of the article's own prices.
                    Me.useSamePAPV = frmSelPAPV.ForceNew
                End Using
            Else
                Me.PrixAchat = PA
                Me.PrixVente = PV
                useSamePAPV = False
            End If
        End If
        Me.FillGridData()
        Me.RefreshGrid()

        Return True

    End Function

    ''' <summary>
    ''' Copies the colours into the list sorted by name, because SortedList orders its keys. Two
    ''' colours with the same name make SortedList.Add throw. The return value is the number of
    ''' colours listed.
    ''' </summary>
    Protected Overloads Shared Function FillCTLList(ByVal coulSel As Hashtable, ByVal sl As cInfoList) As Integer

        Dim i As Integer = 0
        Dim idCoul As Integer
        Dim nomCoul As String
        Dim sCoul As New SortedList

        sl.Clear()

        For Each idCoul In coulSel.Keys
            sCoul.Add(CStr(coulSel.Item(idCoul)), idCoul)
        Next

        For Each nomCoul In sCoul.Keys
            sl.Add(CInt(sCoul.Item(nomCoul)), nomCoul)
            i = i + 1
        Next

        Return sl.Count()

    End Function

    ''' <summary>
    ''' Client documents have one grid line per article and destination; other documents get their
    ''' destination from the article row itself.
    ''' </summary>
    Private Sub FillGridData()
        If ClientMode Then
            FillGridDataClient()
        Else
            FillGridDataMag()
        End If
    End Sub

    ''' <summary>
    ''' Fills gridData for store-based documents. A cell keeps its existing bon line quantity and
    ''' prices; a cell with no quantity gets prices from the dialog, from the article, or from the
    ''' retro rules computed on sender stock.
    ''' </summary>
    Private Sub FillGridDataMag()
        Dim idCtrl As Integer
        Dim idGam As Integer
        Dim idCoul As Integer
        Dim idArt As Long
        Dim pv, pvSolde As Double
        Dim dLig As C1.Data.C1DataRow
        Dim idDest As Integer
        Dim idBon As Integer
        Dim qtt As Decimal
        Dim i As Integer
        Dim paLig As Double
        Dim pvLig As Double
        Dim paExpLig As Double
        Dim lineIndex As Integer
        Dim dernierPA As Double
        Dim prixAchatMoy As Double
        Dim qttStock As Decimal
        Dim segg(1) As Object

        ' The retro stock table must be filled first, because retro pricing below reads the
        ' sender's average price, last purchase price and stock from it.
        If ShowStockInfo Then
            FillRetroData()
        End If

        ' Est-ce que l'on doit récupérer les PR si c'est une nouvelle commande
        If ManagePR Then

            ' Peut justement pas avoir de lignes
            If dvArtMod.Count <> 0 Then
                ' Récupère l'id d'un article déjà en base
                Dim idFirstArt As Long = CLng(dvArtMod(0).Item("idArt"))
                For i = 0 To dvArtMod.Count - 1
                    ' Negative ids are articles created during this session. The loop keeps the
                    ' first stored (positive id) one found.
                    If CLng(dvArtMod(i).Item("idArt")) > 0 Then
                        idFirstArt = CLng(dvArtMod(i).Item("idArt"))
                        Exit For
                    End If
                Next

                ' Si pas trouvé (seulement des nouveaux articles ajoutés) on prend celui du premier ajouté
                If idFirstArt < 0 Then

                    NewArtMgr.GetPR(CInt(idFirstArt)).CopyTo(prList, 0)

                Else

                    ' Reads PR numbers 1 to 5 of the stored article through the GetPR procedure,
                    ' one call per number, into prList slots 1 to 5.
                    Using pe As New cProcExec("GetPR")
                        pe.AddParam("idArt", idFirstArt)
                        pe.AddParam("numPR", 0)
                        pe.AddParam("price", 0D, ParameterDirection.Output)

                        For pc As Integer = 1 To 5
                            pe.ChangeParamValue("numPR", pc)
                            pe.Exec()
                            prList(pc) = pe.DblParamValue("price")
                        Next
                    End Using

                End If
            Else
                ' Pas d'article dans le modèle, doit demander le PR avant la sauvegarde
                askPR = True
            End If

        End If

        For i = 0 To dvArtMod.Count - 1
            dLig = dvArtMod(i)
            qtt = 0
            paExpLig = 0
            If GetTableIndexesFromId(dLig, idCtrl, idGam, idCoul) Then
                pv = CDbl(dLig.Item("prixVente"))
                dernierPA = CDbl(dLig.Item("dernierPA"))
                prixAchatMoy = CDbl(dLig.Item("prixAchatMoy"))
                qttStock = CDec(dLig.Item("quantite"))
                pvSolde = CDbl(dLig.Item("PVSolde"))
                idArt = CLng(dLig.Item("idArt"))
                idDest = CInt(dLig.Item("idMag"))
                ' A bon line is found by article id and the bon generated for the article's
                ' destination; without a matching line, qtt stays 0 and the cell is priced as a
                ' new one.
                If modeModif Then
                    idBon = slMag.GetIdBonFromIdDest(idDest)
                    segg(0) = idArt
                    segg(1) = idBon
                    lineIndex = dvLigne.Find(segg)
                    If lineIndex >= 0 Then
                        paLig = CDbl(dvLigne(lineIndex).Item("prixAchat"))
                        pvLig = CDbl(dvLigne(lineIndex).Item("prixVente"))
                        paExpLig = CDbl(dvLigne(lineIndex).Item("prixAchatExpediteur"))
                        If slBase.Utils.IsBonCommande(typeDeBon) Then
                            qtt = CDec(dvLigne(lineIndex).Item("quantiteCom"))
                        Else
                            qtt = CDec(dvLigne(lineIndex).Item("quantite"))
                        End If
                    End If
                End If

                ' Only cells without a saved quantity are repriced; an existing line keeps its own
                ' prices.
                If qtt = 0 Then
                    If Me.useSamePAPV Then
                        paLig = Me.PrixAchat
                        pvLig = Me.PrixVente
                        If ShowStockInfo Then
                            paExpLig = gridDataRetro(idCtrl, GetIndex(dLig, dataLigne), idCoul).pamStock
                        End If
                    Else
                        ' An article that has never been bought (last purchase price 0) takes the
                        ' dialog prices.
                        If dernierPA = 0 Then
                            paLig = Me.PrixAchat
                            pvLig = Me.PrixVente
                        Else

                            If UsePrixRevente Then
                                ' Pricing depends on the destination's retro mode. The
                                ' average-price modes copy the sender's average stock price, with
                                ' famar adding the margin; for example 10 with a margin of 0.15
                                ' gives 11.5. The resale modes pass the sender's last purchase
                                ' price and sale price to ComputePR with rule 1 to 5. A
                                ' destination missing from retroInfoList makes the lookup throw.
                                Select Case Me.retroInfoList(idDest).ModeRetro
                                    Case TypeRetro.noFAMar
                                        paExpLig = gridDataRetro(idCtrl, GetIndex(dLig, dataLigne), idCoul).pamStock
                                        paLig = paExpLig

                                    Case TypeRetro.famar
                                        paExpLig = gridDataRetro(idCtrl, GetIndex(dLig, dataLigne), idCoul).pamStock
                                        paLig = paExpLig * (1.0 + Me.margeRetro)

                                    Case TypeRetro.newFAMar
                                        paExpLig = gridDataRetro(idCtrl, GetIndex(dLig, dataLigne), idCoul).pamStock
                                        paLig = paExpLig

                                    Case TypeRetro.revente
                                        paExpLig = gridDataRetro(idCtrl, GetIndex(dLig, dataLigne), idCoul).dernierPA
                                        paLig = slCommun.defs.gPrixReventeMgr.ComputePR(idArt, paExpLig, gridDataRetro(idCtrl, GetIndex(dLig, dataLigne), idCoul).pvStock, 1)

                                    Case TypeRetro.reventeMinus5
                                        paExpLig = gridDataRetro(idCtrl, GetIndex(dLig, dataLigne), idCoul).dernierPA
                                        paLig = slCommun.defs.gPrixReventeMgr.ComputePR(idArt, paExpLig, gridDataRetro(idCtrl, GetIndex(dLig, dataLigne), idCoul).pvStock, 2)

                                    Case TypeRetro.reventeMinus10
                                        paExpLig = gridDataRetro(idCtrl, GetIndex(dLig, dataLigne), idCoul).dernierPA
                                        paLig = slCommun.defs.gPrixReventeMgr.ComputePR(idArt, paExpLig, gridDataRetro(idCtrl, GetIndex(dLig, dataLigne), idCoul).pvStock, 3)

                                    Case TypeRetro.reventeMinus15
                                        paExpLig = gridDataRetro(idCtrl, GetIndex(dLig, dataLigne), idCoul).dernierPA
                                        paLig = slCommun.defs.gPrixReventeMgr.ComputePR(idArt, paExpLig, gridDataRetro(idCtrl, GetIndex(dLig, dataLigne), idCoul).pvStock, 4)

                                    Case TypeRetro.reventeMinus20
                                        paExpLig = gridDataRetro(idCtrl, GetIndex(dLig, dataLigne), idCoul).dernierPA
                                        paLig = slCommun.defs.gPrixReventeMgr.ComputePR(idArt, paExpLig, gridDataRetro(idCtrl, GetIndex(dLig, dataLigne), idCoul).pvStock, 5)

                                    Case Else
                                        Throw New slTools.cTools.SyvozaException("Type de rétrocession inconnu: " & CInt(retroInfoList(idDest).ModeRetro))
                                End Select
                            Else
                                paLig = CDbl(dLig.Item(Me.PAFieldName))
                            End If

                            pvLig = pv
                        End If
                    End If
                End If
                ' The purchase price is rounded to money by CV.CMoney before it is stored in the
                ' cell.
                Me.gridData(idCtrl, idGam, idCoul) = New gridElemBonSaisie(idArt, idDest, qtt, paExpLig, slCommun.CV.CMoney(paLig), pvLig, pvSolde, qttStock, dernierPA, pv, prixAchatMoy)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Fills gridData for client documents. Each article is repeated once for every destination,
    ''' because the grid lines are computed from both the article and the destination's position.
    ''' </summary>
    Private Sub FillGridDataClient()
        Dim idxDest As Integer
        Dim idCtrl As Integer
        Dim idGam As Integer
        Dim idCoul As Integer
        Dim idArt As Long
        Dim pv As Double
        Dim dLig As C1.Data.C1DataRow
        Dim idDest As Integer
        Dim idBon As Integer
        Dim i As Integer
        Dim qtt As Decimal
        Dim paLig As Double
        Dim pvLig As Double
        Dim lineIndex As Integer
        Dim segg(1) As Object
        Dim qttStock As Decimal
        Dim dernierPA As Double
        Dim prixAchatMoy As Double

        ' parcours des articles
        For i = 0 To dvArtMod.Count - 1
            dLig = dvArtMod(i)
            qtt = 0
            idArt = CLng(dLig.Item("idArt"))
            prixAchatMoy = CDbl(dLig.Item("prixAchatMoy"))
            dernierPA = CDbl(dLig.Item("dernierPA"))
            pv = CDbl(dLig.Item("prixVente"))
            qttStock = CDec(dLig.Item("quantite"))
            ' parcours des destinations
            For idxDest = 0 To slMag.Count - 1
                idDest = slMag.GetIdFromPos(idxDest)
                qtt = 0
                If GetClientTableIndexesFromId(dLig, idDest, idCtrl, idGam, idCoul) Then
                    If modeModif Then
                        idBon = slMag.GetIdBonFromPos(idxDest)
                        segg(0) = idArt
                        segg(1) = idBon
                        lineIndex = dvLigne.Find(segg)
                        If lineIndex >= 0 Then
                            paLig = CDbl(dvLigne(lineIndex).Item("prixAchat"))
                            pvLig = CDbl(dvLigne(lineIndex).Item("prixVente"))
                            If slBase.Utils.IsBonCommande(typeDeBon) Then
                                qtt = CDec(dvLigne(lineIndex).Item("quantiteCom"))
                            Else
                                qtt = CDec(dvLigne(lineIndex).Item("quantite"))
                            End If
                        End If
                    End If
                    If qtt = 0 Then
                        If Me.useSamePAPV Then
                            paLig = Me.PrixAchat
                            pvLig = Me.PrixVente
                        Else
                            ' The same pricing modes apply, but they are based on the article's
                            ' own average and last purchase prices.
                            Select Case Me.retroInfoList(idDest).ModeRetro
                                Case TypeRetro.noFAMar, TypeRetro.newFAMar
                                    paLig = prixAchatMoy

                                Case TypeRetro.famar
                                    paLig = prixAchatMoy * (1.0 + Me.margeRetro)

                                Case TypeRetro.revente
                                    paLig = slCommun.defs.gPrixReventeMgr.ComputePR(idArt, dernierPA, pv, 1)

                                Case TypeRetro.reventeMinus5
                                    paLig = slCommun.defs.gPrixReventeMgr.ComputePR(idArt, dernierPA, pv, 2)

                                Case TypeRetro.reventeMinus10
                                    paLig = slCommun.defs.gPrixReventeMgr.ComputePR(idArt, dernierPA, pv, 3)

                                Case TypeRetro.reventeMinus15
                                    paLig = slCommun.defs.gPrixReventeMgr.ComputePR(idArt, dernierPA, pv, 4)

                                Case TypeRetro.reventeMinus20
                                    paLig = slCommun.defs.gPrixReventeMgr.ComputePR(idArt, dernierPA, pv, 5)

                                Case Else
                                    Throw New slTools.cTools.SyvozaException("Type de rétrocession inconnu: " & CInt(retroInfoList(idDest).ModeRetro))
                            End Select
                        End If
                        ' The sale price is always the article's own price for new cells, even
                        ' when forced prices were chosen above.
                        pvLig = pv
                    End If
                    Me.gridData(idCtrl, idGam, idCoul) = New gridElemBonSaisie(idArt, idDest, qtt, prixAchatMoy, paLig, pvLig, qttStock)
                End If
            Next
        Next

    End Sub

    Private Function GetClientTableIndexesFromId(ByVal r As C1.Data.C1DataRow, ByVal idDest As Integer, ByRef list As Integer, ByRef line As Integer, ByRef col As Integer) As Boolean

        ' Index de la liste
        If isCTL Then
            list = GetIndex(r, dataList)
        Else
            list = 0
        End If

        line = GetIndex(r, dataLigne)
        col = GetIndex(r, dataCol)

        ' Arbre => calcul de la ligne
        If isTree Then
            line = line * (Me.nbElemCTL(dataDet) + 1) + 1 + slMag.GetPosFromId(idDest)
        End If

        If line < 0 OrElse list < 0 OrElse col < 0 Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Shows only the first message that applies: a generic one in stock display modes, then one
    ''' for each missing right (article creation, PA viewing, sale price editing). If every right is
    ''' present, no message is shown.
    ''' </summary>
    Private Sub DisplayNoArticleInModelErrorMessage()

        If ShowStockInfo Then
            SyvozaMessage.Show(My.Resources.ErrorCeModeleNeContientAucunArticle, My.Resources.TitleSelectionDeModele, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        If Not slBase.defs.gAccessRights.HasAccess(UserAccess.CreationArticles) Then
            SyvozaMessage.Show(My.Resources.ErrorCeModeleNeContientAucunArticleEtVousNAvezPasLesDroitsDeCreationDArticle, My.Resources.TitleSelectionDeModele, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        If Not slCommun.Utils.CanViewPA() Then
            SyvozaMessage.Show(My.Resources.ErrorCeModeleNeContientAucunArticleEtVousNAvezPasLesDroitsDEditionDesPA, My.Resources.TitleSelectionDeModele, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        If Not slCommun.defs.gAdminOptMgr.HasRight(PosteAccess.ModifierPrixVente) Then
            SyvozaMessage.Show(My.Resources.CeModeleNeContientAucunArticleEtVousNAvezPasLesDroitsDEditionDesPV, My.Resources.TitleSelectionDeModele, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub

    ''' <summary>
    ''' Updates the group box caption with the name of the selected display mode; if the mode is not
    ''' in the list, the caption is left unchanged before the base class switches modes.
    ''' </summary>
    Public Overrides Sub ChangeDisplayMode(ByVal mode As CTLDisplayMode, ByVal refresh As Boolean)

        Dim i As Integer
        For i = 0 To slStVt.defs.displayModes.Length - 1
            If slStVt.defs.displayModes(i).ID = mode Then
                Me.gbGros.Text = My.Resources.LblAffichage & slStVt.defs.displayModes(i).Value
                Exit For
            End If
        Next
        MyBase.ChangeDisplayMode(mode, refresh)

    End Sub

    ''' <summary>
    ''' A new line type can only be added from a single data cell in undivided mode.
    ''' </summary>
    Protected Overrides Sub CheckNewLigneTypeAvailability(ByVal row As Integer)

        Me.NouvelleToolStripMenuItem.Enabled = Me.fgDetail.Selection.IsSingleCell AndAlso Not Me.isSubTotal(row) AndAlso Me.currentDisplayMode = CTLDisplayMode.Undividied

    End Sub

    ''' <summary>
    ''' Rebuilds the sender stock table with the same dimensions as gridData, from the retro article
    ''' rows. Rows with any negative index are skipped, so their cells stay Nothing, which
    ''' ChangeExpRow and ProcessCellChange treat as no stock.
    ''' </summary>
    Public Sub FillRetroData()

        ReDim gridDataRetro(Me.ListSize - 1, Me.nbElemCTL(dataLigne) - 1, Me.nbElemCTL(dataCol) - 1)

        Dim idCtrl As Integer
        Dim idGam As Integer
        Dim idCoul As Integer
        Dim i As Integer
        Dim dLig As C1.Data.C1DataRow

        For i = 0 To dvArtModRetro.Count - 1
            dLig = dvArtModRetro(i)
            ' Without list mode, everything goes into list 0.
            If isCTL Then
                idCtrl = GetIndex(dLig, dataList)
            Else
                idCtrl = 0
            End If
            idGam = Me.GetIndex(dLig, dataLigne)
            idCoul = Me.GetIndex(dLig, dataCol)
            If (idCtrl >= 0) AndAlso (idGam >= 0) AndAlso (idCoul >= 0) Then
                gridDataRetro(idCtrl, idGam, idCoul) = New gridElemRetro(CInt(dLig.Item("quantite")), CDbl(dLig.Item("dernierPA")), CDbl(dLig.Item("prixAchatMoy")), CDbl(dLig.Item("prixVente")))
            End If
        Next

    End Sub

    ''' <summary>
    ''' Keeps the stock rows in step with the selected cell. Row 0 clears them; otherwise the sender
    ''' stock is redrawn only when the group changes, and the receiver stock only when the row
    ''' changes.
    ''' </summary>
    Protected Overrides Sub RefreshInfoPanel(ByVal row As Integer, ByVal col As Integer)

        MyBase.RefreshInfoPanel(row, col)

        If Me.ShowStockInfo Then

            If row = 0 Then
                ' Pas une ligne de données, efface les bloc stock
                Me.fgDetail.GetCellRange(1, Me.fixedCols - 1, 1, Me.fgDetail.Cols.Count - 1).Clear(C1.Win.C1FlexGrid.ClearFlags.Content)
                If RetroMode Then
                    Me.fgDetail.GetCellRange(2, Me.fixedCols - 1, 2, Me.fgDetail.Cols.Count - 1).Clear(C1.Win.C1FlexGrid.ClearFlags.Content)
                End If
                Me.rootRow = 0
                Me.curRow = 0
                Return
            End If

            ' Change le stock Dest
            If RetroMode Then
                If row <> Me.curRow Then
                    Me.fgDetail.GetCellRange(2, Me.fixedCols - 1, 2, Me.fgDetail.Cols.Count - 1).Clear(C1.Win.C1FlexGrid.ClearFlags.Content)
                End If
            End If

            ' Change le stock Exp
            If isTree Then
                ' In tree layout the sender stock belongs to the group's subtotal row, and the
                ' receiver stock to the detail row under it.
                Dim r As Integer = GetSTotRow(row)
                If r <> Me.rootRow Then
                    Me.rootRow = r
                    Me.ChangeExpRow(Me.rootRow)
                End If
                ' Change le stock destinataire
                If r <> row Then
                    If RetroMode AndAlso row <> Me.curRow Then
                        Me.curRow = row
                        Me.ChangeDestRow(Me.curRow)
                    End If
                Else
                    ' On a subtotal row there is no single destination, so the receiver cache is
                    ' reset.
                    Me.curRow = 0
                End If
            Else
                If row <> Me.rootRow Then
                    Me.rootRow = row
                    Me.curRow = row
                    Me.ChangeExpRow(Me.rootRow)
                    If RetroMode Then
                        Me.ChangeDestRow(Me.curRow)
                    End If
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Writes one stock quantity per column into fixed row 1 and their sum into the column before
    ''' the data columns. Client documents read it from gridData; other documents read it from the
    ''' retro table, using the line index parsed from the row label.
    ''' </summary>
    Private Sub ChangeExpRow(ByVal rootRow As Integer)
        Dim col As Integer
        Dim elemBon As gridElemBonSaisie

        Dim qttTot As Decimal = 0

        If ClientMode Then
            Dim gridRow As Integer
            If isTree Then
                ' In tree layout the row is shifted by one more, so it points at the first
                ' destination line under the subtotal; client stock is per article, so any
                ' destination line gives the same figure.
                gridRow = rootRow - fixedRows + 1
            Else
                gridRow = rootRow - fixedRows
            End If
            For col = Me.fixedCols To Me.fgDetail.Cols.Count - 1
                elemBon = CType(Me.gridData(Me.ListIndex, gridRow, col - fixedCols), gridElemBonSaisie)
                If elemBon Is Nothing Then
                    Me.fgDetail(1, col) = Nothing
                Else
                    Me.fgDetail(1, col) = elemBon.qttStock
                    qttTot += elemBon.qttStock
                End If
            Next
        Else
            Dim gridRow As Integer
            gridRow = GetIndex(CStr(Me.fgDetail(rootRow, 0)), dataLigne)
            Dim elemRetro As gridElemRetro
            For col = Me.fixedCols To Me.fgDetail.Cols.Count - 1
                elemRetro = Me.gridDataRetro(Me.ListIndex, gridRow, col - fixedCols)
                If elemRetro Is Nothing Then
                    Me.fgDetail(1, col) = Nothing
                Else
                    Me.fgDetail(1, col) = elemRetro.qttStock
                    qttTot += elemRetro.qttStock
                End If
            Next
        End If

        ' Met à jour les totaux de la ligne
        Me.fgDetail(1, Me.fixedCols - 1) = qttTot

    End Sub

    ''' <summary>
    ''' Same as ChangeExpRow but for the receiver, whose stock comes from the cell of the selected
    ''' detail row and is written into fixed row 2.
    ''' </summary>
    Private Sub ChangeDestRow(ByVal row As Integer)
        Dim col As Integer
        Dim elemBon As gridElemBonSaisie
        Dim qttTot As Decimal = 0

        ' Initialise la grille pour ce bon
        For col = Me.fixedCols To Me.fgDetail.Cols.Count - 1
            elemBon = CType(Me.gridData(Me.ListIndex, row - fixedRows, col - fixedCols), gridElemBonSaisie)
            If elemBon Is Nothing Then
                Me.fgDetail(2, col) = Nothing
            Else
                Me.fgDetail(2, col) = elemBon.qttStock
                qttTot += elemBon.qttStock
            End If
        Next

        ' Met à jour les totaux de la ligne
        Me.fgDetail(2, Me.fixedCols - 1) = qttTot
    End Sub

    ''' <summary>
    ''' In tree layout, one new article serves every destination of the group: it is created on the
    ''' first detail row under the subtotal and copied onto each following row up to the next
    ''' subtotal. For example, with a subtotal at row 5 and details at rows 6 to 8, it is created on
    ''' row 6 and copied to rows 7 and 8, each with quantity 0.
    ''' </summary>
    Protected Overrides Sub CreateArticles(ByVal row As Integer, ByVal col As Integer)

        If isTree Then

            Dim rowBon As Integer = Me.GetSTotRow(row)
            Dim i As Integer = rowBon + 1

            ' Create first article
            Dim dr As C1.Data.C1DataRow = CreateArticle(i, col, rowBon)

            ' Mets la quantité à 0
            fgDetail(i, col) = 0
            i += 1

            Do While i < Me.fgDetail.Rows.Count

                ' Test if still into the current quantity - article part
                If Me.isSubTotal(i) Then
                    Exit Do
                End If

                ' Create other articles by copy
                CopyArticleRow(dr, i, col)
                fgDetail(i, col) = 0
                i += 1

            Loop

        Else
            CreateArticle(row, col)
        End If

    End Sub

    ''' <summary>
    ''' Creates one article through NewArtMgr, adds its row to dvArtMod and its stock entry, and
    ''' initialises the cell. stRow 0 means flat layout: the first destination is used and the row
    ''' itself gives the colour or length label. Otherwise the destination name is read from the row
    ''' and the label from the subtotal row.
    ''' </summary>
    Private Function CreateArticle(ByVal row As Integer, ByVal col As Integer, Optional ByVal stRow As Integer = 0) As C1.Data.C1DataRow

        Dim idMag As Integer
        Dim idArt As Long

        ' Crée le nouvel article
        Dim newDetail As New cNewArt
        ' Mets à jour la table des modèles article
        Dim newStock As New cArtStock

        ' Crée l'entrée dans la table des modèles articles
        Dim dr As C1.Data.C1DataRow = dvArtMod.AddNew
        newDetail.idMod = Me.idMod
        dr("idMod") = newDetail.idMod
        newDetail.idTail = slTail.GetIdFromName(CStr(Me.fgDetail(0, col)))
        dr("idtail") = newDetail.idTail

        Dim nomCoul As String

        If stRow = 0 Then
            ' Si pas défini on prend l'id du magasin de la ligne
            stRow = row
            idMag = slMag.GetIdFromPos(0)
        Else
            idMag = slMag.GetIdFromName(CStr(Me.fgDetail(row, 0)))
        End If

        Dim idxCoulCTL As Integer
        ' Without a list, the row label is the colour; with a list, the colour is the list box
        ' selection and the row label is the length.
        If nbElemCTL(dataList) = 0 Then
            nomCoul = CStr(Me.fgDetail(stRow, 0))
            newDetail.idCoul = slCoul.GetIdFromName(nomCoul)
            newDetail.idLong = 0
            idxCoulCTL = 0
        Else
            nomCoul = Me.lbList.Text
            newDetail.idCoul = slCoul.GetIdFromPos(Me.lbList.SelectedIndex)
            newDetail.idLong = slLong.GetIdFromName(CStr(Me.fgDetail(stRow, 0)))
            idxCoulCTL = Me.lbList.SelectedIndex
        End If
        dr("idCoul") = newDetail.idCoul
        dr("idLong") = newDetail.idLong

        Dim dernierPA As Double
        Dim pvLig As Double
        Dim pvSoldeLig As Double
        ' Recherche le prix dansdd la ligne
        FindPriceInLine(row, col, dernierPA, pvLig, pvSoldeLig)
        newDetail.dernierPA = dernierPA
        dr("dernierPA") = dernierPA
        ' Ajoute l'article avec l'id du premier magasin de la ligne
        idArt = NewArtMgr.AddArticle(newDetail)
        dr("idArt") = idArt
        ' firstIdNewArt remembers the first id returned in this session; UpdateDataView uses it to
        ' decide whether PRs must be requested and which new articles receive them.
        If firstIdNewArt = 0 Then
            firstIdNewArt = idArt
        End If

        ' Génère un code barre
        newDetail.codeB_EAN = "NOUVEAU" & idArt

        ' Demande le code barre fournisseur si la gestion des fournisseurs est active
        If slCommun.defs.gGlobalOptions.UseEANFourn Then
            ' Existing new EANs are passed as a copy of the list, presumably so they can be
            ' checked against the new entry.
            Dim tmpEAN As String = slCommun.Utils.EnterEAN(nomCoul, CStr(Me.fgDetail(0, col)), If(NewArtMgr.NewEANList Is Nothing, Nothing, New ArrayList(NewArtMgr.NewEANList)))
            If Not tmpEAN Is Nothing Then
                newDetail.codeB_EAN = tmpEAN
                NewArtMgr.AddEAN(tmpEAN)
            End If
        End If
        dr("codeB_EAN") = newDetail.codeB_EAN

        ' Ajoute l'article dans le magasin
        newStock.idArt = idArt
        newStock.idMag = idMag
        NewArtMgr.AddStockArt(newStock)

        dr("idMag") = idMag
        ' A new article starts with no stock and no average price.
        dr("quantite") = 0
        dr("prixAchatMoy") = 0
        dr("prixVente") = pvLig
        dr("PVSolde") = pvSoldeLig
        dr.EndEdit()

        ' Initialise les données du grid
        Me.gridData(idxCoulCTL, row - fixedRows, col - fixedCols) = New gridElemBonSaisie(idArt, idMag, 0, dernierPA, pvLig, pvSoldeLig)

        Return dr

    End Function

    ''' <summary>
    ''' Adds the article already created on the group's first row to the destination named on this
    ''' row, and gives its cell the same prices with quantity 0.
    ''' </summary>
    Private Sub CopyArticleRow(ByVal drOrig As C1.Data.C1DataRow, ByVal row As Integer, ByVal col As Integer)

        Dim idMag As Integer = slMag.GetIdFromName(CStr(Me.fgDetail(row, 0)))

        CopyArticle(drOrig, idMag)

        ' Initialise les données du grid
        Me.gridData(Me.ListIndex, row - fixedRows, col - fixedCols) = New gridElemBonSaisie(CInt(drOrig.Item("idArt")), idMag, 0, CDbl(drOrig.Item("dernierPA")), CDbl(drOrig.Item("prixVente")), CDbl(drOrig.Item("PVSolde")))

    End Sub

    ''' <summary>
    ''' Registers stock for the existing article in another destination and duplicates its model row
    ''' with only the destination changed. dvArtMod therefore holds one row per article and
    ''' destination.
    ''' </summary>
    Private Sub CopyArticle(ByVal drOrig As C1.Data.C1DataRow, ByVal idMag As Integer)

        ' Copie la table des modèles articles
        Dim newStock As New cArtStock
        Dim newModArt As C1.Data.C1DataRow

        ' Ajoute l'article dans le magasin
        newStock.idArt = CInt(drOrig.Item("idArt"))
        newStock.idMag = idMag
        NewArtMgr.AddStockArt(newStock)

        ' Crée l'entrée dans la table des modèles articles

        newModArt = dvArtMod.AddNew
        newModArt.Item("idArt") = drOrig.Item("idArt")
        newModArt.Item("idMod") = drOrig.Item("idMod")
        newModArt.Item("idtail") = drOrig.Item("idtail")
        newModArt.Item("idCoul") = drOrig.Item("idCoul")
        newModArt.Item("idLong") = drOrig.Item("idLong")
        newModArt.Item("dernierPA") = drOrig.Item("dernierPA")
        newModArt.Item("codeB_EAN") = drOrig.Item("codeB_EAN")
        newModArt.Item("idMag") = idMag
        newModArt.Item("quantite") = drOrig.Item("quantite")
        newModArt.Item("prixVente") = drOrig.Item("prixVente")
        newModArt.Item("prixAchatMoy") = drOrig.Item("prixAchatMoy")
        newModArt.Item("PVSolde") = drOrig.Item("PVSolde")
        newModArt.EndEdit()

    End Sub

    ''' <summary>
    ''' Scans the other cells of the same line and copies the prices of the first one that holds an
    ''' article. The value -1 marks "not found"; for example, when editing column 2 with column 0
    ''' empty and column 1 priced at 12, pa becomes 12. If nothing is found, the dialog prices are
    ''' used and pvs stays 0.
    ''' </summary>
    Private Sub FindPriceInLine(ByVal row As Integer, ByVal col As Integer, ByRef pa As Double, ByRef pv As Double, ByRef pvs As Double)

        Dim i As Integer

        pa = -1
        pv = -1
        pvs = 0
        For i = 0 To Me.gridData.GetUpperBound(2)
            ' Uses a non-short-circuit And, so both conditions are evaluated on each column.
            If i <> col - fixedCols And Not Me.gridData(Me.ListIndex, row - Me.fixedRows, i) Is Nothing Then
                pa = CType(Me.gridData(Me.ListIndex, row - Me.fixedRows, i), gridElemBonSaisie).pa
                pv = CType(Me.gridData(Me.ListIndex, row - Me.fixedRows, i), gridElemBonSaisie).pv
                pvs = CType(Me.gridData(Me.ListIndex, row - Me.fixedRows, i), gridElemBonSaisie).pvSoldeStock
                Exit For
            End If
        Next

        If pa <> -1 Then
            Return
        End If

        pa = Me.PrixAchat
        pv = Me.PrixVente

    End Sub

    ' Contrôle le changement des données
    Protected Overrides Sub ProcessCellChange(ByVal row As Integer, ByVal col As Integer)

        ' Only undivided mode edits cells directly; other display modes are handled by the base
        ' class.
        If Me.currentDisplayMode = CTLDisplayMode.Undividied Then
            Dim localElemBon As gridElemBonSaisie
            localElemBon = CType(Me.gridData(Me.ListIndex, row - Me.fixedRows, col - Me.fixedCols), gridElemBonSaisie)
            ' A cell cleared back to 0 on an existing article gets the forced dialog prices again.
            If localElemBon.qtt = 0 AndAlso localElemBon.idArt > 0 Then
                ' Pas de quantité pour une cellule ou l'article existe déjà
                If Me.useSamePAPV Then
                    ' on a décidé dans la boite de dialogue de mettre les mêmes prix d'achat et de vente à tous les articles nouveaux
                    ' c'est facile, ca corrige sous-total et chaque info-ligne
                    localElemBon.pa = Me.PrixAchat
                    localElemBon.pv = Me.PrixVente
                    ' When the article PA is modifiable, every cell on the line receives the same
                    ' prices, so the line stays uniform.
                    If slCommun.defs.gGlobalOptions.ModePAArt = ModeModifArticlePA.Modifiable Then
                        ' en mode avec 1 seul PA on change tout
                        Dim i As Integer
                        For i = 0 To gridData.GetUpperBound(2)
                            If Not gridData(Me.ListIndex, row - Me.fixedRows, i) Is Nothing Then
                                CType(gridData(Me.ListIndex, row - Me.fixedRows, i), gridElemBonSaisie).pa = Me.PrixAchat
                                CType(gridData(Me.ListIndex, row - Me.fixedRows, i), gridElemBonSaisie).pv = Me.PrixVente
                            End If
                        Next
                    End If

                End If
            End If
            If checkStocks Then
                Dim ajustedQtt As Decimal
                ' In retro modes, the quantity is limited by the sender stock for the group and
                ' column minus the quantities already entered for the group's other destinations
                ' (sumCol, 0 outside tree layout). For example, with stock 10, sumCol 4 and an
                ' entry of 8: 10 - 8 - 4 = -2, so missingStock grows by 2 and the cell becomes 6.
                If RetroMode Then
                    Dim idGamma As Integer
                    Dim sumCol As Decimal = 0

                    If isTree Then
                        idGamma = GetIndex(CStr(fgDetail(GetSTotRow(row), 0)), dataLigne)
                        sumCol = ComputeSTotRow(GetSTotRow(row), col, row)
                    Else
                        idGamma = GetIndex(CStr(fgDetail(row, 0)), dataLigne)
                    End If

                    ' Sender stock comes from the retro table, keyed by the colour line read from
                    ' the row label, or from its sub-total row in tree layout. With no stock (or no
                    ' stock row), the whole entry is added to missingStock and the cell is reset to 0.
                    If gridDataRetro(Me.ListIndex, idGamma, col - fixedCols) Is Nothing OrElse gridDataRetro(Me.ListIndex, idGamma, col - fixedCols).qttStock <= 0 Then
                        missingStock += CDec(fgDetail(row, col))
                        fgDetail(row, col) = 0
                        localElemBon.qtt = 0
                    Else
                        ajustedQtt = gridDataRetro(Me.ListIndex, idGamma, col - fixedCols).qttStock - CDec(fgDetail(row, col)) - sumCol
                        If (ajustedQtt < 0) Then
                            missingStock += -ajustedQtt
                            fgDetail(row, col) = gridDataRetro(Me.ListIndex, idGamma, col - fixedCols).qttStock - sumCol
                        End If

                        localElemBon.qtt = CDec(fgDetail(row, col))
                    End If
                Else
                    ' Outside retro modes, the cell's own stock is the limit: with stock 5 and an
                    ' entry of 7, missingStock grows by 2 and the cell is capped at 5; with no
                    ' stock, the whole entry is counted missing and the cell is reset to 0.
                    If localElemBon.qttStock <= 0 Then
                        missingStock += CDec(fgDetail(row, col))
                        fgDetail(row, col) = 0
                        localElemBon.qtt = 0
                    Else
                        ajustedQtt = localElemBon.qttStock - CDec(fgDetail(row, col))
                        If (ajustedQtt < 0) Then
                            missingStock += -ajustedQtt
                            fgDetail(row, col) = localElemBon.qttStock
                        End If
                        localElemBon.qtt = CDec(fgDetail(row, col))
                    End If
                End If

            Else
                ' Without a stock check, the typed quantity is stored as it is.
                localElemBon.qtt = CDec(Me.fgDetail(row, col))
            End If

        Else
            MyBase.ProcessCellChange(row, col)
        End If

    End Sub

    ''' <summary>
    ''' Forwards an edit of a hidden value (price and the like) to the cell; what is cast to the
    ''' cell's value enum to select the field.
    ''' </summary>
    Protected Overrides Sub ProcessCellHiddenChange(ByVal row As Integer, ByVal col As Integer, ByVal what As Integer, ByVal newval As Double)

        CType(Me.gridData(Me.ListIndex, row - Me.fixedRows, col - Me.fixedCols), gridElemBonSaisie).ChangeValue(CType(what, gridElemBonSaisieEnum), CDbl(newval))

    End Sub

    ''' <summary>
    ''' Returns False as soon as a cell with a non-zero quantity has a purchase price of 0; callers
    ''' can use this to block saving retro lines without a price.
    ''' </summary>
    Public Function CheckPARetro() As Boolean

        Dim idLst, idGam, idCoul As Integer
        Dim locGrid As gridElemBonSaisie

        For idLst = 0 To Me.ListSize - 1
            For idGam = 0 To Me.gridData.GetUpperBound(1)
                For idCoul = 0 To Me.gridData.GetUpperBound(2)
                    If Not Me.gridData(idLst, idGam, idCoul) Is Nothing Then
                        locGrid = CType(Me.gridData(idLst, idGam, idCoul), gridElemBonSaisie)
                        If locGrid.qtt <> 0 AndAlso locGrid.pa = 0 Then
                            Return False
                        End If
                    End If
                Next idCoul
            Next idGam
        Next idLst

        Return True

    End Function

    ''' <summary>
    ''' Writes the grid back to the bon. Existing lines whose quantity became 0 are deleted, lines
    ''' with a quantity are created or updated, article prices are updated for new articles and for
    ''' some document types, and new articles left without a price are removed.
    ''' </summary>
    Public Overrides Sub UpdateDataView()

        Dim idLst, idGam, idCoul As Integer
        Dim locGrid As gridElemBonSaisie
        Dim idBon As Integer
        Dim idx As Integer
        Dim dLign As C1.Data.C1DataRow = Nothing
        Dim idParam(1) As Object
        Dim artIdx As Integer

        tr.TraceFunctionEntry()

        ' Si on a du saisir les PSs si suffisament pour faire une liste de prix
        If askPR AndAlso firstIdNewArt <> 0 Then
            Using dlg As New frmPR
                If dlg.ShowDialog() = DialogResult.OK Then
                    dlg.FillPR(prList)
                End If
            End Using
        End If

        ' Met à jour la table des lignes
        For idLst = 0 To Me.ListSize - 1
            For idGam = 0 To Me.gridData.GetUpperBound(1)
                For idCoul = 0 To Me.gridData.GetUpperBound(2)
                    If Not Me.gridData(idLst, idGam, idCoul) Is Nothing Then
                        locGrid = CType(Me.gridData(idLst, idGam, idCoul), gridElemBonSaisie)

                        ' Cherche si elle existe
                        tr.TraceMsg("récupération du numéro de bon pour le magasin: " & locGrid.idMag, TraceLevel.Verbose)
                        ' The bon is chosen by the cell's destination, so each destination's lines
                        ' go into its own generated bon.
                        idBon = slMag.GetIdBonFromIdDest(locGrid.idMag)
                        If modeModif Then
                            idParam(0) = locGrid.idArt
                            idParam(1) = idBon
                            idx = Me.dvLigne.Find(idParam)
                            If idx >= 0 Then
                                dLign = Me.dvLigne(idx)
                                If locGrid.qtt = 0 Then
                                    dLign.Delete()
                                End If
                            End If
                        End If

                        ' Si en modif et trouvé du stock ou qtt = 0 il faut créer une nouvelle ligne
                        If ((Not modeModif) Or (idx < 0)) AndAlso locGrid.qtt <> 0 Then
                            dLign = Me.dvLigne.AddNew()
                            dLign.Item("idArt") = locGrid.idArt

                            ' Order lines are linked to the order and the VAT rate is not stored;
                            ' other bons are linked through idLivr and carry the model's VAT rate.
                            If slBase.Utils.IsBonCommande(typeDeBon) Then
                                dLign.Item("idCom") = idBon
                            Else
                                dLign.Item("idLivr") = idBon
                                dLign.Item("_txTVA") = txTVA
                            End If

                            dLign.Item("_idMod") = Me.idMod
                        End If

                        If locGrid.qtt <> 0 Then
                            If slBase.Utils.IsBonCommande(typeDeBon) Then
                                dLign.Item("quantiteCom") = locGrid.qtt
                                ' A new order quantity is also the remaining quantity to deliver.
                                dLign.Item("quantiteRest") = locGrid.qtt
                            Else
                                dLign.Item("quantite") = locGrid.qtt
                            End If
                            dLign.Item("prixAchatExpediteur") = locGrid.paExp
                            dLign.Item("prixAchat") = locGrid.pa
                            dLign.Item("prixVente") = locGrid.pv
                            dLign.EndEdit()
                        End If

                        ' Met à jour le dernier prix d'achat
                        If locGrid.idArt < 0 OrElse _
                            (typeDeBon = TypeBon.BonCommandeFournisseur Or typeDeBon = TypeBon.TransfertMagasins Or typeDeBon = TypeBon.TransfertPaye) AndAlso _
                            ((locGrid.qtt <> 0) OrElse (slCommun.defs.gGlobalOptions.ModePAArt = ModeModifArticlePA.Modifiable)) Then
                            idParam(0) = locGrid.idArt
                            idParam(1) = locGrid.idMag
                            ' Relies on the "idArt, idMag" sort set in RefreshControl.
                            artIdx = Me.dvArtMod.Find(idParam)
                            dvArtMod(artIdx).Item("prixVente") = locGrid.pv
                            dvArtMod(artIdx).Item("dernierPA") = locGrid.pa
                            ' A new article has no purchase history, so its average price is set
                            ' to the entered price and its tariffs are sent to the new-article
                            ' manager.
                            If locGrid.idArt < 0 Then
                                dvArtMod(artIdx).Item("prixAchatMoy") = locGrid.pa
                                ' met à jour les tarifs dans la table des nouveaux articles
                                NewArtMgr.UpdateArtStock(locGrid.idArt, locGrid.idMag, locGrid.pa, locGrid.pv, locGrid.pvSoldeStock)
                                ' PRs are attached only to new articles whose id is not above the
                                ' first one created.
                                If ManagePR AndAlso locGrid.idArt <= firstIdNewArt Then
                                    NewArtMgr.AddPR(locGrid.idArt, prList)
                                End If

                            End If
                            dvArtMod(artIdx).EndEdit()
                        End If

                    End If
                Next idCoul
            Next idGam
        Next idLst

        ' Supprime les articles qui n'ont plus de prix
        If Me.dvArtMod.RowFilter.Length = 0 Then
            Me.dvArtMod.RowFilter = "dernierPA = -1"
        Else
            Me.dvArtMod.RowFilter = Me.dvArtMod.RowFilter & " and dernierPA = -1"
        End If
        ' Each Delete takes the row out of the filtered view, so Count drops and the loop ends
        ' once none remain.
        Do While Me.dvArtMod.Count <> 0
            NewArtMgr.DeleteNewArt(CLng(Me.dvArtMod(0).Item("idArt")))
            Me.dvArtMod(0).Delete()
        Loop

        tr.TraceFunctionExit()

    End Sub

    ''' <summary>
    ''' Records, for each colour of the model, the last purchase price of its first stored article
    ''' and that article's sale price in each destination. The result is a string "pa_pv" stored
    ''' under modHash[idMod][idCoul][idMag]; for example 12.5 and 25 give "12.5_25", with the
    ''' decimal separator of the current culture.
    ''' </summary>
    Public Sub UpdateNewPAPVList(ByVal modHash As Hashtable)

        Dim idCoul, idMag As Integer
        Dim pa As Double
        Dim pv As Double
        Dim idArt As Long
        Dim i As Integer

        Dim coulHash As Hashtable

        If modHash.Contains(Me.idMod) Then
            coulHash = CType(modHash(Me.idMod), Hashtable)
        Else
            coulHash = New Hashtable
            modHash(Me.idMod) = coulHash
        End If

        For j As Integer = 0 To Me.slCoul.Count - 1
            idCoul = Me.slCoul.GetIdFromPos(j)

            ' Recherche les articles de la couleur
            Dim magHash As Hashtable
            ' Changes dvArtMod's filter and leaves it on the last article filtered, replacing the
            ' colour filter set in RefreshControl.
            dvArtMod.RowFilter = "idArt > 0 AND idCoul=" & idCoul

            ' Colours with only new articles, or whose first row is deleted, are skipped.
            If dvArtMod.Count <> 0 AndAlso dvArtMod(0).RowState <> C1.Data.DataRowStateEnum.Deleted Then

                pa = CDbl(dvArtMod(0).Item("dernierPA"))

                ' Récupère l'article pour changer l'id
                idArt = CLng(dvArtMod(0).Item("idArt"))
                ' Reads every destination row of that one article, so each store keeps its own
                ' sale price while sharing the colour's purchase price.
                dvArtMod.RowFilter = "idArt = " & idArt
                For i = 0 To dvArtMod.Count - 1

                    pv = CDbl(dvArtMod(i).Item("prixVente"))
                    idMag = CInt(dvArtMod(i).Item("idMag"))

                    ' Recherche ou créé la hashtable des magasins
                    If coulHash.Contains(idCoul) Then
                        magHash = CType(coulHash(idCoul), Hashtable)
                    Else
                        magHash = New Hashtable
                        coulHash(idCoul) = magHash
                    End If

                    ' Met à jour le PA et PV
                    magHash(idMag) = CStr(pa) & "_" & CStr(pv)

                Next
            End If
        Next

    End Sub

End Class
