''' <summary>
''' Sets up a list-style autocompleting combo that raises EnterPressed when the user confirms a row,
''' either by pressing Enter or by a second click on the same row within 250 ms. The constructor
''' applies fixed display settings after designer initialization. RefreshCols is meant to run once
''' columns exist; it hides every column except the display member and the optional ExtCol, then
''' selects the text.
''' </summary>
Public Class cListAutoComplete

    <System.Diagnostics.DebuggerNonUserCode()> _
    Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()
        Container.Add(Me)

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Sub New()
        MyBase.New()
        'Initialisation requise pour le Concepteur Windows Form.
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        InitializeProperties()


    End Sub

#Region " EnterPressed "

    Private Const WM_CLICK As Int32 = &H21


    Public Event EnterPressed As EventHandler

    Private Sub cListAutoComplete_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyClass.KeyDown
        If e.KeyCode = Keys.Enter Then
            RaiseEvent EnterPressed(Me, Nothing)
            e.Handled = True
        End If
    End Sub


    Protected Overrides Sub WndProc(ByRef m As Message)
        ' Static locals keep the previous click time and row between messages for each instance;
        ' starting the row at -1 means the first click can never match.
        Static DelaiWM_CLICK As Date = Now
        Static RowDWM_CLICK As Integer = -1
        Dim row As Integer = -1
        Select Case m.Msg
            Case WM_CLICK

                row = RowContaining(PointToClient(Control.MousePosition).Y - RowTop(1))
                If row >= 0 Then
                    ' Example: clicks on row 3 at 0 ms and 180 ms raise the event; a click on row
                    ' 4 at 180 ms, or on row 3 at 300 ms, does not.
                    If Now.Subtract(DelaiWM_CLICK).TotalMilliseconds < 250 AndAlso RowDWM_CLICK = row Then
                        RaiseEvent EnterPressed(Me, Nothing)
                    End If
                End If

                ' Updated even when no row was hit, so a click outside the rows resets the pair.
                DelaiWM_CLICK = Now
                RowDWM_CLICK = row

        End Select

        MyBase.WndProc(m)

    End Sub


#End Region

    Private _extCol As String = ""

    Public Property ExtCol() As String

        Get
            Return _extCol


        End Get

        Set(ByVal Value As String)
            _extCol = Value


        End Set

    End Property

    Private Sub InitializeProperties()

        Me.AutoCompletion = True
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CaptionVisible = False
        Me.ColumnHeaders = False
        Me.ComboStyle = C1.Win.C1List.ComboStyleEnum.SimpleCombo
        Me.ExtendRightColumn = True
        Me.LimitToList = True
        Me.RowTracking = False
        Me.SuperBack = True

    End Sub


#Region " Refresh "
    Public Sub RefreshCols()
        '*** Faire Cacher toutes les colonnes autres que celle de l'affichage ***
        Dim c As Integer
        For c = 0 To Me.Columns.Count - 1
            If Me.Columns(c).DataField <> Me.DisplayMember AndAlso Me.Columns(c).DataField <> Me.ExtCol Then
                Me.Splits(0).DisplayColumns(c).Visible = False
            End If
        Next

        Me.SelectAll()
    End Sub
#End Region

End Class
