Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports Syvoza.slTools
Imports Syvoza.slCommun

''' <summary>
''' Aide à la saisie d'articles par le nom du modèle (option de poste AssistanceSaisieModeles) :
''' le texte tapé dans la colonne modèle d'une grille de saisie ouvre la recherche de modèles en
''' mode vente, où l'article est choisi dans le détail du stock du magasin.
''' </summary>
Public Class cAssistSaisieModel

    Private tr As CBaseTrace = CBaseTrace.GetTracePtr()

    Private grid As C1FlexGrid
    Private col As Integer
    Private idMag As Integer
    ''' <summary>
    ''' Fournisseur du document (bons fournisseurs), 0 sinon.
    ''' </summary>
    Private idDest As Integer

    Public Sub New(ByVal grid As C1FlexGrid, ByVal col As Integer, ByVal idMag As Integer, ByVal idDest As Integer)
        Me.grid = grid
        Me.col = col
        Me.idMag = idMag
        Me.idDest = idDest
    End Sub

    ''' <summary>
    ''' Traite le nom de modèle en cours de saisie dans la colonne. Retourne -1 pour refuser la
    ''' saisie (aucun article choisi), 0 pour l'accepter en affichant msg comme une erreur (article
    ''' d'un autre fournisseur que celui du document), sinon l'id de l'article à insérer.
    ''' </summary>
    Public Function HandleModelChange(ByRef msg As String) As Long
        tr.TraceFunctionEntry(False)
        ' Le texte en cours d'édition, sinon celui de la cellule de la colonne modèle
        Dim modelName As String = If(grid.Editor IsNot Nothing, grid.Editor.Text, CStr(grid(grid.Row, col) & "")).Trim
        Dim idArt As Long = 0

        If modelName.Length <> 0 Then
            ' La recherche affiche le stock du magasin du document
            If idMag <> 0 Then slCommun.defs.gMagSelector.MonoSelection = idMag
            Using frm As New frmModeleRech
                frm.ModeVente = True
                ' Un seul modèle trouvé ouvre directement son stock et la recherche se termine sans
                ' être affichée (Abort) : seul l'article choisi compte, 0 si aucun.
                frm.ShowDialog(modelName)
                idArt = frm.SelectedArtCode
            End Using
        End If

        If idArt = 0 Then
            tr.TraceFunctionExit(-1)
            Return -1
        End If

        If idDest <> 0 Then
            ' Sur un bon fournisseur, l'article doit être un article du fournisseur du bon
            Using cx As New SqlConnection(slConnect.defs.gDBConfigMgr.cxString)
                cx.Open()
                Using cmd As New SqlCommand("SELECT m.idFourn, f.raison_sociale FROM Article a INNER JOIN Model m ON m.id = a.idMod INNER JOIN FournMag f ON f.id = @idDest WHERE a.id = @idArt", cx)
                    cmd.Parameters.AddWithValue("@idDest", idDest)
                    cmd.Parameters.AddWithValue("@idArt", idArt)
                    Using dr As SqlDataReader = cmd.ExecuteReader
                        If dr.Read AndAlso dr.GetInt32(0) <> idDest Then
                            msg = String.Format(My.Resources.TxtFormatLeCode0NeCorrespondPasAuFournisseur1, idArt, dr.GetString(1))
                            tr.TraceFunctionExit(0)
                            Return 0
                        End If
                    End Using
                End Using
            End Using
        End If

        tr.TraceFunctionExit(idArt)
        Return idArt
    End Function

End Class
