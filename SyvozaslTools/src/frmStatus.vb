''' <summary>
''' Generalised message display form
''' </summary>
''' <remarks></remarks>
Public Class frmStatus

#Region "Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        pbStatus.Image = My.Resources.exec
    End Sub

#End Region

#Region "Display status image"
    ''' <summary>
    ''' Values map by name, not position, to one resource image each in the setter; a value with no
    ''' case leaves the current image unchanged.
    ''' </summary>
    Public Enum StatusImageEnum
        connect
        sync
        exec
        db
        cardMachine
        print
        nwPromoCode
        Loader
        classique_loader = Loader
    End Enum

    Public Property DisplayImage() As StatusImageEnum
        Get
            Return StatusImageEnum.connect
        End Get
        Set(ByVal Value As StatusImageEnum)
            Select Case Value
                Case StatusImageEnum.connect
                    pbStatus.Image = My.Resources.connect

                Case StatusImageEnum.sync
                    pbStatus.Image = My.Resources.Sync

                Case StatusImageEnum.exec
                    pbStatus.Image = My.Resources.exec

                Case StatusImageEnum.db
                    pbStatus.Image = My.Resources.DB

                Case StatusImageEnum.cardMachine
                    pbStatus.Image = My.Resources.card_machine

                Case StatusImageEnum.print
                    pbStatus.Image = My.Resources.Print

            End Select

            ' adjust the label
            lblstatus.Left = pbStatus.Left + pbStatus.Width + 6
            ' The label starts 6 pixels right of the picture and stops 10 short of the form edge,
            ' e.g. picture Left 10, Width 32 and form Width 300 give Left 48, Width 242.
            lblStatus.Width = Me.Width - lblStatus.Left - 10
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Display the status message and function as a dialog box
    ''' </summary>
    ''' <param name="Message">The message to display </param>
    ''' <remarks>Display image, center and show screen</remarks>
    Overloads Sub Show(ByVal Message As String)
        lblStatus.Text = Message
        ' Centering happens before Show, so the window first appears in place; Show is modeless
        ' and returns at once.
        MyBase.CenterToScreen()
        MyBase.Show()

        Application.DoEvents()              ' force a redraw
    End Sub

    ''' <summary>
    ''' Enable closing by Escape and title <b>X</b>
    ''' </summary>
    ''' <value>False to prevent closing</value>
    ''' <remarks>Controlbox enables X; <br />Esc key handler also checks this flag</remarks>
    Property AllowClose() As Boolean
        Get
            Return Me.ControlBox
        End Get
        Set(ByVal Value As Boolean)
            ' ControlBox drives the title X, and the Escape handler reads this same property, so
            ' one setting governs both ways of closing.
            Me.ControlBox = Value
        End Set
    End Property

    ''' <summary>Texte affiché</summary>
    Public Property Message() As String
        Get
            Return lblStatus.Text
        End Get
        Set(ByVal value As String)
            lblStatus.Text = value
            Application.DoEvents()
        End Set
    End Property

    Private pbProgress As ProgressBar

    ''' <summary>Affiche une barre de progression (0 à 100) au bas de la fenêtre</summary>
    Public Property ShowProgress() As Boolean
        Get
            Return pbProgress IsNot Nothing AndAlso pbProgress.Visible
        End Get
        Set(ByVal value As Boolean)
            If value AndAlso pbProgress Is Nothing Then
                pbProgress = New ProgressBar With {.Dock = DockStyle.Bottom, .Height = 12}
                Me.Controls.Add(pbProgress)
            End If
            If pbProgress IsNot Nothing Then pbProgress.Visible = value
            Application.DoEvents()
        End Set
    End Property

    ''' <summary>Avancement en pourcents, montré par la barre de ShowProgress</summary>
    Public Property Progress() As Double
        Get
            Return If(pbProgress Is Nothing, 0, pbProgress.Value)
        End Get
        Set(ByVal value As Double)
            ShowProgress = True
            pbProgress.Value = CInt(Math.Max(0, Math.Min(100, value)))
        End Set
    End Property

    Private Sub frmStatus_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' allow user to close it if permitted
        If e.KeyCode = Keys.Escape AndAlso AllowClose Then Me.Close()
    End Sub
End Class
