' Lets the user create or edit a loyalty-card customer in a modal dialog. Each ShowDialog overload
' picks the mode through idFidel. At -1 a card is created for a chosen store through the AddFidel
' stored procedure. At 0 the first row of a supplied C1DataView is edited through data bindings,
' and the id overload loads such a row itself, runs the view overload and saves it. Load binds
' controls only in edit mode, and OK, F8 or Enter on tbObs run ValidateForm, which checks required
' fields and the birth date before writing. Birth day and month are stored in one hidden field as
' day + month * 100.
Imports Syvoza.slConnect, Syvoza.slTools, Syvoza.slCommun, Syvoza.slBase

Public Class frmClient
    ''' <summary>
    ''' Set while IsValidDateNaiss writes the hidden birth field, so tbNaissInvisible_ValueChanged
    ''' does not rewrite the day and month boxes during that write.
    ''' </summary>
    Private validation As Boolean = False

    ''' <summary>
    ''' Store the new card is attached to; only filled and used in creation mode.
    ''' </summary>
    Private magId As Integer
    ''' <summary>
    ''' Mode and result in one value: -1 while creating, 0 while editing through dvFidel, and the id
    ''' returned by AddFidel once a creation succeeds.
    ''' </summary>
    Private idFidel As Integer

    ''' <summary>
    ''' Gives callers the new card id after a successful creation; in edit mode it stays 0, and -1
    ''' after a failed or cancelled creation.
    ''' </summary>
    Public ReadOnly Property idClient() As Integer
        Get
            Return idFidel
        End Get
    End Property

    ''' <summary>
    ''' Edited row source; only row 0 is read or written, and it is null in creation mode.
    ''' </summary>
    Private dvFidel As C1.Data.C1DataView


    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' Civility list is bound by hand rather than to the row; its value is copied in Load and
        ' copied back in ValidateForm.
        cbIntitule.ValueMember = "ID"
        cbIntitule.DisplayMember = "Value"
        cbIntitule.DataSource = slCommun.defs.listIntitules

        ' With no fixed rates configured, the panel stays hidden, and every later txFixe step is
        ' skipped because each checks pnlTauxFixe.Visible.
        If slCommun.defs.gGlobalOptions.TauxFidelFixes.Length = 0 Then
            pnlTauxFixe.Visible = False
        Else
            ' Index 0 always means no fixed rate; both Load and ValidateForm rely on that
            ' position.
            cbTauxFixe.Items.Add("<Aucun>")
            cbTauxFixe.Items.AddRange(slCommun.defs.gGlobalOptions.TauxFidelFixes.Split("|"c))
        End If
    End Sub

    Public Overloads Function ShowDialog() As System.Windows.Forms.DialogResult
        idFidel = -1

        ' A till uses its own store; other stations must pick one, and cancelling the picker
        ' returns Cancel without showing the form.
        If slBase.defs.MyPoste.IsCaisse Then
            magId = slBase.defs.MyPoste.IdMag
        Else
            Dim titre As String = ""

            If Not CType(slCommun.defs.gMagSelector, slCommun.cBaseElemSel).SelectOneElem(titre, magId) Then
                Return Windows.Forms.DialogResult.Cancel
            End If
        End If

        Me.Text = My.Resources.TitleCreationCarteFidelite

        lblNumFidel.Text = ""
        lblDateCrea.Value = Now.ToShortDateString
        ' No card exists yet to print in creation mode.
        btPrint.Visible = False

        If pnlTauxFixe.Visible Then cbTauxFixe.SelectedIndex = 0

        Return MyBase.ShowDialog()
    End Function

    Public Overloads Function ShowDialog(ByVal dvFidelite As C1.Data.C1DataView) As System.Windows.Forms.DialogResult
        ' dvFidel must hold at least one row, since Load and ValidateForm index row 0 directly.
        idFidel = 0
        dvFidel = dvFidelite

        Me.Text = My.Resources.TitleModificationCarteFidelite

        Return MyBase.ShowDialog()
    End Function

    ''' <summary>
    ''' Edits the card of the given id, as frmFidelInfo does with its own view: the card is loaded,
    ''' shown, and written back on OK.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal idCarte As Integer) As System.Windows.Forms.DialogResult
        Using ds As New C1.Data.C1DataSet, dv As New C1.Data.C1DataView
            ds.DataLibrary = "slDataLibrary"
            ds.SchemaClassName = "Syvoza.slDataLibrary.DataClass"
            ds.DataSetDef = "DSFidel"
            dv.DataSet = ds
            dv.TableName = "CarteFidel"
            ' Loads only the row whose id equals idCarte; an unknown id leaves the view empty and
            ' the dialog is never shown.
            ds.Fill(New C1.Data.FilterCondition(ds, dv.TableName, "id={0}", idCarte), dv.TableName)
            If dv.Count = 0 Then Return Windows.Forms.DialogResult.Cancel

            ' Edits land in dv through the bindings, so ds.Update below is what writes them to the
            ' database, and only when the user confirms with OK.
            Dim res As DialogResult = ShowDialog(dv)
            If res = Windows.Forms.DialogResult.OK Then
                Try
                    ds.Update()
                Catch ex As Exception
                    SyvozaMessage.Show(String.Format(My.Resources.ErrorErreurDeModificationDuClient0, ex.Message), My.Resources.TxtCarteDeFidelite)
                    Return Windows.Forms.DialogResult.Cancel
                End Try
            End If
            Return res
        End Using
    End Function

    Private Sub frmClient_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Creation mode has no row to bind; fields start empty and are read straight from the
        ' controls in ValidateForm.
        If idFidel < 0 Then Exit Sub

        BindControls()

        cbIntitule.SelectedValue = CInt(dvFidel(0)("intitule"))

        If pnlTauxFixe.Visible Then
            Dim idxItemFixe As Integer
            Dim tauxFixe As Double = 0

            ' Both a null and a zero rate map to "<Aucun>", matching ValidateForm, which stores 0
            ' for that entry.
            If dvFidel(0)("txFixe") Is DBNull.Value Then
                idxItemFixe = 0 ' <Aucun>
            Else
                tauxFixe = CDbl(dvFidel(0)("txFixe"))

                If tauxFixe = 0 Then
                    idxItemFixe = 0 ' <Aucun>
                Else
                    ' The stored fraction is formatted as a percentage to match the configured
                    ' text exactly. For example, 0.05 formats as "5.00 %" under the current
                    ' culture and must appear in the list with that spelling.
                    idxItemFixe = cbTauxFixe.FindStringExact(tauxFixe.ToString("p"))

                    Debug.Assert(idxItemFixe >= 0)

                    If idxItemFixe < 0 Then idxItemFixe = 0 ' <Aucun>
                End If
            End If

            cbTauxFixe.SelectedIndex = idxItemFixe
        End If
    End Sub

    Private Sub BindControls()
        tbNom.DataBindings.Add(New Binding("Value", dvFidel, "nom"))
        tbPrenom.DataBindings.Add(New Binding("Text", dvFidel, "prenom"))
        tbTel.DataBindings.Add(New Binding("Text", dvFidel, "tel"))
        tbTelMobile.DataBindings.Add(New Binding("Text", dvFidel, "mobile"))
        tbAdresse.DataBindings.Add(New Binding("Value", dvFidel, "adr"))
        tbAdresse2.DataBindings.Add(New Binding("Value", dvFidel, "adr2"))
        tbCodePostal.DataBindings.Add(New Binding("Value", dvFidel, "cp"))
        tbVille.DataBindings.Add(New Binding("Value", dvFidel, "ville"))
        tbPays.DataBindings.Add(New Binding("Text", dvFidel, "pays"))
        ' The hidden field carries day + month * 100; its ValueChanged handler splits it into the
        ' visible day and month boxes.
        tbNaissInvisible.DataBindings.Add(New Binding("Value", dvFidel, "moisNaiss"))
        tbAnneeNaiss.DataBindings.Add(New Binding("Value", dvFidel, "anneeNaiss"))
        tbObs.DataBindings.Add(New Binding("Text", dvFidel, "observations"))
        tbEmail.DataBindings.Add(New Binding("Text", dvFidel, "email"))
        tbNumInterne.DataBindings.Add(New Binding("Text", dvFidel, "numInterne"))

        lblDateCrea.DataBindings.Add(New Binding("Value", dvFidel, "dateCreation"))
        lblNumFidel.DataBindings.Add(New Binding("Text", dvFidel, "id"))
    End Sub


    Private Sub ValidateForm()
        ' Surname, address, postal code and town are required; setting DialogResult to None keeps
        ' the modal form open so the user can fill them.
        If tbNom.Value Is DBNull.Value OrElse tbAdresse.Value Is DBNull.Value OrElse _
            tbCodePostal.Value Is DBNull.Value OrElse tbVille.Value Is DBNull.Value Then
            SyvozaMessage.Show(My.Resources.ErrorLesChampsMarquesEnGrasSontObligatoires, My.Resources.TxtCarteDeFidelite, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.DialogResult = Windows.Forms.DialogResult.None
            Exit Sub
        End If

        If Not IsValidDateNaiss() Then
            Me.DialogResult = Windows.Forms.DialogResult.None
            Exit Sub
        End If

        Select Case idFidel
            Case 0
                ' EndEdit commits the bound control values into the row before the unbound
                ' civility and rate are written into it.
                dvFidel(0).EndEdit()
                dvFidel(0)("intitule") = cbIntitule.SelectedValue

                If pnlTauxFixe.Visible Then
                    If cbTauxFixe.SelectedIndex = 0 Then
                        dvFidel(0)("txFixe") = 0
                    Else
                        ' Turns the chosen label back into a fraction. For example, "5.00 %"
                        ' becomes "5.00", then 5, then 0.05, which is the form Load formats with
                        ' "p".
                        dvFidel(0)("txFixe") = CDbl(cbTauxFixe.Text.Replace("%", "").Trim) / 100 '8.33
                    End If
                End If

            Case -1
                Using proc As New cProcExec("AddFidel")
                    'add client
                    proc.AddParam("id", -1, ParameterDirection.InputOutput)
                    proc.AddParam("idMag", magId)

                    proc.AddParam("intitule", CShort(cbIntitule.SelectedValue))
                    proc.AddParam("nom", CStr(tbNom.Value), 20, ParameterDirection.Input)
                    proc.AddParam("prenom", tbPrenom.Text, 20, ParameterDirection.Input)
                    proc.AddParam("tel", tbTel.Text, 15, ParameterDirection.Input)
                    proc.AddParam("mobile", tbTelMobile.Text, 15, ParameterDirection.Input)
                    proc.AddParam("adr", tbAdresse.Text, 50, ParameterDirection.Input)
                    proc.AddParam("adr2", tbAdresse2.Text, 50, ParameterDirection.Input)
                    proc.AddParam("cp", tbCodePostal.Text, 10, ParameterDirection.Input)
                    proc.AddParam("ville", tbVille.Text, 20, ParameterDirection.Input)
                    proc.AddParam("pays", tbPays.Text, 20, ParameterDirection.Input)
                    If tbNaissInvisible.Value Is DBNull.Value Then
                        proc.AddParam("moisNaiss", DBNull.Value, ParameterDirection.Input)
                    Else
                        proc.AddParam("moisNaiss", CShort(tbNaissInvisible.Value), ParameterDirection.Input)
                    End If
                    If tbAnneeNaiss.Value Is DBNull.Value Then
                        proc.AddParam("anneeNaiss", DBNull.Value, ParameterDirection.Input)
                    Else
                        proc.AddParam("anneeNaiss", CShort(tbAnneeNaiss.Value), ParameterDirection.Input)
                    End If
                    proc.AddParam("dateCreation", Now.ToShortDateString, 10, ParameterDirection.Input)
                    proc.AddParam("email", tbEmail.Text, 250, ParameterDirection.Input)
                    proc.AddParam("obs", tbObs.Text, 500, ParameterDirection.Input)
                    proc.AddParam("nbrPass", 0)
                    proc.AddParam("nbrArt", 0)
                    proc.AddParam("totMontant", CDec(0))
                    proc.AddParam("numInterne", tbNumInterne.Text, 50, ParameterDirection.Input)
                    ' No txFixe parameter is sent when no fixed rate is chosen, so the procedure's
                    ' own handling of a missing rate applies.
                    If pnlTauxFixe.Visible AndAlso cbTauxFixe.SelectedIndex > 0 Then
                        proc.AddParam("txFixe", CDbl(cbTauxFixe.Text.Replace("%", "").Trim) / 100) '8.33
                    End If

                    Try
                        proc.Exec()

                        idFidel = proc.IntParamValue("id")

                        ' A print failure only shows a message; the card is already created, so
                        ' the dialog still closes with OK.
                        Try
                            utils.AddFidelPrint(idFidel, EtiqPrintOpt.OneTime)
                        Catch exPrint As Exception
                            SyvozaMessage.Show(exPrint.Message, My.Resources.TxtCarteDeFidelite, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try
                    Catch ex As Exception
                        ' A violation of the IX_CarteFidel index is reported as a duplicate
                        ' customer; any other error shows its message, and the form stays open.
                        If cTools.ExceptionContains(ex, "IX_CarteFidel") Then
                            SyvozaMessage.Show(My.Resources.ErrorCeClientExisteDejaDansLaBaseLaCarteNePeutPasEtreCreee, My.Resources.TxtCarteDeFidelite, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            SyvozaMessage.Show(String.Format(My.Resources.ErrorErreurDeCreationDuClient0, ex.Message), My.Resources.TxtCarteDeFidelite, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                        Me.DialogResult = Windows.Forms.DialogResult.None
                        Exit Sub
                    End Try
                End Using
        End Select

        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Function IsValidDateNaiss() As Boolean
        validation = True
        Try
            ' With day or month missing, the whole birth day is cleared, even if only one of the
            ' two was entered.
            If tbMoisNaiss.Value Is DBNull.Value OrElse tbJourNaiss.Value Is DBNull.Value Then
                tbNaissInvisible.Value = DBNull.Value
            Else
                If tbAnneeNaiss.Value Is DBNull.Value Then
                    ' The Date is built only to make an impossible day or month throw into the
                    ' Catch. 1984 is a leap year, so 29 February is accepted when no year is
                    ' given.
                    Dim dateNaiss As Date = New Date(1984, CInt(tbMoisNaiss.Value), CInt(tbJourNaiss.Value))
                Else
                    ' Years below 1000 are refused before the Date check, so two-digit years such
                    ' as 84 are rejected.
                    If CInt(tbAnneeNaiss.Value) < 1000 Then
                        SyvozaMessage.Show(My.Resources.ErrorLAnneeDeNaissanceDoitEtreSur4Chiffres, My.Resources.TxtCarteDeFidelite, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
                        Me.ActiveControl = tbAnneeNaiss
                        tbAnneeNaiss.SelectAll()
                        Return False
                    End If

                    Dim dateNaiss As Date = New Date(CInt(tbAnneeNaiss.Value), CInt(tbMoisNaiss.Value), CInt(tbJourNaiss.Value))
                End If

                ' Encodes day and month in one number. For example, 14 March gives 14 + 3 * 100 =
                ' 314.
                tbNaissInvisible.Value = CInt(tbJourNaiss.Value) + CInt(tbMoisNaiss.Value) * 100
            End If

            tbNaissInvisible.ValidateText()

            Return True
        Catch ex As Exception
            SyvozaMessage.Show(My.Resources.ErrorLaDateDeNaissanceEstInvalide, My.Resources.TxtCarteDeFidelite, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.ActiveControl = tbJourNaiss
            tbJourNaiss.SelectAll()
            Return False
        Finally
            ' Cleared in every path, including early returns and exceptions, so later changes to
            ' the hidden field update the visible boxes again.
            validation = False
        End Try
    End Function

    'on force à l'utilisateur de se positionner sur l'objet suivant avant une validation
    Private Sub frmClient_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Enter moves on to the next control for fields ranked by TabIndex from cbIntitule up to
        ' just before tbObs. On tbObs, Enter validates instead of inserting a line.
        If CStr(e.KeyChar) = vbCr Then
            If Me.ActiveControl.TabIndex >= cbIntitule.TabIndex And Me.ActiveControl.TabIndex < tbObs.TabIndex Then
                SendKeys.Send(vbTab)
                e.Handled = True
            End If
            If Me.ActiveControl Is tbObs Then
                ' Focus moves to btOK first so the field being left ends its edit before
                ' ValidateForm reads the controls.
                Me.ActiveControl = btOK
                ValidateForm()
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub frmClient_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Windows.Forms.Keys.F8 Then
            Me.ActiveControl = btOK
            ValidateForm()
            e.Handled = True
        End If
    End Sub

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        ValidateForm()
    End Sub

    Private Sub tbEmail_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles tbEmail.Validating
        ' An empty address is allowed; an invalid one shows the error provider and cancels, which
        ' keeps focus in the field.
        If tbEmail.Text.Length = 0 OrElse cTools.IsEmail(tbEmail.Text) Then
            err.SetError(tbEmail, "")
        Else
            err.SetError(tbEmail, My.Resources.ErrorAdresseEmailInvalide)
            e.Cancel = True
        End If
    End Sub

    Private Sub btPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPrint.Click
        ' Prints the card created in this session if there is one, otherwise the card of the
        ' edited row.
        utils.AddFidelPrint(CInt(IIf(idFidel > 0, idFidel, CInt(dvFidel(0)("id")))), EtiqPrintOpt.OneTime)
    End Sub

    Private Sub tbNaissInvisible_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbNaissInvisible.ValueChanged
        If validation Then Exit Sub

        If tbNaissInvisible.Value Is Nothing OrElse tbNaissInvisible.Value Is DBNull.Value Then
            tbJourNaiss.Value = DBNull.Value
            tbMoisNaiss.Value = DBNull.Value
            Exit Sub
        End If

        ' Decodes day + month * 100. For example, 314 gives day 314 Mod 100 = 14 and month 314 \
        ' 100 = 3.
        tbJourNaiss.Value = CInt(tbNaissInvisible.Value) Mod 100
        tbMoisNaiss.Value = CInt(tbNaissInvisible.Value) \ 100
    End Sub
End Class
