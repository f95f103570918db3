' Builds a two-level view of projects and modules from the "ModuleList" configuration entry and
' overlays the trace levels held in the trace XML file. Double-clicking a module switches its
' level between 0 and 4, and Save writes every nonzero level back to that file. projectList holds
' all the data, and the project grid's second column counts the traced modules in each project,
' kept in step by ChangeProjectModuleCount. LoadLists must run before LoadTraceConfig, because
' levels are only applied to modules already listed. F5 rebuilds "ModuleList" from ProjectList.txt
' and closes the form.
Imports C1.Win.C1List
Imports System.Collections.Generic
Imports Syvoza.slTools
Imports Syvoza.slConfigMgr

Public Class frmTraceCfg

#Region "Properties"
    ''' <summary>
    ''' Keys are project names, the text before the last dot of a full name. Values are SortedLists
    ''' mapping module name to trace level, so both grids come out in alphabetical order.
    ''' </summary>
    Private projectList As New SortedList
    ''' <summary>
    ''' RefreshModuleList points this at the selected project's list, and ChangeModuleTraceLevel
    ''' relies on that. The load, save and clear routines also reassign it, so it holds whichever
    ''' list was touched last.
    ''' </summary>
    Private projectModuleList As SortedList
    ''' <summary>
    ''' Bold font for traced modules, made once and released when the form is disposed.
    ''' </summary>
    Private modBoldFont As Font
