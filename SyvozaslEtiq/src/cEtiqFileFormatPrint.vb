Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports C1.Data
Imports Syvoza.slTools
Imports Syvoza.slCommun
Imports Syvoza.slBase.defs

''' <summary>
''' Prints the product labels of the print list through a label file format instead of the
''' designer: the format file (*.fab in the Etiq folder) holds the printer commands of one label,
''' where each [field] stands for a field of the print list (EtiqPrintList), e.g. [nomMod] or [PV].
''' The format is filled once per copy of each label, and the whole is sent to the workstation's
''' label port: COMn with its settings, LPTn, or SCR to show it in a text editor.
''' </summary>
Public Class cEtiqFileFormatPrint

    Dim tr As CBaseTrace = CBaseTrace.GetTracePtr()
    Private formatText As String

    ''' <summary>
    ''' Reads the format file. Returns False, after a message, when there is none.
    ''' </summary>
    Public Function Initialize(ByVal fileName As String) As Boolean
        If fileName.Length = 0 OrElse Not File.Exists(fileName) Then
            SyvozaMessage.Show(String.Format(My.Resources.ErrorLeFormatDEtiquetteParDefautEstIntrouvable0, fileName, "Fichier"), _
                My.Resources.ErrorVeuillezEnSelectionnerUnAutre, My.Resources.TitleImpressionEtiquettes, _
                SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        formatText = File.ReadAllText(fileName, Encoding.Default)
        Return True
    End Function

    ''' <summary>
    ''' The commands of every label of the list: the format filled with each record, as many times
    ''' as its quantity. Amounts are written with two decimals and a point; a name in brackets that
    ''' is no field of the list is kept as it is.
    ''' </summary>
    Public Function GetPrintData(ByVal dv As C1DataView) As String
        Dim fields As DataColumnCollection = dv.DataTable.Fields
        Dim data As New StringBuilder
        For i As Integer = 0 To dv.Count - 1
            Dim row As C1DataRow = dv(i)
            Dim etiq As String = Regex.Replace(formatText, "\[(\w+)\]", _
                Function(m As Match) As String
                    If fields.IndexOf(m.Groups(1).Value) < 0 Then Return m.Value
                    Dim value As Object = row(m.Groups(1).Value)
                    If TypeOf value Is Decimal Then Return CDec(value).ToString("0.00", CultureInfo.InvariantCulture)
                    Return value.ToString()
                End Function)
            For n As Integer = 1 To CInt(row("quantite"))
                data.Append(etiq)
            Next
        Next
        Return data.ToString()
    End Function

    Public Sub StartPrint(ByVal showMagSelection As Boolean)
        tr.TraceFunctionEntry(False)
        If showMagSelection Then
            If Not gMagSelector.SelectMultiElem() Then
                tr.TraceFunctionExit()
                Return
            End If
        End If
        Using DS = New C1DataSet()
            DS.DataLibrary = "slDataLibrary"
            DS.DataSetDef = "DSEtiqPrint"
            DS.Locale = New CultureInfo("fr-FR")
            DS.Name = "DSEtiqPrint"
            DS.SchemaClassName = "Syvoza.slDataLibrary.DataClass"
            DS.FillOnRequest = False
            Using DV As New C1DataView
                DV.DataSet = DS
                DV.TableViewName = "EtiqPrintList"
                DV.Sort = GetEtiqListSort()
                DS.Fill()
                If DV.Count = 0 Then
                    SyvozaMessage.Show(My.Resources.TxtAucuneEtiquetteAImprimer, My.Resources.TitleImpressionEtiquettes, _
                        SyvozaMessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    Dim countEtiq As Integer
                    For i As Integer = 0 To DV.Count - 1
                        countEtiq += CInt(DV(i)("quantite"))
                    Next
                    If SyvozaMessage.Show(String.Format(My.Resources.TxtFormatConfirmezVousLeLancementDeLImpressionDe0Etiquettes, countEtiq), _
                            My.Resources.TitleImpressionEtiquettes, SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        ' The list is kept when the port could not be written.
                        If SendToPort(GetPrintData(DV), MyPoste.ProductEtiqFileFormatPort) Then
                            DeleteEtiqList(False)
                        End If
                    End If
                End If
            End Using
        End Using
        tr.TraceFunctionExit()
    End Sub

    ''' <summary>
    ''' COMn is opened with the workstation's port settings. LPTn is written through the system
    ''' copy, as for the ticket printer; SCR shows the commands in a text editor.
    ''' </summary>
    Private Function SendToPort(ByVal data As String, ByVal portName As String) As Boolean
        Dim port As String = portName.ToUpper().Trim()
        Try
            If port.StartsWith("COM") Then
                Dim config As New cCOMPortConfig(MyPoste.ProductEtiqFileFormatPortConfig)
                Using com As IO.Ports.SerialPort = My.Computer.Ports.OpenSerialPort(port)
                    com.BaudRate = config.BaudRate
                    com.DataBits = config.DataBits
                    com.StopBits = config.StopBits
                    com.Parity = config.Parity
                    com.Handshake = config.Handshake
                    com.Encoding = Encoding.Default
                    com.Write(data)
                End Using
            Else
                Dim fileName As String = String.Format("{0}\etiq.tmp", Application.StartupPath)
                File.WriteAllText(fileName, data, Encoding.Default)
                If port.StartsWith("SCR") Then
                    Shell("notepad.exe " & fileName, AppWinStyle.NormalFocus, False, -1)
                ElseIf Regex.IsMatch(port, "^LPT\d+$") Then
                    Shell(String.Format("{0}\cmd.exe /c copy /b ""{1}"" {2}", Environment.GetFolderPath(Environment.SpecialFolder.System), fileName, port), AppWinStyle.Hide, True, -1)
                Else
                    Throw New ArgumentException("Nom de port invalide.")
                End If
            End If
            Return True
        Catch ex As Exception
            tr.TraceMsg(ex.Message, TraceLevel.Error)
            SyvozaMessage.Show(String.Format(My.Resources.ErrorErreurDImpressionSurLePort10VerifiezQueLImprimanteEst, vbCrLf, portName), _
                ex.Message, My.Resources.TitleErreurDImpression, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return False
        End Try
    End Function

End Class
