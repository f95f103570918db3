' A product filter user control that turns a supplier, category, sub-category, model and criteria
' selection, or a typed barcode, into a SQL-style condition, summary texts and a print header.
' Derived controls override the protected text and id properties. The base versions return empty
' strings and -1, and their setters discard the value. Filter, HasFilter and the text builders
' read those overrides on demand rather than caching them. Key presses in the barcode box raise
' FilterChanged, while Enter or F3 raises FindArt, so the host decides when to re-query.
Imports System.ComponentModel
Imports System.Text
Imports Syvoza.slCommun
Imports Syvoza.slTools.cTools

Public Class ucBaseProdFilter
    Inherits UserControl

#Region "Propriétés"
    ''' <summary>
    ''' Defaults to True and is replaced only through Init.
    ''' </summary>
    Protected onlyVisibleMod As Boolean = True
    Protected skipFillModel As Boolean
    ''' <summary>
    ''' Holds Integer criterion ids that Filter uses when no single idCrit is chosen. Its items are
    ''' read back with For Each As Integer, so they must be integers.
    ''' </summary>
    Protected critArray As New ArrayList()
    ''' <summary>
    ''' When True, Filter matches models having any criterion in critArray. When False, models must
    ''' have all of them.
    ''' </summary>
    Protected critOr As Boolean
    ''' <summary>
    ''' Only stored and exposed through AllowZeroBarCode here.
    ''' </summary>
    Protected supportZeroBarCode As Boolean

    ''' <summary>
    ''' Both events are raised with Nothing as EventArgs, so handlers must not read e.
    ''' </summary>
    Public Event FilterChanged As EventHandler
    Public Event FindArt As EventHandler


#Region "Propriétés visibles"
    <Category("Syvoza"), Browsable(True), _
    Description("Autorisation d'entrée d'un code barre.")> _
    Public Property AllowBarCode() As Boolean
        Get
            ' Visible reads False while the control or a parent is hidden, so this getter can
            ' report False even after True was set.
            Return tbCodeBarre.Visible
        End Get
        Set(ByVal Value As Boolean)
            ' The label follows the box so a hidden barcode entry leaves no orphan caption.
            tbCodeBarre.Visible = Value
            lblCodeBarre.Visible = Value
        End Set
    End Property

    <Category("Syvoza"), Browsable(True), _
    Description("Support du code barre 0")> _
    Public Property AllowZeroBarCode() As Boolean
        Get
            Return supportZeroBarCode
        End Get
        Set(ByVal Value As Boolean)
            supportZeroBarCode = Value
        End Set
    End Property
#End Region

#Region "Propriétés"

    ''' <summary>
    ''' Model text for display. With a model id selected (any non-zero value converts to True), the
    ''' name is shown as is. With only typed text, "*" is appended, matching the prefix search that
    ''' Filter builds with like.
    ''' </summary>
    Private ReadOnly Property ModTextReq() As String
        Get
            If idMod Then
                Return ModText
            ElseIf ModText.Length Then
                Return ModText & "*"
            End If
            Return ""
        End Get
    End Property

    <Category("Syvoza"), Browsable(False), Description("")> _
    Protected Overridable ReadOnly Property ModText() As String
        Get
            Return ""
        End Get
    End Property

    <Category("Syvoza"), Browsable(False), Description("")> _
    Protected Overridable ReadOnly Property FournText() As String
        Get
            Return ""
        End Get
    End Property

    <Category("Syvoza"), Browsable(False), Description("")> _
    Protected Overridable ReadOnly Property CatText() As String
        Get
            Return ""
        End Get
    End Property

    <Category("Syvoza"), Browsable(False), Description("")> _
    Protected Overridable ReadOnly Property SCatText() As String
        Get
            Return ""
        End Get
    End Property

    <Category("Syvoza"), Browsable(False), Description("")> _
    Protected Overridable ReadOnly Property CritText() As String
        Get
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Zero means "no category" for HasFilter and Filter. The base getter returns -1 and the setter
    ''' ignores the value, so only an override gives these ids meaning.
    ''' </summary>
    <Category("Syvoza"), Browsable(False), Description("")> _
    Protected Overridable Property idCat() As Integer
        Get
            Return -1
        End Get
        Set(ByVal Value As Integer)
        End Set
    End Property

    <Category("Syvoza"), Browsable(False), Description("")> _
    Protected Overridable Property idSCat() As Integer
        Get
            Return -1
        End Get
        Set(ByVal Value As Integer)
        End Set
    End Property

    <Category("Syvoza"), Browsable(False), Description("")> _
    Protected Overridable Property idMod() As Integer
        Get
            Return -1
        End Get
        Set(ByVal Value As Integer)
        End Set
    End Property

    <Category("Syvoza"), Browsable(False), Description("")> _
    Protected Overridable Property idCrit() As Integer
        Get
            Return -1
        End Get
        Set(ByVal Value As Integer)
        End Set
    End Property

    <Category("Syvoza"), Browsable(False), Description("")> _
    Public Overridable Property idFourn() As Integer
        Get
            Return -1
        End Get
        Set(ByVal Value As Integer)
        End Set
    End Property

    ''' <summary>
    ''' These public methods give outside code access to the protected id setters. On the base class
    ''' they have no effect.
    ''' </summary>
    Public Overridable Sub ForceIdFourn(ByVal value As Integer)
        idFourn = value
    End Sub
    Public Overridable Sub ForceIdCat(ByVal value As Integer)
        idCat = value
    End Sub
    Public Overridable Sub ForceIdMod(ByVal value As Integer)
        idMod = value
    End Sub
    Public Overridable Sub ForceIdCrit(ByVal value As Integer)
        idCrit = value
    End Sub


