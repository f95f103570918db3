''' <summary>
''' Globals of the document screens.
''' </summary>
Public Module defs

    ''' <summary>
    ''' Id of the central warehouse shop (the depot), as the global options give it.
    ''' </summary>
    Public ReadOnly Property gIdDepot() As Integer
        Get
            Return slCommun.defs.gGlobalOptions.IdDepot
        End Get
    End Property

    ''' <summary>
    ''' The warehouse locations module. Used only when cBaseEntrepotMgr.IsInUse, which the module
    ''' sets when it installs itself here.
    ''' </summary>
    Public gEntrepotMgr As cBaseEntrepotMgr

    ''' <summary>
    ''' The traceability (Effitrace) export module. Used only when cBaseEffitraceMgr.IsInUse.
    ''' </summary>
    Public gEffitraceMgr As cBaseEffitraceMgr

    Private _categMonoArtMgr As cCategMonoArtMgr

    ''' <summary>
    ''' The mono-article categories, read from the database on first use.
    ''' </summary>
    Friend ReadOnly Property gCategMonoArtMgr() As cCategMonoArtMgr
        Get
            If _categMonoArtMgr Is Nothing Then
                _categMonoArtMgr = New cCategMonoArtMgr()
            End If
            Return _categMonoArtMgr
        End Get
    End Property

    ''' <summary>
    ''' The text cut to at most length characters.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function Truncate(ByVal text As String, ByVal length As Integer) As String
        If text.Length <= length Then Return text
        Return text.Substring(0, length)
    End Function

End Module
