' Lets the user pick one element from a combo box, or several through a button, while the
' selection itself is kept in the cBaseElemSel object a derived control assigns to gElemSelector.
' Derived constructors set that selector and copy settings from an existing control.
' InitSelectionMode must then run to choose the mode, bind the combo and end initialization. Until
' then combo changes raise no ElemChanged; afterwards both combo changes and successful
' multi-selections raise it. StoreMonoSelection writes the combo's value back into the selector.
Option Explicit On 

Imports Syvoza.slBase

Public Class ucBaseElemSel
    ''' <summary>
    ''' Stays True until InitSelectionMode ends, so index changes caused by binding and presetting
    ''' the combo raise no ElemChanged.
    ''' </summary>
    Private initializingControl As Boolean = True
    Protected singleSelectionMode As Boolean
    Protected gElemSelector As cBaseElemSel
    Protected lblString As String

    Protected lblVisibility As Boolean = True

    Public Event ElemChanged As EventHandler(Of EventArgs)

    Public Sub New()
        ' Cet appel est requis par le concepteur.
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' MonoSelectionId only reaches the combo when gElemSelector is already set and holds more than
    ''' one element, so callers assign the selector first; copying Title replaces any label text set
    ''' before.
    ''' </summary>
    Protected Sub InitControls(ByVal baseCtrl As ucBaseElemSel)
        Me.Location = New System.Drawing.Point(baseCtrl.Location.X, baseCtrl.Location.Y)
        Me.Size = New System.Drawing.Size(baseCtrl.Size.Width, baseCtrl.Size.Height)
        Me.TabIndex = baseCtrl.TabIndex
        Me.MonoSelectionId = baseCtrl.MonoSelectionId
        Me.SingleSelection = baseCtrl.SingleSelection
        Me.Title = baseCtrl.Title
        Me.Visible = baseCtrl.Visible
        Me.Enabled = baseCtrl.Enabled
        Me.lblVisibility = baseCtrl.lblVisibility
    End Sub
    Public Sub InitSelectionMode()
        ' With a single element there is nothing to choose, so the whole control is hidden and
        ' MonoSelectionId reads SelectedElemId from the selector instead.
        If gElemSelector.ElemCount = 1 Then
            Visible = False
        Else
            If singleSelectionMode Then
                btSelectElem.Visible = False
                cbElem.Visible = True
                ' The combo takes the label's former position and the label moves to x = 0.
                cbElem.Left = lblElem.Left
                lblElem.Left = 0
                lblElem.Text = lblString

                Dim elems As C1.Data.C1DataView = gElemSelector.ElemList
                Dim selectedId As Integer

                ' Members are set before DataSource so the binding uses these columns; the index
                ' change this causes is ignored while initializingControl is still True.
                cbElem.DisplayMember = "raison_sociale"
                cbElem.ValueMember = "id"
                cbElem.DataSource = elems
                selectedId = gElemSelector.InitMonoSelection

                ' A negative id means no stored choice: -1 selects the first row and writes its id
                ' back to the selector, while 5 selects the row whose id is 5.
                If selectedId >= 0 Then
                    cbElem.SelectedValue = selectedId
                Else
                    cbElem.SelectedIndex = 0
                    gElemSelector.MonoSelection = CType(cbElem.SelectedValue, Integer)
                End If
                ' With the label hidden, the combo moves to the label's x, which is 0 after the
                ' shift above.
                If lblVisibility = False Then
                    lblElem.Visible = False
                    cbElem.Left = lblElem.Left
                End If
            Else
                ' Multi mode keeps the button and shows the selector's current title instead of
                ' the combo.
                cbElem.Visible = False
                lblElem.Text = gElemSelector.Title
            End If
        End If
        initializingControl = False
    End Sub
    Public Sub StoreMonoSelection()
        ' Written back only when the combo was bound; with one element InitSelectionMode never
        ' bound it.
        If gElemSelector.ElemCount > 1 Then
            gElemSelector.MonoSelection = cbElem.SelectedValue
        End If
    End Sub

    <System.ComponentModel.Description("Numéro de l'élément sélectionné")> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.Category("Syvoza")> _
    Public Property MonoSelectionId() As Integer
        Get
            ' Without a selector the id is 0; with several elements the combo value is used,
            ' otherwise the selector's own element.
            If gElemSelector Is Nothing Then
                Return 0
            Else
                If gElemSelector.ElemCount > 1 Then
                    Return cbElem.SelectedValue
                Else
                    Return gElemSelector.SelectedElemId
                End If
            End If
        End Get
        Set(ByVal Value As Integer)
            ' Ignored until a selector with several elements exists, since only then is the combo
            ' bound.
            If gElemSelector IsNot Nothing AndAlso gElemSelector.ElemCount > 1 Then
                cbElem.SelectedValue = Value
            End If
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.Description("Nom de l'elément sélectionné")> _
    <System.ComponentModel.Category("Syvoza")> _
    Public ReadOnly Property MonoSelectionName() As String
        Get
            ' Follows the same source rules as MonoSelectionId, returning an empty string when no
            ' selector is set.
            If gElemSelector Is Nothing Then
                Return ""
            Else
                If gElemSelector.ElemCount > 1 Then
                    Return cbElem.Text
                Else
                    Return gElemSelector.SelectedElemName
                End If
            End If
        End Get
    End Property

    Private Function SelectMultiElem() As Boolean
        ' Label and tooltip change only when the selector reports success; a False result leaves
        ' them as they are and suppresses ElemChanged.
        If gElemSelector.SelectMultiElem Then
            lblElem.Text = gElemSelector.Title
            tTip.SetToolTip(lblElem, gElemSelector.Title)
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub btSelectElem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSelectElem.Click
        If SelectMultiElem() Then
            RaiseEvent ElemChanged(sender, e)
        End If
    End Sub

    Private Sub cbElem_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbElem.SelectedIndexChanged
        If Not initializingControl Then
            RaiseEvent ElemChanged(sender, e)
        End If
    End Sub

    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("Syvoza")> _
    <System.ComponentModel.Description("Passe le controle en mode de selection mono ou multi")> _
    Public Overridable Property SingleSelection() As Boolean
        Get
            Return singleSelectionMode
        End Get
        Set(ByVal Value As Boolean)
            singleSelectionMode = Value
            ' Without a selector the layout is applied at once; otherwise InitSelectionMode
            ' applies it later using the selector's element count.
            If gElemSelector Is Nothing Then
                If singleSelectionMode Then
                    btSelectElem.Visible = False
                    cbElem.Visible = True
                    cbElem.Left = lblElem.Left
                    lblElem.Left = 0
                Else
                    cbElem.Visible = False
                End If
            End If
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Description("Titre du sélecteur")> _
    <System.ComponentModel.Category("Syvoza")> _
    Public Overridable Property Title() As String
        Get
            Return lblElem.Text
        End Get
        Set(ByVal Value As String)
            lblElem.Text = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Description("Label visibility")> _
    <System.ComponentModel.Category("Syvoza")> _
    Public Overridable Property LabelVisibility() As Boolean
        Get
            Return lblVisibility
        End Get
        Set(ByVal Value As Boolean)
            ' Only stored here; InitSelectionMode applies it in single mode.
            lblVisibility = Value
        End Set
    End Property

End Class
