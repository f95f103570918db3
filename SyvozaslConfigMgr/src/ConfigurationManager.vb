Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization

''' <summary>
''' Keeps the program's option objects (structures or classes with public fields, or a Hashtable)
''' under a key, in an XML file beside the program: "&lt;program&gt;Config.xml", and
''' "&lt;program&gt;DBConfig.xml" for the connection settings (key "DBConfig"). Each entry records the
''' concrete type of its value, so Read gives back an object of that type. A key never saved gives
''' a new object of the caller's options type named "cs" and the key (CBOpt gives csCBOpt), or
''' Nothing where the caller has none; a file that can't be read throws a ConfigurationErrorsException.
''' </summary>
Public NotInheritable Class ConfigurationManager
    Private Shared ReadOnly lockObj As New Object

    ''' <summary>
    ''' One Hashtable entry: the serializer records the type of primitive keys and values.
    ''' </summary>
    Public Class cEntry
        Public Key As Object
        Public Value As Object
    End Class

    Private Sub New()
    End Sub

    <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Public Shared Function Read(ByVal key As String) As Object
        Dim caller As Reflection.Assembly = Reflection.Assembly.GetCallingAssembly
        SyncLock lockObj
            Dim node As XmlElement = FindEntry(LoadDoc(FileFor(key)), key)
            If node Is Nothing Then
                For Each ct As Type In caller.GetTypes
                    If ct.Name = "cs" & key Then Return Activator.CreateInstance(ct)
                Next
                Return Nothing
            End If
            Dim t As Type = FindType(node.GetAttribute("type"))
            Using rd As XmlReader = XmlReader.Create(New StringReader(node.InnerXml))
                If t Is GetType(Hashtable) Then
                    Dim ht As New Hashtable
                    For Each en As cEntry In CType(New XmlSerializer(GetType(cEntry())).Deserialize(rd), cEntry())
                        ht(en.Key) = en.Value
                    Next
                    Return ht
                End If
                Return New XmlSerializer(t).Deserialize(rd)
            End Using
        End SyncLock
    End Function

    Public Shared Sub Write(ByVal key As String, ByVal value As Object)
        SyncLock lockObj
            Dim fileName As String = FileFor(key)
            Dim doc As XmlDocument = LoadDoc(fileName)
            Dim node As XmlElement = FindEntry(doc, key)
            If node IsNot Nothing Then doc.DocumentElement.RemoveChild(node)
            If value IsNot Nothing Then
                node = doc.CreateElement("entry")
                node.SetAttribute("key", key)
                Dim t As Type = value.GetType
                node.SetAttribute("type", t.FullName & ", " & t.Assembly.GetName.Name)
                Dim data As Object = value
                If TypeOf value Is Hashtable Then
                    Dim lst As New List(Of cEntry)
                    For Each de As DictionaryEntry In CType(value, Hashtable)
                        lst.Add(New cEntry With {.Key = de.Key, .Value = de.Value})
                    Next
                    data = lst.ToArray
                End If
                Dim sb As New Text.StringBuilder
                Using wr As XmlWriter = XmlWriter.Create(sb, New XmlWriterSettings With {.OmitXmlDeclaration = True})
                    Call New XmlSerializer(data.GetType).Serialize(wr, data)
                End Using
                node.InnerXml = sb.ToString
                doc.DocumentElement.AppendChild(node)
            End If
            doc.Save(fileName)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Full path of the file that keeps this key, in the program's folder.
    ''' </summary>
    Public Shared Function FileFor(ByVal key As String) As String
        Dim prog As String = Path.GetFileNameWithoutExtension(Windows.Forms.Application.ExecutablePath)
        If key = "DBConfig" Then prog &= "DB"
        Return Path.Combine(Windows.Forms.Application.StartupPath, prog & "Config.xml")
    End Function

    Private Shared Function LoadDoc(ByVal fileName As String) As XmlDocument
        Dim doc As New XmlDocument
        doc.XmlResolver = Nothing
        If File.Exists(fileName) Then
            Try
                doc.Load(fileName)
            Catch ex As XmlException
                Throw New Global.System.Configuration.ConfigurationErrorsException(ex.Message, ex)
            End Try
        Else
            doc.AppendChild(doc.CreateElement("configuration"))
        End If
        Return doc
    End Function

    Private Shared Function FindEntry(ByVal doc As XmlDocument, ByVal key As String) As XmlElement
        For Each n As XmlNode In doc.DocumentElement.ChildNodes
            If TypeOf n Is XmlElement AndAlso CType(n, XmlElement).GetAttribute("key") = key Then Return CType(n, XmlElement)
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The type recorded as "FullName, AssemblyName", looked for first among the loaded assemblies.
    ''' </summary>
    Private Shared Function FindType(ByVal typeName As String) As Type
        Dim asmName As String = typeName.Substring(typeName.LastIndexOf(",") + 1).Trim
        For Each asm As Reflection.Assembly In AppDomain.CurrentDomain.GetAssemblies
            If asm.GetName.Name = asmName Then Return asm.GetType(typeName.Substring(0, typeName.LastIndexOf(",")), True)
        Next
        Return Type.GetType(typeName, True)
    End Function
End Class
