' A search form built on frmBaseGrid. Before showing, ShowDialog replaces the designer's selector
' with one of three concrete selector controls picked by ElemSelectorType, and stores the matching
' shared selector whose Title later labels the print header. A search starts from the search
' button or F3 through the overridable OnStartSearch. Any selection change goes through
' OnElemChanged and turns the action buttons off until a new search. NoResult and HasResult show
' or hide a label that tells an interrupted search from an empty one.
Imports System.ComponentModel
Imports Syvoza.slBase
Imports Syvoza.slCommun
Imports Syvoza.slTools

Partial Public Class frmBaseRech : Inherits frmBaseGrid

    ''' <summary>
    ''' Set only in ShowDialog, so SetDefaultHeaderTable needs ShowDialog to have run first to read
    ''' its Title.
    ''' </summary>
    Private gSelector As cBaseElemSel

    Private _elemSelectorType As FilterTableType = FilterTableType.Magasin

    Protected Overridable Sub OnStartSearch()
        ProcessStartSearch()
    End Sub

    Private Sub frmBaseRech_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' F3 acts like a click only while the search button is visible and enabled; Select moves
        ' focus to the button first, and Handled stops the key from going further.
        If (e.KeyCode = Keys.F3) Then
            If btSearch.Visible AndAlso btSearch.Enabled Then
                btSearch.Select()
                OnStartSearch()
                e.Handled = True
            End If
        End If
    End Sub

    Sub New()
        InitializeComponent()
        Me.szDialog.Enabled = True
    End Sub

    Public Shadows Function ShowDialog() As DialogResult

        EnableActionButtons(False)
        ' The placeholder control is passed to the new selector's constructor and the new control
        ' is added back to the same container; an unsupported type throws before it is re-added.
        Me.szDialog.Controls.Remove(Me.elemSel)
        Select Case Me.ElemSelectorType
            Case FilterTableType.Magasin
                Me.elemSel = New Syvoza.slCommun.ucMagSel(Me.elemSel)
                gSelector = Syvoza.slCommun.defs.gMagSelector
            Case FilterTableType.Client
                Me.elemSel = New Syvoza.slCommun.ucClientSel(Me.elemSel)
                gSelector = Syvoza.slCommun.defs.gClientSelector
            Case FilterTableType.CliMag
                Me.elemSel = New Syvoza.slCommun.ucCliMagSel(Me.elemSel)
                gSelector = Syvoza.slCommun.defs.gCliMagSelector
            Case Else
                Throw New cTools.SyvozaException("Type de selecteur d'éléments non supporté: " & CStr(Me.ElemSelectorType))
        End Select
        Me.szDialog.Controls.Add(Me.elemSel)
        Me.elemSel.InitSelectionMode()

        ' Runs the overridable change handler so derived forms reset their state for the fresh
        ' selector; printing stays off until a search returns results.
        OnElemChanged()
        Me.lblNoResult.Visible = False
        Me.btPrint.Enabled = False
        Return MyBase.ShowDialog()
    End Function

    Protected Overrides Sub NoResult()
        ' canceledSearch picks the interruption text over the plain no-result text.
        If (canceledSearch) Then
            Me.lblNoResult.Text = My.Resources.TxtInterruption
        Else
            Me.lblNoResult.Text = My.Resources.TxtAucunResultat
        End If
        Me.lblNoResult.Visible = True
        MyBase.NoResult()
    End Sub
    Protected Overrides Sub HasResult()
        Me.lblNoResult.Visible = False
        MyBase.HasResult()
    End Sub

    ''' <summary>
    ''' With no date range a single text line names the selection; otherwise a header table holds
    ''' the date range in row 0 and the selection in row 1.
    ''' </summary>
    Protected Sub SetDefaultHeaderTable(ByVal dateCtrl As ucDateRange)
        If dateCtrl Is Nothing Then
            cp.AddText(My.Resources.Magasins & ": " & gSelector.Title, slCommun.cGridPrinter.PrintStyleEnum.Normal)
        Else
            headerTable = cp.PrepareHeaderTable()
            headerTable.Cells(0, 0).Text = String.Format(My.Resources.TxtPlageDeDateDu0Au1, dateCtrl.StartDateStr, dateCtrl.EndDateStr)
            headerTable.Cells(1, 0).Text = My.Resources.Magasins & ": " & gSelector.Title
        End If
    End Sub

    Protected Overridable Sub OnElemChanged()
        ' While initializingForm is set, selection changes leave the buttons alone.
        If Not Me.initializingForm Then Me.EnableActionButtons(False)
    End Sub

    Private Sub ElemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles elemSel.ElemChanged
        OnElemChanged()
    End Sub

    <Category("Syvoza"), Description("Type du sélecteur d'éléments"), Browsable(True)> _
    Public Overridable Property ElemSelectorType() As FilterTableType
        Get
            Return _elemSelectorType
        End Get
        Set(ByVal value As FilterTableType)
            _elemSelectorType = value
        End Set
    End Property

    Private Sub btSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btSearch.Click
        OnStartSearch()
    End Sub
End Class
