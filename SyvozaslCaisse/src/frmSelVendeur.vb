' Modal dialog that lists the vendors held by gVendeurMgr in a grid and lets the user pick one by
' click, double-click, the OK button or typing a letter. Each of these grid paths goes through
' SelectVendeur, which runs the optional code and time-clock checks. A failed check leaves the
' dialog open with DialogResult None; a passed one stores the id and closes it with OK. The grid
' is filled only in this ShowDialog overload, and the caller then reads SelectedVendeurId. The
' other button or F2 opens frmSelVendeurAutre for vendors outside the list.
Imports Syvoza.slBase
Imports Syvoza.slTools
Imports Syvoza.slConnect
Imports Syvoza.slCommun
Imports Syvoza.slCaisse.ECaisse

Public Class frmSelVendeur

    ''' <summary>
    ''' Grid column indices; id is column 0, which ShowDialog hides, so only the name shows.
    ''' </summary>
    Private Enum colDef
        id
        nomComplet
    End Enum

    ''' <summary>
    ''' Stays 0 until a selection succeeds, and 0 is also the miscellaneous vendor id, so only the
    ''' dialog result tells whether a choice was made.
    ''' </summary>
    Private _selectedId As Integer
    Public ReadOnly Property SelectedVendeurId() As Integer
        Get
            Return _selectedId
        End Get
    End Property

    Public Sub New()
        MyBase.New()

        'Appel requis par le concepteur.
        InitializeComponent()
    End Sub

    Public Overloads Function ShowDialog() As DialogResult

        Me.SetIcon(My.Resources.vendeurs_16)
        ' Other vendors can be browsed only while the connection manager reports a connection.
        btOther.Enabled = gTxMgr.isConnected

        slCommun.Utils.SetGridVisualStyle(fgVendeurs)
        fgVendeurs.Cols(0).Visible = False

        ' Truncating to the header rows keeps a reopened dialog from listing vendors twice.
        fgVendeurs.Rows.Count = fgVendeurs.Rows.Fixed
        For i As Integer = 0 To gVendeurMgr.MesVendeurs.Count - 1
            Dim newRow As C1.Win.C1FlexGrid.Row = fgVendeurs.Rows.Add
            newRow.Height = 30
            newRow(colDef.id) = gVendeurMgr.MesVendeurs.Item(i)("idVendeur")
            newRow(colDef.nomComplet) = CType(gVendeurMgr.MesVendeurs.Item(i)("NomComplet"), String).Trim
        Next
        fgVendeurs.AutoSizeCols()
        Dim cRgSort As C1.Win.C1FlexGrid.CellRange = fgVendeurs.GetCellRange(fgVendeurs.Rows.Fixed + 1, colDef.nomComplet)
        fgVendeurs.Sort(C1.Win.C1FlexGrid.SortFlags.Ascending, cRgSort)

        Return MyBase.ShowDialog()
    End Function

    Private Sub SelectVendeur(ByVal idVendeur As Integer)
        Dim tIdVendeur As Integer = idVendeur

        ' Id 0 needs a code only when the station defines a non-empty one; a non-zero Length
        ' converts to True.
        If tIdVendeur = 0 AndAlso MyPoste.CodeVendeurDivers.Length Then
            'Si le vendeur divers a un code on le demande !
            Dim saisieCode As String = cTools.GetInput(My.Resources.EntrezLeCodeDuVendeurDIVERS, 200, True)
            If saisieCode Is Nothing OrElse saisieCode <> MyPoste.CodeVendeurDivers Then
                SyvozaMessage.Show(My.Resources.ErrorCodeIncorrect, My.Resources.TitleSelectionVendeur)
                ' None keeps the modal form open so the user can choose again.
                Me.DialogResult = DialogResult.None
                Return
            End If
        End If

        ' With the time clock in use, a vendor whose status is Depart is refused; id 0 skips this
        ' check.
        If gVendeurMgr.UsePointeuse AndAlso tIdVendeur <> 0 AndAlso gVendeurMgr.VendeurStatusPointage(tIdVendeur, MyPoste.IdMag) = cVendeurMgr.typePointage.Depart Then
            SyvozaMessage.Show(My.Resources.TxtLeVendeurQueVousAvezSelectionneNEstPasMarqueCommePresent, My.Resources.TitleSelectionVendeur)
            Me.DialogResult = DialogResult.None
            Return
        End If

        If tIdVendeur <> 0 And gGlobalOptions.SaisieCodeVendeur Then
            Dim leCode As String
            Using cTX As New dcCaisseDataContext(gDBConfigMgr.cxString)
                ' Single throws if the id matches no row or more than one.
                leCode = (From v As Vendeur In cTX.Vendeurs Where v.id = tIdVendeur).Single.password
                ' Without a stored code the vendor cannot be checked, so the dialog stays open.
                If String.IsNullOrEmpty(leCode) Then
                    SyvozaMessage.Show(My.Resources.LeCodeVendeurNAPasÉtéSaisieDansLesInformationsDuVendeur,
                                       My.Resources.VousDevezLeRenseignerAvantDePouvoirSaisirUneVente,
                                       My.Resources.TitleSelectionVendeur)

                    Me.DialogResult = Windows.Forms.DialogResult.None
                    Return
                End If
            End Using
            Dim saisieCode As String = cTools.GetInput(My.Resources.EntrezVotreCode, 200, True)
            ' A Nothing result and a mismatch are both rejected.
            If saisieCode Is Nothing OrElse saisieCode <> leCode Then
                SyvozaMessage.Show(My.Resources.ErrorCodeIncorrect, My.Resources.TitleSelectionVendeur)
                Me.DialogResult = DialogResult.None
                Return
            End If
        End If

        _selectedId = tIdVendeur

        ' OK closes the modal dialog, and SelectedVendeurId is then meaningful to the caller.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub SelectAutre()
        Using dlg As New frmSelVendeurAutre
            Select Case dlg.ShowDialog(True)
                Case DialogResult.Cancel

                ' Yes runs the full SelectVendeur checks on the chosen id.
                Case DialogResult.Yes
                    ' Select et valide
                    SelectVendeur(dlg.SelectedVendeurId)

                ' OK takes the id as is, with no code or time-clock check, and closes this dialog
                ' too.
                Case DialogResult.OK
                    ' Select seulement
                    _selectedId = dlg.SelectedVendeurId
                    Me.DialogResult = DialogResult.OK

            End Select
        End Using
    End Sub

    Private Sub btOther_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btOther.Click
        SelectAutre()
    End Sub
    Private Sub frmSelVendeur_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F2 Then SelectAutre()
    End Sub


    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        SelectVendeur(fgVendeurs.Item(fgVendeurs.Row, colDef.id))
    End Sub

    Private Sub fgVendeurs_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgVendeurs.DoubleClick
        SelectVendeur(fgVendeurs.Item(fgVendeurs.Row, colDef.id))
    End Sub

    Private Sub fgVendeurs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles fgVendeurs.KeyPress
        ' Static keeps the last typed character between presses; '#' only means nothing typed yet.
        Static SaveChar As Char = "#"
        Dim Rw As Integer
        Dim c As Char = Char.ToLower(e.KeyChar)

        ' The same letter again searches on from the row after the current one, wrapping, to cycle
        ' through matching names; a new letter searches from the top.
        If c = SaveChar Then
            Rw = fgVendeurs.FindRow(c, fgVendeurs.Row + 1, colDef.nomComplet, False, False, True)
        Else
            Rw = fgVendeurs.FindRow(c, 0, colDef.nomComplet, False, False, False)
        End If

        SaveChar = c

        If Rw <> -1 Then
            fgVendeurs.Row = Rw
            ' If the wrapped search from the next row lands back on this row, it is the only match
            ' and is validated at once; one name matching 'm' is chosen on the first 'm', while
            ' two matches only move the cursor.
            If fgVendeurs.FindRow(c, fgVendeurs.Row + 1, colDef.nomComplet, False, False, True) = Rw Then SelectVendeur(fgVendeurs.Item(fgVendeurs.Row, colDef.id)) ' On valide de la meme facon...
            e.Handled = True
        End If
    End Sub

    Private Sub fgVendeurs_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles fgVendeurs.MouseClick
        ' A single click selects at once, reading the id from the current row.
        If fgVendeurs.MouseRow >= 0 Then
            SelectVendeur(fgVendeurs.Item(fgVendeurs.Row, colDef.id))
        End If
    End Sub
End Class
