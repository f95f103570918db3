Imports System.IO
Imports System.Xml

''' <summary>
''' Tracer taken by each class (Dim tr As CBaseTrace = CBaseTrace.GetTracePtr). GetTracePtr gives
''' the real tracer (defs.trReal) when the program's trace options say "enable" and the calling
''' "Project.Module" has a level above 0 in defs.gTraceFileName (written by SyvozaTraceConfig),
''' else the silent one (defs.trDummy).
''' </summary>
''' <remarks>
''' The program options are the switches of its .exe.config, as SyvozaTraceConfig writes them:
''' &lt;system.diagnostics&gt;&lt;switches&gt; "enable" (0 or -1), "traceLevel" (0 to 4, as TraceLevel)
''' and "traceFlow" (entry and exit of functions), and &lt;trace autoflush indentsize&gt;.
''' </remarks>
Public MustInherit Class CBaseTrace
    Public Shared ReadOnly swEnable As New BooleanSwitch("enable", "Traces actives")
    Public Shared ReadOnly swLevel As New TraceSwitch("traceLevel", "Niveau de trace")
    Public Shared ReadOnly swFlow As New BooleanSwitch("traceFlow", "Trace des entrées et sorties de fonctions")

    Private Shared ReadOnly lockObj As New Object
    Private Shared moduleLevels As Dictionary(Of String, Integer)
    Private Shared levelsFile As String
    Private Shared levelsDate As Date

    ''' <summary>Elapsed times are added to TraceTime lines while set.</summary>
    Public TraceTimer As Boolean

    <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
    Public Shared Function GetTracePtr() As CBaseTrace
        Dim t As Type = New StackFrame(1, False).GetMethod.DeclaringType
        If swEnable.Enabled AndAlso t IsNot Nothing AndAlso ModuleLevel(ModuleName(t)) > 0 Then
            Return defs.trReal
        End If
        Return defs.trDummy
    End Function

    ''' <summary>
    ''' Level saved for "Project.Module" (0 when absent). The file is read again when it changes.
    ''' </summary>
    Public Shared Function ModuleLevel(ByVal name As String) As Integer
        SyncLock lockObj
            Dim fileDate As Date = If(File.Exists(defs.gTraceFileName), File.GetLastWriteTimeUtc(defs.gTraceFileName), Date.MinValue)
            If moduleLevels Is Nothing OrElse levelsFile <> defs.gTraceFileName OrElse levelsDate <> fileDate Then
                moduleLevels = New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
                levelsFile = defs.gTraceFileName
                levelsDate = fileDate
                If fileDate <> Date.MinValue Then
                    Try
                        ' Lines of the list of cLine{className, value} that frmTraceCfg serializes.
                        Dim doc As New XmlDocument
                        doc.XmlResolver = Nothing
                        doc.Load(defs.gTraceFileName)
                        For Each ln As XmlNode In doc.DocumentElement.ChildNodes
                            Dim cls As XmlNode = ln.SelectSingleNode("className")
                            Dim lvl As XmlNode = ln.SelectSingleNode("value")
                            If cls IsNot Nothing AndAlso lvl IsNot Nothing Then moduleLevels(cls.InnerText) = CInt(lvl.InnerText)
                        Next
                    Catch ex As Exception
                        ' An unreadable file traces nothing.
                    End Try
                End If
            End If
            Dim level As Integer
            If moduleLevels.TryGetValue(name, level) Then Return level
            Return 0
        End SyncLock
    End Function

    ''' <summary>"Project.Module" of a class: its namespace and outermost class name.</summary>
    Public Shared Function ModuleName(ByVal t As Type) As String
        While t.DeclaringType IsNot Nothing
            t = t.DeclaringType
        End While
        Return t.Namespace & "." & t.Name
    End Function

    ''' <summary>Flushes and closes the trace output at shutdown.</summary>
    Public Shared Sub Close()
        Trace.Flush()
        Trace.Close()
    End Sub

    Public MustOverride Sub TraceFunctionEntry(Optional ByVal showTime As Boolean = False)
    Public MustOverride Sub TraceFunctionExit(Optional ByVal returnValue As Object = Nothing)
    Public MustOverride Sub TraceMsg(ByVal msg As String, Optional ByVal level As TraceLevel = TraceLevel.Info)
    Public MustOverride Sub TraceVar(ByVal name As String, ByVal value As Object, Optional ByVal level As TraceLevel = TraceLevel.Verbose)
    Public MustOverride Sub TraceTime(ByVal label As String)
End Class

''' <summary>
''' The real tracer: writes through System.Diagnostics.Trace, indented by function depth, messages
''' up to the traceLevel switch, entries and exits while traceFlow is on.
''' </summary>
Public Class CTrace
    Inherits CBaseTrace

    Private lastTime As Date = Now

    <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
    Public Overrides Sub TraceFunctionEntry(Optional ByVal showTime As Boolean = False)
        If Not swFlow.Enabled Then Return
        Trace.WriteLine("-> " & Caller() & If(showTime, " " & Now.ToString("HH:mm:ss.fff"), ""))
        Trace.Indent()
    End Sub

    <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
    Public Overrides Sub TraceFunctionExit(Optional ByVal returnValue As Object = Nothing)
        If Not swFlow.Enabled Then Return
        Trace.Unindent()
        Trace.WriteLine("<- " & Caller() & If(returnValue Is Nothing, "", " = " & returnValue.ToString))
    End Sub

    Public Overrides Sub TraceMsg(ByVal msg As String, Optional ByVal level As TraceLevel = TraceLevel.Info)
        If level <= swLevel.Level Then Trace.WriteLine(msg)
    End Sub

    Public Overrides Sub TraceVar(ByVal name As String, ByVal value As Object, Optional ByVal level As TraceLevel = TraceLevel.Verbose)
        If level <= swLevel.Level Then Trace.WriteLine(name & " = " & If(value Is Nothing, "Nothing", value.ToString))
    End Sub

    Public Overrides Sub TraceTime(ByVal label As String)
        If swLevel.Level < TraceLevel.Verbose Then Return
        Dim t As Date = Now
        Trace.WriteLine(label & " " & t.ToString("HH:mm:ss.fff") & If(TraceTimer, " (+" & CLng((t - lastTime).TotalMilliseconds) & " ms)", ""))
        lastTime = t
    End Sub

    ''' <summary>"Class.Method" of the function that called the tracer.</summary>
    Private Shared Function Caller() As String
        Dim m As Reflection.MethodBase = New StackFrame(2, False).GetMethod
        If m Is Nothing Then Return "?"
        Return If(m.DeclaringType Is Nothing, "", m.DeclaringType.Name & ".") & m.Name
    End Function
End Class

''' <summary>The silent tracer: every call does nothing.</summary>
Public Class CDummyTrace
    Inherits CBaseTrace

    Public Overrides Sub TraceFunctionEntry(Optional ByVal showTime As Boolean = False)
    End Sub

    Public Overrides Sub TraceFunctionExit(Optional ByVal returnValue As Object = Nothing)
    End Sub

    Public Overrides Sub TraceMsg(ByVal msg As String, Optional ByVal level As TraceLevel = TraceLevel.Info)
    End Sub

    Public Overrides Sub TraceVar(ByVal name As String, ByVal value As Object, Optional ByVal level As TraceLevel = TraceLevel.Verbose)
    End Sub

    Public Overrides Sub TraceTime(ByVal label As String)
    End Sub
End Class
