''' <summary>
''' Sends a file as it is, without any driver formatting, to a printer of this machine's printing
''' system (the ticket printer on USB), through its lp command.
''' </summary>
Public NotInheritable Class cRawPrinterHelper
    Private Sub New()
    End Sub

    Public Shared Sub SendFileToPrinter(ByVal printerName As String, ByVal fileName As String)
        Dim psi As New ProcessStartInfo("lp", String.Format("-d ""{0}"" -o raw ""{1}""", printerName, fileName))
        psi.UseShellExecute = False
        psi.RedirectStandardError = True
        Using p As Process = Process.Start(psi)
            Dim errorText As String = p.StandardError.ReadToEnd()
            p.WaitForExit()
            If p.ExitCode <> 0 Then Throw New IO.IOException(errorText)
        End Using
    End Sub
End Class
