' Holds deferred sales in a C1 dataset and its view sorted by id, then sends them to the database.
' The constructor loads rows from VentesDiff.xml in the Data folder through Utils.ReadCryptedXML,
' or fills the dataset when that file is missing. SaveToDB runs the AddVenteDiff procedure once
' per row. Dispose releases the view and then the dataset, and only acts on its first call.
Imports Syvoza.slConnect
Imports Syvoza.slBase

Public Class cVenteDiffOld : Implements IDisposable
#Region "IDisposable Support"
    Private disposed As Boolean
    ''' <summary>
    ''' The view is disposed before the dataset it is bound to, and both fields are set to Nothing.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposed Then
            If disposing Then
                ' Libérer les autre objets
                If dvVenteDiff IsNot Nothing Then dvVenteDiff.Dispose() : dvVenteDiff = Nothing
                If DSVenteDiff IsNot Nothing Then DSVenteDiff.Dispose() : DSVenteDiff = Nothing
            End If
        End If
        ' Libérez ici vos propres objets
        Me.disposed = True
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    Dim vdfileName As String = Application.StartupPath & "\Data\VentesDiff.xml"

    Dim DSVenteDiff As C1.Data.C1DataSet
    Dim dvVenteDiff As C1.Data.C1DataView

    Public Sub New()
        DSVenteDiff = New C1.Data.C1DataSet
        With DSVenteDiff
            .DataLibrary = "slDataLibrary"
            .DataSetDef = "_DSVenteDiff"
            .FillOnRequest = False
            .SchemaClassName = "Syvoza.slDataLibrary.DataClass"
        End With
        dvVenteDiff = New C1.Data.C1DataView
        With dvVenteDiff
            .DataSet = DSVenteDiff
            .Sort = "id"
            .TableViewName = "_VenteDiff"
        End With

        ' A missing file is not an error here: the dataset is filled instead.
        If System.IO.File.Exists(vdfileName) Then
            Syvoza.slCommun.Utils.ReadCryptedXML(DSVenteDiff, vdfileName)
        Else
            DSVenteDiff.Fill()
        End If
    End Sub

    Public Sub SaveToDB()
        Dim lastDate As String = ""
        Dim sIdx As Integer

        Dim pVenteDiff As cProcExec = Nothing
        Try
            pVenteDiff = New cProcExec("AddVenteDiff")
            ' The id parameter is InputOutput.
            pVenteDiff.AddParam("id", 0, ParameterDirection.InputOutput)
            pVenteDiff.AddParam("idMag", slBase.defs.MyPoste.IdMag)
            pVenteDiff.AddParam("dateVente", Now)
            pVenteDiff.AddParam("nomVendeur", "")
            pVenteDiff.AddParam("idVendeur", 0)
            pVenteDiff.AddParam("nomClient", "")

            pVenteDiff.AddParam("idArt", 0L)
            pVenteDiff.AddParam("qte", 0)
            pVenteDiff.AddParam("pv", 0D)
            pVenteDiff.AddParam("skipStock", 1)

            With dvVenteDiff
                ' Rows are read in the view's id order, not date order.
                For sIdx = 0 To .Count - 1
                    ' A change of dateVente starts a new header by resetting id and the seller and
                    ' client fields. Rows with the same date reuse whatever id the parameter holds
                    ' after the previous Exec. With dates A, A, B, the header is reset at rows 0
                    ' and 2. If rows with the same date are not next to each other, a second
                    ' header is started for that date.
                    If lastDate <> CStr(.Item(sIdx)("dateVente")) Then
                        lastDate = CStr(.Item(sIdx)("dateVente"))
                        pVenteDiff.ChangeParamValue("id", 0)
                        pVenteDiff.ChangeParamValue("dateVente", CDate(lastDate))
                        pVenteDiff.ChangeParamValue("nomVendeur", CStr(.Item(sIdx)("vendeurStr")))
                        pVenteDiff.ChangeParamValue("idVendeur", CInt(.Item(sIdx)("vendeurId")))
                        pVenteDiff.ChangeParamValue("nomClient", CStr(.Item(sIdx)("nomClient")))
                    End If
                    pVenteDiff.ChangeParamValue("idArt", CLng(.Item(sIdx)("codeB")))
                    pVenteDiff.ChangeParamValue("qte", CInt(.Item(sIdx)("qte")))
                    pVenteDiff.ChangeParamValue("pv", CDbl(.Item(sIdx)("pVendu")))
                    pVenteDiff.Exec()
                Next
            End With
        Finally
            ' Finally disposes the procedure even if a conversion or Exec throws partway through
            ' the loop. Rows already executed are not undone.
            If pVenteDiff IsNot Nothing Then pVenteDiff.Dispose() : pVenteDiff = Nothing
        End Try
    End Sub


End Class
