' Lets the user pick one or more colours of a product range in a grid and returns them by id and
' name. ShowDialog fills the grid from a colour data view and decides which rows appear and which
' are highlighted, then shows the form. The selection is toggled by mouse, Space or preselection,
' and can be extended by creating a new colour through a stored procedure. After the dialog
' closes, the caller reads Result and HasNewCoul. ShowDialog must run first, since it sets the
' range id and the highlight style that AddCoul and PreselectColors rely on.
Option Explicit On 
Imports Syvoza.slTools
Imports Syvoza.slBase
Imports Syvoza.slBase.defs
Imports Syvoza.slConnect
Imports Syvoza.slCommun
Imports C1.Win.C1FlexGrid


Partial Public Class frmSelectCoul
    Inherits frmBaseDlg

    ''' <summary>
    ''' Grid column indexes; the id and hasArt columns are hidden and only carry data for Result and
    ''' for sorting.
    ''' </summary>
    Private Enum colDef
        idCoul = 0
        sel = 1
        nom = 2
        hasArt = 3
        lastCol
    End Enum

    ''' <summary>
    ''' Bold blue style given only to colours already used in an article; PreselectColors detects
    ''' those rows by a non-null row style.
    ''' </summary>
    Private stHasArt As CellStyle
    ''' <summary>
    ''' Range id read from the first data view row; AddCoul uses it to attach new colours to the
    ''' same range.
    ''' </summary>
    Private idGam As Integer
    Private newCoul As Boolean

    Public ReadOnly Property HasNewCoul() As Boolean
        Get
            HasNewCoul = newCoul
        End Get
    End Property

    ''' <summary>
    ''' With fullList True every grid row is returned, otherwise only ticked rows; keys are colour
    ''' ids, values are names.
    ''' </summary>
    Default Public ReadOnly Property Result(ByVal fullList As Boolean) As Hashtable
        Get
            Dim iRow As Integer
            Dim ht As New Hashtable

            For iRow = 0 To lstItems.Rows.Count - 1
                If fullList OrElse CBool(lstItems(iRow, colDef.sel)) Then
                    ht.Add(CInt(lstItems(iRow, colDef.idCoul)), CStr(lstItems(iRow, colDef.nom)))
                End If
            Next
            Return ht
        End Get
    End Property

    Public Overloads Function ShowDialog(ByRef dvCoul As C1.Data.C1DataView, _
                                ByVal initialCheck As ArrayList, _
                                ByVal modeVisu As ModeVisualisation) As DialogResult

        Dim iItem As Integer
        Dim idCoul As Integer
        Dim nomCoul As String
        Dim r As Row

        SetIcon(My.Resources.color_16)

        ' Every colour in the view is assumed to belong to one range, so only row 0 is read.
        idGam = dvCoul(0)("idGam")
        stHasArt = lstItems.Styles.Add("HasArt")
        stHasArt.Font = New Font(lstItems.Font, FontStyle.Bold)
        stHasArt.ForeColor = Color.Blue

        lstItems.Rows.Count = 0

        'Masquage des colonnes inutiles
        lstItems.Cols(colDef.idCoul).Visible = False
        lstItems.Cols(colDef.hasArt).Visible = False

        'Pas de choix des couleurs si l'utilisateur ne peut pas créer de prix articles
        If modeVisu = ModeVisualisation.VisualisationUnique OrElse Utils.CanCreateArticlePrice() = False Then
            lblBlueInfo.Visible = False
            chkPreselectColors.Visible = False
            With lstItems
                .Height += lblBlueInfo.Height
            End With
            btAddCoul.Visible = False
        End If


        For iItem = 0 To dvCoul.Count - 1
            idCoul = dvCoul(iItem)("idCoul")
            nomCoul = dvCoul(iItem)("nomCoul")
            ' A colour is listed if the name carries the "¤" marker or if the mode is multi-view
            ' and the user may create article prices. In single-view mode only marked colours
            ' appear.
            If (modeVisu = ModeVisualisation.VisualisationMulti Or nomCoul.EndsWith("¤")) Then
                'check le nom de la couleur pour voir s'il sont dans un article
                'dans ce cas le bon de la couleur apparaitra en bleu
                If nomCoul.EndsWith("¤") OrElse Utils.CanCreateArticlePrice() Then
                    r = lstItems.Rows.Add()
                    r(colDef.idCoul) = idCoul
                    r(colDef.hasArt) = False

                    If Not initialCheck Is Nothing Then
                        ' Initially checked colours get hasArt True so the sort puts them at the
                        ' top, but they are not styled bold.
                        If initialCheck.Contains(idCoul) Then
                            r(colDef.sel) = True
                            r(colDef.hasArt) = True
                        End If
                    End If

                    If nomCoul.EndsWith("¤") Then
                        ' The marker is stripped and written back into the caller's data view, so
                        ' it is not seen twice.
                        nomCoul = cTools.SubstringBefore(nomCoul, "¤")
                        dvCoul(iItem)("nomCoul") = nomCoul
                        If modeVisu <> ModeVisualisation.VisualisationUnique Then
                            r.Style = stHasArt
                            r(colDef.hasArt) = True
                        End If
                    End If

                    r(colDef.nom) = nomCoul
                End If
            End If
        Next

        ' With no colour to show, the form is not displayed and Abort is returned.
        If lstItems.Rows.Count = 0 Then
            Return DialogResult.Abort
        Else
            ' A single row is ticked automatically; with several, the saved preselect option may
            ' tick the highlighted ones.
            If lstItems.Rows.Count = 1 Then
                lstItems(0, colDef.sel) = True
            Else
                If chkPreselectColors.Visible Then
                    PreselectColors()
                End If
            End If

            ' A descending sort on the Boolean column places rows with hasArt True before the
            ' others.
            lstItems.Sort(SortFlags.Descending, colDef.hasArt)
            Return MyBase.ShowDialog
        End If

    End Function

    ''' <summary>
    ''' When "all" is checked the grid is disabled, and btOK then returns Ignore instead of a
    ''' selection.
    ''' </summary>
    Protected Overridable Sub SelectAllItems()
        If chkAll.Checked Then
            lstItems.Enabled = False
        Else
            lstItems.Enabled = True
        End If
    End Sub

    Private Sub AddCoul()
        Dim r As Row
        Dim nomCoul As String

        nomCoul = cTools.GetInput(My.Resources.TxtNomDeLaCouleur, 255)
        If Not nomCoul Is Nothing Then
            ' A name already in the grid is rejected before the database is called.
            If lstItems.FindRow(nomCoul, 0, colDef.nom, False, True, False) <> -1 _
                Then
                SyvozaMessage.Show(My.Resources.TxtLaCouleurExisteDejaDansCetteGamme, My.Resources.TitleAjoutDeCouleur, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            Using p As New cProcExec("AddCoul")
                p.AddParam("idGam", idGam)
                p.AddParam("nomCoul", nomCoul)
                ' The new id comes back as an output parameter and becomes the new row's id. The
                ' row gets no style, so preselection never ticks it.
                p.AddParam("idCoul", 0, ParameterDirection.Output)
                p.Exec()
                r = lstItems.Rows.Add()
                r(colDef.idCoul) = p.IntParamValue("idCoul")
                r(colDef.nom) = nomCoul
                newCoul = True
            End Using
        End If
    End Sub

    Private Sub chkAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAll.CheckedChanged
        SelectAllItems()
    End Sub

    Private Sub frmSelectCoul_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim i As Integer

        ' F4 toggles "all"; F2 adds a colour only when the add button is shown.
        If e.KeyCode = Keys.F4 Then
            chkAll.Checked = Not chkAll.Checked
            e.Handled = True

        ElseIf e.KeyCode = Keys.F2 AndAlso btAddCoul.Visible Then
            AddCoul()
            e.Handled = True

        ElseIf ActiveControl Is lstItems Then
            If e.KeyCode = Keys.Space Then
                If CBool(lstItems(lstItems.Row, colDef.sel)) Then
                    lstItems(lstItems.Row, colDef.sel) = False
                Else
                    lstItems(lstItems.Row, colDef.sel) = True
                End If
                e.Handled = True

            Else
                ' Other keys jump to the first row whose name starts with the key's name, e.g.
                ' Keys.R gives "R".
                For i = 0 To lstItems.Rows.Count - 1
                    If CStr(lstItems(i, colDef.nom)).StartsWith(e.KeyCode.ToString) Then
                        lstItems.Row = i
                        e.Handled = True
                        Exit For
                    End If
                Next
            End If
        End If
    End Sub


    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        Dim iRow As Integer

        ' Ignore means every colour. Otherwise at least one ticked row is required, and
        ' DialogResult None keeps the form open after the warning.
        If chkAll.Checked Then
            DialogResult = Windows.Forms.DialogResult.Ignore
        Else
            For iRow = 0 To lstItems.Rows.Count - 1
                If CBool(lstItems(iRow, colDef.sel)) Then
                    DialogResult = Windows.Forms.DialogResult.OK
                    Exit Sub
                End If
            Next
            SyvozaMessage.Show(My.Resources.TxtVousDevezSelectionnerAuMoinsUneCouleur, My.Resources.TitleAttention)
            DialogResult = DialogResult.None
        End If
    End Sub

    'Permet de (dés-)sélectionner une couleur en cliquant sur la colonne sel.
    Private Sub lstItems_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstItems.MouseDown

        Dim r As Integer

        If e.Button = Windows.Forms.MouseButtons.Left Then
            r = lstItems.MouseRow
            ' MouseRow is outside the valid rows when the click misses the data rows, hence the
            ' range check before toggling.
            If lstItems.MouseCol = colDef.sel AndAlso r >= 0 AndAlso r < lstItems.Rows.Count Then
                If CBool(lstItems(r, colDef.sel)) Then
                    lstItems(r, colDef.sel) = False
                Else
                    lstItems(r, colDef.sel) = True
                End If
            End If
        End If
    End Sub

    Private Sub btAddCoul_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAddCoul.Click
        AddCoul()
    End Sub

    Protected Overrides Sub SaveDialogOptions()
        ' Only the preselect checkbox state is persisted; it defaults to unchecked when no option
        ' is saved.
        gDialogOptMgr.SetOption(Me, chkPreselectColors)
    End Sub

    Protected Overrides Sub LoadDialogOptions()
        gDialogOptMgr.GetOption(Me, chkPreselectColors, False)
    End Sub

    Private Sub PreselectColors()
        Dim iRow As Integer

        ' Unchecking the option leaves existing ticks in place; it only ever adds ticks.
        If chkPreselectColors.Checked Then
            For iRow = 0 To lstItems.Rows.Count - 1
                If Not lstItems.Rows(iRow).Style Is Nothing Then
                    lstItems(iRow, colDef.sel) = True
                End If
            Next
        End If

    End Sub

    Private Sub chkPreselectColors_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPreselectColors.CheckedChanged
        PreselectColors()
    End Sub
End Class
