Imports Syvoza.slConnect
Imports Syvoza.slTools

''' <summary>
''' Consultation du stock depuis la saisie des ventes (F6): la consultation du stock de slStock,
''' ouverte sur l'article donné en mode vente. L'article choisi est lu dans SelectedArtCode.
''' </summary>
Public Class frmVenteStocks
    Inherits slStock.frmStockConsult

    ''' <summary>Sans article (0), son code est demandé; Cancel s'il est inconnu.</summary>
    Public Overloads Function ShowDialog(ByVal artCode As Long) As DialogResult
        If artCode = 0 Then
            Dim s As String = cTools.GetInput(My.Resources.EntrezLeCodeBarre, 13)
            If String.IsNullOrEmpty(s) OrElse Not Long.TryParse(s, artCode) Then Return DialogResult.Cancel
        End If
        Dim idMod As Object
        Dim cx = slConnect.defs.gTxMgr.cx
        If cx.State <> ConnectionState.Open Then cx.Open()
        Using cmd As New SqlClient.SqlCommand("SELECT idMod FROM dbo.Article WHERE id = @idArt", cx)
            cmd.Parameters.AddWithValue("@idArt", artCode)
            idMod = cmd.ExecuteScalar()
        End Using
        If idMod Is Nothing OrElse IsDBNull(idMod) Then artCode = 0
        If artCode <= 0 Then
            SyvozaMessage.Show(My.Resources.ErrorCodeBarreInvalide, My.Resources.TxtStocks)
            Return DialogResult.Cancel
        End If
        ModeVente = True
        SetModelData(CInt(idMod), artCode, 0, 0, 0)
        Return MyBase.ShowDialog(True)
    End Function

End Class
