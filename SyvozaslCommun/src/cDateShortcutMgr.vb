' Manages single-letter date-range shortcuts, keyed case-insensitively by their lower-case
' character in a sorted list. Initialize loads user shortcuts from the DateShortcuts configuration
' entry, then adds four built-in shortcuts flagged as default with empty dates, then builds a
' tooltip text listing them all. SaveShortcuts writes back only the non-default ones, each turned
' into a fixed-position string that StringToShortcut parses on the next load. AddShortcut and
' DeleteShortcut do not rebuild the tooltip; only Initialize, InitDefaultShortcuts and
' SaveShortcuts do.
Imports System.Text
Imports Syvoza.slConfigMgr
Imports System.Windows.Forms

Public Class cDateShortcutMgr

    ''' <summary>
    ''' One shortcut. Its start and end dates are kept as strings, and both are empty for built-in
    ''' shortcuts.
    ''' </summary>
    Private Class cDateShortcut
        Public key As String
        Public desc As String
        Public startDate As String
        Public endDate As String
        Public isDefault As Boolean
    End Class

    Private shortcutList As New SortedList
    Private ttString As New StringBuilder

    Public Sub New()

    End Sub

    Public Sub Initialize()
        Dim key As String

        ' à partir des paramètres système, lire les raccourcis date
        Dim htShortcuts As New Hashtable
        htShortcuts = CType(ConfigurationManager.Read("DateShortcuts"), Hashtable)

        If Not htShortcuts Is Nothing Then
            For Each mydic As DictionaryEntry In htShortcuts
                key = CType(mydic.Key, String).ToLower
                ' SortedList.Add throws on a duplicate key, for example two stored keys differing
                ' only in case, or a second call to Initialize.
                Me.shortcutList.Add(key, StringToShortcut(CType(mydic.Value, String)))
            Next
        End If

        ' ajouter les raccourcis date par défaut
        AddDefaultShortcuts()

        ' préparer la tooltip
        BuildToolTipString()
    End Sub

    Public Sub InitDefaultShortcuts()
        ' Adds back only built-in keys missing from the list, such as one removed by
        ' DeleteShortcut.
        AddDefaultShortcuts()
        BuildToolTipString()
    End Sub

    Public Sub SaveShortcuts()

        ' recharger les données
        Dim htShortcuts As New Hashtable
        Dim mydic As DictionaryEntry
        Dim ds As cDateShortcut

        Dim myenumerator As IDictionaryEnumerator = Me.shortcutList.GetEnumerator()

        While (myenumerator.MoveNext())
            mydic = CType(myenumerator.Current, DictionaryEntry)
            ds = CType(mydic.Value, cDateShortcut)
            ' Built-in shortcuts are never written, since Initialize recreates them.
            If Not ds.isDefault Then
                htShortcuts.Add(mydic.Key, ShortcutToString(ds))
            End If
        End While

        ' sauvegarder à travers le gestionnaire des paramètres système
        ConfigurationManager.Write("DateShortcuts", htShortcuts)

        ' reconstruire la tooltip
        BuildToolTipString()

    End Sub

    Public Function IsValid(ByVal key As Char) As Boolean
        ' The key is lower-cased first, so 'A' and 'a' both match.
        If Me.shortcutList.Contains(key.ToString.ToLower) Then
            Return True
        End If
        Return False
    End Function

    Private Shared Function ShortcutToString(ByVal ds As cDateShortcut) As String
        ' Produces key_start_end_desc. StringToShortcut reads this back correctly only when both
        ' dates are exactly 10 characters long.
        Return ds.key & "_" & ds.startDate & "_" & ds.endDate & "_" & ds.desc
    End Function

    Private Shared Function StringToShortcut(ByVal value As String) As cDateShortcut
        Dim ds As New cDateShortcut
        ' Reads fixed positions: the key at index 0, the start date at 2 to 11, the end date at 13
        ' to 22 and the description from 24, with separators at 1, 12 and 23. A value shorter than
        ' 24 characters makes Substring throw.
        ds.key = value.Chars(0).ToString.ToLower
        ds.startDate = value.Substring(2, 10)
        ds.endDate = value.Substring(13, 10)
        ds.isDefault = False
        ds.desc = value.Substring(24)
        Return ds
    End Function

    Public Function GetShortcutFullDesc(ByVal key As Char) As String
        If Not Me.shortcutList.Contains(key.ToString.ToLower) Then
            Return Nothing
        End If

        Dim ds As cDateShortcut = CType(Me.shortcutList(key.ToString.ToLower), cDateShortcut)
        ' Puts the description on the first line, then the start and end dates. For a built-in
        ' shortcut the date parts are empty.
        Return String.Format( _
        "{1}{0}Date de début: {2}{0}Date de fin: {3}" _
        , ControlChars.NewLine _
        , ds.desc _
        , ds.startDate _
        , ds.endDate _
        )

    End Function

    Public Function IsDefault(ByVal key As Char) As Boolean
        If Not Me.shortcutList.Contains(key.ToString.ToLower) Then
            Return False
        End If

        Return CType(Me.shortcutList(key.ToString.ToLower), cDateShortcut).isDefault

    End Function

    Public Function GetStartDate(ByVal key As Char) As Date
        If Not Me.shortcutList.Contains(key.ToString.ToLower) Then
            ' In a Date function, Nothing is Date.MinValue. Unknown keys and built-in shortcuts
            ' both return it, so only IsValid or IsDefault tell them apart.
            Return Nothing
        End If

        Dim ds As cDateShortcut = CType(Me.shortcutList(key.ToString.ToLower), cDateShortcut)
        If ds.isDefault Then
            Return Nothing
        Else
            ' Date.Parse uses the current culture and throws if the stored text is not a date.
            Return Date.Parse(ds.startDate)
        End If

    End Function

    Public Function GetEndDate(ByVal key As Char) As Date
        If Not Me.shortcutList.Contains(key.ToString.ToLower) Then
            Return Nothing
        End If

        Dim ds As cDateShortcut = CType(Me.shortcutList(key.ToString.ToLower), cDateShortcut)
        If ds.isDefault Then
            Return Nothing
        Else
            Return Date.Parse(ds.endDate)
        End If

    End Function

    Public ReadOnly Property ToolTipString() As String
        Get
            Return Me.ttString.ToString
        End Get
    End Property

    Private Sub BuildToolTipString()

        Dim str As cDateShortcut
        Dim key As String

        ' Clears the previous text so that rebuilding does not append a second copy.
        Me.ttString.Length = 0

        Me.ttString.AppendLine(My.Resources.TitleRaccourcisDisponibles)

        For Each key In Me.shortcutList.Keys
            str = CType(Me.shortcutList(key), cDateShortcut)

            If str.isDefault Then
                ' Marks built-in shortcuts, and the two spaces keep user entries aligned with
                ' them.
                Me.ttString.Append("* ")
            Else
                Me.ttString.Append("  ")
            End If

            Me.ttString.AppendLine(str.key + ": " + str.desc)

        Next

    End Sub

    Public Function AddShortcut(ByVal key As Char, ByVal desc As String, ByVal fromDate As String, ByVal toDate As String) As Boolean
        Return AddShortcut(key, desc, fromDate, toDate, False)
    End Function

    Public Function AddShortcut(ByVal key As Char, ByVal desc As String, ByVal fromDate As String, ByVal toDate As String, ByVal isDefault As Boolean) As Boolean

        Dim ds As New cDateShortcut

        ' Returns False and leaves the existing shortcut unchanged. Dates are not checked here, so
        ' their length only matters when saved and reloaded.
        If Me.shortcutList.Contains(key.ToString.ToLower) Then
            Return False
        End If

        ds.key = key.ToString.ToLower
        ds.desc = desc
        ds.isDefault = isDefault
        ds.startDate = fromDate
        ds.endDate = toDate

        Me.shortcutList.Add(key.ToString.ToLower, ds)

        Return True

    End Function

    Public Sub DeleteShortcut(ByVal key As Char)

        ' Removing an absent key does nothing, and a built-in key can be removed too.
        Me.shortcutList.Remove(key.ToString.ToLower)

    End Sub

    Private Sub AddDefaultShortcuts()
        ' AddShortcut skips a key already taken, so a user shortcut loaded under a, m, s or j
        ' replaces the built-in one.
        AddShortcut("a"c, My.Resources.TxtDatesAnneeEnCours, "", "", True)
        AddShortcut("m"c, My.Resources.TxtDatesMoisEnCours, "", "", True)
        AddShortcut("s"c, My.Resources.TxtDatesSemaineEnCours, "", "", True)
        AddShortcut("j"c, My.Resources.TxtDatesAujourdHui, "", "", True)
    End Sub

    Public ReadOnly Property ShortcutStringList() As String
        Get
            Dim sb As New StringBuilder
            ' Keys come out in sorted order, so with only the built-in shortcuts the result is
            ' "ajms".
            For Each key As String In Me.shortcutList.Keys
                sb.Append(key)
            Next
            Return sb.ToString
        End Get
    End Property
End Class
