Imports C1.Win.C1FlexGrid
Imports Syvoza.slBase
Imports Syvoza.slTools

''' <summary>
''' Règlement composé de la saisie des ventes: le reste dû est réglé en plusieurs fois, chaque
''' règlement (espèces, chèques, carte, devise, avoir ou acompte) étant saisi par sa fenêtre et
''' ajouté à la liste ListeRegl (colonnes reglCompColDef) jusqu'à ce que le reste soit nul.
''' </summary>
Public Class frmReglComp
    Inherits slBase.frmBaseDlg

    ''' <summary>
    ''' Row 0 holds the captions and every row from 1 on is one payment; Reste, btSuppr and the
    ''' duplicate check in btAvoir_Click all start at row 1 for this reason.
    ''' </summary>
    Public WithEvents ListeRegl As New C1FlexGrid
    Private WithEvents btEsp As New Button With {.Text = "Espèces (1)"}
    Private WithEvents btChq As New Button With {.Text = "Chèque (2)"}
    Private WithEvents btCarte As New Button With {.Text = "Carte (3)"}
    Private WithEvents btDevise As New Button With {.Text = "Devise (4)"}
    Private WithEvents btAvoir As New Button With {.Text = "Avoir (5)"}
    Private WithEvents btAcompte As New Button With {.Text = "Acompte (6)"}
    Private WithEvents btSuppr As New Button With {.Text = "Supprimer"}
    ''' <summary>
    ''' Because of its OK result, clicking closes the dialog; RefreshReste enables it only when
    ''' nothing is left to pay.
    ''' </summary>
    Private WithEvents btOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
    Private btCancel As New Button With {.Text = "Annuler", .DialogResult = DialogResult.Cancel}
    Private lblReste As New Label With {.AutoSize = True}
    ''' <summary>
    ''' Amount due passed to ShowDialog; Reste subtracts the entered payments from it.
    ''' </summary>
    Private total As Double

    Public Sub New()
        MyBase.New()
        Me.Text = My.Resources.TxtReglement
        Me.ClientSize = New Size(560, 330)
        ' KeyPreview lets frmReglComp_KeyDown see the digit shortcuts even while the grid has
        ' focus.
        Me.KeyPreview = True
        Me.CancelButton = Me.btCancel
        With Me.ListeRegl
            .SetBounds(8, 8, 420, 280)
            ' The reglCompColDef values index the columns, so lastCol gives the column count;
            ' Rows.Count = 1 keeps only the caption row.
            .Cols.Count = reglCompColDef.lastCol
            .Cols.Fixed = 0
            .Rows.Count = 1
            .AllowEditing = False
            .SelectionMode = SelectionModeEnum.Row
            .Item(0, reglCompColDef.libelle) = My.Resources.TxtReglement
            .Item(0, reglCompColDef.montant) = My.Resources.TxtMontant
            .Item(0, reglCompColDef.dateChq) = My.Resources.TxtDate
            .Cols(reglCompColDef.montant).Format = "c"
            ' These columns stay hidden but still carry each payment's tendered amount, change,
            ' type, euro change and credit id.
            For Each c As reglCompColDef In {reglCompColDef.encaisse, reglCompColDef.rendu, reglCompColDef.typeRegl, reglCompColDef.renduEuro, reglCompColDef.idAvAcCc}
                .Cols(c).Visible = False
            Next
        End With
        ' The seven buttons are stacked 36 px apart from y = 8, so the last one starts at 8 + 6 ×
        ' 36 = 224.
        Dim y As Integer = 8
        For Each b In {btEsp, btChq, btCarte, btDevise, btAvoir, btAcompte, btSuppr}
            b.SetBounds(436, y, 116, 30)
            y += 36
        Next
        Me.lblReste.Location = New Point(8, 300)
        Me.btOK.SetBounds(376, 296, 84, 28)
        Me.btCancel.SetBounds(468, 296, 84, 28)
        Me.Controls.AddRange(New Control() {ListeRegl, btEsp, btChq, btCarte, btDevise, btAvoir, btAcompte, btSuppr, lblReste, btOK, btCancel})
    End Sub

    ''' <summary>
    ''' Rounded difference between total and the sum of the montant column; for example, a total of
    ''' 100 with payments of 30 and 50 gives 20.
    ''' </summary>
    Public ReadOnly Property Reste() As Double
        Get
            Dim somme As Double = 0
            For i As Integer = 1 To ListeRegl.Rows.Count - 1
                somme += CDbl(ListeRegl(i, reglCompColDef.montant))
            Next
            Return slCommun.CV.CMoney(total - somme)
        End Get
    End Property

    ''' <summary>Les règlements d'une saisie précédente sont effacés.</summary>
    Public Overloads Function ShowDialog(ByVal montant As Double) As DialogResult
        SetIcon(My.Resources.money_16)
        total = montant
        ' Drops every payment row from an earlier call and keeps the captions.
        ListeRegl.Rows.Count = 1
        RefreshReste()
        Return MyBase.ShowDialog()
    End Function

    Private Sub RefreshReste()
        lblReste.Text = String.Format("{0} : {1:c}", My.Resources.TxtTicketResteAPayer, Reste)
        ' OK requires the rounded remainder to be exactly zero, so partial or overshooting payment
        ' lists cannot be accepted.
        btOK.Enabled = (Reste = 0)
    End Sub

    Private Sub AddRegl(ByVal type As TypeRegl, ByVal libelle As String, ByVal montant As Double,
                        Optional ByVal encaisse As Double = 0, Optional ByVal dateChq As Object = Nothing, Optional ByVal idAvAc As Integer = 0)
        ' A zero amount adds no row, which lets callers pass empty entries without checking them.
        If montant = 0 Then Return
        Dim r As Row = ListeRegl.Rows.Add()
        r(reglCompColDef.libelle) = libelle
        r(reglCompColDef.montant) = slCommun.CV.CMoney(montant)
        ' A tendered amount of 0 means exact payment, so the change is 0; cash of 40 paid with 50
        ' gives a change of 10.
        r(reglCompColDef.encaisse) = If(encaisse = 0, montant, encaisse)
        r(reglCompColDef.rendu) = slCommun.CV.CMoney(CDbl(r(reglCompColDef.encaisse)) - montant)
        r(reglCompColDef.dateChq) = dateChq
        r(reglCompColDef.typeRegl) = type
        r(reglCompColDef.idAvAcCc) = idAvAc
        RefreshReste()
    End Sub

    Private Sub btEsp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btEsp.Click
        ' Nothing is left to pay, so no further payment is entered; every payment button checks
        ' this first.
        If Reste <= 0 Then Return
        Using frm As New frmCompEsp
            If frm.ShowDialog(Reste) = DialogResult.OK Then AddRegl(TypeRegl.Especes, My.Resources.TxtReglement, frm.Montant, frm.Encaisse)
        End Using
    End Sub

    Private Sub btChq_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btChq.Click
        If Reste <= 0 Then Return
        Using frm As New frmCompChq
            If frm.ShowDialog(Reste) = DialogResult.OK Then
                ' Each of the five cheque entries is offered, and any entry whose amount is zero
                ' is dropped by AddRegl.
                For i As Integer = 1 To 5
                    AddRegl(TypeRegl.Cheque, My.Resources.TxtReglCheque, frm(i), 0, frm.GetDate(i))
                Next
            End If
        End Using
    End Sub

    Private Sub btCarte_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btCarte.Click
        If Reste <= 0 Then Return
        Using frm As New frmCompCC
            If frm.ShowDialog(Reste, False, "") = DialogResult.OK Then
                ' The label chooses the payment type: a label equal to kModeReglChequeAirtag is
                ' stored as ChequeCadeau and any other as CarteCredit.
                AddRegl(If(frm.Libelle = frmVente.kModeReglChequeAirtag, TypeRegl.ChequeCadeau, TypeRegl.CarteCredit), frm.Libelle, frm.Montant)
            End If
        End Using
    End Sub

    Private Sub btDevise_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btDevise.Click
        If Reste <= 0 Then Return
        Using frm As New frmCompDevise
            If frm.ShowDialog(Reste, False) = DialogResult.OK Then
                ' Only the remainder is counted, and the full amount handed over becomes the
                ' tendered amount; with 80 left and 100 handed over, 80 is recorded and 20 is
                ' returned.
                AddRegl(TypeRegl.Devise, frm.NomDevise, Math.Min(Reste, frm.VerseEuro), frm.VerseEuro)
                ' When AddRegl has added a row, Rows.Count - 1 is that new row.
                ListeRegl(ListeRegl.Rows.Count - 1, reglCompColDef.renduEuro) = frm.RenduEuro(False)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Handles both buttons, and the sender decides whether a credit note or a deposit is used.
    ''' </summary>
    Private Sub btAvoir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btAvoir.Click, btAcompte.Click
        If Reste <= 0 Then Return
        Dim avoir As Boolean = (sender Is btAvoir)
        Using frm As New frmAvoirs
            If frm.ShowDialog(avoir) = DialogResult.OK Then
                ' A credit note or deposit that is already in the list is not added a second time.
                For i As Integer = 1 To ListeRegl.Rows.Count - 1
                    If CInt(ListeRegl(i, reglCompColDef.idAvAcCc)) = frm.Id Then Return
                Next
                ' Capped at the remainder; a credit of 70 against 50 left records 50 and a change
                ' of 20.
                AddRegl(If(avoir, TypeRegl.Avoir, TypeRegl.Acompte), slBase.Utils.GetTypeReglStr(If(avoir, TypeRegl.Avoir, TypeRegl.Acompte)) & " " & frm.NomClient,
                        Math.Min(Reste, frm.Montant), frm.Montant, Nothing, frm.Id)
            End If
        End Using
    End Sub

    Private Sub btSuppr_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btSuppr.Click
        ' Row 0 is the caption row and -1 means no selection, so neither can be removed.
        If ListeRegl.Row > 0 Then
            ListeRegl.Rows.Remove(ListeRegl.Row)
            RefreshReste()
        End If
    End Sub

    Private Sub frmReglComp_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' Maps the keys 1–6 on the top row or the numeric keypad to 1–6 and every other key to 0;
        ' for example, NumPad3 gives 3, which is btCarte.
        Dim n As Integer = If(e.KeyCode >= Keys.D1 AndAlso e.KeyCode <= Keys.D6, e.KeyCode - Keys.D0, If(e.KeyCode >= Keys.NumPad1 AndAlso e.KeyCode <= Keys.NumPad6, e.KeyCode - Keys.NumPad0, 0))
        If n > 0 Then
            Dim bts() As Button = {btEsp, btChq, btCarte, btDevise, btAvoir, btAcompte}
            ' PerformClick runs the button's handler, including its check on the remainder.
            bts(n - 1).PerformClick()
            e.Handled = True
        End If
    End Sub

End Class
