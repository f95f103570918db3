Imports Syvoza.slTools

Public Class frmCombo

    Private mDefaultSelection As Object
    ''' <summary>
    ''' Callers can only set this. ShowDialog reads it to preselect a row by value, and falls back
    ''' to the first row when it is Nothing.
    ''' </summary>
    Property DefaultSelection As Object
        Set(value As Object)
            mDefaultSelection = value
        End Set
        Private Get
            Return mDefaultSelection
        End Get
    End Property

    Property Description As String
        Set(value As String)
            Me.lblText.Text = value
        End Set
        Private Get
            Return Me.lblText.Text
        End Get
    End Property

    Private _SelectedText As String
    ReadOnly Property Result As String
        Get
            Return _SelectedText
        End Get
    End Property

    Private _SelectedValue As Object
    ReadOnly Property ResultValue As Object
        Get
            Return _SelectedValue
        End Get
    End Property

    Private mExtendedWidth As Boolean
    ''' <summary>
    ''' Setting the same value twice is ignored, so the width is not tripled twice. For example, 200
    ''' becomes 600 and then goes back to 200; the reverse step uses integer division.
    ''' </summary>
    WriteOnly Property ExtendedWidth As Boolean
        Set(value As Boolean)
            If value = mExtendedWidth Then Return
            mExtendedWidth = value
            If value Then
                Me.Width = Me.Width * 3
            Else
                Me.Width = Me.Width \ 3
            End If
        End Set
    End Property

    Public Overloads Function ShowDialog(titre As String, source As Object, disp As String, value As String) As DialogResult
        Me.Text = titre
        Me.cbList.DisplayMember = disp
        Me.cbList.ValueMember = value
        Me.cbList.DataSource = source
        Me.cbList.RefreshCols()

        ' With an empty list, nothing is selected and the dialog still opens.
        If Me.cbList.ListCount = 0 Then
            'pas d'élément disponible
        Else
            If Me.DefaultSelection Is Nothing Then
                Me.cbList.SelectedIndex = 0
            Else
                Me.cbList.SelectedValue = Me.DefaultSelection
            End If
        End If

        ' An empty description hides the label and moves the list up into its space, growing the
        ' list by the label's height.
        If Me.Description.Length = 0 Then
            Me.lblText.Visible = False
            Me.cbList.Top = lblText.Top
            Me.cbList.Height += Me.lblText.Height
        End If

        Return Me.ShowDialog()

    End Function

    ''' <summary>
    ''' The OK button and Enter in the list both come here.
    ''' </summary>
    Protected Overridable Sub ProcessOK()
        If cbList.Text Is Nothing OrElse cbList.Text.Length = 0 Then
            ' Setting DialogResult to None keeps the dialog open while the list text is empty.
            ' Result and ResultValue are filled only when the dialog closes with OK.
            Me.DialogResult = DialogResult.None
        Else
            _SelectedText = cbList.Text
            _SelectedValue = Me.cbList.SelectedValue
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub btOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btOK.Click
        Me.ProcessOK()
    End Sub

    Private Sub cbList_EnterPressed(sender As Object, e As EventArgs) Handles cbList.EnterPressed
        Me.ProcessOK()
    End Sub


End Class
