' Dialog that collects a pricing rule (mode, reference index, value, rounding) and serialises it
' to a six-field semicolon string through Formule. A caller opens it through one of the public
' ShowDialog overloads. These set which options are visible, fill cbPVR and, when a formula is
' given, load it into the controls; after closing, the caller reads Formule or the individual
' properties. Every radio-button handler calls SetRemiseParam, which keeps the price format and
' the enabled controls in line with the chosen mode, and btOK_Click stops the dialog closing on
' incomplete input.
Imports Syvoza.slTools

Public Class frmPVRevente

#Region "public properties"
    Public ReadOnly Property ApplyToSelection() As Boolean
        Get
            Return Me.chkOnlySelected.Checked
        End Get
    End Property

    Public ReadOnly Property FixedPrice() As Boolean
        Get
            Return Me.rbFixe.Checked
        End Get
    End Property

    Public ReadOnly Property PA() As Boolean
        Get
            Return rbPA.Checked
        End Get
    End Property

    Public ReadOnly Property PV() As Boolean
        Get
            Return rbPV.Checked
        End Get
    End Property

    ''' <summary>
    ''' Signed index into cbPVR: positive for rbPlusPVR, negative for rbMoinsPVR, 0 for any other
    ''' mode; Formule stores it as the second field.
    ''' </summary>
    Public ReadOnly Property PR() As Integer
        Get
            If rbPlusPVR.Checked Then
                Return cbPVR.SelectedIndex
            ElseIf rbMoinsPVR.Checked Then
                Return -cbPVR.SelectedIndex
            Else
                Return 0
            End If
        End Get
    End Property

    Public ReadOnly Property Value() As Double
        Get
            Return tbPrice.Value
        End Get
    End Property

    ' transform the data to a string in the format
    ' code;PR;value;indice;arrondi;unite
    Public Property Formule() As String
        Get
            Dim sRes As String
            If rbPA.Checked Then
                ' sRes is a String, so the integer codes become text such as "-2"; the Formule
                ' setter maps -2, -1 and 1 back to the same radio buttons.
                sRes = -2
            ElseIf Me.rbPV.Checked Then
                sRes = -1
            Else
                sRes = 1
            End If
            ' Example: rbMoinsPVR with cbPVR index 2 and price 0.1 gives "1;-2;0.1;" followed by
            ' the three UcArrondi1 fields. Value is formatted with the current culture and the
            ' setter parses it with CDbl, so both ends depend on that same culture.
            sRes &= ";" & PR & ";" & Value & ";" & _
                CInt(UcArrondi1.type) & ";" & CInt(UcArrondi1.sens) & ";" & UcArrondi1.unite
            Return sRes
        End Get
        Private Set(ByVal value As String)
            Dim ValsStr() As String = value.Split(New Char() {";"c})
            ' Any string without exactly six fields is ignored, and the controls keep their state.
            If ValsStr.Length <> 6 Then
                Exit Property
            End If

            ' An unknown code selects no radio button, but the remaining fields are still applied;
            ' CType throws if the field is not numeric.
            Select Case CType(ValsStr(0), Integer)
                Case -2
                    Me.rbPA.Checked = True
                Case -1
                    Me.rbPV.Checked = True
                Case 1
                    Dim idx As Integer = CType(ValsStr(1), Integer)
                    If idx > 0 Then
                        rbPlusPVR.Checked = True
                        ' Requires cbPVR to be filled already; ShowDialog adds the items before
                        ' assigning Formule.
                        cbPVR.SelectedIndex = idx
                    ElseIf idx < 0 Then
                        rbMoinsPVR.Checked = True
                        cbPVR.SelectedIndex = -idx
                    Else
                        ' Code 1 with index 0 means the fixed mode, matching PR returning 0 when
                        ' rbFixe is checked.
                        Me.rbFixe.Checked = True
                    End If
            End Select
            tbPrice.Value = CDbl(ValsStr(2))
            UcArrondi1.type = CType(ValsStr(3), Integer)
            UcArrondi1.sens = CType(ValsStr(4), Integer)
            UcArrondi1.unite = ValsStr(5)
            Return
        End Set
    End Property

#End Region

#Region "public methods"

