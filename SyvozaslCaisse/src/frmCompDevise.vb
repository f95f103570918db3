' Takes payment of a total in a foreign currency chosen from a grid of currencies, each with its
' rate. ShowDialog fills the grid and shows the form, and DeviseChanged converts the total into
' the selected currency. An amount typed in either currency is converted into the other, and the
' change is recomputed in both. ValidateForm checks that enough was paid in direct mode and, when
' change is due, asks a second dialog which currency the change is given in. Callers read the
' results through the read-only properties.
Imports Syvoza.slBase
Imports Syvoza.slCommun
Imports Syvoza.slTools

Public Class frmCompDevise
    Inherits Syvoza.slBase.frmBaseDlg

    Private _reglDirect As Boolean 'Mode reglement direct avec verification du montant
    ''' <summary>
    ''' Stays True while ShowDialog fills the grid, so selection changes during filling do not run
    ''' DeviseChanged.
    ''' </summary>
    Private initializing As Boolean = True
    Public ReadOnly Property NomDevise() As String
        Get
            NomDevise = lblDevise.Text
        End Get
    End Property
    Private isRenduEuro As Boolean
    Private _renduEuro As Double
    ''' <summary>
    ''' Unless force is True, returns the euro change only when the customer chose euro change;
    ''' RenduDevise returns the currency change only in the other case.
    ''' </summary>
    Public ReadOnly Property RenduEuro(ByVal force As Boolean) As Double
        Get
            If isRenduEuro Or force Then
                Return _renduEuro
            Else
                Return 0
            End If
        End Get
    End Property
    Private _renduDevise As Double
    Public ReadOnly Property RenduDevise() As Double
        Get
            If isRenduEuro Then
                Return 0
            Else
                Return _renduDevise
            End If
        End Get
    End Property
    Public ReadOnly Property VerseEuro() As Double
        Get
            Return neVerseE.Value
        End Get
    End Property
    Public ReadOnly Property VerseDevise() As Double
        Get
            Return neVerseD.Value
        End Get
    End Property
    Public ReadOnly Property TotalDevise() As Double
        Get
            Return CDbl(neTotD.Value)
        End Get
    End Property
    ''' <summary>
    ''' Returns Abort without showing the form when there are no currencies, so DeviseChanged never
    ''' reads an empty grid.
    ''' </summary>
    Public Shadows Function ShowDialog(ByVal montant As Double, ByVal reglDirect As Boolean) As DialogResult
        Dim dr As C1.Data.C1DataRow
        Dim row As C1.Win.C1FlexGrid.Row
        Dim i As Integer

        If Defs.caisseDataMgr.DevisesList.Count = 0 Then Return DialogResult.Abort

        Me.SetIcon(My.Resources.Dollar_16)
        Me.HelpIndex = HelpPage.db_caissier

        _reglDirect = reglDirect

        slCommun.Utils.SetGridVisualStyle(Me.fgDevise)
        With Me.fgDevise
            ' With no fixed rows, each grid row index matches its index in DevisesList; column 1
            ' holds the rate, hidden.
            .Rows.Count = 0
            .Cols(1).Visible = False
            For i = 0 To Defs.caisseDataMgr.DevisesList.Count - 1
                dr = Defs.caisseDataMgr.DevisesList(i)
                row = .Rows.Add()
                row(0) = dr.Item("nom")
                row(1) = dr.Item("taux")
                row.Height = 30
            Next
            ' Selects the first currency so the first DeviseChanged call has a current row.
            .Select(0, 0)
        End With
        Me.neTotE.Value = montant
        initializing = False
        Me.DeviseChanged()
        Return MyBase.ShowDialog()
    End Function

    Private Sub DeviseChanged()
        Me.lblTaux.Value = CDec(Me.fgDevise.Item(Me.fgDevise.Row, 1))
        Me.lblDevise.Text = CStr(Me.fgDevise.Item(Me.fgDevise.Row, 0))
        ' The rate is the euro value of one currency unit; for example, a total of 100 at rate 0.8
        ' gives 100 / 0.8 = 125.
        Me.neTotD.Value = slCommun.CV.CMoney(CDbl(Me.neTotE.Value) / CDbl(Me.lblTaux.Value))
        ' Paid amounts and change belong to the previous rate, so they are cleared.
        Me.neVerseD.Value = 0.0#
        Me.neVerseE.Value = 0.0#
        Me._renduDevise = 0
        Me._renduEuro = 0
    End Sub

    Private Sub ValidateForm()
        ' Setting DialogResult to None keeps the dialog open after the OK click.
        If Me._reglDirect AndAlso Me.neVerseE.Value < CDbl(Me.neTotE.Value) Then
            SyvozaMessage.Show(My.Resources.TxtLeMontantVerseEstInsuffisant, My.Resources.TxtReglement,
                         SyvozaMessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.neVerseE.Select()
            Me.DialogResult = Windows.Forms.DialogResult.None
            Exit Sub
        End If
        ' Cancelling the change dialog keeps this one open for a new amount.
        If Me._renduEuro > 0 Then
            Using Frm As New frmCompDeviseRendu
                If Frm.ShowDialog(Me._renduDevise, Me._renduEuro, Me.lblDevise.Text) = DialogResult.OK Then
                    Me.isRenduEuro = Frm.IsRenduEuro
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                Else
                    Me.neVerseE.Select()
                    Me.DialogResult = Windows.Forms.DialogResult.None
                End If
            End Using
        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub fgDevise_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgDevise.SelChange
        If Not initializing Then
            ' Row is checked before use because it can be negative when nothing is selected.
            If Me.fgDevise.Row >= 0 Then
                Me.DeviseChanged()
            End If
        End If
    End Sub

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        Me.ValidateForm()
    End Sub

    ''' <summary>
    ''' Enter moves from the grid to the currency amount, then to the euro amount, then validates.
    ''' Validated does not fire while focus stays put, so the handler is called directly.
    ''' </summary>
    Private Sub frmCompCC_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = vbCr Then
            If Me.ActiveControl Is Me.fgDevise Then
                Me.neVerseD.Select()
                e.Handled = True
            ElseIf Me.ActiveControl Is Me.neVerseD Then
                Me.neVerseD.ValidateText()
                If Me.neVerseD.Value <> 0 Then Me.neVerseE.Select()
                e.Handled = True
            ElseIf Me.ActiveControl Is Me.neVerseE Then
                Me.neVerseE.ValidateText()
                Me.neVerseE_Validated(Me.neVerseE, System.EventArgs.Empty)
                If Me.neVerseE.Value <> 0 Then Me.ValidateForm()
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub neVerseD_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles neVerseD.Validated
        ' For example, 150 paid at rate 0.8 gives 120 euros; against totals of 125 and 100, the
        ' change is 25 in the currency and 20 in euros.
        Me.neVerseE.Value = CV.CMoney(Me.neVerseD.Value * CDbl(Me.lblTaux.Value))
        Me._renduDevise = Me.neVerseD.Value - CDbl(Me.neTotD.Value)
        Me._renduEuro = Me.neVerseE.Value - CDbl(Me.neTotE.Value)
    End Sub

    Private Sub neVerseE_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles neVerseE.Validated
        ' This is the inverse conversion, dividing by the rate, with the same change computation.
        Me.neVerseD.Value = CV.CMoney(Me.neVerseE.Value / CDbl(Me.lblTaux.Value))
        Me._renduDevise = Me.neVerseD.Value - CDbl(Me.neTotD.Value)
        Me._renduEuro = Me.neVerseE.Value - CDbl(Me.neTotE.Value)
    End Sub

End Class