#End Region

    Private Sub frmTraceConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        LoadData()
    End Sub

    ''' <summary>
    ''' The project rows start with a count of 0, and LoadTraceConfig raises the count by one for
    ''' each matched entry before the first project is shown.
    ''' </summary>
    Private Sub LoadData()
        LoadLists()
        LoadTraceConfig()
        lstProj.SelectedIndex = 0
        RefreshModuleList()
    End Sub

    Private Sub LoadLists()
        Dim projectName As String
        Dim moduleName As String

        Dim p As Int32
        Dim projList As String
        Dim moduleList As Hashtable = Nothing

        ' The column widths are captured before rows are added and restored afterwards, so filling
        ' the grid keeps the widths in effect beforehand.
        Dim projectWidth As Int32 = lstProj.Splits(0).DisplayColumns(0).Width
        Dim traceWidth As Int32 = lstProj.Splits(0).DisplayColumns(1).Width

        ' If the read fails, the error is swallowed and moduleList stays Nothing, so no project
        ' rows are added.
        Try
            moduleList = ConfigurationManager.Read("ModuleList")
        Catch ex As Exception

        End Try

        If Not moduleList Is Nothing Then
            For Each li As String In moduleList.Keys
                ' The name is split at its last dot, so "A.B.C" gives project "A.B" and module
                ' "C". Names without a dot are skipped.
                p = li.LastIndexOf(".")
                If p <> -1 Then
                    projList = li.Substring(0, p)
                    moduleName = li.Substring(p + 1)

                    If projectList.Contains(projList) Then
                        projectModuleList = projectList.Item(projList)
                    Else
                        projectModuleList = New SortedList
                        projectList.Add(projList, projectModuleList)
                    End If

                    ' Every module starts at level 0. A Hashtable's keys are distinct, so no
                    ' project receives the same module twice.
                    projectModuleList.Add(moduleName, 0)
                End If

            Next
            moduleList.Clear()
        End If

        For Each projectName In projectList.Keys
            ' The text after the semicolon fills the second column with the traced-module count.
            lstProj.AddItem(projectName & ";0")
        Next

        lstProj.Splits(0).DisplayColumns(0).Width = projectWidth
        lstProj.Splits(0).DisplayColumns(1).Width = traceWidth

    End Sub

    Private Sub RefreshModuleList()
        Dim moduleName As String
        ' If no project or an unknown name is selected, the module grid is cleared and
        ' projectModuleList becomes Nothing, which makes ChangeModuleTraceLevel do nothing.
        Dim projectName As String = lstProj.SelectedText
        Dim projectWidth As Int32 = lstMod.Splits(0).DisplayColumns(0).Width
        Dim traceWidth As Int32 = lstMod.Splits(0).DisplayColumns(1).Width
        If projectList.Contains(projectName) = True Then
            projectModuleList = projectList.Item(projectName)
            If Not projectModuleList Is Nothing Then
                lstMod.Caption = projectName
                lstMod.ClearItems()
                For Each moduleName In projectModuleList.Keys
                    ' Each row shows the stored level, for example "Mod;4".
                    lstMod.AddItem(moduleName & ";" & CInt(projectModuleList.Item(moduleName)))
                Next
                lstMod.Refresh()
            Else
                lstMod.Caption = ""
                lstMod.ClearItems()
            End If
        Else
            projectModuleList = Nothing
            lstMod.Caption = ""
            lstMod.ClearItems()
        End If
        lstMod.Splits(0).DisplayColumns(0).Width = projectWidth
        lstMod.Splits(0).DisplayColumns(1).Width = traceWidth
    End Sub

    Private Sub ChangeProjectModuleCount(ByVal projectName As String, ByVal increment As Boolean)
        Dim cc As Int32
        ' A negative row means the project name was not found, and no count changes.
        Dim rowNum As Int32 = lstProj.Find(projectName, MatchCompareEnum.Equal, True, 0, 0)
        If rowNum >= 0 Then
            ' The count lives only in the grid cell, so it is read back as text and rewritten. For
            ' example, "2" becomes 3 when incremented.
            cc = lstProj.GetItemText(rowNum, 1)
            If increment = True Then
                cc = cc + 1
            Else
                cc = cc - 1
            End If
            lstProj.SetAddItemData(rowNum, 1, cc)
        End If
    End Sub

    ''' <summary>
    ''' A level of 0 becomes 4 and any other level becomes 0. The project's count moves up or down
    ''' to match.
    ''' </summary>
    Private Sub ChangeModuleTraceLevel()
        Dim moduleName As String = lstMod.SelectedText
        If projectModuleList IsNot Nothing AndAlso projectModuleList.Contains(moduleName) = True Then
            ' The level is read from the grid cell rather than the list. Both are written together
            ' below, so they stay equal.
            Dim traceLevel As Int32 = lstMod.GetItemText(lstMod.SelectedIndex, 1)
            If traceLevel = 0 Then
                lstMod.SetAddItemData(lstMod.SelectedIndex, 1, "4")
                projectModuleList.Item(moduleName) = 4
                ChangeProjectModuleCount(lstProj.SelectedText, True)
            Else
                lstMod.SetAddItemData(lstMod.SelectedIndex, 1, "0")
                projectModuleList.Item(moduleName) = 0
                ChangeProjectModuleCount(lstProj.SelectedText, False)
            End If
            lstProj.Refresh()
            lstMod.Refresh()
        End If
    End Sub

    Private Sub LoadTraceConfig()

        ' If the load fails, the list stays empty and the method returns, leaving every level at
        ' 0.
        Dim traceConfig As New List(Of cLine)
        Try
            traceConfig = cXMLConfig.LoadConfig(defs.gTraceFileName, traceConfig)
        Catch ex As Exception
        End Try


        If traceConfig.Count = 0 Then
            Return
        End If

        Dim p As Int32
        Dim projList As String
        Dim moduleName As String
        Dim traceLevel As Int32

        With traceConfig
            For Each Ln As cLine In traceConfig
                p = Ln.className.LastIndexOf(".")
                If p <> -1 Then
                    projList = Ln.className.Substring(0, p)
                    moduleName = Ln.className.Substring(p + 1)
                    traceLevel = Ln.value
                    If projectList.Contains(projList) Then
                        projectModuleList = projectList.Item(projList)
                        ' Entries whose project or module is not in the module list are ignored,
                        ' so a saved level only survives while its module is still listed.
                        If projectModuleList.Contains(moduleName) Then
                            projectModuleList.Item(moduleName) = traceLevel
                            ChangeProjectModuleCount(projList, True)
                        End If
                    End If
                End If
            Next
        End With
        lstProj.Refresh()
        traceConfig.Clear()
    End Sub

    ''' <summary>
    ''' Full names are rebuilt by joining project and module with a dot, the reverse of the split in
    ''' LoadTraceConfig. Only nonzero levels are written.
    ''' </summary>
    Private Sub SaveTraceConfig()
        Dim traceConfig As New List(Of cLine)
        traceConfig.Clear()
        For Each projectName As String In projectList.Keys
            projectModuleList = projectList.Item(projectName)

            For Each moduleName As String In projectModuleList.Keys
                If CInt(projectModuleList.Item(moduleName)) <> 0 Then

                    traceConfig.Add(New cLine With {.className = projectName & "." & moduleName, .value = CInt(projectModuleList.Item(moduleName))})
                End If
            Next
        Next
        ' Errors from the save are not caught here.
        cXMLConfig.SaveConfig(defs.gTraceFileName, traceConfig)
        traceConfig.Clear()
    End Sub

    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSave.Click
        SaveTraceConfig()
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClear.Click
        Dim i As Int32
        ' The confirmation only guards the reset. Saving and closing run either way, so answering
        ' No saves the current levels and closes the form.
        If SyvozaMessage.Show("Confirmez la mise à 0 de toutes les traces", "Trace Config", SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            For Each projectModuleList In projectList.Values
                For i = 0 To projectModuleList.Count - 1
                    ' Keys are reached by position, so values are changed without enumerating the
                    ' list's keys at the same time.
                    projectModuleList.Item(CStr(projectModuleList.GetKey(i))) = 0
                Next i
            Next
        End If
        SaveTraceConfig()
        Me.Close()
    End Sub

    Private Sub frmTraceCfg_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Windows.Forms.Keys.F5 Then
            GenerateModuleList()
        End If
    End Sub

    Private Sub lstProj_FetchRowStyle(ByVal sender As System.Object, ByVal e As C1.Win.C1List.FetchRowStyleEventArgs) Handles lstProj.FetchRowStyle
        ' Projects with at least one traced module are drawn in blue.
        If CInt(lstProj.Columns(1).CellValue(e.Row)) > 0 Then
            e.CellStyle.ForeColor = Color.Blue
        End If
    End Sub

    Private Sub lstProj_RowChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstProj.RowChange
        RefreshModuleList()
    End Sub

    Private Sub lstMod_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstMod.DoubleClick
        ChangeModuleTraceLevel()
    End Sub

    Private Sub lstMod_FetchRowStyle(ByVal sender As System.Object, ByVal e As C1.Win.C1List.FetchRowStyleEventArgs) Handles lstMod.FetchRowStyle
        If CInt(lstMod.Columns(1).CellValue(e.Row)) > 0 Then
            ' The bold font is created once, from the name and size of the first traced row's
            ' font, and reused for every traced row.
            If modBoldFont Is Nothing Then
                modBoldFont = New Font(e.CellStyle.Font.Name, e.CellStyle.Font.Size, FontStyle.Bold)
            End If
            e.CellStyle.Font = modBoldFont
            e.CellStyle.ForeColor = Color.Blue
        End If
    End Sub

    ''' <summary>
    ''' Releases the bold font created in lstMod_FetchRowStyle.
    ''' </summary>
    Private Sub frmTraceCfg_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        If modBoldFont IsNot Nothing Then
            modBoldFont.Dispose()
            modBoldFont = Nothing
        End If
    End Sub

    ''' <summary>
    ''' One trace-file entry: the full dotted module name and its trace level.
    ''' </summary>
    Public Class cLine
        Public className As String
        Public value As Int32
    End Class

    Public Sub GenerateModuleList()
        Dim mod_project As String = Nothing
        Dim modList As New Hashtable
        Cursor.Current = Cursors.WaitCursor
        Try
            ' ProjectList.txt is looked for two folders above the current directory, then in the
            ' current directory. If neither opens, an exception is thrown.
            FileOpen(1, "..\..\ProjectList.txt", OpenMode.Input)
        Catch ex As Exception
            Try
                FileOpen(1, "ProjectList.txt", OpenMode.Input)
            Catch ex1 As Exception
                Throw New cTools.SyvozaException("..\..\ProjectList.txt ou .\ProjectList.txt non trouvés", ex1)
            End Try
        End Try
        Try
            ' The loop reads entries until Input throws at the end of the file. The handler then
            ' closes file number 1. Repeated names collapse into one Hashtable key, each with
            ' level 0.
            While True
                Input(1, mod_project)
                modList.Item(mod_project) = 0
            End While
        Catch ex As Exception
            FileClose(1)
        End Try
        ' This overwrites the stored module list, and the form closes, so the new list is loaded
        ' the next time the form opens.
        ConfigurationManager.Write("ModuleList", modList)
        modList.Clear()
        Cursor.Current = Cursors.Default
        Me.Close()
    End Sub
End Class
