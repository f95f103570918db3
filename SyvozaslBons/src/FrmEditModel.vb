' Hosts a model-detail control in a modal dialog for creating or editing a model. Each ShowDialog
' overload sets the control's mode and loads or prepares data before showing the form. OK and F8
' share one validation that decides whether the dialog closes, after which the caller reads the id
' and name back from the control.
Imports System.Windows.Forms

Public Class FrmEditModel

    Public Sub New()

        InitializeComponent()

        SetIcon(My.Resources.Resources.model_16)

    End Sub

    Public Shadows Function ShowDialog(ByVal idMod As Integer) As DialogResult

        ' An id of 0 means a new model; any other value loads that existing model for editing.
        If idMod = 0 Then
            UcModelDetail1.Init(UcModelDetail.ModelEditMode.Create)
            UcModelDetail1.CreateModel()
            Me.Text = My.Resources.TxtNouveauModele

        Else
            UcModelDetail1.Init(UcModelDetail.ModelEditMode.Edit)
            UcModelDetail1.DisplayModel(idMod)
            Me.Text = My.Resources.TxtEditionDUnModele
        End If

        Return MyBase.ShowDialog()

    End Function

    Public Shadows Function ShowDialog(ByVal idFourn As Integer, ByVal idScat As Integer, ByVal nomMod As String) As DialogResult

        UcModelDetail1.Init(UcModelDetail.ModelEditMode.Create)
        UcModelDetail1.CreateModel(idFourn, idScat, nomMod)
        Me.Text = My.Resources.TxtNouveauModele

        Return MyBase.ShowDialog()

    End Function

#Region " zone validation données "

    ''' <summary>
    ''' On a modal form, DialogResult None keeps it open after a failed check, while OK closes it.
    ''' </summary>
    Private Sub Validation()

        If Not UcModelDetail1.ValidateData() Then
            Me.DialogResult = Windows.Forms.DialogResult.None
        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If

    End Sub

    Private Sub btOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btOK.Click

        Validation()

    End Sub

    Private Sub FrmEditModel_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F8 Then
            Validation()
        End If
    End Sub

#End Region

    ReadOnly Property ModelId() As Integer
        Get
            Return UcModelDetail1.ModelId
        End Get
    End Property

    ReadOnly Property ModelName() As String
        Get
            Return UcModelDetail1.ModelName
        End Get
    End Property


End Class
