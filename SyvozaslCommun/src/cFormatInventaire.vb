' Describes how inventory text files are laid out and reads and writes their lines. A line is
' either fixed-width columns or fields split by one character. Initialize parses a pipe-separated
' description into the shared fields. Code, Qte, Price and FormatLine then rely on those fields,
' so Initialize must run first. Format rebuilds the description in its seven-field form.
' ExportTable loads the station's description, or else the global one, asks for a target file and
' writes one formatted line per table entry.
Imports System.Text
Imports Syvoza.slTools
Imports Syvoza.slBase

Public Class cFormatInventaire
    Implements IDisposable

    Private disposed As Boolean

    Public Enum formatType As Byte
        fixedSize
        separator
    End Enum

    Friend formatInvent As cFormatInventaire.formatType
    Friend fileMask As String
    Friend sepChar As Char
    ''' <summary>
    ''' Positions are 1-based column numbers and sizes are character counts. They are used only by
    ''' the fixed-width layout.
    ''' </summary>
    Friend posCode, sizeCode As Integer
    Friend posQte, sizeQte As Integer


    Public ReadOnly Property Format() As String
        Get
            ' Always emits seven fields. A legacy five-field description therefore comes back with
            ' a layout of 0 (fixedSize) and ';' appended, and Initialize reads it through the
            ' seven-field branch.
            Return String.Format("{0}|{1}|{2}|{3}|{4}|{5}|{6}", fileMask, posCode, sizeCode, posQte, sizeQte, CInt(formatInvent), sepChar)
        End Get
    End Property

    Public Sub Initialize(ByVal strInventaire As String)
        Dim strs() As String = strInventaire.Split("|"c)

        ' Five fields is the legacy form: mask, code position and size, quantity position and
        ' size. It implies fixed width.
        If strs.Length = 5 Then
            ' For backward compatibility
            formatInvent = formatType.fixedSize
            sepChar = ";"c
        ElseIf strs.Length = 7 Then
            ' The digit text converts through the enum's Byte base. For example
            ' "invent*|1|6|8|6|1|;" gives the separator layout with ';'.
            formatInvent = CType(strs(5), formatType)
            sepChar = CType(strs(6), Char)
        Else
            Throw New cTools.SyvozaException("Format de fichier d'inventaire incorrect")
        End If

        fileMask = strs(0)

        ' Non-numeric text in any of these fields makes CInt throw, which leaves the earlier
        ' assignments already made.
        posCode = CInt(strs(1))
        sizeCode = CInt(strs(2))
        posQte = CInt(strs(3))
        sizeQte = CInt(strs(4))
    End Sub

    ''' <summary>
    ''' Disposition protegeant de l'appel multiple de la destruction
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposed Then
        End If
        Me.disposed = True
    End Sub

    ''' <summary>
    ''' Destructeur
    ''' </summary>
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub


    Default Public ReadOnly Property Code(ByVal line As String) As String
        Get
            If Me.formatInvent = formatType.fixedSize Then
                ' Substring takes a 0-based start, hence the minus one. With posCode 1 and
                ' sizeCode 6 it reads characters 0 to 5. A line shorter than that throws.
                Return line.Substring(posCode - 1, sizeCode).Trim
            Else
                Return cTools.SubstringBeforeFirst(line, Me.sepChar).Trim
            End If
        End Get
    End Property


    Public ReadOnly Property Qte(ByVal line As String) As Integer
        Get
            If Me.formatInvent = formatType.fixedSize Then
                ' Val skips blanks, stops at the first character it cannot read and yields 0 for
                ' blank text. CInt then rounds half to even, so "2.5" gives 2.
                Return CInt(Val(line.Substring(posQte - 1, sizeQte)))
            Else
                Return CInt(Val(cTools.SubstringAfterFirst(line, Me.sepChar)))
            End If
        End Get
    End Property


    ''' <summary>
    ''' A line may carry a price after the quantity: a third field in the separator layout, the
    ''' rest of the line in the fixed-width one. "." or "," may mark the decimals.
    ''' </summary>
    Public ReadOnly Property HasPrice(ByVal line As String) As Boolean
        Get
            Return PriceField(line).Length <> 0
        End Get
    End Property

    Public ReadOnly Property Price(ByVal line As String) As Double
        Get
            ' Val accepts only '.' as the decimal mark. "12,50" alone would give 12; after the
            ' replace it gives 12.5. No price gives 0.
            Return Val(PriceField(line).Replace(","c, "."c))
        End Get
    End Property

    Private Function PriceField(ByVal line As String) As String
        If Me.formatInvent = formatType.fixedSize Then
            ' The price starts right after the quantity field. With posQte 8 and sizeQte 6 it
            ' starts at index 13, so a line of 13 characters or fewer has none.
            If line.Length <= posQte - 1 + sizeQte Then Return ""
            Return line.Substring(posQte - 1 + sizeQte).Trim
        End If
        ' Only the third field counts; any further fields are ignored.
        Dim fields() As String = line.Split(Me.sepChar)
        If fields.Length < 3 Then Return ""
        Return fields(2).Trim
    End Function

    Public Function FormatLine(ByVal code As Long, ByVal qte As Integer) As String
        Dim sb As New StringBuilder

        If Me.formatInvent = formatType.fixedSize Then
            ' Builds a composite format string rather than the text itself. posCode 1, sizeCode 6,
            ' posQte 8, sizeQte 6 give "{0:000000} {1:000000}", so code 123 and quantity 4 become
            ' "000123 000004".
            For i As Integer = 1 To posCode - 1
                sb.Append(" ")
            Next

            sb.Append("{0:")
            For i As Integer = posCode To (posCode + sizeCode - 1)
                sb.Append("0")
            Next
            sb.Append("}")

            ' If the quantity column starts inside the code field, this loop runs zero times and
            ' the fields abut.
            For i As Integer = (posCode + sizeCode) To (posQte - 1)
                sb.Append(" ")
            Next

            sb.Append("{1:")
            For i As Integer = posQte To (posQte + sizeQte - 1)
                sb.Append("0")
            Next
            sb.Append("}")
        Else
            ' The separator layout is unpadded, for example "123;4".
            sb.Append("{0}")
            sb.Append(Me.sepChar)
            sb.Append("{1}")
        End If

        ' A value with more digits than its size widens the line and shifts every later column.
        Return String.Format(sb.ToString, code, qte)
    End Function

    Public Function OpenFile() As String
        Using fd As New OpenFileDialog
            fd.InitialDirectory = Application.StartupPath
            fd.Title = "Selection du fichier"
            fd.RestoreDirectory = True

            If Me.fileMask.Length <> 0 Then
                fd.DefaultExt = Me.fileMask
                fd.Filter = "Masque prédéfini (" + Me.fileMask + ")|" + Me.fileMask + "|Tous les fichiers|*.*"

                ' A mask holding no '*' or '\' that names an existing file relative to the current
                ' directory is preselected.
                If Me.fileMask.IndexOfAny("*\".ToCharArray) < 0 AndAlso IO.File.Exists(Me.fileMask) Then
                    fd.FileName = Me.fileMask
                End If
            End If

            If fd.ShowDialog = Windows.Forms.DialogResult.OK Then
                Return fd.FileName
            Else
                Return Nothing
            End If
        End Using
    End Function

    Public Function SelectSaveFile() As String
        Using fd As New SaveFileDialog
            fd.InitialDirectory = Application.StartupPath
            fd.Filter = "Masque prédéfini (" + Me.fileMask + ")|" + Me.fileMask + "|Tous les fichiers|*.*"
            fd.Title = "Sélection du fichier d'exportation"
            If Me.fileMask.IndexOfAny("*\".ToCharArray) < 0 AndAlso IO.File.Exists(Me.fileMask) Then
                fd.FileName = Me.fileMask
            End If

            If fd.ShowDialog = Windows.Forms.DialogResult.OK Then
                Return fd.FileName
            Else
                Return Nothing
            End If
        End Using
    End Function

    Public Sub ExportTable(ByVal artTable As SortedList)
        ' An empty table returns before the format is loaded or any dialog is shown.
        If artTable.Count = 0 Then Exit Sub

        Dim line As String
        ' Reloads the format on every export, replacing whatever Initialize loaded before.
        If MyPoste.FormatInventaire = "" Then
            Me.Initialize(gGlobalOptions.FormatInventaire)
        Else
            Me.Initialize(MyPoste.FormatInventaire)
        End If
        Dim answer As String = Me.SelectSaveFile

        If answer Is Nothing Then Exit Sub

        Try
            Using sw As New IO.StreamWriter(answer, False)
                ' SortedList yields its keys in sorted order, so the file lists codes ascending.
                ' Keys convert to Long and values go through CInt.
                For Each c As Long In artTable.Keys
                    line = Me.FormatLine(c, CInt(artTable.Item(c)))
                    sw.WriteLine(line)
                Next
            End Using
        Catch ex As Exception
            ' Any open or write error lands here. Lines already written before the failure stay in
            ' the file.
            SyvozaMessage.Show("Erreur d'ecriture du fichier. Vérifiez que le fichier n'est pas ouvert dans une autre application.", ex.Message, "Exportation", SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
