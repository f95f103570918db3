Imports System.Drawing.Printing

''' <summary>
''' List of the installed printers, the default one selected. SetPrinter makes the chosen one the
''' printer of the next print.
''' </summary>
Public Class ucPrinterList
    Inherits System.Windows.Forms.UserControl

    Private cbPrinter As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Dock = DockStyle.Fill}

    Public Sub New()
        MyBase.New()
        Me.Size = New Size(300, 24)
        Me.Controls.Add(cbPrinter)
        Me.Controls.Add(New Label With {.Text = "Imprimante :", .Dock = DockStyle.Left, .AutoSize = True, .TextAlign = ContentAlignment.MiddleLeft})
        For Each printerName As String In PrinterSettings.InstalledPrinters
            cbPrinter.Items.Add(printerName)
        Next
        If cbPrinter.Items.Count <> 0 Then cbPrinter.SelectedItem = New PrinterSettings().PrinterName
    End Sub

    Public Sub SetPrinter()
        If cbPrinter.SelectedItem IsNot Nothing Then cPrinter.nextPrinterName = CStr(cbPrinter.SelectedItem)
    End Sub
End Class