#End Region

#End Region

#Region "Initialisation"

    Public Sub New()

        ' Cet appel est requis par le concepteur Windows Form.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Copies barcode options, position, size and tab order from another instance, letting this
    ''' control take over its place. With Nothing, only the design-time warning label is hidden.
    ''' </summary>
    Protected Sub InitControls(ByVal baseCtrl As ucBaseProdFilter)
        If Not baseCtrl Is Nothing Then
            AllowBarCode = baseCtrl.AllowBarCode
            AllowZeroBarCode = baseCtrl.AllowZeroBarCode
            Location = New Point(baseCtrl.Location.X, baseCtrl.Location.Y)
            Size = New Size(baseCtrl.Size.Width, baseCtrl.Size.Height)
            TabIndex = baseCtrl.TabIndex
        End If
        lblDesignWarning.Visible = False
    End Sub
    ''' <summary>
    ''' Overrides can use this to reload their lists. The base only records whether hidden models
    ''' are excluded.
    ''' </summary>
    Public Overridable Sub Init(ByVal showOnlyVisibleModels As Boolean)
        onlyVisibleMod = showOnlyVisibleModels
    End Sub

#End Region

#Region "Evènements publiques"

    <Category("Syvoza"), Browsable(False), Description("")> _
    Public ReadOnly Property HasFilter() As Boolean
        Get
            ' Zero ids and empty texts count as "no filter". Any non-zero id, including the base
            ' default of -1, makes this True.
            If ModText.Length = 0 AndAlso idMod = 0 AndAlso idFourn = 0 AndAlso _
                idCat = 0 AndAlso idCrit = 0 AndAlso _
                tbCodeBarre.Value Is DBNull.Value AndAlso CritText.Length = 0 Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    <Category("Syvoza"), Browsable(False), Description("")> _
    Public ReadOnly Property HasFournFilter() As Boolean
        Get
            Return idFourn <> 0
        End Get
    End Property

    <Category("Syvoza"), Browsable(False), Description("")> _
    Public ReadOnly Property Filter() As String
        Get
            Dim sb As New StringBuilder
            Dim clAnd As String = ""

            ' A chosen model is already the narrowest possible match, so every other condition is
            ' dropped.
            If idMod Then
                Return "[idMod] = " & idMod
            End If

            If ModText.Length Then
                ' Single quotes are doubled so names like O'Neil stay inside the string literal,
                ' and % makes this a prefix match.
                sb.AppendFormat("[nommod] like '{0}%'", ModText.Replace("'", "''"))
                clAnd = " and "
            End If

            ' Each clause writes clAnd before itself, then sets it, so " and " appears only
            ' between clauses. For example, text "Ab", supplier 5 and category 3 give "[nommod]
            ' like 'Ab%' and [idFourn] = 5 and [idCat] = 3".
            If idFourn Then
                sb.AppendFormat("{0}[idFourn] = {1}", clAnd, idFourn)
                clAnd = " and "
            End If

            ' A sub-category replaces its category, because it is the finer selection.
            If idSCat Then
                sb.AppendFormat("{0}[idSCat] = {1}", clAnd, idSCat)
                clAnd = " and "
            ElseIf idCat Then
                sb.AppendFormat("{0}[idCat] = {1}", clAnd, idCat)
                clAnd = " and "
            End If

            If idCrit Then
                sb.AppendFormat("{0}idMod in (select idMod from mod_crit where idCrit = {1})", clAnd, idCrit)
                clAnd = " and "
            ElseIf critArray.Count Then
                If critOr Then
                    Dim crOr As New StringBuilder
                    For Each id As Integer In critArray
                        crOr.Append(id)
                        crOr.Append(", ")
                    Next
                    ' This removes the trailing ", ". For example, ids 4 and 7 build "4, 7, " and
                    ' end as "4, 7".
                    crOr.Length -= 2
                    sb.AppendFormat("{0}idMod in (select distinct idMod from mod_crit where idCrit in ({1}))", _
                        clAnd, crOr)
                Else
                    sb.AppendFormat("{0}idMod in (", clAnd)
                    For Each id As Integer In critArray
                        ' Chaining intersect keeps only models that have every listed criterion.
                        sb.AppendFormat("select idMod from mod_crit where idCrit = {0} intersect ", _
                            id)
                    Next
                    ' This drops the final " intersect ", which is exactly 11 characters, before
                    ' the parenthesis is closed.
                    sb.Length -= 11
                    sb.Append(")")
                End If
                clAnd = " and "
            End If

            Return sb.ToString()
        End Get
    End Property

    ''' <summary>
    ''' Returns -1 when the box is empty and -2 when the text is not an integer. A 13-character code
    ''' goes through Utils.GetIdArtFromCode. Any other integer text, for example "123", is taken
    ''' directly as the id 123.
    ''' </summary>
    Public ReadOnly Property IdArt() As Long
        Get
            If tbCodeBarre.Value Is DBNull.Value Then
                Return -1
            End If
            Dim code As String = CType(tbCodeBarre.Value, String)
            If Not IsInteger(code) Then
                Return -2
            Else
                Dim idArticle As Long
                If code.Length = 13 Then
                    idArticle = Utils.GetIdArtFromCode(code)
                Else
                    idArticle = CType(code, Long)
                End If
                Return idArticle
            End If
        End Get
    End Property


    ''' <summary>
    ''' Builds a multi-line summary with at most two parts per line. A line break goes before a part
    ''' whenever an even, non-zero number of parts is already written. For example, supplier,
    ''' category and sub-category produce the sub-category on a second line. A barcode replaces
    ''' every other part.
    ''' </summary>
    Public Function FormatedTextResult() As String
        Dim res As String = ""
        Dim nb As Integer
        If Not tbCodeBarre.Value Is DBNull.Value Then
            res = String.Format(My.Resources.TxtFormatCodeBarre, _
                CType(tbCodeBarre.Value, String))
        ElseIf HasFilter Then
            If FournText.Length Then
                res = String.Format(My.Resources.TxtFormatFournisseur0, _
                    FournText)
                nb += 1
            End If

            If CatText.Length Then
                res &= "  " & String.Format(My.Resources.TxtFormatCategorie0, _
                    CatText)
                nb += 1
            End If

            If SCatText.Length Then
                If nb AndAlso nb Mod 2 = 0 Then
                    res &= vbCrLf
                End If
                res &= "  " & String.Format(My.Resources.TxtFormatSousCat0, _
                    SCatText)
                nb += 1
            End If

            If ModText.Length Then
                If nb AndAlso nb Mod 2 = 0 Then
                    res &= vbCrLf
                End If
                res &= "  " & String.Format(My.Resources.TxtFormatModele0, _
                    ModTextReq)
                nb += 1
            End If

            ' The criteria part does not increment nb, so it never pushes a later break.
            If CritText.Length Then
                If nb AndAlso nb Mod 2 = 0 Then
                    res &= vbCrLf
                End If
                res &= "  " & String.Format(My.Resources.TxtFormatCriteres0, _
                    CritText)
            End If
        End If

        ' The trailing break is added only after filter parts. The barcode path leaves nb at 0, so
        ' that text has no break.
        If nb Then
            res &= vbCrLf
        End If
        Return res
    End Function

    ''' <summary>
    ''' Builds the same parts as FormatedTextResult on a single line, each joined with two spaces.
    ''' </summary>
    Public Function ShortTextResult() As String
        Dim res As String = ""
        If Not tbCodeBarre.Value Is DBNull.Value Then
            res = String.Format(My.Resources.TxtFormatCodeBarre, _
                CType(tbCodeBarre.Value, String))
        ElseIf HasFilter Then
            If FournText.Length Then
                res = String.Format(My.Resources.TxtFormatFournisseur0, _
                    FournText)
            End If

            If CatText.Length Then
                res &= "  " & String.Format(My.Resources.TxtFormatCategorie0, _
                    CatText)
            End If

            If SCatText.Length Then
                res &= "  " & String.Format(My.Resources.TxtFormatSousCat0, _
                    SCatText)
            End If

            If ModText.Length Then
                res &= "  " & String.Format(My.Resources.TxtFormatModele0, ModTextReq)
            End If

            If CritText.Length Then
                res &= "  " & String.Format(My.Resources.TxtFormatCriteres0, _
                    CritText)
            End If
        End If

        Return res
    End Function

    Public Function GetFilterHeader(ByVal cp As cGridPrinter) As C1.C1Preview.RenderTable
        ' An entered numeric barcode takes precedence over every other selection in the print header.
        If tbCodeBarre.Value Is DBNull.Value OrElse Not IsInteger(CType(tbCodeBarre.Value, String)) Then
            ' Empty or non-numeric barcode text falls back to the selection texts, so the Long
            ' conversion below only ever sees integer text.
            Return cp.PrepareFilterTable(FournText, CatText, SCatText, ModTextReq, CritText)
        End If
        Return cp.PrepareFilterTable(CType(tbCodeBarre.Value, Long))
    End Function

#End Region

#Region "Evènements privés"

    Private Sub tbCodeBarre_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tbCodeBarre.KeyDown
        ' Enter triggers a search only when the box accepts its current text as the value. Marking
        ' the key handled stops it from propagating further.
        If e.KeyCode = Keys.Enter Then
            If tbCodeBarre.UpdateValueWithCurrentText Then
                RaiseFindArt()
                e.Handled = True
            End If
        Else
            ' Every other key counts as a filter edit and notifies listeners immediately.
            RaiseFilterChanged()
        End If
    End Sub

    Private Sub ucProdFilter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' F3 gives a search shortcut at the control level, without requiring Enter in the barcode
        ' box.
        If e.KeyCode = Keys.F3 Then
            RaiseFindArt()
            e.Handled = True
        End If
    End Sub

    Protected Sub RaiseFilterChanged()
        RaiseEvent FilterChanged(Me, Nothing)
    End Sub

    Protected Sub RaiseFindArt()
        RaiseEvent FindArt(Me, Nothing)
    End Sub

#End Region

End Class

#Region "Delegates"


#End Region

#Region "Enums"


#End Region