#Region "Show In Memory"
    Public Overloads Function ShowDialog(ByVal numPR As Integer, ByVal formuleInit As String) As DialogResult
        Return Me.ShowDialog(numPR, formuleInit, False)
    End Function

    Public Overloads Function ShowDialog(ByVal numPR As Integer, ByVal hasSel As Boolean) As DialogResult
        Return Me.ShowDialog(numPR, Nothing, hasSel)
    End Function
#End Region

    Private Overloads Function ShowDialog(ByVal numPR As Integer, ByVal formuleInit As String, ByVal hasSel As Boolean) As DialogResult
        Text = String.Format(My.Resources.FormatingPrixDeRevente0, numPR)

        ' cbPVR is only filled below when a formula is given and numPR is not 1, so in every other
        ' case the plus/minus options and the list are hidden.
        If numPR = 1 Or formuleInit Is Nothing Then
            rbMoinsPVR.Visible = False
            rbPlusPVR.Visible = False
            cbPVR.Visible = False
        End If

        ' The rounding control is initialised here, before Formule may overwrite its type, sens
        ' and unite.
        UcArrondi1.InitControl()
        If formuleInit Is Nothing Then
            If hasSel Then
                Me.chkOnlySelected.Checked = True
                Me.lblApplyAll.Visible = False
            Else
                Me.chkOnlySelected.Visible = False
            End If
        Else
            Me.lblApplyAll.Visible = False
            Me.chkOnlySelected.Checked = True
            Me.chkOnlySelected.Visible = False
            rbFixe.Visible = False
            rbPV.Text = My.Resources.TxtEnMoinsDuPrixDeVenteDuDestinataire

            If numPR <> 1 Then
                ' Index 0 is a blank entry, so index i is labelled with price i; btOK_Click
                ' refuses index 0. Example: numPR 3 gives the entries blank, 1, 2.
                cbPVR.Items.Add(" ")
                For i As Integer = 1 To numPR - 1
                    cbPVR.Items.Add(String.Format(My.Resources.FormatingPrixDeRevente0, i))
                Next
            End If

            Me.Formule = formuleInit
        End If
        Return MyBase.ShowDialog()
    End Function

    ''' <summary>
    ''' Applies the dialog's current rounding settings to val through UcArrondi1.
    ''' </summary>
    Public Function ComputeArrondi(ByVal val As Double) As Double
        Return UcArrondi1.ComputeValue(val)
    End Function
#End Region

    Private Sub SetRemiseParam()
        ' Fixed mode edits a currency amount and disables rounding. Other modes edit a percentage,
        ' with cbPVR enabled only for the plus/minus options.
        If Me.FixedPrice Then
            gbPrix.Text = My.Resources.TxtPrixDeRevente
            tbPrice.FormatType = C1.Win.C1Input.FormatTypeEnum.Currency
            cbPVR.Enabled = False
        Else
            gbPrix.Text = My.Resources.TxtPourcentage
            tbPrice.FormatType = C1.Win.C1Input.FormatTypeEnum.Percent
            cbPVR.Enabled = (rbPlusPVR.Checked Or rbMoinsPVR.Checked)
        End If
        UcArrondi1.Enabled = Not rbFixe.Checked
    End Sub

    Private Sub rbPA_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbPA.CheckedChanged
        SetRemiseParam()
    End Sub

    Private Sub rbPV_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbPV.CheckedChanged
        SetRemiseParam()
    End Sub

    Private Sub rbPlusPVR_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbPlusPVR.CheckedChanged
        SetRemiseParam()
    End Sub

    Private Sub rbMoinsPVR_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbMoinsPVR.CheckedChanged
        SetRemiseParam()
    End Sub

    Private Sub rbFixe_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbFixe.CheckedChanged
        SetRemiseParam()
    End Sub

    Private Sub btOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btOK.Click
        If tbPrice.Value Is System.DBNull.Value Then
            SyvozaMessage.Show("Vous devez entrer une valeur de remise", My.Resources.TxtErreurDeSaisie, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Setting DialogResult back to None keeps the dialog open so the user can correct the
            ' input.
            Me.DialogResult = Windows.Forms.DialogResult.None
        ElseIf (rbPlusPVR.Checked Or rbMoinsPVR.Checked) AndAlso cbPVR.SelectedIndex <= 0 Then
            SyvozaMessage.Show("Vous devez sélectionner un prix de revente de référence", My.Resources.TxtErreurDeSaisie, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.DialogResult = Windows.Forms.DialogResult.None
        End If
    End Sub
End Class
