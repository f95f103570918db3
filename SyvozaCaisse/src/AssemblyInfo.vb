Public Class AssemblyInfo
    Private myType As Type

    Sub New()
        ' Use this object to retrieve the type information for the
        ' assembly you want information about.

        Me.myType = GetType(frmCaisse2)
    End Sub

    Public ReadOnly Property AsmName() As String
        Get
            Return Me.myType.Assembly.GetName().Name.ToString()
        End Get
    End Property

    Public ReadOnly Property AsmFQName() As String
        Get
            Return Me.myType.Assembly.GetName().FullName.ToString()
        End Get
    End Property

    Public ReadOnly Property CodeBase() As String
        Get
            Return Me.myType.Assembly.CodeBase

        End Get
    End Property

    Public ReadOnly Property Copyright() As String
        Get
            Dim att As Type = GetType(System.Reflection.AssemblyCopyrightAttribute)

            Dim attributes() As Object = Me.myType.Assembly.GetCustomAttributes(att, False)

            Dim cpy As System.Reflection.AssemblyCopyrightAttribute = CType(attributes(0), System.Reflection.AssemblyCopyrightAttribute)

            Return cpy.Copyright
        End Get
    End Property

    Public ReadOnly Property Company() As String
        Get
            Dim att As Type = GetType(System.Reflection.AssemblyCompanyAttribute)

            Dim attributes() As Object = Me.myType.Assembly.GetCustomAttributes(att, False)

            Dim cpy As System.Reflection.AssemblyCompanyAttribute = CType(attributes(0), System.Reflection.AssemblyCompanyAttribute)

            Return cpy.Company
        End Get
    End Property

    Public ReadOnly Property Description() As String
        Get
            Dim att As Type = GetType(System.Reflection.AssemblyDescriptionAttribute)

            Dim attributes() As Object = Me.myType.Assembly.GetCustomAttributes(att, False)

            Dim dsc As System.Reflection.AssemblyDescriptionAttribute = CType(attributes(0), System.Reflection.AssemblyDescriptionAttribute)

            Return dsc.Description
        End Get
    End Property

    Public ReadOnly Property Product() As String
        Get
            Dim att As Type = GetType(System.Reflection.AssemblyProductAttribute)

            Dim attributes() As Object = Me.myType.Assembly.GetCustomAttributes(att, False)

            Dim prd As System.Reflection.AssemblyProductAttribute = CType(attributes(0), System.Reflection.AssemblyProductAttribute)

            Return prd.Product
        End Get
    End Property

    Public ReadOnly Property Title() As String
        Get
            Dim att As Type = GetType(System.Reflection.AssemblyTitleAttribute)

            Dim attributes() As Object = Me.myType.Assembly.GetCustomAttributes(att, False)

            Dim ttl As System.Reflection.AssemblyTitleAttribute = CType(attributes(0), System.Reflection.AssemblyTitleAttribute)

            Return ttl.Title
        End Get
    End Property

    Public ReadOnly Property Version() As String
        Get
            Return Me.myType.Assembly.GetName().Version.ToString()
        End Get
    End Property

    Public ReadOnly Property ShortVersion() As String
        Get
            Return Me.myType.Assembly.GetName().Version.Major & "." & _
                Me.myType.Assembly.GetName().Version.Minor & "." & _
                Me.myType.Assembly.GetName().Version.Build
        End Get
    End Property

End Class

Namespace My
    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = True
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = False
            Me.ShutDownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses

        End Sub

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Syvoza.Caisse.frmCaisse2
        End Sub
        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateSplashScreen()
            Me.SplashScreen = Global.Syvoza.Caisse.SplashScreen
        End Sub
    End Class

End Namespace
