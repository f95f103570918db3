' Provides the base dialog for document-line details. It holds the document type, the view mode
' and the display mode, and links a grid (ucBon) to the article panel ucDetArtBon1. Subclasses
' assign ucBon; because the field is WithEvents, that grid's selection events reach the panel
' directly or through the overridable SetDataSelection. F4 cycles the display modes in
' cbDisplayType, and the title always reads windowsTitle followed by the mode text. Escape cancels
' when the grid is not editing; F8 saves and closes with OK.
Imports Syvoza.slCommun
Imports Syvoza.slBase
Imports Syvoza.slTools.cTools
Imports Syvoza.slStVt

Public Class frmLigComDetail
    ''' <summary>
    ''' Updated only from cbDisplayType's SelectedValue in OnDisplayModeChange.
    ''' </summary>
    Protected currentDisplayMode As slStVt.CTLDisplayMode
    Protected windowsTitle As String
    Protected WithEvents ucBon As slStVt.ucCTLBon
    Protected typeDeBon As TypeBon
    Protected modeVisu As ModeVisualisation
    Public multiMag As Boolean
    Public useCTL As Boolean

    Public idBon As Integer
    Public idMod As Integer

    Protected fourn As String
    Protected model As String
    Protected cat As String
    Protected sCat As String

    Protected ReadOnly Property ModeCommande As Boolean
        Get
            Return IsTypeBonCommande(typeDeBon)
        End Get
    End Property

    ''' <summary>
    ''' Read-only mode hides btModifier, which also disables F8, since F8 checks that the button is
    ''' visible. Nothing here shows the button again.
    ''' </summary>
    Public Sub SetMode(ByVal typeBon As TypeBon, ByVal modeVisu As ModeVisualisation)
        typeDeBon = typeBon
        Me.modeVisu = modeVisu

        If modeVisu = ModeVisualisation.ReadOnly Then
            Me.btModifier.Visible = False
        End If
    End Sub

    Private _NoChangeRequest As Boolean
    Public Property NoChangeRequest() As Boolean
        Get
            Return _NoChangeRequest
        End Get
        Set(ByVal value As Boolean)
            _NoChangeRequest = value
        End Set
    End Property

    Public Sub SetModelData(ByVal fourn As String, _
                            ByVal model As String, _
                            ByVal cat As String, _
                            ByVal sCat As String)
        Me.fourn = fourn
        Me.model = model
        Me.cat = cat
        Me.sCat = sCat
    End Sub

    ''' <summary>
    ''' Subclasses set windowsTitle before the form loads, so the first title already includes the
    ''' current mode.
    ''' </summary>
    Private Sub frmLigComDetail_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = windowsTitle & cbDisplayType.Text
    End Sub

    ''' <summary>
    ''' Wraps around: with three modes, index 2 goes back to 0. With no selection (-1), adding one
    ''' also lands on 0.
    ''' </summary>
    Private Sub ChangeDisplayMode()
        'Changement du type d'affichage
        If cbDisplayType.SelectedIndex = cbDisplayType.Items.Count - 1 _
         Then 'cas particulier ; dernier mode = premier mode
            cbDisplayType.SelectedIndex = 0
        Else
            cbDisplayType.SelectedIndex += 1
        End If
    End Sub

    Private Sub OnDisplayModeChange()
        currentDisplayMode = CType(cbDisplayType.SelectedValue, CTLDisplayMode)
        ' ucBon can still be Nothing when the combo is bound before a subclass assigns the grid.
        If ucBon IsNot Nothing Then
            ucBon.ChangeDisplayMode(currentDisplayMode)
        End If
        Me.Text = windowsTitle & cbDisplayType.Text
    End Sub

    Private Sub cbDisplayType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbDisplayType.SelectedIndexChanged
        OnDisplayModeChange()
    End Sub

    Private Sub frmLigComDetail_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F4 Then
            ChangeDisplayMode()
            e.Handled = True
        ElseIf e.KeyCode = Keys.Escape Then
            ' While the grid is editing, Escape is left unhandled, and the dialog stays open.
            If Not ucBon.isEditing Then
                DialogResult = Windows.Forms.DialogResult.Cancel
                e.Handled = True
            End If
        ElseIf e.KeyCode = Keys.F8 And Me.btModifier.Visible Then
            ucBon.UpdateDataView()
            DialogResult = Windows.Forms.DialogResult.OK
            e.Handled = True
        End If
    End Sub

    Private Sub btModifier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btModifier.Click
        ' Unlike F8, the button saves without closing the dialog.
        ucBon.UpdateDataView()
    End Sub

    ''' <summary>
    ''' Does nothing in the base form; subclasses override it to fill the detail panel.
    ''' </summary>
    Protected Overridable Sub SetDataSelection(ByVal elem As gridElem)
    End Sub

    Private Sub ucCTLBon1_SelectionData(ByVal sender As Object, ByVal e As SelectionDataEventArgs) Handles ucBon.SelectionData
        SetDataSelection(e.Elem)
    End Sub

    Private Sub ucCTLBon1_SelectionInfo(ByVal sender As Object, ByVal e As SelectionInfoEventArgs) Handles ucBon.SelectionInfo
        ' A multiple selection refreshes by color, size and length; a single one passes the
        ' selected row.
        If e.MultipleSel Then
            ucDetArtBon1.RefreshInfo(e.Couleur, e.Taille, e.Longueur)
        Else
            ucDetArtBon1.RefreshInfo(e.Row)
        End If
    End Sub

    Private Sub ucCTLBon1_CleanSelectionData(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucBon.CleanSelectionData
        ucDetArtBon1.CleanData()
    End Sub

    Private Sub ucCTLBon1_CleanSelectionInfo(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucBon.CleanSelectionInfo
        ucDetArtBon1.CleanInfo()
    End Sub

End Class
