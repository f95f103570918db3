Imports Syvoza.slBase

''' <summary>
''' Filtre élargi de la recherche de stock (F2 dans frmArticleRecherche, recherche sans cumul) :
''' début de la couleur, de la taille et de la longueur des articles.
''' </summary>
Public Class frmStockFilter
    Inherits frmBaseDlg

    Friend WithEvents tbCouleur As New TextBox
    Friend WithEvents tbTaille As New TextBox
    Friend WithEvents tbLongueur As New TextBox
    Friend WithEvents btOK As New Button With {.Text = "&OK", .DialogResult = DialogResult.OK}
    Friend WithEvents btCancel As New Button With {.Text = "&Annuler", .DialogResult = DialogResult.Cancel}

    Public Sub New()
        MyBase.New()
        Me.Text = "Filtre élargi"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.ClientSize = New Size(300, 130)
        Dim y As Integer = 12
        For Each field As KeyValuePair(Of String, TextBox) In Fields()
            Me.Controls.Add(New Label With {.Text = field.Key & " :", .Location = New Point(12, y + 3), .Size = New Size(90, 17)})
            field.Value.SetBounds(110, y, 178, 20)
            Me.Controls.Add(field.Value)
            y += 28
        Next
        btOK.SetBounds(132, y + 4, 75, 25)
        btCancel.SetBounds(213, y + 4, 75, 25)
        Me.Controls.AddRange(New Control() {btOK, btCancel})
        Me.AcceptButton = btOK
        Me.CancelButton = btCancel
    End Sub

    Private Function Fields() As Dictionary(Of String, TextBox)
        Return New Dictionary(Of String, TextBox) From {{My.Resources.TxtCouleur, tbCouleur}, {"Taille", tbTaille}, {"Longueur", tbLongueur}}
    End Function

    ''' <summary>
    ''' Retourne la condition SQL sur la vue de recherche (vide sans filtre), dans values les valeurs
    ''' de ses paramètres {n} et, dans text, une ligne par critère pour l'affichage.
    ''' </summary>
    Public Function GetFilter(ByRef text As String, ByRef values As Object()) As String
        Dim columns() As String = {"couleur", "taille", "longueur"}
        Dim conditions As New List(Of String)
        Dim lines As New List(Of String)
        Dim params As New List(Of Object)
        Dim i As Integer = 0
        For Each field As KeyValuePair(Of String, TextBox) In Fields()
            Dim value As String = field.Value.Text.Trim
            If value.Length <> 0 Then
                conditions.Add(String.Format("[{0}] like {{{1}}} + '%'", columns(i), params.Count))
                params.Add(value)
                lines.Add(field.Key & " : " & value)
            End If
            i += 1
        Next
        text = String.Join(vbNewLine, lines)
        values = params.ToArray()
        Return String.Join(" AND ", conditions)
    End Function

End Class
