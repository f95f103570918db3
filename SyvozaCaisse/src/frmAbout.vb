''' <summary>
''' About box: program, version, copyright and the database in use. Its buttons are the links
''' the caller offers: Retry asks for the web update, Ignore for the TeamViewer download.
''' </summary>
Public Class frmAbout
    Inherits Syvoza.slBase.frmBaseDlg

    Public Sub New()
        InitializeComponent()

        SetIcon(My.Resources.about_16)
        Dim myVersion As New AssemblyInfo
        Text = String.Format(My.Resources.TitleAProposDe0, myVersion.Title)
        lblTitle.Text = myVersion.Product
        lblVersion.Text = String.Format(My.Resources.TxtVersion0, myVersion.ShortVersion)
        lblCopyright.Text = myVersion.Copyright
        lblServer.Text = My.Resources.TxtServeur & " : " & slConnect.defs.gDBConfigMgr.server
        lblBase.Text = My.Resources.TxtBase & " : " & slConnect.defs.gDBConfigMgr.database
    End Sub

End Class
