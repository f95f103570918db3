''' <summary>
''' Holds two Win32 extended window style bit flags as constants; the private constructor blocks
''' instances, so callers read them through the class name.
''' </summary>
Friend NotInheritable Class User32Constants
    Friend Const WS_EX_TOPMOST As Integer = &H8
    Friend Const WS_EX_NOACTIVATE As Integer = &H8000000

    Private Sub New()
    End Sub
End Class
