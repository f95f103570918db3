' Dialog that collects invoice recipient details and output choices (receipt ticket, A4 print,
' email) before an invoice is produced. Callers open it through the ShowDialog overload taking a
' loyalty card id, then read the read-only properties after it closes. That overload hides options
' according to ShowMailAndA4 and the workstation type, and prefills fields from the CarteFidels
' table when the id is nonzero. btOK_Click checks the chosen output mode and the email address,
' and keeps the dialog open when either is invalid.
Imports Syvoza.slTools


Public Class frmFactureInfo

    Public ReadOnly Property Nom As String
        Get
            Return tbNom.Text
        End Get
    End Property
    Public ReadOnly Property Prenom As String
        Get
            Return tbPrenom.Text
        End Get
    End Property
    Public ReadOnly Property Adresse As String
        Get
            Return tbAdresse.Text
        End Get
    End Property

    Public ReadOnly Property Email As String
        Get
            Return tbMail.Text
        End Get
    End Property

    Public Property Obs As String
        Get
            Return tbObs.Text
        End Get
        Set(value As String)
            tbObs.Text = value
        End Set
    End Property

    Public ReadOnly Property Ticket As Boolean

        Get
            ' True only when the box is checked and the current workstation is a cash register; on
            ' other workstations the box is hidden and this always returns False.
            Return chkTicket.Checked And slBase.defs.MyPoste.IsCaisse
        End Get
    End Property

    Public Sub ForceA4()
        chkA4.Checked = True
    End Sub

    ''' <summary>
    ''' Loyalty card id passed to ShowDialog; 0 means no card.
    ''' </summary>
    Private _idFidel As Integer

    Public Overloads Function ShowDialog(ByVal idFidel As Integer) As DialogResult
        _idFidel = idFidel
        ' ShowMailAndA4 is read here, so it must be set before this call to have any effect.
        If Not ShowMailAndA4 Then
            chkA4.Visible = False
            chkMail.Visible = False
        End If

        If slBase.defs.MyPoste.IsCaisse Then
            chkTicket.Checked = True
        Else
            chkTicket.Visible = False
        End If

        ' With id 0 there is no lookup and the edit button is hidden, so EditFidel only ever runs
        ' with a real card id.
        If _idFidel = 0 Then
            btEditFidel.Visible = False
        Else
            GetFactInfoFromFidel()
        End If
        Return MyBase.ShowDialog()
    End Function

    Private Sub GetFactInfoFromFidel()
        Using dcFidel As dcFidelDataContext = New dcFidelDataContext(slConnect.defs.gDBConfigMgr.cxString)
            Dim info = (From f In dcFidel.CarteFidels _
                Where f.id = _idFidel _
                Select f.nom, f.prenom, adr = f.adr, adr2 = f.adr2, f.cp, f.ville, f.observations, f.email).FirstOrDefault
            ' FirstOrDefault gives Nothing when no card matches, and the fields are then left as
            ' they were.
            If info IsNot Nothing Then
                tbNom.Text = info.nom
                tbPrenom.Text = info.prenom
                ' Builds three lines: adr, adr2, then "cp ville"; an empty adr2 leaves a blank
                ' middle line.
                tbAdresse.Text = String.Concat(info.adr, ControlChars.CrLf, info.adr2, ControlChars.CrLf, info.cp, " ", info.ville)
                tbMail.Text = info.email
                ' Observations fill only an empty box, so text set through Obs or typed earlier
                ' survives a reload after editing the card.
                If tbObs.Text.Length = 0 Then tbObs.Text = info.observations
            End If
        End Using

    End Sub

    Private Sub frmFactureInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        tbNom.Select()
    End Sub

    Public Property ShowMailAndA4 As Boolean = True

    Public ReadOnly Property FactureA4Mode As ProcessA4Mode
        Get
            ' When the checkboxes are hidden, the mode is always Print, whatever their state.
            If Not ShowMailAndA4 Then
                Return ProcessA4Mode.Print
            End If
            ' Both boxes give PrintAndMail, mail alone gives Email, A4 alone gives Print, and
            ' neither gives Undefined, which btOK_Click rejects.
            If chkA4.Checked AndAlso chkMail.Checked Then
                Return ProcessA4Mode.PrintAndMail
            ElseIf chkMail.Checked Then
                Return ProcessA4Mode.Email
            ElseIf chkA4.Checked Then
                Return ProcessA4Mode.Print
            Else
                Return ProcessA4Mode.Undefined
            End If
        End Get
    End Property

    Public ReadOnly Property A4 As Boolean
        Get
            Return chkA4.Checked
        End Get
    End Property
    Public ReadOnly Property Mail As Boolean
        Get
            ' False when the email box is empty, even if the mail box is checked.
            Return chkMail.Checked AndAlso Me.Email.Length <> 0
        End Get
    End Property

    Private Sub EditFidel()
        Using frm As slFidele.frmClient = New slFidele.frmClient
            ' On OK, the fields are reloaded from the stored card, which overwrites the name,
            ' address and email shown here.
            If frm.ShowDialog(_idFidel) = Windows.Forms.DialogResult.OK Then
                GetFactInfoFromFidel()
            End If
        End Using
    End Sub

    Private Sub frmFactureInfo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F8 Then
            Me.ActiveControl = btOK
            Me.DialogResult = Windows.Forms.DialogResult.OK
            e.Handled = True
        End If
    End Sub


    Private Sub frmFactureInfo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Enter moves from Nom to Prenom to Adresse; on btOK it accepts the dialog; in other
        ' controls the key is not handled here.
        If e.KeyChar = vbCr Then
            If ActiveControl Is tbNom Then
                tbPrenom.Select()
                e.Handled = True
            ElseIf ActiveControl Is tbPrenom Then
                tbAdresse.Select()
                e.Handled = True
            ElseIf ActiveControl Is btOK Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub btEditFidel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEditFidel.Click
        EditFidel()
    End Sub

    Private Sub btOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btOK.Click
        ' Ticket mode skips the A4 and email checks.
        If chkTicket.Checked Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Return
        End If

        If Me.FactureA4Mode = ProcessA4Mode.Undefined Then
            SyvozaMessage.Show(My.Resources.VousDevezIndiquerUnModeDÉditionValide, My.Resources.TitleErreurDeSaisie)
            ' Setting None keeps the modal dialog open so the user can correct the input.
            Me.DialogResult = Windows.Forms.DialogResult.None
            Return
        ElseIf chkMail.Checked And Not cTools.IsEmail(tbMail.Text) Then
            SyvozaMessage.Show(My.Resources.VousDevezEntrerUneAdresseMailValide, My.Resources.TitleErreurDeSaisie)
            Me.DialogResult = Windows.Forms.DialogResult.None
            Return
        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub
End Class
