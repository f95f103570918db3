Imports C1.Win.C1FlexGrid
Imports Syvoza.slBase
Imports Syvoza.slConnect.defs
Imports Syvoza.slCommun
Imports Syvoza.slCommun.Utils
Imports Syvoza.slBons.EColis

Public Class frmDetailBonColis
    ''' <summary>
    ''' Values must match the grid's column indexes.
    ''' </summary>
    Private Enum colDef
        idColis = 0
        nom
        qttCom
        qtt
    End Enum

    Private idBon As Integer        'id du bon à afficher
    Private typeDeBon As TypeBon    'Type de bon à afficher

    Private lstComColis As List(Of LigneComColi)       'Liste des colis concernés pour bon de commande
    Private lstLivrColis As List(Of LigneLivrColi)       'Liste des colis concernés pour bon de livraison

    Private db As New dcColisDataContext(gDBConfigMgr.cxString)      'Data context pour accès aux données

    Private loaded As Boolean = False       'Chargement effectué ?
    Private penImage As Image               'Image pour crayon à grifouiller

    Public Sub New(ByVal idBon As Integer, ByVal typeDeBon As TypeBon)


        InitializeComponent()       'Toujours en premier

        ' Add any initialization after the InitializeComponent() call.
        Me.idBon = idBon
        Me.typeDeBon = typeDeBon

        'Appliquer le style visuel pour les grilles
        Utils.SetGridVisualStyle(fgBonColis)
        Utils.SetGridVisualStyle(fgColis)

        'Image pour édition dans les colonnes modifiables
        penImage = My.Resources.Pen_16
    End Sub

    ''' <summary>
    ''' With noDisplay the grid is only filled so GetGrid can be read without showing the form.
    ''' </summary>
    Overloads Function ShowDialog(ByVal noDisplay As Boolean) As DialogResult
        If noDisplay Then
            LoadData()
            Return System.Windows.Forms.DialogResult.OK
        Else
            Return MyBase.ShowDialog()
        End If
    End Function

    'Retoruner la grille
    Public ReadOnly Property GetGrid() As C1FlexGrid
        Get
            ' Removes the pen icons from the headers of the grid handed out.
            Me.fgBonColis.SetCellImage(0, colDef.qttCom, Nothing)
            Me.fgBonColis.SetCellImage(0, colDef.qtt, Nothing)
            Return Me.fgBonColis
        End Get
    End Property

    Private Sub frmDetailBonColis_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        LoadData()
        ' Selecting while loaded is still False keeps RowColChange from loading details; the move
        ' to row 1 afterwards triggers the first display.
        Me.fgBonColis.Select(0, colDef.nom)
        Me.loaded = True
        If Me.fgBonColis.Rows.Count > 1 Then
            Me.fgBonColis.Select(1, colDef.nom)
        End If
    End Sub

    'Chargement des données (ligne de bons)
    Private Sub LoadData()
        ' Keeps the header row.
        Me.fgBonColis.Rows.Count = 1     'Vider la grille
        If IsTypeBonCommande(Me.typeDeBon) Then
            Me.lstComColis = (From c In Me.db.LigneComColis Where c.idCom = Me.idBon).ToList
            Me.fgBonColis.Cols(colDef.qtt).AllowEditing = False     'Verrouiller la colonne pour ne pas éditer la quantité servie
            Me.fgBonColis.SetCellImage(0, colDef.qttCom, Me.penImage)        'Cocher le champ à éditer

            For Each lig In lstComColis
                ' renseigner les colonnes fixées comme relevant de la commande
                Dim lr As Row = Me.fgBonColis.Rows.Add
                lr.Item(colDef.idColis) = lig.idColis
                lr.Item(colDef.nom) = lig.Coli.nom
                lr.Item(colDef.qttCom) = lig.quantite
                lr.Item(colDef.qtt) = lig.quantiteRest
            Next
        Else
            Me.lstLivrColis = (From c In Me.db.LigneLivrColis Where c.idLivr = Me.idBon).ToList
            Me.fgBonColis.Cols(colDef.qtt).Caption = "Quantité"       'Changer le caption pour les livraisons
            Me.fgBonColis.Cols(colDef.qtt).AllowEditing = True     'Activer l'édition des lignes
            Me.fgBonColis.SetCellImage(0, colDef.qtt, Me.penImage) 'Cocher la colonne à éditer
            Me.fgBonColis.Cols(colDef.qttCom).Visible = False   'Cacher la colonne qui est inutile ici

            For Each lig In lstLivrColis
                'renseigner les colonnes fixées comme relévant de la livraison
                Dim lr As Row = Me.fgBonColis.Rows.Add
                lr.Item(colDef.idColis) = lig.idColis
                lr.Item(colDef.nom) = lig.Coli.nom
                lr.Item(colDef.qtt) = lig.quantite
                ' For deliveries the hidden qttCom column holds the running change in delivered
                ' quantity since loading, starting at 0, and ValidateColisChanges applies it to
                ' stock.
                lr.Item(colDef.qttCom) = 0
            Next

        End If
        Me.fgBonColis.AutoSizeCols()
    End Sub

    'Afficher la composition pour le colis sélectionné
    Private Sub DisplayColisDetail()
        ' Kept between calls so the detail is only reloaded when the row changes, not the column.
        Static curRow As Integer = -1
        If Me.loaded And curRow <> Me.fgBonColis.Row Then
            curRow = Me.fgBonColis.Row
            Using db As New dcColisDataContext(gDBConfigMgr.cxString)     'Datacontext pour accès et actualisation de la base
                Me.ColisBindingSource.DataSource = From c In Me.db.ColisDetails Where c.idColis = CLng(Me.fgBonColis.Item(curRow, colDef.idColis))
                Me.fgColis.Cols("idColis").Visible = False
                Me.fgColis.Cols("idArt").Caption = "Code article"
                Me.fgColis.Cols("qtt").Caption = "Quantité"
                Me.fgColis.Cols("Coli").Visible = False
                Me.fgColis.AutoSizeCols()
            End Using

        End If
    End Sub


    'Valider les changements sur le bon
    Private Sub ValidateColisChanges()
        If Not IsTypeBonCommande(Me.typeDeBon) Then
            'On ne vérifie et n'actulisie que pour les livraison (sortie de stock)
            For i As Integer = 1 To Me.fgBonColis.Rows.Count - 1
                'mettrre à jour la quantité non servie ?
                Dim qtt As Integer = CInt(Me.fgBonColis.Item(i, colDef.qttCom))
                ' Only rows whose delivered quantity changed touch the parcel stock.
                If qtt <> 0 Then
                    Dim ko As Long = CLng(Me.fgBonColis.Item(i, colDef.idColis))
                    Dim c As New Coli
                    c = (From f In Me.db.Colis Where f.id = ko).First
                    ' A stock exit lowers parcel stock by the change and an entry raises it, so a
                    ' negative change reverses the direction.
                    If IsTypeBonSortieStock(Me.typeDeBon) Then
                        'C'est une sortie de stock
                        c.qtt -= qtt
                    Else
                        'C'est une entrée de stock
                        c.qtt += qtt
                    End If
                End If
            Next
        End If
        ' Runs for both voucher types, so edits made in ValidateEdit on the loaded order lines are
        ' saved here too.
        Me.db.SubmitChanges()
    End Sub

    'Entrée en édition : mettre à jour les données
    Private Sub fgBonColis_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles fgBonColis.ValidateEdit
        Dim ko As Long = CLng(Me.fgBonColis.Item(e.Row, colDef.idColis))
        Dim newQtt As Integer
        Try
            newQtt = CInt(Me.fgBonColis.Editor.Text)
        Catch ex As InvalidCastException
            e.Cancel = True
            Return
        End Try
        ' ValidateEdit runs before the cell takes the new value, so the cell still holds the old
        ' quantity here.
        Dim oldQtt As Integer = CInt(Me.fgBonColis.Item(e.Row, e.Col))
        ' In order mode only qttCom is editable, and in delivery mode it is hidden, so the edited
        ' column tells which list to update.
        If e.Col = Me.fgBonColis.Cols(colDef.qttCom).Index Then
            'C'est une commande
            Dim cx As LigneComColi = (From c In lstComColis Where c.idColis = ko).First
            cx.quantite = newQtt
            ' The remaining quantity moves by the same amount as the ordered one: ordered 10 with
            ' 4 remaining, changed to 12, leaves 6 remaining.
            cx.quantiteRest += (newQtt - oldQtt)
            Me.fgBonColis.Item(e.Row, colDef.qtt) = cx.quantiteRest
        Else
            'C'est une Livraison 
            Dim lx As LigneLivrColi = (From c In Me.lstLivrColis Where c.idColis = ko).First
            lx.quantite = newQtt
            Dim qttServie As Integer = CInt(Me.fgBonColis.Item(e.Row, colDef.qttCom))
            ' Adds this edit's change to the running total: 5 changed to 8 gives +3, then 8
            ' changed to 6 gives 3 - 2 = 1.
            Me.fgBonColis.Item(e.Row, colDef.qttCom) = qttServie + newQtt - oldQtt
        End If
    End Sub

    'Changement de ligne courante : mettre à jour la grille du haut
    Private Sub fgBonColis_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgBonColis.RowColChange
        DisplayColisDetail()
    End Sub


    'Validation de la saisie : mise à jour de la quantité non servie ou de l'état de la commande si besoin
    Private Sub btOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btOK.Click
        Me.ValidateColisChanges()
    End Sub
End Class
