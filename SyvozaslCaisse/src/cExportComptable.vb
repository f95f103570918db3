' Writes the accounting entries of till days to a text file under the Compta folder of the
' application directory. For each day it loads the figures, then builds sales lines, credit-note
' lines and bank lines through COptCompta. The line counter is carried from one day to the next,
' so numbering keeps rising across days. Days that are not closed add a message to an error list,
' and if that list is not empty when the export ends, no file is written and the errors are shown.
' The list overload picks a file name that does not overwrite, while the single-day overload
' always writes a .txt file and replaces any existing one.
Imports System.Text
Imports Syvoza.slCommun
Imports Syvoza.slTools

Friend Class cExportComptable : Implements IDisposable
    Private disposed As Boolean = False
    ''' <summary>
    ''' Next accounting line number handed to COptCompta. It starts at 10000 and is updated from
    ''' LastLine after each day, so it keeps rising across all days exported by one instance.
    ''' </summary>
    Private codeLigne As Integer = 10000

    Private ReadOnly _comptaDir As String = Application.StartupPath & "\Compta\"
    ''' <summary>
    ''' Shared by every GetExportStr call made through this instance, and checked by each Export to
    ''' decide whether a file is written.
    ''' </summary>
    Private ReadOnly _errorList As New StringBuilder

    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposed Then
        End If
        disposed = True
    End Sub

    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' A single day in the list that is not closed blocks the whole file. The Efficience format
    ''' gets a NEUFTEX header line and a .pnm extension, while other formats get .txt.
    ''' </summary>
    Public Sub Export(ByVal lstCaisse As List(Of Integer), ByVal fileName As String)
        Dim sb As New StringBuilder

        If Not My.Computer.FileSystem.DirectoryExists(_comptaDir) Then
            My.Computer.FileSystem.CreateDirectory(_comptaDir)
        End If

        If gGlobalOptions.FormatExportComptable = COptCompta.ExportFormat.TypeEfficience Then
            sb.AppendLine("NEUFTEX")
        End If

        For Each cs As Integer In lstCaisse
            sb.Append(GetExportStr(cs))
        Next

        If Not _errorList.Length = 0 Then
            SyvozaMessage.Show("Des erreurs se sont produites durant l'exportation:", _errorList.ToString, "Erreurs d'exportation comptable", SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        ElseIf sb.Length = 0 Then
            SyvozaMessage.Show("Aucune information à exporter", "Exportation comptable")
            Exit Sub
        End If

        Dim ext As String = ""
        If Syvoza.slCommun.defs.gGlobalOptions.FormatExportComptable = COptCompta.ExportFormat.TypeEfficience Then
            ext = "pnm"
        Else
            ext = "txt"
        End If

        Dim selectedFile As String = $"{_comptaDir}{fileName}.{ext}"
        Dim i As Integer = 1

        ' Adds _1, _2 and so on until the name is free, e.g. an existing export.txt leads to
        ' export_1.txt.
        While My.Computer.FileSystem.FileExists(selectedFile)
            selectedFile = $"{_comptaDir}{fileName}_{i}.{ext}"
            i += 1
        End While

        My.Computer.FileSystem.WriteAllText(selectedFile, sb.ToString, False, System.Text.Encoding.Default)
        SyvozaMessage.Show("Le fichier suivant a été créé, il contient les informations comptables à importer dans votre logiciel de comptabilité:", selectedFile, "Exportation comptable", SyvozaMessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Public Sub Export(ByVal csInfo As cCaisseInfo, ByVal fileName As String)
        If Not My.Computer.FileSystem.DirectoryExists(_comptaDir) Then
            My.Computer.FileSystem.CreateDirectory(_comptaDir)
        End If

        Dim str As String = GetExportStr(csInfo)

        If Not _errorList.Length = 0 Then
            SyvozaMessage.Show("Des erreurs se sont produites durant l'exportation:", _errorList.ToString, "Erreurs d'exportation comptable", SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        ElseIf str.Length = 0 Then
            SyvozaMessage.Show("Aucune information à exporter", "Exportation comptable")
            Exit Sub
        End If

        Dim selectedFile As String = $"{_comptaDir}{fileName}.txt"

        My.Computer.FileSystem.WriteAllText(selectedFile, str, False, System.Text.Encoding.Default)
        SyvozaMessage.Show("Le fichier suivant a été créé, il contient les informations comptables à importer dans votre logiciel de comptabilité:", selectedFile, "Exportation comptable", SyvozaMessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Loads the full data of one till day and releases it once its export text is built.
    ''' </summary>
    Private Function GetExportStr(ByVal idCaisse As Integer) As String
        Dim str As String
        Using csInfo = New cCaisseInfo(idCaisse)
            csInfo.ProcessFullData()
            str = GetExportStr(csInfo)
        End Using
        Return str
    End Function

    ''' <summary>
    ''' Returns an empty string and records an error for a day that is not closed. Otherwise it
    ''' produces sales lines from the day's takings, then credit-note lines, then bank lines.
    ''' </summary>
    Private Function GetExportStr(ByVal csInfo As cCaisseInfo) As String
        Dim magName As String = gMagSelector.ElemName(csInfo.idMag)

        If Not csInfo.isClosed Then
            _errorList.AppendFormat("La caisse du {0:dd/MM/yyy} pour le magasin {1} n'est pas clôturée. Export non effectué", csInfo.dateCaisse, magName)
            _errorList.AppendLine()
            Return ""
        End If

        Dim sb As New StringBuilder
        Dim str As String
        Dim data As New Dictionary(Of String, Double)
        Dim optCompta As New COptCompta(csInfo.dateCaisse, csInfo.idMag, magName, codeLigne)

        ' Gestion des avoir
        Dim avAcEmis = csInfo.GetAvAcEmis
        Dim avAcUtils = csInfo.GetAvAcUtils
        Dim bonMairieUtils = csInfo.GetBonMairieUtils

        Dim montAVUtil, montBMUtil, montAVEmis, tva, montAvoirs, CA, CAHT, esp2 As Double

        ' Used credits (positive values) and bonMairieUtils add to the TTC turnover, and issued
        ' credits (negative values) subtract from it. The net is converted to HT with the base VAT
        ' rate, and the tax line is the difference. E.g. 30 used, -20 issued and 10 in
        ' bonMairieUtils add 20 to TTC; at a rate of 0.2 they add 20/1.2 ≈ 16.67 to HT through
        ' CV.CMoney.
        If gGlobalOptions.ExportComptaAvoirInCA Then
            montAVUtil = avAcUtils.Where(Function(f) f.Value > 0).Sum(Function(x) x.Value)
            montBMUtil = bonMairieUtils.Where(Function(f) f.Value > 0).Sum(Function(x) x.Value)
            montAVEmis = -avAcEmis.Where(Function(f) f.Value < 0).Sum(Function(x) x.Value)
            tva = gTVAMgr.GetBaseTVA
            montAvoirs = montAVUtil - montAVEmis + montBMUtil
            CA = csInfo.CATTC + montAvoirs
            CAHT = csInfo.CAHT + CV.CMoney(montAvoirs / (1 + tva))
            esp2 = CA - CAHT

            data.Add("ca", CA)
            data.Add("caht", CAHT)
            data("tva") = esp2
        Else
            data.Add("ca", csInfo.CATTC)
            data.Add("caht", csInfo.CAHT)
            data("tva") = csInfo.TVA
        End If

        ' With this option the cash line is net of expenses, e.g. 500 in cash and 80 in expenses
        ' give 420.
        If gGlobalOptions.ExportComptableDeduireDepensesDesEspeces Then
            data("esp") = csInfo.esp - csInfo.depenses
        Else
            data("esp") = csInfo.esp
        End If

        ' depenses99 gets its own line and dep holds the remaining expenses; cheques are likewise
        ' split into ch and the deferred part di.
        data("dep") = csInfo.depenses - csInfo.depenses99
        data("99dep") = csInfo.depenses99
        data("ch") = csInfo.chq - csInfo.chqDiff
        data("di") = csInfo.chqDiff

        ' Each card entry of hashCB becomes a line under its own key.
        For Each key As String In csInfo.hashCB.Keys
            data(key) = csInfo.hashCB(key)
        Next

        ' COptCompta may return nothing for a key, and then no line is written.
        For Each key As String In data.Keys
            str = optCompta.GetLigneComptableVente(key, data(key))

            If Not String.IsNullOrEmpty(str) Then
                sb.AppendLine(str)
            End If
        Next

        str = optCompta.GetLignesAvAc(avAcEmis, avAcUtils, bonMairieUtils)

        If Not String.IsNullOrEmpty(str) Then
            sb.Append(str)
        End If

        ' The bank pass reuses the dictionary: cash becomes the bank deposit amount, or is dropped
        ' when ExportComptableHideEspBQ is set, while cheques and cards repeat with the same
        ' values.
        data.Clear()
        If Not gGlobalOptions.ExportComptableHideEspBQ Then
            data("esp") = csInfo.RemiseBanqueEspeces
        End If
        data("ch") = csInfo.chq - csInfo.chqDiff
        data("di") = csInfo.chqDiff

        For Each key As String In csInfo.hashCB.Keys
            data(key) = csInfo.hashCB(key)
        Next

        For Each key As String In data.Keys
            str = optCompta.GetLigneComptableBanque(key, data(key))

            If Not String.IsNullOrEmpty(str) Then
                sb.Append(str)
            End If
        Next

        ' Carries the numbering forward to the next day of the same export.
        codeLigne = optCompta.LastLine()
        Return sb.ToString
    End Function
End Class
