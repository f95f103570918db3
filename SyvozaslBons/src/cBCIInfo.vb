''' <summary>
''' Plain holder of five public fields, with no behaviour or validation.
''' </summary>
Public Class cBCIInfo
    Public id As Integer
    Public idMag As Integer
    Public nomMag As String
    Public comRetro As Double
    Public idBLTemp As Integer
End Class
