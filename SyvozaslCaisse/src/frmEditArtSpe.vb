' Provides a modal dialog for creating or editing a special article, either a service or a gift
' card. Calling ShowDialog() with no argument opens it in create mode, and calling it with a data
' view opens it in edit mode on that view's first row. On load, the form fills the VAT combo from
' the tva table and, in edit mode, binds the fields and decodes the options bit field into check
' boxes. On OK, ValidateForm rebuilds the options value. In create mode it calls the AddArtSpecial
' procedure; in edit mode it writes back to the bound row.
Imports Syvoza.slBase
Imports Syvoza.slTools
Imports Syvoza.slConnect

Public Class frmEditArtSpe
    ''' <summary>
    ''' Row source used only in edit mode; every read and write goes through row 0.
    ''' </summary>
    Private _dvArtSpe As C1.Data.C1DataView
    ''' <summary>
    ''' Set by the two radio-button handlers and passed as the type parameter when creating.
    ''' </summary>
    Dim [type] As TypeArticleSpecial
    ''' <summary>
    ''' ListItem entries (rate text, tva id) used as the combo's data source.
    ''' </summary>
    Dim arrayTVA As New ArrayList

    ''' <summary>
    ''' Acts as a mode flag for Load and ValidateForm: -1 means create and 0 means edit.
    ''' </summary>
    Private _idArt As Long
    Public Overloads Property IdArt() As Long
        Get
            Return _idArt
        End Get
        Set(ByVal value As Long)
            _idArt = value
        End Set
    End Property

    Public Overloads Function ShowDialog() As DialogResult
        IdArt = -1
        Me.rbService.Checked = True
        Me.tbPA.Value = 0
        Me.tbPV.Value = 0
        Return MyBase.ShowDialog()
    End Function

    Public Overloads Function ShowDialog(ByVal dvArtSpe As C1.Data.C1DataView) As DialogResult
        Me.IdArt = 0
        Me._dvArtSpe = dvArtSpe
        ' The article type cannot be changed on an existing article.
        Me.gbTypeDarticle.Enabled = False
        Return MyBase.ShowDialog()
    End Function


    Private Sub frmEditArtSpe_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Using cmd As New SqlClient.SqlCommand("select id, tva from tva", slConnect.defs.gTxMgr.cx)
            Dim dr As SqlClient.SqlDataReader
            dr = cmd.ExecuteReader()
            While dr.Read()
                arrayTVA.Add(New ListItem(dr.GetDecimal(1).ToString(), dr.GetInt32(0)))
            End While
            dr.Close()
        End Using
        cbTVA.DisplayMember = "Value"
        cbTVA.ValueMember = "id"
        cbTVA.DataSource = arrayTVA
        ' Edit mode only, because in create mode _dvArtSpe is never assigned.
        If Me.IdArt >= 0 Then
            BindControls()
            Me.cbTVA.SelectedValue = CInt(Me._dvArtSpe(0)("idTVA"))
        Else
            Me.cbTVA.SelectedValue = 0
        End If
    End Sub

    Private Sub BindControls()
        Me.tbLabel.DataBindings.Add(New Binding("Text", Me._dvArtSpe, "libelle"))
        Me.tbPA.DataBindings.Add(New Binding("ValueDec", Me._dvArtSpe, "PA"))
        Me.tbPV.DataBindings.Add(New Binding("ValueDec", Me._dvArtSpe, "PV"))
        Me.chkInclusDansLesCalculsDeMarge.DataBindings.Add(New Binding("Checked", Me._dvArtSpe, "calculMarge"))
        ' Type 2 is a service; any other value is treated as a gift card. For example, options 5
        ' on a service checks auto-close (bit 4) and end-of-sale ticket printing (bit 1).
        If CInt(Me._dvArtSpe(0)("type")) = 2 Then
            Me.rbService.Checked = True
            If (CInt(Me._dvArtSpe(0)("options")) And 4) Then
                Me.chkAutoCloseService.Checked = True
            End If
        Else
            Me.rbCarteCadeau.Checked = True
            If (CInt(Me._dvArtSpe(0)("options")) And 2) Then
                Me.chkGestionDuCompteCarteCadeau.Checked = True
            End If
        End If
        If (CInt(Me._dvArtSpe(0)("options")) And 1) Then
            Me.chkImpressionTicketEnFinDeVente.Checked = True
        End If
    End Sub

    Private Sub ValidateForm()
        If Me.tbLabel.Text.Trim.Length = 0 Then
            SyvozaMessage.Show(My.Resources.LeLibelléEstObligatoire, Me.Text, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Setting None keeps the modal dialog open so the user can correct the input.
            Me.DialogResult = Windows.Forms.DialogResult.None
            Return
        End If


        Dim options As Integer

        If Me.chkImpressionTicketEnFinDeVente.Checked Then
            options = options Or 1
        End If
        ' Bit 2 is only set for gift cards, even if the box stayed checked from an earlier switch
        ' to gift card. For example, a gift card with account management and ticket printing gives
        ' 1 Or 2 = 3.
        If Me.chkGestionDuCompteCarteCadeau.Checked AndAlso Me.rbCarteCadeau.Checked Then
            options = options Or 2
        End If
        If Me.chkAutoCloseService.Checked Then
            options = options Or 4
        End If

        Select Case Me.IdArt
            Case -1
                Using pe As New cProcExec("AddArtSpecial")
                    ' Passed as InputOutput so the procedure can return the new id, although it is
                    ' not read back here.
                    pe.AddParam("id", -1L, ParameterDirection.InputOutput)
                    pe.AddParam("type", CInt([type]))
                    pe.AddParam("libelle", Me.tbLabel.Text)
                    pe.AddParam("PA", Me.tbPA.Value)
                    pe.AddParam("PV", Me.tbPV.Value)
                    pe.AddParam("options", options)
                    pe.AddParam("idTVA", CInt(Me.cbTVA.SelectedValue))
                    pe.AddParam("calculMarge", Me.chkInclusDansLesCalculsDeMarge.Checked)
                    Try
                        pe.Exec()
                    Catch ex As Exception
                        ' A failure that mentions the IX_Libelle index is reported as a duplicate
                        ' label; any other failure shows the exception message.
                        If cTools.ExceptionContains(ex, "IX_Libelle") Then
                            SyvozaMessage.Show(My.Resources.CeLibelléDArticleExisteDéjàLesModificationsNOntPasÉtéEnregistrées, Me.Text)
                        Else
                            SyvozaMessage.Show(My.Resources.ErreurDeModificationDeLArticle, ex.Message, Me.Text)
                        End If
                        Me.DialogResult = Windows.Forms.DialogResult.None
                        Return
                    End Try
                End Using
            Case 0
                ' Label, prices and margin flag are already written through the bindings; only the
                ' unbound options and VAT values are copied here before EndEdit commits the row.
                Me._dvArtSpe(0)("options") = options
                Me._dvArtSpe(0)("idTVA") = CInt(Me.cbTVA.SelectedValue)
                Me._dvArtSpe(0).EndEdit()
        End Select
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btOK.Click
        ValidateForm()
    End Sub
    Private Sub rbCarteCadeau_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCarteCadeau.CheckedChanged
        ' The handler also fires when the radio is unchecked, so the Checked test lets only the
        ' newly selected type act.
        If Me.rbCarteCadeau.Checked Then
            Me.chkGestionDuCompteCarteCadeau.Visible = True
            Me.chkAutoCloseService.Visible = False
            Me.type = slBase.TypeArticleSpecial.carteCadeau
        End If
    End Sub
    Private Sub rbService_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbService.CheckedChanged
        If Me.rbService.Checked Then
            Me.chkGestionDuCompteCarteCadeau.Visible = False
            Me.chkAutoCloseService.Visible = True
            Me.type = slBase.TypeArticleSpecial.service
        End If
    End Sub
End Class
