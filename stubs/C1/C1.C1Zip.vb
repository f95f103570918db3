' Stand-in for ComponentOne's C1.C1Zip, written from the callers in this code base: only the
' members they use. It hands on to System.IO.Compression: a C1ZipFile opens a zip archive, its
' Entries finds an entry by name and extracts it to a file.
Imports System.IO
Imports System.IO.Compression

Namespace C1.C1Zip

	''' <summary>An entry of a zip file.</summary>
	Public Class C1ZipEntry
		Friend ReadOnly Entry As ZipArchiveEntry

		Friend Sub New(ByVal entry As ZipArchiveEntry)
			Me.Entry = entry
		End Sub

		Public ReadOnly Property FileName() As String
			Get
				Return Entry.FullName
			End Get
		End Property
	End Class

	''' <summary>The entries of an open zip file.</summary>
	Public Class C1ZipEntryCollection
		Private ReadOnly _zip As C1ZipFile

		Friend Sub New(ByVal zip As C1ZipFile)
			_zip = zip
		End Sub

		''' <summary>The entry of that name (case ignored), or Nothing.</summary>
		Default Public ReadOnly Property Item(ByVal name As String) As C1ZipEntry
			Get
				Dim e As ZipArchiveEntry = Find(name)
				Return If(e Is Nothing, Nothing, New C1ZipEntry(e))
			End Get
		End Property

		Public ReadOnly Property Count() As Integer
			Get
				Return _zip.Archive.Entries.Count
			End Get
		End Property

		Private Function Find(ByVal name As String) As ZipArchiveEntry
			If _zip.Archive Is Nothing Then Throw New InvalidOperationException("Aucun fichier zip ouvert.")
			For Each e As ZipArchiveEntry In _zip.Archive.Entries
				If String.Equals(e.FullName.Replace("\"c, "/"c), name.Replace("\"c, "/"c), StringComparison.OrdinalIgnoreCase) Then Return e
			Next
			Return Nothing
		End Function

		''' <summary>Writes the entry to the destination file, replacing it.</summary>
		Public Sub Extract(ByVal name As String, ByVal destination As String)
			Dim e As ZipArchiveEntry = Find(name)
			If e Is Nothing Then Throw New FileNotFoundException("Entrée introuvable dans le fichier zip: " & name, name)
			e.ExtractToFile(destination, True)
		End Sub
	End Class

	''' <summary>A zip file, opened for reading its entries.</summary>
	Public Class C1ZipFile
		Implements IDisposable

		Friend Archive As ZipArchive
		Private ReadOnly _entries As C1ZipEntryCollection

		Public Sub New()
			_entries = New C1ZipEntryCollection(Me)
		End Sub

		Public ReadOnly Property Entries() As C1ZipEntryCollection
			Get
				Return _entries
			End Get
		End Property

		Public Sub Open(ByVal fileName As String)
			Close()
			Archive = ZipFile.OpenRead(fileName)
		End Sub

		Public Sub Close()
			If Archive IsNot Nothing Then Archive.Dispose()
			Archive = Nothing
		End Sub

		Public Sub Dispose() Implements IDisposable.Dispose
			Close()
		End Sub
	End Class

End Namespace
