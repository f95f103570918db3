' Converts a text file, read either as fixed-width columns or split on separatorChar, record by
' record into semicolon-joined output files or into dictionaries. StartTransform gives the i-th
' field of each record to the i-th entry of itemList.Values, and that cItemDesc checks or converts
' it into its value field. It then calls a storage method by its name through CallByName. The
' storage methods look items up by the itemList keys listed in the format arrays, so every name in
' a format must be a key of itemList. inputFile, the flags and itemList must be set before any
' ProcessOutput call.
Imports Microsoft.VisualBasic.FileIO
Imports System.Text

Public Class cFileConverter
    Implements IDisposable

    Public inputIsFixedFormat As Boolean
    Public allowEmptyItems As Boolean
    Public separatorChar As String = ";"
    Public inputFile As String

    ''' <summary>
    ''' Each file-writing ProcessOutput creates these buffers anew, and StoreToFile1 or StoreToFile2
    ''' then adds one line per input record.
    ''' </summary>
    Private output1, output2 As StringBuilder
    ''' <summary>
    ''' The order in which Values enumerates these items fixes both the column widths and which
    ''' field goes to which item.
    ''' </summary>
    Public itemList As New Dictionary(Of String, cItemDesc)

#Region "IDisposable Support"
    Private disposedValue As Boolean ' Pour détecter les appels redondants


    ''' <summary>
    ''' Empties the buffers and itemList rather than releasing them, and later calls do nothing once
    ''' disposedValue is set.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                If Me.output1 IsNot Nothing Then
                    output1.Length = 0
                End If
                If Me.output2 IsNot Nothing Then
                    output2.Length = 0
                End If
                itemList.Clear()
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#End Region

    Public Sub ProcessOutput(ByVal fileName As String, ByVal format() As String)
        output1 = New StringBuilder
        ' The format array is wrapped in an Object array so the ParamArray takes it as one
        ' argument; passed bare, a String() would itself become args, with each name a separate
        ' argument.
        StartTransform("StoreToFile1", New Object() {format})
        ' Runs after StartTransform returns, so after a format error message the file holds the
        ' lines gathered so far, while an exception from an item ends the call before anything is
        ' written.
        My.Computer.FileSystem.WriteAllText(fileName, output1.ToString, False, System.Text.Encoding.Default)
    End Sub

    Public Sub ProcessOutput(ByVal fileName1 As String, ByVal format1() As String, ByVal fileName2 As String, ByVal format2() As String)
        output1 = New StringBuilder
        output2 = New StringBuilder
        ' Passing two arrays gives args two elements, which match the two parameters of
        ' StoreToFile2.
        StartTransform("StoreToFile2", format1, format2)
        My.Computer.FileSystem.WriteAllText(fileName1, output1.ToString, False, System.Text.Encoding.Default)
        My.Computer.FileSystem.WriteAllText(fileName2, output2.ToString, False, System.Text.Encoding.Default)
    End Sub

    ''' <summary>
    ''' Reached only through CallByName with the name given in ProcessOutput, so renaming it breaks
    ''' that string.
    ''' </summary>
    Public Sub StoreToFile1(ByVal format() As String)
        output1.AppendLine(GetLine(format))
    End Sub

    Public Sub StoreToFile2(ByVal format1() As String, ByVal format2() As String)
        output1.AppendLine(GetLine(format1))
        output2.AppendLine(GetLine(format2))
    End Sub

    ''' <summary>
    ''' Joins item values in format order with a fixed semicolon, whatever separatorChar is; for
    ''' values A and B it builds "A;B;", and the trim returns "A;B".
    ''' </summary>
    Private Function GetLine(ByVal format() As String) As String
        Dim r As String = ""
        For Each s As String In format
            r &= itemList(s).value & ";"
        Next
        Return r.TrimEnd(";"c)
    End Function

    Public Sub ProcessOutput(ByRef dict As Dictionary(Of String, String), format() As String)
        StartTransform("AddToDict", dict, format)
    End Sub

    ''' <summary>
    ''' With addToValueIfExists, a key read again adds its value to the stored one (AddToDict3).
    ''' </summary>
    Public addToValueIfExists As Boolean

    Public Sub ProcessOutput(ByRef dict As Dictionary(Of String, Decimal), format() As String)
        StartTransform("AddToDict3", dict, format)
    End Sub

    ''' <summary>
    ''' format(0) names the key item and format(1) the amount item. With records (X,2) then (X,3), X
    ''' ends at 5 when addToValueIfExists is set, otherwise at 3.
    ''' </summary>
    Public Sub AddToDict3(ByVal dict As Dictionary(Of String, Decimal), ByVal format() As String)
        Dim key As String = itemList(format(0)).value
        Dim v As Decimal = CDec(itemList(format(1)).value)
        If addToValueIfExists AndAlso dict.ContainsKey(key) Then v += dict(key)
        dict(key) = v
    End Sub

    Public Sub ProcessOutput(ByRef dict As Dictionary(Of Long, Integer), format() As String)
        StartTransform("AddToDict2", dict, format)
    End Sub

    Public Sub AddToDict(ByVal dict As Dictionary(Of String, String), ByVal format() As String)
        dict(itemList(format(0)).value) = itemList(format(1)).value
    End Sub

    Public Sub AddToDict2(ByVal dict As Dictionary(Of Long, Integer), ByVal format() As String)
        ' CLng and CInt throw on text that is not a number within their range.
        dict(CLng(itemList(format(0)).value)) = CInt(itemList(format(1)).value)
    End Sub

    ''' <summary>
    ''' lineStorageFunction must name a method of this class whose parameters match args.
    ''' </summary>
    Private Sub StartTransform(ByVal lineStorageFunction As String, ByVal ParamArray args() As Object)
        Dim sarr() As String
        Dim lineCount As Integer
        Dim i As Integer
        Using parser As New TextFieldParser(inputFile)
            If inputIsFixedFormat Then
                parser.TextFieldType = FieldType.FixedWidth
                ' Widths are read in the same Values order used below to hand out fields, which
                ' keeps columns and items aligned.
                Dim flds(itemList.Count - 1) As Integer
                i = 0
                For Each det As cItemDesc In itemList.Values
                    flds(i) = det.width
                    i += 1
                Next
                parser.SetFieldWidths(flds)
            Else
                parser.TextFieldType = FieldType.Delimited
                parser.SetDelimiters(separatorChar)
            End If
            ' Trimming happens before the empty-item check, so a field made only of spaces counts
            ' as empty.
            parser.TrimWhiteSpace = True

            Dim v As String
            While Not parser.EndOfData
                Try
                    lineCount += 1
                    sarr = parser.ReadFields()
                Catch ex As MalformedLineException
                    MessageBox.Show(String.Format("Erreur de format dans le fichier {0}, ligne {1}: {2}", inputFile, lineCount, ex.Message), "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' Return leaves the Using block, so the parser is closed, and the records
                    ' already stored stay in the buffers or the dictionary.
                    Return
                End Try

                ' Contrôler que la ligne ne contient pas des items vides
                If Not Me.allowEmptyItems Then
                    If Me.inputIsFixedFormat Then
                        For i = 0 To parser.FieldWidths.Length - 1
                            If sarr(i).Length = 0 Then
                                MessageBox.Show(String.Format("La ligne {0} contient un élement vide", lineCount), "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Return
                            End If
                        Next
                    Else
                        For Each v In sarr
                            If v.Length = 0 Then
                                MessageBox.Show(String.Format("La ligne {0} contient un élement vide", lineCount), "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Return
                            End If
                        Next
                    End If
                End If

                ' Fields go to items by position: a record with fewer fields than items fails on
                ' sarr(i), and extra fields are ignored. Exceptions from ProcessValue are not
                ' caught here and end the whole transform.
                i = 0
                For Each det As cItemDesc In Me.itemList.Values
                    det.ProcessValue(sarr(i))
                    i += 1
                Next

                ' Runs only after every item has taken its value from this record, so the storage
                ' method reads one record's values.
                CallByName(Me, lineStorageFunction, CallType.Method, args)
            End While
        End Using
    End Sub

End Class

Public Class cItemDesc
    Public width As Integer = 0
    Public value As String
    Public type As ItemTypes

    Public Sub New(ByVal type As ItemTypes)
        Me.type = type
    End Sub

    Public Sub New(ByVal width As Integer, ByVal type As ItemTypes)
        Me.width = width
        Me.type = type
    End Sub

    ''' <summary>
    ''' value is reset first, so a failed conversion leaves it Nothing instead of the previous
    ''' record's value.
    ''' </summary>
    Public Overridable Sub ProcessValue(ByVal input As String)
        value = Nothing
        Select Case type
            Case ItemTypes.tstring
                value = input
            Case ItemTypes.tint
                Dim i As Integer
                ' For the integer, long and decimal types the text is only checked, and value
                ' keeps it as read.
                If Integer.TryParse(input, i) Then
                    value = input
                Else
                    Throw New Exception(input & " ne peut être converti en un nombre entier")
                End If
            Case ItemTypes.tlong
                Dim l As Long
                If Long.TryParse(input, l) Then
                    value = input
                Else
                    Throw New Exception(input & " ne peut être converti en un nombre entier long")
                End If
            Case ItemTypes.tmoney
                Dim d As Double
                If Double.TryParse(input, d) Then
                    value = input
                Else
                    Throw New Exception(input & " ne peut être converti en un nombre décimal")
                End If
            Case ItemTypes.tmoneyCent
                Dim d As Integer
                ' The input is a whole count of hundredths: "1234" becomes 12.34, which CStr
                ' writes in the current culture's format.
                If Integer.TryParse(input, d) Then
                    value = CStr(d / 100)
                Else
                    Throw New Exception(input & " ne peut être converti en un nombre décimal.")
                End If
            ' Other types, unused and tdict among them, are handled only by subclasses that
            ' override this method.
            Case Else
                Throw New Exception("Type non supporté " & Me.type.ToString)
        End Select
    End Sub
End Class

''' <summary>
''' Holds the place of a column that is read, and counted in the fixed widths, but whose text is
''' ignored.
''' </summary>
Public Class cItemDescEmpty
    Inherits cItemDesc

    Public Sub New()
        MyBase.New(ItemTypes.unused)
    End Sub

    Public Sub New(ByVal width As Integer)
        MyBase.New(width, ItemTypes.unused)
    End Sub

    Public Overrides Sub ProcessValue(ByVal input As String)
    End Sub
End Class


''' <summary>
''' Translates each input code into the value mapped to it in a two-column, semicolon-separated file
''' loaded at construction.
''' </summary>
Public Class cItemDescDict
    Inherits cItemDesc

    Public keyIsInteger As Boolean = False
    Private elems As New Dictionary(Of String, String)

    Public Sub New(ByVal fileName As String)
        Me.New(0, fileName)
    End Sub

    Public Sub New(ByVal width As Integer, ByVal fileName As String)
        MyBase.New(width, ItemTypes.tdict)
        Me.Load(fileName)
    End Sub

    Public Overrides Sub ProcessValue(ByVal input As String)
        If Me.elems.ContainsKey(input) Then
            value = Me.elems(input)
        Else
            value = Nothing
            Throw New Exception("Cette valeur n'a pas de correspondance: " & input)
        End If
    End Sub

    ''' <summary>
    ''' Gathers problems in one frmExtendedMessage instead of stopping at the first. Malformed lines
    ''' are skipped, and a repeated code keeps its first value, with a warning only when the new
    ''' value differs.
    ''' </summary>
    Private Function Load(ByVal fileName As String) As Boolean
        If Not My.Computer.FileSystem.FileExists(fileName) Then
            Throw New Exception("Le fichier " & fileName & " n'existe pas.")
        End If

        Using parser As New TextFieldParser(fileName)
            parser.Delimiters = New String() {";"}
            parser.TextFieldType = FieldType.Delimited
            parser.TrimWhiteSpace = True
            Dim arr() As String
            Dim s As String
            Dim lineCount As Integer
            Dim dlg As New frmExtendedMessage

            Try
                While Not parser.EndOfData
                    Try
                        lineCount += 1
                        arr = parser.ReadFields()
                    Catch ex As MalformedLineException
                        dlg.AddLineFormat(0, "Fichier {2}: Erreur de format, ligne {0}: {1}", lineCount, ex.Message, fileName)
                        Continue While
                    End Try
                    If arr.Length <> 2 Then
                        dlg.AddLineFormat(0, "Fichier {2}: La ligne {0} contient {1} élements au lieu de 2 attendus", lineCount, arr.Length, fileName)
                    ElseIf arr(0).Trim.Length = 0 OrElse arr(1).Trim.Length = 0 Then
                        dlg.AddLineFormat(0, "Fichier {1}: La ligne {0} contient un élement vide", lineCount, fileName)
                    Else
                        s = arr(0)
                        If Me.keyIsInteger AndAlso Not Integer.TryParse(s, Nothing) Then
                            dlg.AddLineFormat(0, "Fichier {1}: La ligne {0} contient un code invalide", lineCount, fileName)
                        ElseIf Me.elems.ContainsKey(s) Then
                            If Me.elems(s) <> arr(1) Then
                                dlg.AddLineFormat(frmExtendedMessage.MessageLevel.Attention, "Fichier {1}, ligne {0} ignorée: le code {2} correspond déjà à une autre valeur: {3}", lineCount, fileName, s, Me.elems(s))
                            End If
                        Else
                            Me.elems.Add(s, arr(1))
                        End If
                    End If
                End While
                ' Fatal messages are shown and then always end construction with an exception.
                ' Otherwise the user can go on with OK or stop it with Cancel.
                If dlg.HasMessage Then
                    If dlg.HasFatal Then
                        dlg.ShowDialog("Erreurs de lecture", "Voici les erreur trouvées dans le fichier " & fileName & ".")
                        Throw New Exception("On ne devrait pas voir ce message !")
                    Else
                        dlg.AllowCancel = True
                        If dlg.ShowDialog("Erreurs de lecture", "Voici les erreur trouvées dans le fichier " & fileName & ". Vous pouvez continuer l'opération en appuyant sur OK") = DialogResult.Cancel Then
                            Throw New Exception("On ne devrait pas voir ce message !")
                        End If
                    End If
                End If
            Finally
                If dlg IsNot Nothing Then dlg.Dispose()
            End Try
        End Using

        Return True
    End Function
End Class
