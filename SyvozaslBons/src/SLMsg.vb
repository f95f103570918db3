''' <summary>
''' Passes a dialog's OK on to the code that opened it.
''' </summary>
Public NotInheritable Class SLMsg
    Private Sub New()
    End Sub

    Public Delegate Sub onOK()

    ''' <summary>
    ''' Calls the OK callback, when one was given.
    ''' </summary>
    Public Shared Sub DoOK(ByVal callback As onOK)
        If callback IsNot Nothing Then
            callback()
        End If
    End Sub
End Class
