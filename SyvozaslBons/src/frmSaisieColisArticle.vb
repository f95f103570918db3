' A modal dialog that splits a quantity of one article into packages. It lists existing packages
' that hold only this article, lets the user add new package sizes and enter how many of each to
' make, and on confirmation writes the packages, any leftover stock movement and label requests.
' ShowDialog sets the article, quantity and mode before Load fills the grid. Each edit runs
' ComputeQttRest to refresh qttReste, which Save then checks. With idColisSplit = 0 the dialog
' only packages loose articles; otherwise it dispatches an existing package, and every count is
' multiplied by NbrColisUtilises.
Imports Syvoza.slBase
Imports Syvoza.slCommun
Imports Syvoza.slCommun.defs
Imports Syvoza.slConnect.defs
Imports Syvoza.slTools
Imports Syvoza.slBons.EColis

Public Class frmSaisieColisArticle

	Private idArticle As Long
	Private qttArticle As Decimal
	''' <summary>
	''' Quantity not yet assigned to any grid row; ComputeQttRest recomputes it and Save relies on
	''' it, so it can go negative when too much is allocated.
	''' </summary>
	Private qttReste As Decimal
	Private idColisSplit As Long
	Private nomColis As String
	Private qttColisSplitMax As Integer

	''' <summary>
	''' Column indices of fgSaisie; row 0 is the header, so data loops start at 1. The nbr column
	''' holds the user-entered number of packages for the row.
	''' </summary>
	Private Enum coldef
		idColis
		isNew
		code_EAN
		nomColis
		qttArt
		nbr
	End Enum

	''' <summary>
	''' Number of source packages being dispatched. ShowDialog resets it to 1 and hides its panel in
	''' packaging mode, so there it leaves all multiplications unchanged.
	''' </summary>
	Public ReadOnly Property NbrColisUtilises As Integer
		Get
			Return CInt(tbNbrColis.Value)
		End Get
	End Property

	Public Overloads Function ShowDialog(ByVal idArticle As Long, ByVal qtt As Decimal, ByVal nomColis As String, Optional ByVal idColisSplit As Long = 0, Optional ByVal qttColisSplitMax As Integer = 1) As DialogResult

		Me.idArticle = idArticle
		qttArticle = qtt
		qttReste = qtt
		Me.qttColisSplitMax = qttColisSplitMax

		Me.idColisSplit = idColisSplit
		Me.nomColis = nomColis
		' Strips a numeric size suffix so that new names do not stack suffixes: "Pack_6" becomes
		' "Pack" because "6" parses as a decimal, while "Pack_A" is kept whole.
		If nomColis.Contains("_") Then
			Dim sxx As String = cTools.SubstringAfter(nomColis, "_")
			Dim nxx As Decimal = 1
			If Decimal.TryParse(sxx, nxx) Then Me.nomColis = cTools.SubstringBefore(nomColis, "_")
		End If

		Me.lblCodeArticle.Text = idArticle.ToString()
		Me.lblQuantite.Text = qtt.ToString()
		Me.lblReste.Text = qtt.ToString()
		lblErrNbr.Visible = False
		tbNbrColis.Value = 1
		DirectCast(Me.fgSaisie.Cols(coldef.qttArt), C1.Win.C1FlexGrid.Column).DataType = gGlobalOptions.QttType
		DirectCast(Me.fgSaisie.Cols(coldef.qttArt), C1.Win.C1FlexGrid.Column).Format = gGlobalOptions.QttStringFormat

		' Packaging mode hides the leftover checkbox and the package count; dispatch mode shows
		' them and states the maximum count allowed.
		If idColisSplit = 0 Then
			Me.Text = My.Resources.MiseEnColis
			chkResteDispatch.Visible = False
			pnlNbrColis.Visible = False
		Else
			Me.Text = My.Resources.DispatchDuColisN & idColisSplit
			chkResteDispatch.Text = My.Resources.ConsidérerLesArticlesRestantsCommePerdus
			lblNbrColis.Text = String.Format(My.Resources.NombreDeColisÀDispatcherMax0, qttColisSplitMax)
		End If

		Return MyBase.ShowDialog()
	End Function

	Private Sub frmSaisieColisArticle_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

		Dim req As IQueryable(Of colisResult)

		Me.fgSaisie.Cols(coldef.idColis).Visible = False
		Me.fgSaisie.Rows.Count = 1

		Using dc As New dcColisDataContext(gDBConfigMgr.cxString)

			' Sums this article's quantity per package, leaving out the package being split.
			' nbrArt counts every detail line of the package, whatever the article, so the filter
			' below keeps only packages whose single line is this article. Rows are sorted by
			' quantity, smallest first.
			req = From c In dc.Colis
				  Join cd In dc.ColisDetails On c.id Equals cd.idColis
				  Where cd.idArt = idArticle And c.id <> idColisSplit
				  Group By c.id, c.nom, c.codeB_EAN Into q = Sum(cd.qtt), count = Count()
				  Order By q
				  Select New colisResult With {.idColis = id, .EANColis = codeB_EAN, .nomColis = nom, .nbrArt = dc.ColisDetails.Count(Function(d) d.idColis = id), .qttArt = q}
			req = req.Where(Function(x) x.nbrArt = 1)

			Dim cr As colisResult

			For Each cr In req
				Dim row = Me.fgSaisie.Rows.Add()
				row(coldef.idColis) = cr.idColis
				' "N" marks an existing package; Save adds to its count instead of inserting a new
				' one.
				row(coldef.isNew) = "N"
				row(coldef.code_EAN) = cr.EANColis
				row(coldef.nomColis) = cr.nomColis
				row(coldef.qttArt) = cr.qttArt
			Next
		End Using
		Me.fgSaisie.AutoSizeCols()
	End Sub

	Private Sub btNewColis_Click(sender As Object, e As EventArgs) Handles btNewColis.Click
		Dim addedRow As C1.Win.C1FlexGrid.Row

		Dim nbr As Decimal = 0
		If cTools.EnterDecimalNumber(My.Resources.EntrezLeNombreDArticlesDeCeNouveauColis, nbr, 1, Decimal.MaxValue) Then

			' Rejects a size already in the grid, so each row's quantity per package is distinct.
			For i As Integer = 1 To Me.fgSaisie.Rows.Count - 1
				If nbr = CDec(Me.fgSaisie(i, coldef.qttArt)) Then
					SyvozaMessage.Show(My.Resources.IlExisteDéjàUnColisAvecCetteQuantité, My.Resources.DoublonColis)
					Exit Sub
				End If
			Next
			addedRow = Me.fgSaisie.Rows.Add()
			addedRow(coldef.isNew) = "Y"
			' Id 0 means not yet saved; Save replaces it after inserting, and the label loop skips
			' rows still at 0.
			addedRow(coldef.idColis) = 0
			addedRow(coldef.code_EAN) = 0
			' Builds a name such as "Pack_6", the suffix form that ShowDialog strips.
			addedRow(coldef.nomColis) = $"{nomColis}_{nbr}"
			addedRow(coldef.qttArt) = nbr
			' Defaults to one package so the new row counts at once in ComputeQttRest.
			addedRow(coldef.nbr) = 1

			ComputeQttRest()
			Me.fgSaisie.AutoSizeCols()
			Me.fgSaisie.Select()
			Me.fgSaisie.Select(addedRow.Index, coldef.nbr)

		End If

	End Sub

	Private Function Save() As Boolean

		If pnlNbrColis.Visible = True Then
			If NbrColisUtilises <= 0 OrElse NbrColisUtilises > qttColisSplitMax Then
				SyvozaMessage.Show(My.Resources.VousNePouvezPasDispatcherPlusDeColisQueCeQueVousAvezEnStock, My.Resources.DispatchColis)
				Return False
			End If
		End If

		' In packaging mode, allocating more than the document quantity is refused. In dispatch
		' mode, any remainder, positive or negative, needs the checkbox before it can be booked as
		' lost or as extra stock.
		If pnlNbrColis.Visible = False And qttReste < 0 Then
			SyvozaMessage.Show(My.Resources.VousNePouvezPasMettreEnColisPlusQueCeQuiSeTrouveDansLeBon, My.Resources.DispatchColis)
			Return False

		ElseIf qttReste > 0 AndAlso chkResteDispatch.Visible AndAlso Not chkResteDispatch.Checked Then
			SyvozaMessage.Show(My.Resources.IlResteDesArticlesDeCeColisQuiNOntPasÉtéDispatchés, My.Resources.VousDevezToutDispatcherOuCocherLaCaseArticlesPerdusPourJeterLeReliquat, My.Resources.DispatchColis)
			Return False

		ElseIf qttReste < 0 AndAlso chkResteDispatch.Visible AndAlso Not chkResteDispatch.Checked Then
			SyvozaMessage.Show(My.Resources.CeColisVaContenirPlusDArticlesQuIlYEnADansLeStock, My.Resources.VousDevezCocherLaCaseArticlesEnPlusPourAjouterLeStock, My.Resources.DispatchColis)
			Return False
		End If

		Using dc As New dcColisDataContext(gDBConfigMgr.cxString)
			Dim prixVente As Decimal
			Dim prixAchat As Decimal
			Dim idColis As Long?
			Dim nomNouveauColis As String
			Dim qttArtColis As Decimal
			Dim nbrColis As Integer

			' First throws when the article has no StockMag row; its sale price and average
			' purchase price are used for every package and stock line below.
			Dim stockMag = dc.StockMags.First(Function(x) x.idArt = idArticle)

			prixVente = stockMag.prixVente
			prixAchat = stockMag.prixAchatMoy

			For i As Integer = 1 To Me.fgSaisie.Rows.Count - 1
				' Only new rows with a positive count are inserted; rows left at zero or below are
				' ignored.
				If CStr(Me.fgSaisie(i, coldef.isNew)) = "Y" And CInt(Me.fgSaisie(i, coldef.nbr)) > 0 Then
					nomNouveauColis = CStr(Me.fgSaisie(i, coldef.nomColis))
					qttArtColis = CDec(Me.fgSaisie(i, coldef.qttArt))
					nbrColis = CInt(Me.fgSaisie(i, coldef.nbr))

					dc.CreateArticleBidon(idColis)
					' Price is per package: a unit price of 2.50 with 6 articles gives 15. The
					' stock count is the row count times the source packages, so 3 × 2 = 6.
					Dim colisBidon As New Coli With {.id = idColis.Value,
							  .nom = nomNouveauColis,
							  .codeB_EAN = Utils.BuildEAN(idColis.Value),
							  .pv = prixVente * qttArtColis,
							  .grille = ".",
							  .colisage = CStr(qttArtColis),
							  .qtt = nbrColis * NbrColisUtilises}
					Dim detailArtColis As New ColisDetail With {.idArt = idArticle,
							  .qtt = qttArtColis}
					colisBidon.ColisDetails.Add(detailArtColis)
					dc.Colis.InsertOnSubmit(colisBidon)
					dc.SubmitChanges()
					' Writes the new id back so the label loop can find this row.
					Me.fgSaisie(i, coldef.idColis) = colisBidon.id

				End If
			Next i

			' qttReste is per source package, so 2 left over from each of 3 packages gives 6. A
			' surplus becomes a stock exit and a shortfall a stock return, each booked for the
			' absolute quantity.
			If qttReste <> 0 AndAlso chkResteDispatch.Checked Then
				qttReste = qttReste * NbrColisUtilises

				Dim numBonSrt As String = CStr(Utils.CalculateNumBon(TypeNumerotationBon.ListeSortieStock, gIdDepot))

				Dim newBon As New EBons.LivraisonRetour()
				If qttReste > 0 Then
					newBon.type = eTypeBon.ListeSortieStock
					newBon.obs = My.Resources.CorrespondAUnReliquatDePartageDeColis
				Else
					newBon.type = eTypeBon.ListeRetourStock
					newBon.obs = My.Resources.CorrespondAUnSurplusDePartageDeColis
				End If
				newBon.idMag = gIdDepot
				newBon.idFourn = gIdDepot
				newBon.numero = numBonSrt
				newBon.dateLivr = Now.Date
				newBon.remise = 0
				newBon.pointe = 1
				newBon.comRetro = 1
				newBon.totAtypique = 0
				newBon.LigneLivrs.Add(New EBons.LigneLivr() With {.idArt = idArticle,
				  .quantite = Math.Abs(qttReste),
				  .prixAchat = prixAchat,
				  .prixVente = prixVente,
				  .prixAchatExpediteur = prixAchat
				})
				dc.LivraisonRetours.InsertOnSubmit(newBon)
				dc.SubmitChanges()
				' The exit is logged with positive quantity and value; the return negates both so
				' the logged figures are also positive.
				If qttReste > 0 Then
					cToolsBon.DoAddStockFromBL(newBon.id, True, False, False, False)
					Utils.LogOperation(gIdDepot, String.Format(My.Resources.CréationDuBonDeSortieDeStockN0CorrespondantÀUnReliquatDePartageColis, numBonSrt), CDbl(prixAchat * qttReste), qttReste, TypeOperation.Bon, newBon.id, True, False)
				Else
					cToolsBon.DoAddStockFromBL(newBon.id, False, False, False, False)
					Utils.LogOperation(gIdDepot, String.Format(My.Resources.CréationDuBonDeCréationDeStockN0CorrespondantÀUnSurplusDePartageColis, numBonSrt), CDbl(-(prixAchat * qttReste)), -qttReste, TypeOperation.Bon, newBon.id, True, False)
				End If
			End If

			' Existing packages with a nonzero count, including negative ones, have that count
			' times NbrColisUtilises added to their stock.
			For i As Integer = 1 To Me.fgSaisie.Rows.Count - 1
				If CStr(Me.fgSaisie(i, coldef.isNew)) = "N" And CInt(Me.fgSaisie(i, coldef.nbr)) <> 0 Then
					Dim jo As Long = CLng(Me.fgSaisie(i, coldef.idColis))
					Dim colis = dc.Colis.First(Function(x) x.id = jo)
					colis.qtt += CInt(Me.fgSaisie(i, coldef.nbr)) * NbrColisUtilises
					dc.SubmitChanges()
				End If
			Next i

			' The source package's stock drops by the number of packages dispatched.
			If idColisSplit <> 0 Then
				Dim c = dc.Colis.First(Function(x) x.id = idColisSplit)
				c.qtt -= NbrColisUtilises
				dc.SubmitChanges()
			End If

			' here we have to retrieve all colis edited and with nbr <> 0 for label edition
			For i As Integer = 1 To Me.fgSaisie.Rows.Count - 1
				If CInt(Me.fgSaisie(i, coldef.nbr)) <> 0 AndAlso CLng(Me.fgSaisie(i, coldef.idColis)) <> 0 Then
					Syvoza.slEtiq.Utils.AddEtiqColisToPrint(gIdDepot, CLng(Me.fgSaisie(i, coldef.idColis)), CInt(Me.fgSaisie(i, coldef.nbr)) * NbrColisUtilises)
				End If

			Next i

		End Using
		Return True
	End Function

	Private Sub btOK_Click(sender As Object, e As EventArgs) Handles btOK.Click
		' The dialog closes only when Save succeeds; a failed check leaves it open for correction.
		If Save() Then Me.DialogResult = Windows.Forms.DialogResult.OK
	End Sub

	''' <summary>
	''' In packaging mode, refuses a count that would push the remainder below zero. For example,
	''' with 4 left and a 6-article row moving from 1 to 2, the check gives 4 + 6 − 12 = −2, so the
	''' edit is cancelled.
	''' </summary>
	Private Sub fgSaisie_ValidateEdit(sender As Object, e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles fgSaisie.ValidateEdit

		Dim qttGrille As Decimal
		Dim qttCellule As Decimal

		If Me.fgSaisie.Editor.Text.Length <> 0 Then
			qttGrille = CDec(Me.fgSaisie(e.Row, coldef.qttArt)) * CInt(Me.fgSaisie.Editor.Text)
			qttCellule = CDec(Me.fgSaisie(e.Row, coldef.qttArt)) * CInt(Me.fgSaisie(e.Row, coldef.nbr))


			If idColisSplit = 0 AndAlso ((qttReste + qttCellule) - qttGrille) < 0 Then
				lblErrNbr.Visible = True
				e.Cancel = True
			Else
				lblErrNbr.Visible = False

			End If

		End If

	End Sub

	Private Sub fgSaisie_LeaveEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgSaisie.LeaveEdit
		lblErrNbr.Visible = False
	End Sub

	Private Sub fgSaisie_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgSaisie.AfterEdit
		ComputeQttRest()
	End Sub

	''' <summary>
	''' Totals quantity × count over all rows. An article of 20 with rows 6×2 and 4×1 gives 16
	''' allocated, leaving 4. In dispatch mode, the remainder's sign sets the checkbox's meaning:
	''' lost articles if positive, extra articles if negative.
	''' </summary>
	Private Sub ComputeQttRest()

		Dim qttGrille As Decimal = 0
		Dim qttLigne As Decimal

		For i As Integer = 1 To Me.fgSaisie.Rows.Count - 1
			qttLigne = CDec(Me.fgSaisie(i, coldef.qttArt))
			qttGrille += qttLigne * CInt(Me.fgSaisie(i, coldef.nbr))

		Next

		Me.qttReste = Me.qttArticle - qttGrille
		Me.lblReste.Text = Me.qttReste.ToString
		If idColisSplit <> 0 Then
			If qttReste > 0 Then
				chkResteDispatch.Text = My.Resources.ConsidérerLesArticlesRestantsCommePerdus
				chkResteDispatch.Visible = True
			ElseIf qttReste = 0 Then
				chkResteDispatch.Visible = False
			Else
				chkResteDispatch.Text = My.Resources.CréerLesArticlesEnPlus
				chkResteDispatch.Visible = True

			End If
		End If

		' New sizes can only be added while something is left to allocate or over-allocated.
		btNewColis.Enabled = qttReste <> 0

	End Sub

	Private Sub frmSaisieColisArticle_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
		Select Case e.KeyCode
			Case Keys.F8
				' F8 acts like OK, but only while btOK is enabled.
				If btOK.Enabled AndAlso Save() Then Me.DialogResult = DialogResult.OK
				e.Handled = True
		End Select
	End Sub

	''' <summary>
	''' Holds one row of the Load query: package id, EAN, name, total detail lines and this
	''' article's quantity.
	''' </summary>
	Private Class colisResult
		Public idColis As Long
		Public EANColis As String
		Public nomColis As String
		Public nbrArt As Integer
		Public qttArt As Decimal
	End Class

End Class
