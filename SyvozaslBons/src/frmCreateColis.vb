' Builds a bundle ("colis") from the lines of an order or a delivery document. On load, fgBonColis
' is filled with the document's articles, descriptions, quantities and sale prices. The user
' copies rows into fgColis (double-click or add button) and removes them the same way. Saving
' divides the chosen quantities by a bundle count drawn from their greatest common divisor, then
' inserts a Coli with its details, its link to the document, a placeholder article id and an EAN.
' After each successful save the form is cleared, so several bundles can be made from one
' document.
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Input

Imports Syvoza.slBase
Imports Syvoza.slTools
Imports Syvoza.slConnect
Imports Syvoza.slCommun

Partial Public Class frmCreateColis
    Inherits frmBaseDlg

    ''' <summary>
    ''' Set once by the constructor and read by the load handler and SaveColis.
    ''' </summary>
    Dim idBon As Integer
    Dim typeDeBon As TypeBon
    Dim updateStockColis As Boolean

    '******************************************************************************************
    'Constructeur d'une forme de création d'un colis.
    '******************************************************************************************
    Public Sub New(ByVal idBon As Integer, ByVal typeDeBon As TypeBon, ByVal updateStockColis As Boolean)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.typeDeBon = typeDeBon
        Me.idBon = idBon
        Me.updateStockColis = updateStockColis

        ' Keeps only the header row, so data rows start at index 1; every loop and the "Rows.Count
        ' = 1" emptiness tests depend on this.
        Me.fgBonColis.Rows.Count = 1
        Me.fgColis.Rows.Count = 1
        ' The hidden column holds the bundle name suggested for each line, which AddArticle uses.
        Me.fgBonColis.Cols(colDef.colisName).Visible = False
    End Sub

    ''' <summary>
    ''' Column indices of fgBonColis only; fgColis is addressed by raw indices 0 = idArt, 1 =
    ''' quantity, 2 = unit price.
    ''' </summary>
    Private Enum colDef
        idArt
        desc
        qtt
        pv
        colisName
    End Enum

    ''' <summary>
    ''' Common projection for the order and delivery queries, so a single loop can fill the grid.
    ''' </summary>
    Private Class cArtInfo
        Public idArt As Long
        Public qtt As Decimal
        Public pv As Decimal

        Public Sub New(ByVal idArt As Long, ByVal qtt As Decimal, ByVal pv As Decimal)
            Me.idArt = idArt
            Me.qtt = qtt
            Me.pv = pv
        End Sub
    End Class

    Private Sub frmCreateColis_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim colisName As String = ""
        Dim myRow As C1.Win.C1FlexGrid.Row
        Dim ent As cArtInfo
        Dim q As IQueryable(Of cArtInfo)

        Me.fgBonColis.Cols(colDef.qtt).DataType = gGlobalOptions.QttType
        Me.fgBonColis.Cols(colDef.qtt).Format = gGlobalOptions.QttStringFormat
        ' Column 1 of fgColis is its quantity column, formatted like the document's quantities.
        Me.fgColis.Cols(1).DataType = gGlobalOptions.QttType
        Me.fgColis.Cols(1).Format = gGlobalOptions.QttStringFormat
        Me.lblColisExists.Visible = False

        'Récupère les informations à afficher dans les deux grilles.
        Using dc As New dcBonsDataContext(gDBConfigMgr.cxString)
            ' Order documents read LigneComs (quantiteCom); every other type reads LigneLivrs
            ' (quantite). Both are sorted by model, then colour.
            If (slBase.Utils.IsBonCommande(typeDeBon)) Then
                q = From l In dc.LigneComs _
                    Where l.idCom = idBon _
                    Order By l.Article.idMod, l.Article.idCoul _
                    Select New cArtInfo(l.idArt, l.quantiteCom, l.prixVente)
            Else
                q = From l In dc.LigneLivrs _
                    Where l.idLivr = idBon _
                    Order By l.Article.idMod, l.Article.idCoul _
                    Select New cArtInfo(l.idArt, l.quantite, l.prixVente)
            End If


            'Affiche les informations
            Me.fgBonColis.BeginUpdate()
            For Each ent In q
                myRow = Me.fgBonColis.Rows.Add
                myRow(colDef.idArt) = ent.idArt
                ' Uses the same data context for each row and also fills colisName through ByRef,
                ' which then goes into the hidden column.
                myRow(colDef.desc) = GetArtDesc(dc, ent.idArt, colisName)
                myRow(colDef.qtt) = ent.qtt
                myRow(colDef.pv) = ent.pv
                myRow(colDef.colisName) = colisName
            Next
            Me.fgBonColis.EndUpdate()
        End Using

        Me.fgBonColis.AutoSizeCols()
        ' A first data row is selected only when one exists, so AddArticle can work at once.
        If Me.fgBonColis.Rows.Count > 1 Then
            Me.fgBonColis.Select(1, 1)
        End If
    End Sub

    ''' <summary>
    ''' Gets the article's fields through ByRef arguments. The description joins seven of them with
    ''' spaces; Trim removes only outer blanks, so empty middle fields leave double spaces.
    ''' colisName becomes colour &amp; "_" &amp; supplier colour.
    ''' </summary>
    Private Function GetArtDesc(ByVal db As dcBonsDataContext, ByVal idArt As Long, ByRef colisName As String) As String
        Dim ref As String = ""
        Dim [mod] As String = ""
        Dim coul As String = ""
        Dim gout As String = ""
        Dim mat As String = ""
        Dim fouCoul As String = ""
        Dim classe As String = ""
        Dim rayon As String = ""
        Dim s As String

        db.GetArtGeneralInfo(idArt, ref, [mod], coul, gout, mat, fouCoul, classe, rayon)

        colisName = coul & "_" & fouCoul
        s = String.Format("{0} {1} {2} {3} {4} {5} {6}", [mod], coul, gout, mat, fouCoul, classe, rayon)

        GetArtDesc = s.Trim
    End Function

    Private Function SaveColis() As Boolean
        Dim i, qtt As Integer
        Dim pv As Decimal
        Dim c As Syvoza.slBons.EColis.Coli
        Dim id As Nullable(Of Long)
        Dim ean As String

        Try
            ' Only the header row means the bundle has no article.
            If (fgColis.Rows.Count = 1) Then
                SyvozaMessage.Show(My.Resources.VousDevezEntrerAuMoinsUnArticleDansLeColis, My.Resources.CréationDeColis)
                Return False
            End If

            ' Folds pgcd over every quantity, starting from 0 because pgcd(x, 0) = x. For example,
            ' quantities 6, 9 and 12 give 3.
            qtt = 0
            For i = 1 To fgColis.Rows.Count - 1
                qtt = pgcd(fgColis(i, 1), qtt)
            Next

            If (qtt > 1) Then
                Dim nbRepet As Integer

                ' Asks for a bundle count between 1 and the gcd until it divides the gcd. With a
                ' gcd of 6, an entry of 4 is asked again (6 Mod 4 = 2) and 3 is accepted.
                ' Cancelling aborts the save.
                Do
                    nbRepet = qtt
                    If (Not cTools.EnterInteger(My.Resources.NombreDeColis, nbRepet, 1, qtt)) Then
                        Return False
                    End If
                Loop Until (qtt Mod nbRepet = 0)
                qtt = nbRepet
            End If

            Using db As New dcColisDataContext(gDBConfigMgr.cxString)
                'Récupère le prix de vente du colis: soit saisi, soit calculé (somme des prix de vente des articles
                'composant le colis).
                ean = tbEAN.Text.Trim
                If (ean.Length = 0) Then
                    ' Nothing, not an empty string, marks "no EAN typed", which the generator test
                    ' further down relies on.
                    ean = Nothing
                Else
                    Dim res As String

                    ' A non-Nothing result is the error message to show; the save then stops.
                    res = Utils.CompleteCheckEAN(ean, False)
                    If (Not res Is Nothing) Then
                        SyvozaMessage.Show(res, My.Resources.CréationDeColis)
                        Return False
                    End If
                End If

                pv = CDec(tbPV.Value)
                ' A zero price means the price is computed: each article's count per bundle times
                ' its unit price. Quantities 6 and 9 with 3 bundles and prices 2 and 1 give 2*2 +
                ' 3*1 = 7.
                If (pv = 0) Then
                    For i = 1 To fgColis.Rows.Count - 1
                        pv += CInt(CDec(fgColis(i, 1)) / qtt) * CDec(fgColis(i, 2))
                    Next
                End If

                'Crée un nouveau Colis
                c = New Syvoza.slBons.EColis.Coli
                ' Only queued; nothing is written before SubmitChanges, so the fields may be
                ' filled afterwards.
                db.Colis.InsertOnSubmit(c)

                'Met à jour ses champs.
                c.nom = tbName.Text
                c.pv = pv

                'Convertit le contenu de la grille en ColisDetail
                For i = 1 To fgColis.Rows.Count - 1
                    ' The per-bundle quantity is the line quantity divided by the bundle count,
                    ' e.g. 9 / 3 = 3.
                    c.ColisDetails.Add( _
                        New Syvoza.slBons.EColis.ColisDetail With { _
                            .idArt = CLng(fgColis(i, 0)), _
                            .qtt = CInt(CDec(fgColis(i, 1)) / qtt) _
                        } _
                    )
                Next

                ' For an order, the link carries the count both as quantity and as remaining
                ' quantity, and the bundle stock is zero. For a delivery, stock is set to the
                ' count only when updateStockColis is True.
                If (Utils.IsTypeBonCommande(Me.typeDeBon)) Then
                    c.LigneComColis.Add( _
                        New Syvoza.slBons.EColis.LigneComColi With { _
                            .idCom = Me.idBon, _
                            .quantite = qtt, _
                            .quantiteRest = qtt _
                        } _
                    )
                    c.qtt = 0
                Else
                    c.LigneLivrColis.Add( _
                        New Syvoza.slBons.EColis.LigneLivrColi With { _
                            .idLivr = Me.idBon, _
                            .quantite = qtt _
                        } _
                    )
                    If (Me.updateStockColis) Then
                        c.qtt = qtt
                    End If
                End If

                'Crée un article "bidon" associé au Colis.
                db.CreateArticleBidon(id)
                c.id = id

                'Génére le code EAN si on utilise le générateur.
                If (Not gGlobalOptions.FreeEanCode AndAlso ean Is Nothing) Then
                    ean = cTools.BuildEAN(c.id, gGlobalOptions.IdEAN)
                End If
                c.codeB_EAN = ean 'Free ean code
                ' A single submit writes the bundle, its details and its document link together.
                ' The grid refresh runs only afterwards, with the new id.
                db.SubmitChanges()

                'Met à jour les grilles de Colis.
                cColisMgr.UpdateColisGrids(c.id)

                'Retourne un code "OK"
                SaveColis = True
            End Using
        Catch ex As Exception
            ' Database or other runtime failures are wrapped; validation refusals return False
            ' without an exception.
            Throw New cTools.SyvozaException(My.Resources.ErreurDeSauvegardeDuColis, ex)
        End Try
    End Function

    ''' <summary>
    ''' Recursive Euclid that swaps the arguments so the first is the larger. pgcd(6, 9) goes
    ''' through pgcd(9, 6), then pgcd(6, 3), then pgcd(3, 0), giving 3; pgcd(0, 0) is 0.
    ''' </summary>
    Private Function pgcd(ByVal a As Integer, ByVal b As Integer) As Integer
        If (b > a) Then
            pgcd = pgcd(b, a)
        ElseIf (b = 0) Then
            pgcd = a
        Else
            pgcd = pgcd(b, (a Mod b))
        End If
    End Function

    Private Sub AddArticle()
        Dim i As Integer
        Dim row As C1.Win.C1FlexGrid.Row
        Dim myRow As C1.Win.C1FlexGrid.Row

        i = Me.fgBonColis.Row
        If (i >= 1) Then
            row = Me.fgBonColis.Rows(i)

            ' The first article added to an empty bundle with no name proposes the line's hidden
            ' name and checks at once whether it exists.
            If (Me.fgColis.Rows.Count = 1 AndAlso Me.tbName.Text.Length = 0) Then
                Me.tbName.Text = row(colDef.colisName)
                lblColisExists.Visible = ColisNameExists(Me.tbName.Text)
            End If

            ' Looks for the idArt text as a full match in column 0 from row 1; an article already
            ' in the bundle only beeps.
            If (Me.fgColis.FindRow(CStr(row(colDef.idArt)), 1, 0, False, True, False) > 0) Then
                Beep()
            Else
                myRow = Me.fgColis.Rows.Add
                ' Copies the whole line quantity; the division into bundles happens only when
                ' saving.
                myRow(0) = CLng(row(colDef.idArt))
                myRow(1) = CDec(row(colDef.qtt))
                myRow(2) = CDec(row(colDef.pv))
            End If
            Me.fgColis.AutoSizeCols()
        End If
    End Sub

    Private Sub DelArticle()
        Dim i As Integer

        i = Me.fgColis.Row
        ' Indices below 1 (header or no selection) are ignored, so the header row is never
        ' removed.
        If (i >= 1) Then
            Me.fgColis.Rows.Remove(i)
        End If
    End Sub

    Private Sub fgBonColis_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles fgBonColis.MouseDoubleClick
        AddArticle()
    End Sub
    Private Sub fgColis_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles fgColis.MouseDoubleClick
        DelArticle()
    End Sub
    Private Sub btAddColis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAddColis.Click
        AddArticle()
    End Sub
    Private Sub btDelColis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDelColis.Click
        DelArticle()
    End Sub

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSaveColis.Click
        If (SaveColis()) Then
            'Renitialise le form pour un prochain ajout de Colis
            Me.fgColis.Rows.Count = 1
            Me.tbName.Text = ""
            Me.tbEAN.Text = ""
            Me.tbPV.Value = 0
            Me.lblColisExists.Visible = False
        End If
    End Sub

    Private Sub tbName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbName.TextChanged
    End Sub

    '*** RESS: Fonctions.
    Private Function ColisNameExists(ByVal name As String) As Boolean
        ' Tests for any bundle with exactly this name. The result only toggles the warning label;
        ' SaveColis does not refuse duplicates.
        Using dc As New dcColisDataContext(gDBConfigMgr.cxString)
            Return (From c As Syvoza.slBons.EColis.Coli In dc.Colis _
                Where c.nom = name _
                Select c).Any
        End Using
    End Function

    '*** EVTS: tbNom
    Private Sub tbName_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbName.Validated
        ' Checks again whenever the name is validated, including names typed by hand.
        Me.lblColisExists.Visible = ColisNameExists(Me.tbName.Text)
    End Sub
End Class
