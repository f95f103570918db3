''' <summary>
''' Base control whose overridable RefreshData does nothing unless a derived panel overrides it.
''' </summary>
Public Class ucBasePanelControl

#Region "virtuals methods"

    Public Overridable Sub RefreshData()

    End Sub

#End Region

End Class
