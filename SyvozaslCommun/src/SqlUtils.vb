' Static helpers for running SQL against the application's configured database: calling stored
' procedures through cProcExec, filling lists and UI controls from a query, running a command, and
' reading one scalar or an XML stream. Every method except ExecuteCommandInTransaction opens and
' disposes its own SqlConnection built from gDBConfigMgr.cxString. ExecuteCommandInTransaction
' instead uses the connection and current transaction held by gTxMgr. The command and scalar
' helpers catch errors from executing the query and return a fallback value. Failures in cx.Open()
' happen outside those Try blocks and reach the caller.
Imports System.Data
Imports System.Xml
Imports System.Data.SqlClient
Imports System.Text


''' <summary>
''' NotInheritable with a private constructor, so the class can be neither instantiated nor derived
''' from and is used only through its Shared members.
''' </summary>
Public NotInheritable Class SqlUtils
  Private Sub New()
  End Sub

#Region "Exec appel proc stockees"
  Public Shared Sub ExecSimpleProc(ByVal procName As String)
    ' Forwards with every name slot set to Nothing, so the procedure is executed with no
    ' parameters added.
    ExecSimpleProc(procName, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
  End Sub
  Public Shared Sub ExecSimpleProc(ByVal procName As String, ByVal param1Name As String, ByVal param1Value As Object)
    ExecSimpleProc(procName, param1Name, param1Value, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
  End Sub
  Public Shared Sub ExecSimpleProc(ByVal procName As String, ByVal param1Name As String, ByVal param1Value As Object, ByVal param2Name As String, ByVal param2Value As Object)
    ExecSimpleProc(procName, param1Name, param1Value, param2Name, param2Value, Nothing, Nothing, Nothing, Nothing)
  End Sub
  Public Shared Sub ExecSimpleProc(ByVal procName As String, ByVal param1Name As String, ByVal param1Value As Object, ByVal param2Name As String, ByVal param2Value As Object, ByVal param3Name As String, ByVal param3Value As Object)
    ExecSimpleProc(procName, param1Name, param1Value, param2Name, param2Value, param3Name, param3Value, Nothing, Nothing)
  End Sub
  ''' <summary>
  ''' Each slot is checked on its own, so any pair can be skipped by passing Nothing as its name,
  ''' while a Nothing value with a non-Nothing name is still added. The Using block disposes the
  ''' cProcExec after Exec, including when Exec throws.
  ''' </summary>
  Public Shared Sub ExecSimpleProc(ByVal procName As String, ByVal param1Name As String, ByVal param1Value As Object, ByVal param2Name As String, ByVal param2Value As Object, ByVal param3Name As String, ByVal param3Value As Object, ByVal param4Name As String, ByVal param4Value As Object)
    Using p1 As New Syvoza.slConnect.cProcExec(procName)
      If (Not param1Name Is Nothing) Then
        p1.AddParam(param1Name, param1Value)
      End If
      If (Not param2Name Is Nothing) Then
        p1.AddParam(param2Name, param2Value)
      End If
      If (Not param3Name Is Nothing) Then
        p1.AddParam(param3Name, param3Value)
      End If
      If (Not param4Name Is Nothing) Then
        p1.AddParam(param4Name, param4Value)
      End If
      p1.Exec()
    End Using
  End Sub

  Public Shared Function ExecReturnProc(ByVal procName As String, ByVal param1Name As String, ByVal param1Value As Integer) As Integer
    Using p1 As New Syvoza.slConnect.cProcExec(procName)
      ' The Integer argument is passed as the starting value of an Output parameter. After Exec,
      ' the result is read back under the same name.
      p1.AddParam(param1Name, param1Value, ParameterDirection.Output)
      p1.Exec()
      Return p1.IntParamValue(param1Name)
    End Using
  End Function

  Public Shared Function ExecReturnProc(ByVal procName As String, ByVal param1Name As String, ByVal param1Value As Object, ByVal param2Name As String, ByVal param2Value As Integer) As Integer
    Using p1 As New Syvoza.slConnect.cProcExec(procName)
      ' The first parameter is added without a direction argument. Only the second is declared
      ' Output and read back after Exec.
      p1.AddParam(param1Name, param1Value)
      p1.AddParam(param2Name, param2Value, ParameterDirection.Output)
      p1.Exec()
      Return p1.IntParamValue(param2Name)
    End Using
  End Function

  ''' <summary>
  ''' Same shape as the Integer overload, but the output parameter is a Double and is read through
  ''' DblParamValue.
  ''' </summary>
  Public Shared Function ExecReturnProc(ByVal procName As String, ByVal param1Name As String, ByVal param1Value As Object, ByVal param2Name As String, ByVal param2Value As Double) As Double
    Using p1 As New Syvoza.slConnect.cProcExec(procName)
      p1.AddParam(param1Name, param1Value)
      p1.AddParam(param2Name, param2Value, ParameterDirection.Output)
      p1.Exec()
      Return p1.DblParamValue(param2Name)
    End Using
  End Function

  Public Shared Function ExecReturnProc(ByVal procName As String, ByVal param1Name As String, ByVal param1Value As String, ByVal size As Integer) As String
    Using p1 As New Syvoza.slConnect.cProcExec(procName)
      ' The size argument is passed along with the output string parameter, and the value is read
      ' back with StrParamValue.
      p1.AddParam(param1Name, param1Value, size, ParameterDirection.Output)
      p1.Exec()
      Return p1.StrParamValue(param1Name)
    End Using
  End Function

  Public Shared Function ExecReturnProc(ByVal procName As String, ByVal param1Name As String, ByVal param1Value As Object, ByVal param2Name As String, ByVal param2Value As String, ByVal size As Integer) As String
    Using p1 As New Syvoza.slConnect.cProcExec(procName)
      ' The first parameter has no direction given. The string output parameter is added with the
      ' caller's size.
      p1.AddParam(param1Name, param1Value)
      p1.AddParam(param2Name, param2Value, size, ParameterDirection.Output)
      p1.Exec()
      Return p1.StrParamValue(param2Name)
    End Using
  End Function
#End Region

  ''' <summary>
  ''' The query must return column 0 as Int32 and column 1 as a string. For example, row (5, "Lyon")
  ''' becomes cListItem("Lyon", 5). A NULL or differently typed value in either column makes
  ''' GetInt32/GetString throw. Rows are appended to the list without clearing it.
  ''' </summary>
  Public Shared Sub FillListItems(ByVal listItems As ArrayList, ByVal request As String)
    Using cx As New SqlConnection(Syvoza.slConnect.defs.gDBConfigMgr.cxString)
      cx.Open()
      Using cmd As New SqlCommand(request, cx)
        Dim rsIm As SqlDataReader = cmd.ExecuteReader()
        While rsIm.Read()
          listItems.Add(New Syvoza.slTools.cListItem(rsIm.GetString(1), rsIm.GetInt32(0)))
        End While
        rsIm.Close()
        rsIm = Nothing
      End Using
      cx.Close()
    End Using
  End Sub

  ''' <summary>
  ''' Only column 0 is read, and it must be a non-NULL Int32. Each value is boxed into the ArrayList
  ''' after any existing entries.
  ''' </summary>
  Public Shared Sub FillListElemInt(ByVal listElems As ArrayList, ByVal request As String)
    Using cx As New SqlConnection(Syvoza.slConnect.defs.gDBConfigMgr.cxString)
      cx.Open()
      Using cmd As New SqlCommand(request, cx)
        Dim rsIm As SqlDataReader = cmd.ExecuteReader()
        While rsIm.Read()
          listElems.Add(rsIm.GetInt32(0))
        End While
        rsIm.Close()
        rsIm = Nothing
      End Using
      cx.Close()
    End Using
  End Sub

  ''' <summary>
  ''' Only column 0 is read, and it must be a non-NULL string. Values are appended in reader order.
  ''' </summary>
  Public Shared Sub FillListElemString(ByVal listElems As ArrayList, ByVal request As String)
    Using cx As New SqlConnection(Syvoza.slConnect.defs.gDBConfigMgr.cxString)
      cx.Open()
      Using cmd As New SqlCommand(request, cx)
        Dim rsIm As SqlDataReader = cmd.ExecuteReader()
        While rsIm.Read()
          listElems.Add(rsIm.GetString(0))
        End While
        rsIm.Close()
        rsIm = Nothing
      End Using
      cx.Close()
    End Using
  End Sub

  ''' <summary>
  ''' Uses the same column layout as FillListItems but adds items straight into the ListBox, keeping
  ''' items that are already there.
  ''' </summary>
  Public Shared Sub FillListBox(ByVal lst As ListBox, ByVal request As String)
    Using cx As New SqlConnection(Syvoza.slConnect.defs.gDBConfigMgr.cxString)
      cx.Open()
      Using cmd As New SqlCommand(request, cx)
        Dim rsIm As SqlDataReader = cmd.ExecuteReader()
        While rsIm.Read()
          lst.Items.Add(New Syvoza.slTools.cListItem(rsIm.GetString(1), rsIm.GetInt32(0)))
        End While
        rsIm.Close()
        rsIm = Nothing
      End Using
      cx.Close()
    End Using
  End Sub

  ''' <summary>
  ''' Builds a fresh list through FillListItems, so the query must have the same two-column layout.
  ''' DisplayMember and ValueMember are set before DataSource, and binding then reads the properties
  ''' named Value and ID on each cListItem.
  ''' </summary>
  Public Shared Sub FillComboBox(ByVal cmb As ComboBox, ByVal request As String)
    Dim arr As New ArrayList
    FillListItems(arr, request)
    With cmb
      .DisplayMember = "Value"
      .ValueMember = "ID"
      .DataSource = arr
    End With
  End Sub

  ''' <summary>
  ''' Returns Nothing on success or the exception message on failure, so callers test the result for
  ''' Nothing rather than catching. Only the execution is inside the Try.
  ''' </summary>
  Public Shared Function ExecuteCommand(ByVal request As String) As String
    ' ------------------------------------------------------------------------------
    ' But:      Exécuter une requete
    ' Retour:   La chaine erreur s'il y a eu erreur ou s'il y a levée d'exception
    ' ------------------------------------------------------------------------------
    Using cx As New SqlConnection(Syvoza.slConnect.defs.gDBConfigMgr.cxString)
      cx.Open()
      Using cmd As New SqlCommand(request, cx)
        Try
          cmd.ExecuteNonQuery()
          Return Nothing
        Catch ex As Exception
          Return ex.Message
        End Try
      End Using
    End Using
  End Function

  ''' <summary>
  ''' Opens no connection of its own. gTxMgr.cx must already be open, and CurrentTransaction must
  ''' belong to it, because SqlCommand refuses a transaction from another connection. Commit or
  ''' rollback is left to the code that owns gTxMgr.
  ''' </summary>
  Public Shared Function ExecuteCommandInTransaction(ByVal request As String) As String
    ' ------------------------------------------------------------------------------
    ' But:      Exécuter une requete DANS UN CONTEXTE DE TRANSACTION EN COURS
    ' Retour:   La chaine erreur s'il y a eu erreur ou s'il y a levée d'exception
    ' ------------------------------------------------------------------------------
    Using cmd As New SqlCommand(request, Syvoza.slConnect.defs.gTxMgr.cx, Syvoza.slConnect.defs.gTxMgr.CurrentTransaction)
      Try
        cmd.ExecuteNonQuery()
        Return Nothing
      Catch ex As Exception
        Return ex.Message
      End Try
    End Using
  End Function

  ''' <summary>
  ''' ExecuteScalar returns Nothing when there are no rows, and that gives "". A NULL first column
  ''' comes back as DBNull, whose ToString is also "". For example, SELECT 42 yields "42".
  ''' </summary>
  Public Shared Function GetStringFromBase(ByVal request As String) As String
    ' ------------------------------------------------------------------------------
    ' But:      Exécuter une requête de type SELECT et retourner la première colonne
    '           de la première ligne
    ' Retour:   String correspondante
    '           "" si la requete n'a pas abouti (aucune colonne retourné, colonne
    '           à NUL, etc...)
    '           En  cas d'erreur SQL ou de délai dépassé ou d'exception, la
    '           méthode retourne ""
    ' ------------------------------------------------------------------------------
    Using cx As New SqlConnection(Syvoza.slConnect.defs.gDBConfigMgr.cxString)
      cx.Open()
      Using cmd As New SqlCommand(request, cx)
        Try
          Dim o As Object = cmd.ExecuteScalar
          If (o Is Nothing) Then
            Return ""
          Else
            Return o.ToString()
          End If
        Catch ex As Exception
          Return ""
        End Try
      End Using
    End Using
  End Function

  ''' <summary>
  ''' The query must produce an XML stream (FOR XML), otherwise ExecuteXmlReader throws and the
  ''' method returns "". Read positions the reader on the first node before the loop.
  ''' </summary>
  Public Shared Function GetXMLStringFromBase(ByVal request As String) As String
    ' ------------------------------------------------------------------------------
    ' But:      Exécuter une requête de type SELECT ... FOR XML et retourner une
    '           chaîne XML à partir d'un flux XML
    ' Retour:   String correspondante en cas de succès
    '           "" si la requete n'a pas abouti (aucune colonne retourné, colonne
    '           à NUL, etc...)
    '           En  cas d'erreur SQL ou de délai dépassé ou d'exception, la
    '           méthode retourne ""
    ' ------------------------------------------------------------------------------
    Using cx As New SqlConnection(Syvoza.slConnect.defs.gDBConfigMgr.cxString)
      cx.Open()
      Using cmd As New SqlCommand(request, cx)
        Try
          Dim xmlReader As XmlReader
          Dim sb As New StringBuilder("")
          xmlReader = cmd.ExecuteXmlReader
          xmlReader.Read()
          ' ReadOuterXml returns the current node with its children and moves past it. Each
          ' top-level element is therefore appended in turn until the reader reaches EndOfFile.
          While xmlReader.ReadState <> ReadState.EndOfFile
            sb.Append(xmlReader.ReadOuterXml)
          End While
          xmlReader.Close()
          Return sb.ToString()
        Catch ex As Exception
          Return ""
        End Try
      End Using
    End Using
  End Function

  ''' <summary>
  ''' With no rows, ExecuteScalar returns Nothing, which is not DBNull, but CInt(Nothing) is 0, so
  ''' both cases give 0. CInt rounds half to even, so a decimal 2.5 gives 2 and 3.5 gives 4. A value
  ''' that cannot be converted throws inside the Try and returns 0.
  ''' </summary>
  Public Shared Function GetIntegerFromBase(ByVal request As String) As Integer
    ' ------------------------------------------------------------------------------
    ' But:      Exécuter une requête de type SELECT et retourner une colonne
    ' Retour:   Entier corresponant 
    '           En  cas d'erreur SQL ou de délai dépassé ou d'exception, la
    '           méthode retourne 0
    ' ------------------------------------------------------------------------------
    Using cx As New SqlConnection(Syvoza.slConnect.defs.gDBConfigMgr.cxString)
      cx.Open()
      Using cmd As New SqlCommand(request, cx)
        Try
          Dim i As Object = cmd.ExecuteScalar
          If (i Is DBNull.Value) Then
            Return 0
          Else
            Return CInt(i)
          End If
        Catch ex As Exception
          Return 0
        End Try
      End Using
    End Using
  End Function

  ''' <summary>
  ''' As in GetIntegerFromBase, DBNull returns 0.0 and a missing row gives CDbl(Nothing) = 0.0. A
  ''' value that cannot be converted is caught and returns 0.0.
  ''' </summary>
  Public Shared Function GetDoubleFromBase(ByVal request As String) As Double
    ' ------------------------------------------------------------------------------
    ' But:      Exécuter une requête de type SELECT et retourner une colonne
    ' Retour:   Double correspondant
    '           En  cas d'erreur SQL ou de délai dépassé ou d'exception, la
    '           méthode retourne 0
    ' ------------------------------------------------------------------------------
    Using cx As New SqlConnection(Syvoza.slConnect.defs.gDBConfigMgr.cxString)
      cx.Open()
      Using cmd As New SqlCommand(request, cx)
        Try
          Dim i As Object = cmd.ExecuteScalar
          If (i Is DBNull.Value) Then
            Return 0.0
          Else
            Return CDbl(i)
          End If
        Catch ex As Exception
          Return 0.0
        End Try
      End Using
    End Using
  End Function

  ' Retour une chaene SQL pour filte le site avec la poste
  Public Shared Function FilterMagString() As String
    ' Returns a WHERE-clause fragment, so the outer query must have a column named id to compare
    ' against idMag. For example, PosteId 3 gives "id in (select idMag from magView where
    ' idPoste=3)".
    Return String.Format("id in (select idMag from magView where idPoste={0})", Syvoza.slBase.defs.MyPoste.PosteId)
  End Function

End Class
