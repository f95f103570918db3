''' <summary>
''' Print options shared by the print and save dialogs of the documents: orientation and number of
''' copies.
''' </summary>
Public Class cPrinterOpt
    Public printOrientation As defs.EPrintMode
    Public nbr As Integer = 1
End Class
