''' <summary>
''' Two EventArgs subclasses carry fixed values to event handlers: here three integer ids and a
''' Boolean flag, and below two integer ids and a name.
''' </summary>
Public Class StartEnterModelEventArgs
    Inherits EventArgs

    Public Property IdFourn As Integer
    Public Property IdMod As Integer
    Public Property IdGam As Integer
    Public Property FilterCoul As Boolean

    Public Sub New(ByVal idFourn As Integer, ByVal idMod As Integer, ByVal idGam As Integer, ByVal filterCoul As Boolean)
        Me.IdFourn = idFourn
        Me.IdMod = idMod
        Me.IdGam = idGam
        Me.FilterCoul = filterCoul
    End Sub
End Class

Public Class CreateModelEventArgs
    Inherits EventArgs

    Public Property IdCat As Integer
    Public Property IdSCat As Integer
    Public Property Modname As String

    ''' <summary>
    ''' Like the constructor above, it copies each argument into the public property of the same
    ''' name, which handlers can still reassign.
    ''' </summary>
    Public Sub New(ByVal idCat As Integer, ByVal idSCat As Integer, ByVal modName As String)
        Me.IdCat = idCat
        Me.IdSCat = idSCat
        Me.Modname = modName
    End Sub
End Class
