Imports Syvoza.slCommun
Imports Syvoza.slCommun.defs

Public Class frmBaseEch
    Inherits frmBaseRech

    ''' <summary>
    ''' The order here must match coldef: a period label, the store name, two hidden values, then
    ''' twelve month columns. coldef indexes these columns by position.
    ''' </summary>
    Private myColList() As cGridColDesc = {New cGridColDesc("Echéance", cGridColDesc.gridColType.coFixedLabel), _
        New cGridColDesc("Magasin", cGridColDesc.gridColType.coFixedLabel), _
        New cGridColDesc("idMag", cGridColDesc.gridColType.coHidden, 1), _
        New cGridColDesc("rangeNumber", cGridColDesc.gridColType.coHidden, 1), _
        New cGridColDesc("m", cGridColDesc.gridColType.coMontantGlobal, 2), _
        New cGridColDesc("m", cGridColDesc.gridColType.coMontantGlobal, 2), _
        New cGridColDesc("m", cGridColDesc.gridColType.coMontantGlobal, 2), _
        New cGridColDesc("m", cGridColDesc.gridColType.coMontantGlobal, 2), _
        New cGridColDesc("m", cGridColDesc.gridColType.coMontantGlobal, 2), _
        New cGridColDesc("m", cGridColDesc.gridColType.coMontantGlobal, 2), _
        New cGridColDesc("m", cGridColDesc.gridColType.coMontantGlobal, 2), _
        New cGridColDesc("m", cGridColDesc.gridColType.coMontantGlobal, 2), _
        New cGridColDesc("m", cGridColDesc.gridColType.coMontantGlobal, 2), _
        New cGridColDesc("m", cGridColDesc.gridColType.coMontantGlobal, 2), _
        New cGridColDesc("m", cGridColDesc.gridColType.coMontantGlobal, 2), _
        New cGridColDesc("m", cGridColDesc.gridColType.coMontantGlobal, 2)}

    ''' <summary>
    ''' m1 to m12 must stay consecutive, because the loops in SetGridDisplay and GetGridCol run from
    ''' m1 to m12.
    ''' </summary>
    Protected Enum coldef
        lblEch = 0
        nomMag = 1
        idMag = 2
        rangeNumber = 3
        m1 = 4
        m2 = 5
        m3 = 6
        m4 = 7
        m5 = 8
        m6 = 9
        m7 = 10
        m8 = 11
        m9 = 12
        m10 = 13
        m11 = 14
        m12 = 15
    End Enum

    ''' <summary>
    ''' This is the number of stores selected when the rows were last built. GetGridLine uses it to
    ''' find each period's block of rows.
    ''' </summary>
    Protected magCount As Integer

    Public Sub New()
        InitializeComponent()
        szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.Grid
        colList = myColList
        fixedRows = 1
        canSaveRequest = False
        fgAllowEdit = True
        fgAllowGrouping = True
        showSort = False
    End Sub

    ''' <summary>
    ''' Permet d'afficher la fiche avec un titre et une icône de fenêtre par défaut
    ''' </summary>
    ''' <returns>DialogResult</returns>
    ''' <remarks>Exploite la méthode ShowDialog de la classe de base</remarks>
    Public Shadows Function ShowDialog() As System.Windows.Forms.DialogResult
        ' Propriétés par défaut de la grille d'affichage des résultats
        SetIcon(My.Resources.Ech_16)
        ' Init des dates échéances et des valeurs par défaut
        dtpRef.Value = Now
        Return MyBase.ShowDialog()
    End Function

    ''' <summary>
    ''' Préparation des propriétés spécifique de la grille
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub PrepareGrid()
        MyBase.PrepareGrid()
        fgResult.Styles("Alternate").BackColor = Color.FromKnownColor(KnownColor.Window)
        fgResult.Styles("Fixed").BackColor = Color.FromKnownColor(KnownColor.Control)
        fgResult.Styles("Frozen").BackColor = Color.FromKnownColor(KnownColor.Control)
        ' Free merging lets the repeated period labels in lblEch merge into one cell per block.
        fgResult.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
        fgResult.Cols(coldef.idMag).Visible = False
        fgResult.Cols(coldef.rangeNumber).Visible = False
        fgResult.Cols(coldef.nomMag).Visible = True
        fgResult.Cols(coldef.lblEch).AllowMerging = True
        fgResult.Cols.Frozen = 2
        ' Spécificités de la grille d'affichage des échéances
        fgResult.Tree.Column = coldef.lblEch
        isTreeMode = True
    End Sub

    ''' <summary>
    ''' Initialise la grille avec la date de référence saisie
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub SetGridDisplay()
        magCount = gMagSelector.SelectedElemCount
        ' Every row below the fixed header is cleared, so a rebuild never keeps rows from an
        ' earlier selection.
        fgResult.Rows.RemoveRange(fixedRows, fgResult.Rows.Count - fixedRows)
        Dim gridRow As C1.Win.C1FlexGrid.Row
        Dim magList As C1.Data.C1DataView = gMagSelector.SelectedElemList
        ' The rows form three blocks, one per period, each with one row per store in selection
        ' order. With 4 stores, rows 1-4 are period 1, 5-8 period 2 and 9-12 period 3. GetGridLine
        ' depends on this layout.
        For ech As Integer = 1 To 3
            For i As Integer = 0 To magCount - 1
                gridRow = fgResult.Rows.Add
                ' The label reads "10", "20" or "30".
                gridRow(coldef.lblEch) = ech & "0"
                gridRow(coldef.nomMag) = magList(i).Item("raison_sociale")
                gridRow(coldef.idMag) = magList(i).Item("id")
                gridRow(coldef.rangeNumber) = ech
            Next
        Next
        For m As Integer = coldef.m1 To coldef.m12
            With fgResult.Cols(m)
                ' Month columns count forward from the reference month. A reference in November of
                ' year Y gives m1 = "11/Y", m3 = "1/Y+1" and m12 = "10/Y+1".
                .Caption = PrepareCaption(CDate(dtpRef.Value).AddMonths(m - coldef.m1))
            End With
        Next
    End Sub

    ''' <summary>
    ''' Calcul des totaux de la grille
    ''' </summary>
    ''' <param name="clearGrid">Non utilisé, le calcul de base est appelé sans effacement</param>
    ''' <remarks>Redéfini le total au niveau du mois, ajoute au total au niveau 1 au total du mois en cours.</remarks>
    Protected Overrides Sub ComputeTotal(ByVal clearGrid As Boolean)
        RefreshTotal("{0}", 0)
        ' Node rows are the total rows. Their store column becomes, for example, "Total au 20".
        For r As Integer = 1 To fgResult.Rows.Count - 1
            If fgResult.Rows(r).IsNode Then
                fgResult(r, coldef.nomMag) = "Total au " & fgResult(r, coldef.lblEch)
            End If
        Next
        MyBase.ComputeTotal(False)
    End Sub

    ''' <summary>
    ''' Prepare un entête de colonne au format M/yyyy
    ''' </summary>
    ''' <param name="aDate">Date à convertir en entête</param>
    ''' <returns>Entete de la forme M/yyyy</returns>
    ''' <remarks></remarks>
    Private Function PrepareCaption(ByVal aDate As Date) As String
        ' The month has no leading zero, for example "3/2024". GetGridCol compares captions as
        ' exact strings, so both sides must be built here.
        Return aDate.Month & "/" & aDate.Year
    End Function

    ''' <summary>
    ''' Retourne l'index de ligne pour la date et le magasin concernés
    ''' </summary>
    ''' <param name="dateEch">Date d'échéance</param>
    ''' <param name="idMag">Magasin</param>
    ''' <returns>Numéro de la ligne dans la grille dans une grille plate</returns>
    ''' <remarks></remarks>
    Protected Function GetGridLine(ByVal dateEch As Date, ByVal idMag As Integer) As Integer
        Dim e As Integer
        ' Days 1-10 give period 1, days 11-20 give period 2, and days 21 and later give period 3.
        If dateEch.Day <= 10 Then
            e = 1
        ElseIf dateEch.Day <= 20 Then
            e = 2
        Else
            e = 3
        End If
        ' With a single store, each block is one row starting at row 1, so the row number equals
        ' the period number. This holds only while no total rows are inserted.
        If magCount = 1 Then Return e
        ' For example, with magCount = 4 and e = 2, the search covers rows 5 to 8.
        Dim first As Integer = 1 + (magCount * (e - 1))
        Dim last As Integer = magCount * e
        ' If no row in the block has this store, the function returns 0, which is the header row.
        For i As Integer = first To last
            If CInt(fgResult(i, coldef.idMag)) = idMag Then Return i
        Next
    End Function

    ''' <summary>
    ''' Retourne le numéro de la colonne pour la date spécifiée
    ''' </summary>
    ''' <param name="dateEch">Date d'échéance à traiter</param>
    ''' <returns>Numéro de la colonne correspondante dans la grille d'affichage. rien si impossible à determiner.</returns>
    ''' <remarks></remarks>
    Protected Function GetGridCol(ByVal dateEch As Date) As Integer
        Dim colCaption As String = PrepareCaption(dateEch)
        For c As Integer = coldef.m1 To coldef.m12
            If fgResult.Cols(c).Caption = colCaption Then Return c
        Next
        ' This returns 0, which can never be a month column because months start at index 4.
        Return Nothing
    End Function

    ''' <summary>
    ''' Construit l'entête à partir de la table d'entête par défaut
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub PrepareHeaders()
        SetDefaultHeaderTable(Nothing)
    End Sub

    ''' <summary>
    ''' Création du texte d'entête graphique suivant les paramètres
    ''' </summary>
    ''' <returns>Chaine de caractère pour l'entête</returns>
    ''' <remarks></remarks>
    Protected Overrides Function GetTextReportHeader() As String
        Return Me.Text
    End Function

    ''' <summary>
    ''' Préparation de la grille pour l'impression, par dévalidation de la colonne des libellés
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub PrepareGridForPrint()
        ' The label column stays hidden until EndProcessPrintGrid shows it again, so these two
        ' calls must always be paired.
        fgResult.Cols(coldef.lblEch).Visible = False
        MyBase.PrepareGridForPrint()
    End Sub

    ''' <summary>
    ''' Fin de préparation de la grille pour l'impression, par validation de la colonne des libellés
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub EndProcessPrintGrid()
        fgResult.Cols(coldef.lblEch).Visible = True
        MyBase.EndProcessPrintGrid()
    End Sub

End Class
