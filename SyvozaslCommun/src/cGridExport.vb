''' <summary>
''' Exports a C1FlexGrid to a file through the inherited grid printer, on a portrait page with 10 mm
''' margins, while a status window is shown.
''' </summary>
Public Class cGridExport

    Inherits cGridPrinter

    Public Sub New()
        MyBase.New()
    End Sub

#Region "Override"

    Protected Overrides Sub PrinterLoadPrintDefaults()

        MyBase.PrinterLoadPrintDefaults()

        With Me.printDoc

            .DefaultUnit = C1.C1Preview.UnitTypeEnum.Mm
            .DisableUserReflow = True
            .DocumentInfo.Title = "Impression Détail II"
            With .PageLayout.PageSettings
                .TopMargin = New C1.C1Preview.Unit("10mm")
                .BottomMargin = New C1.C1Preview.Unit("10mm")
                .LeftMargin = New C1.C1Preview.Unit("10mm")
                .RightMargin = New C1.C1Preview.Unit("10mm")
                .Landscape = False
            End With

        End With

    End Sub

#End Region

    Public Sub ExportGrid(ByVal fg As C1.Win.C1FlexGrid.C1FlexGrid, ByVal fileName As String)

        ' If AddGrid or Export throws, Hide is skipped but Using still disposes the status window.
        Using frm As New slTools.frmStatus()
            frm.Show("Exportation en cours ...")
            Me.AddGrid(fg)
            Me.Export(fileName)
            frm.Hide()
        End Using
            
    End Sub

End Class
