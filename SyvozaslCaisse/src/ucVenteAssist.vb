' A user control that lets the user browse categories, then sub-categories, then articles as
' buttons in a flow panel, and raises InsertArticle when an article button is clicked. InitPanel
' must be called first: it sets the shared widths that the ButtonVente constructor reads, then
' shows the categories. Each display step empties the panel through ClearPanel and refills it
' through AddButton. Every button routes to ButtonClick, which picks the next step from the
' button's Type and Id. _currentIdCat remembers the open category so a Back button can rebuild its
' sub-category list.
Imports Syvoza.slBase
Imports Syvoza.slCommun

Public Class ucVenteAssist

    Private Class ButtonVente : Inherits Button

        Public ReadOnly Type As TypeButton
        Public ReadOnly Id As Long

        Public Sub New(txt As String, type As TypeButton, id As Long)
            MyBase.New

            Me.Text = txt
            Me.Type = type
            Me.Id = id
            Me.Height = 35

            If type = TypeButton.Back Then
                ' Both widths are shared fields set by InitPanel, so a button built before
                ' InitPanel runs gets a width based on zero.
                Me.Width = _panelWidth - 30
                Me.Font = New Drawing.Font(Me.Font, FontStyle.Bold)
            Else
                Me.TextAlign = ContentAlignment.TopCenter
                Me.Width = _buttonWidth
            End If
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            ' Only Back buttons replace their font with a new bold one, so only they dispose it.
            ' The font is read before the base dispose and freed after it.
            Dim f = If(disposing AndAlso Type = TypeButton.Back, Me.Font, Nothing)
            MyBase.Dispose(disposing)
            If f IsNot Nothing Then f.Dispose()
        End Sub
    End Class

    Private Enum TypeButton
        Categ
        SousCateg
        Article
        Back
    End Enum

    Public Event InsertArticle As EventHandler(Of InsertArticleEventArgs)
    Private _currentIdCat As Integer

    ''' <summary>
    ''' These fields are Shared so the nested button class can read them, which means every instance
    ''' of this control uses the widths from the latest InitPanel call.
    ''' </summary>
    Private Shared _panelWidth As Integer
    Private Shared _buttonWidth As Integer

    Public Sub InitPanel(panelWidth As Integer)
        _panelWidth = panelWidth
        If MyPoste.AssistVenteLarge Then
            ' For a panel 300 wide, the large layout gives 300 \ 2 - 18 = 132 (two per row).
            ' Otherwise it gives 300 \ 3 - 13 = 87 (three per row).
            _buttonWidth = panelWidth \ 2 - 18
        Else
            _buttonWidth = panelWidth \ 3 - 13
        End If

        DisplayCategList()
    End Sub

    Private Sub ClearPanel()
        ' The loop runs backwards because disposing a child control removes it from
        ' flPanel.Controls. The tooltip is cleared first so it keeps no reference to the disposed
        ' button.
        For i = flPanel.Controls.Count - 1 To 0 Step -1
            Dim ctl = flPanel.Controls(i)
            ttip.SetToolTip(ctl, Nothing)
            ctl.Dispose()
        Next
    End Sub

    Private Sub DisplayCategList()
        ClearPanel()

        For Each keyValue In gVenteAssistDataMgr.categList
            AddButton(keyValue.Value, TypeButton.Categ, keyValue.Key)
        Next

        If gAdminOptMgr.HasRight(PosteAccess.Caisse) Then
            ' Id 0 stands for the miscellaneous item. It is offered only where the poste may
            ' enter miscellaneous items.
            AddButton(My.Resources.TxtArtDivers, TypeButton.Article, 0L)
        End If
    End Sub

    Private Sub DisplaySCatList(idCat As Integer)
        _currentIdCat = idCat
        DisplayCurrentScatList()
    End Sub

    Private Sub DisplayCurrentScatList()
        ClearPanel()
        AddPreviousButton(True)

        Dim articlesInSCat = -1
        For Each scatKeyValue In gVenteAssistDataMgr.SousCategList(_currentIdCat)
            ' A sub-category whose text is "." gets no button. Its articles are appended after the
            ' other sub-categories. If several are present, only the last one is kept, and -1
            ' means there is none.
            If scatKeyValue.Value = "." Then
                articlesInSCat = scatKeyValue.Key
            Else
                AddButton(scatKeyValue.Value, TypeButton.SousCateg, scatKeyValue.Key)
            End If
        Next

        If articlesInSCat <> -1 Then
            ' False keeps the Back button and the sub-category buttons already added.
            DisplayArtList(articlesInSCat, False)
        End If
    End Sub

    Private Sub DisplayArtList(idScat As Integer, clear As Boolean)
        If clear Then
            ClearPanel()
            AddPreviousButton(False)
        End If

        Dim artList = gVenteAssistDataMgr.ArticleList(idScat)
        ' With no article list, the panel shows only the Back button.
        If artList IsNot Nothing Then

            For Each artKeyValue In artList
                AddButton(artKeyValue.Value, TypeButton.Article, artKeyValue.Key)
            Next
        End If
    End Sub

    Private Sub AddButton(txt As String, type As TypeButton, id As Long)
        Dim btn As New ButtonVente(txt, type, id)
        ttip.SetToolTip(btn, txt)
        AddHandler btn.Click, AddressOf ButtonClick
        flPanel.Controls.Add(btn)
    End Sub

    Private Sub AddPreviousButton(backToCat As Boolean)
        ' An Id of -1 returns to the categories, and 0 returns to the sub-categories of
        ' _currentIdCat.
        Dim btn As New ButtonVente("<- Retour", TypeButton.Back, If(backToCat, -1, 0))
        If backToCat Then
            ttip.SetToolTip(btn, "Retour aux catégories")
        Else
            ttip.SetToolTip(btn, "Retour aux sous catégories")
        End If
        AddHandler btn.Click, AddressOf ButtonClick
        flPanel.Controls.Add(btn)
    End Sub

    Private Sub ButtonClick(sender As Object, e As EventArgs)
        Dim btn = DirectCast(sender, ButtonVente)

        Select Case btn.Type
            Case TypeButton.Categ
                DisplaySCatList(CInt(btn.Id))

            Case TypeButton.SousCateg
                DisplayArtList(CInt(btn.Id), True)

            Case TypeButton.Article
                ' A click on the miscellaneous button sends IdArt 0.
                RaiseEvent InsertArticle(Me, New InsertArticleEventArgs(btn.Id))

            Case TypeButton.Back
                If btn.Id <> 0L Then
                    DisplayCategList()
                Else
                    DisplayCurrentScatList()
                End If
        End Select
    End Sub

End Class

Public Class InsertArticleEventArgs : Inherits EventArgs
    Public Property IdArt As Long
    Sub New(idArt As Long)
        MyBase.New()
        Me.IdArt = idArt
    End Sub
End Class
