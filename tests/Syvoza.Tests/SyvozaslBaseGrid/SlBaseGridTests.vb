Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid
Imports Syvoza.slBaseGrid
Imports Syvoza.slCommun

' frmBaseGrid, the base of the search and result screens: the search fills the grid and its total
' row, checked rows, custom menus, the save-option choice, export, the model image window, and
' the total row kept in view.
Namespace BaseGrid008

    ''' <summary>
    ''' Shares the "slBase globals" collection so these tests never run alongside others that change
    ''' MyPoste or gImageViewer.
    ''' </summary>
    <Collection("slBase globals")>
    Public Class SlBaseGridTests

        Private Class Poste
            Inherits slBase.cBasePoste
        End Class

        ''' <summary>A search screen as the parts write them: a check column, a store, an amount with total.</summary>
        Private Class frmRechTest
            Inherits frmBaseRech
            ''' <summary>
            ''' Three unticked rows whose amounts sum to 20 (10.5 + 4.5 + 5.0), the value the total
            ''' row must show.
            ''' </summary>
            Public Data As Object()() = {New Object() {False, "Magasin A", 10.5}, New Object() {False, "Magasin B", 4.5}, New Object() {False, "Magasin C", 5.0}}
            ''' <summary>
            ''' DisplaySaveOptionDialog returns SaveChoice, Menu3Clicks and HeaderPrints count calls
            ''' to the overrides, and OnShown runs the test body once the form is shown.
            ''' </summary>
            Public SaveChoice As SaveOptionResult = SaveOptionResult.enContinue
            Public Menu3Clicks, HeaderPrints As Integer
            Public OnShown As Action(Of frmRechTest)

            Public Sub New()
                ' Column 0 is the check column. Column 1 holds the store name and the "Total"
                ' label (totalLabelCol = 1). Column 2 is money, summed into the total row.
                colList = New List(Of cGridColDesc) From {
                    New cGridColDesc("Sel", cGridColDesc.gridColType.egCheckBox, 4),
                    New cGridColDesc("Magasin", cGridColDesc.gridColType.ColStr),
                    New cGridColDesc("Montant", cGridColDesc.gridColType.ColMoney, 2)}
                totalLabelCol = 1
                fgAllowEdit = True
                ' BelowData makes the total the last row, which the tests read at Rows.Count - 1.
                fgResult.SubtotalPosition = SubtotalPositionEnum.BelowData
                AddHandler Shown, Sub() OnShown(Me)
            End Sub
            ''' <summary>
            ''' Adds one row per Data entry below the fixed header and returns the count. An empty
            ''' Data returns 0, and the empty-search test expects the no-result notice for that.
            ''' </summary>
            Protected Overrides Function FillGrid() As Integer
                For Each values As Object() In Data
                    Dim r As Row = fgResult.Rows.Add()
                    For c As Integer = 0 To values.Length - 1
                        r(c) = values(c)
                    Next
                Next
                Return Data.Length
            End Function
            Protected Overrides Function DisplaySaveOptionDialog() As SaveOptionResult
                ' enDone: the screen builds its own document, which the base then saves.
                If SaveChoice = SaveOptionResult.enDone Then
                    ' The screen sets a fresh printer here. PdfStillBuilding later checks that the
                    ' base released it after saving.
                    cp = New cGridPrinter
                    cp.AddTitle("Liste des articles")
                End If
                Return SaveChoice
            End Function
            ''' <summary>
            ''' Counting header prints shows whether the base printed the grid itself: once for
            ''' enContinue, never for enCancel or enDone.
            ''' </summary>
            Protected Overrides Sub PrintHeader()
                HeaderPrints += 1
                MyBase.PrintHeader()
            End Sub
            Protected Overrides Sub HandleCustomMenu3()
                Menu3Clicks += 1
            End Sub
            Public Zooms As Integer
            Public FailFirstZoom As Boolean
            ''' <summary>
            ''' The first zoom can throw on purpose, to check that a failure does not stop later
            ''' Enter presses from zooming.
            ''' </summary>
            Protected Overrides Sub ZoomGrid(ByVal gridRow As Row)
                Zooms += 1
                If FailFirstZoom AndAlso Zooms = 1 Then Throw New InvalidOperationException("Base indisponible")
            End Sub
            Public Function Grid() As C1FlexGrid
                Return fgResult
            End Function
            Public Function MenuItem(ByVal text As String) As C1.Win.C1Ribbon.RibbonItem
                Return stBarMenu.Items.Cast(Of C1.Win.C1Ribbon.RibbonItem)().First(Function(i) i.Text = text)
            End Function
            Public Sub AddMenu(ByVal n As Integer, ByVal title As String)
                AddCustomMenu(n, title, Nothing)
            End Sub
            Public Sub HideMenu(ByVal n As Integer)
                HideCustomMenu(n)
            End Sub
            Public ReadOnly Property NoResultText As String
                Get
                    ' Returns an empty string while the notice label is hidden, so text appears
                    ' only when the notice is shown.
                    Return If(lblNoResult.Visible, lblNoResult.Text, "")
                End Get
            End Property
            Public Function Checked() As IEnumerable(Of Row)
                Return CheckedRows()
            End Function
            Public Function CheckedCount() As Integer
                Return CountCheckedRows()
            End Function
            Public ReadOnly Property PdfStillBuilding As Boolean
                Get
                    ' True while a printer is still held or printing mode is still on, meaning the
                    ' PDF job did not finish clearing its state.
                    Return cp IsNot Nothing OrElse printingMode
                End Get
            End Property
            Public Sub SetModelCol(ByVal col As Integer)
                modelCol = col
            End Sub
        End Class

        ''' <summary>
        ''' Each test gets a fresh Poste in the shared global, since options such as ViewModelImage
        ''' are read from it.
        ''' </summary>
        Public Sub New()
            slBase.defs.MyPoste = New Poste
        End Sub

        ''' <summary>Opens the screen (through frmBaseGrid, without the store selector), runs the search and acts once shown.</summary>
        Private Shared Sub Run(ByVal f As frmRechTest, ByVal act As Action(Of frmRechTest))
            ' With AutoSearch the grid is already filled when Shown fires. Closing inside OnShown
            ' ends the modal loop, so Run returns only after act has finished.
            f.AutoSearch = True
            f.OnShown = Sub(frm)
                            act(frm)
                            frm.Close()
                        End Sub
            DirectCast(f, frmBaseGrid).ShowDialog()
        End Sub

        ''' <summary>Answers the next save dialog with the given file.</summary>
        Private Shared Sub AnswerSaveDialog(ByVal fileName As String, Optional ByVal title As String = "Sélection du fichier d'exportation")
            ' The save dialog opens modally from inside act and blocks it, so a timer ticking in
            ' that dialog's message loop fills the dialog in. It polls every 200 ms until the
            ' dialog appears.
            Dim t As New Timer With {.Interval = 200}
            AddHandler t.Tick, Sub()
                                   ' LastOrDefault takes the newest open form with this caption.
                                   ' Until one exists the tick returns, and the timer keeps
                                   ' polling.
                                   Dim dlg As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(frm) frm.Text = title)
                                   If dlg Is Nothing Then Return
                                   t.Stop()
                                   Dim all As Func(Of Control, IEnumerable(Of Control)) = Nothing
                                   ' all yields each child control followed by its descendants,
                                   ' recursively, because the file name box is nested deep inside
                                   ' the dialog.
                                   all = Function(c) c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(all(x)))
                                   ' Requiring the exact ComboBox type with DropDown style picks
                                   ' the editable file name box and skips derived combo types.
                                   ' Clicking "Save" then confirms the dialog.
                                   all(dlg).OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = fileName
                                   all(dlg).OfType(Of Button)().First(Function(b) b.Text = "Save").PerformClick()
                               End Sub
            t.Start()
        End Sub

        ' --- Jobs ---

        <Fact>
        Public Sub SearchFillsTheGrid_WithATotalRowBelowTheData()
            Dim total As Object = Nothing, label As Object = Nothing, rows As Integer
            Using f As New frmRechTest
                Run(f, Sub(frm)
                           ' Three data rows plus the header row and the total row give 5, and the
                           ' total cell in column 2 must hold 20.0.
                           rows = frm.Grid.Rows.Count
                           total = frm.Grid(rows - 1, 2)
                           label = frm.Grid(rows - 1, 1)
                       End Sub)
            End Using
            Assert.Equal(5, rows)
            Assert.Equal(20.0, CDbl(total))
            Assert.Equal("Total", label)
        End Sub

        <Fact>
        Public Sub EmptySearch_ShowsTheNoResultNotice()
            Dim notice As String = Nothing
            Using f As New frmRechTest With {.Data = {}}
                Run(f, Sub(frm) notice = frm.NoResultText)
            End Using
            Assert.Equal("Aucun Resultat", notice)
        End Sub

        <Theory>
        <InlineData("Exporter...", ".htm")>
        <InlineData("Exporter vers Excel...", ".xls")>
        Public Sub GridRowsExportedToAFile_WithoutTheCheckColumn(ByVal menu As String, ByVal extension As String)
            ' The fixed temp file is deleted first, so its content reflects this run only.
            Dim fileName As String = Path.Combine(Path.GetTempPath(), "BaseGrid008" & extension)
            File.Delete(fileName)
            Dim checkColVisible As Boolean
            Using f As New frmRechTest
                Run(f, Sub(frm)
                           AnswerSaveDialog(fileName)
                           frm.MenuItem(menu).PerformClick()
                           ' Read after the export, to show the check column is left out of the
                           ' file only and is still visible on screen.
                           checkColVisible = frm.Grid.Cols(0).Visible
                       End Sub)
            End Using
            Dim content As String = File.ReadAllText(fileName)
            Assert.Contains(">Magasin B<", content)
            Assert.Contains(">Montant<", content)
            ' ">Sel<" would appear if the check column's header had been written to the file.
            Assert.DoesNotContain(">Sel<", content)
            Assert.True(checkColVisible)
        End Sub

        <Fact>
        Public Sub ModelImageWindow_OpensOnceTheScreenIsCreated_AndClosesWithIt()
            ' A viewer and ViewModelImage = True are what the base needs to open the image window,
            ' and SetModelCol(1) points modelCol at the store column.
            slBaseGrid.defs.gImageViewer = New cModelImageViewer
            slBase.defs.MyPoste.ViewModelImage = True
            Dim openWhileShown As Boolean
            Using f As New frmRechTest With {.Data = {}}
                f.SetModelCol(1)
                ' Shown runs before the deferred message; the check waits behind it in the queue.
                f.OnShown = Sub(frm) frm.BeginInvoke(New MethodInvoker(Sub()
                                                                             ' Only image windows owned by this form count, so a
                                                                             ' window left over from another screen cannot make
                                                                             ' the check pass.
                                                                             openWhileShown = Application.OpenForms.OfType(Of frmImageDisplay)().Any(Function(w) w.Owner Is frm)
                                                                             frm.Close()
                                                                         End Sub))
                DirectCast(f, frmBaseGrid).ShowDialog()
            End Using
            Assert.True(openWhileShown)
            ' Once the form is closed and disposed, no image window is left open, and
            ' ViewModelImage is still True, so closing does not switch the option off.
            Assert.Empty(Application.OpenForms.OfType(Of frmImageDisplay)())
            Assert.True(slBase.defs.MyPoste.ViewModelImage)
            slBase.defs.MyPoste.ViewModelImage = False
            slBaseGrid.defs.gImageViewer = Nothing
        End Sub

        <Fact>
        Public Sub TotalRowStaysInView_WhileTheRowsAboveScroll()
            Dim bottomColor, dataColor, totalColor As Color
            Using f As New frmRechTest
                ' Sixty rows are more than the grid can show, so its data area scrolls.
                f.Data = Enumerable.Range(1, 60).Select(Function(i) New Object() {False, "Magasin " & i, 1.0}).ToArray()
                Run(f, Sub(frm)
                           Dim fg As C1FlexGrid = frm.Grid
                           ' Selecting the first data row scrolls to the top, which pushes the
                           ' last data rows out of view.
                           fg.Select(fg.Rows.Fixed, 1)
                           totalColor = fg.Rows(fg.Rows.Count - 1).Style.BackColor
                           Using bmp As New Bitmap(fg.Width, fg.Height)
                               fg.DrawToBitmap(bmp, New Rectangle(0, 0, fg.Width, fg.Height))
                               Dim x As Integer = fg.GetCellRect(0, 1, False).X + 2
                               ' The bottom of the client area, minus any horizontal scroll bar. A
                               ' pixel 3 above it lies in the lowest visible row, which must carry
                               ' the total row's colour.
                               Dim bottom As Integer = fg.ClientSize.Height - If((fg.ScrollBarsVisible And ScrollBars.Horizontal) <> 0, SystemInformation.HorizontalScrollBarHeight, 0)
                               bottomColor = bmp.GetPixel(x, bottom - 3)
                               ' A pixel inside the second data row gives the data colour, which
                               ' must differ from the total colour or the first comparison proves
                               ' nothing.
                               dataColor = bmp.GetPixel(x, fg.GetCellRect(fg.Rows.Fixed + 1, 1, False).Y + 3)
                           End Using
                       End Sub)
            End Using
            Assert.Equal(totalColor.ToArgb(), bottomColor.ToArgb())
            Assert.NotEqual(totalColor.ToArgb(), dataColor.ToArgb())
        End Sub

        ' --- Rules the search screens rest on ---

        <Fact>
        Public Sub CheckedRows_AreTheDataRowsTickedInTheFirstCheckColumn_AndTheHeaderDoubleClickInvertsThem()
            Dim names As New List(Of String), count, afterHeader As Integer
            Using f As New frmRechTest
                Run(f, Sub(frm)
                           ' With one fixed row, rows 1 and 3 are the first and third data rows:
                           ' Magasin A and Magasin C.
                           frm.Grid(1, 0) = True
                           frm.Grid(3, 0) = True
                           count = frm.CheckedCount()
                           names.AddRange(frm.Checked().Select(Function(r) CStr(r(1))))
                           ' Double-click on the check column's header: the first row is ticked, so all are cleared.
                           Dim head As Rectangle = frm.Grid.GetCellRect(0, 0, False)
                           ' The protected OnMouseMove and OnDoubleClick are called through
                           ' reflection. The mouse move places the grid's mouse position over the
                           ' header cell before the double click.
                           Dim onControl As MethodInfo = GetType(Control).GetMethod("OnMouseMove", BindingFlags.NonPublic Or BindingFlags.Instance)
                           onControl.Invoke(frm.Grid, {New MouseEventArgs(MouseButtons.None, 0, head.X + 2, head.Y + 2, 0)})
                           GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm.Grid, {EventArgs.Empty})
                           afterHeader = frm.CheckedCount()
                       End Sub)
            End Using
            Assert.Equal(2, count)
            Assert.Equal({"Magasin A", "Magasin C"}, names)
            ' The first data row was ticked, so the double click on the header clears every row,
            ' leaving 0 checked.
            Assert.Equal(0, afterHeader)
        End Sub

        <Fact>
        Public Sub CustomMenus_UpToThree_ShowAndCallTheirHandler()
            Using f As New frmRechTest
                Run(f, Sub(frm)
                           ' Slot 3 is the highest of the three custom menus. The item is then
                           ' found by its caption on the menu bar.
                           frm.AddMenu(3, "Importer un fichier PHL")
                           Dim item As C1.Win.C1Ribbon.RibbonItem = frm.MenuItem("Importer un fichier PHL")
                           Assert.True(item.Visible)
                           item.PerformClick()
                           frm.HideMenu(3)
                           Assert.False(item.Visible)
                       End Sub)
                ' Checked after Run returns: the click called HandleCustomMenu3 exactly once.
                Assert.Equal(1, f.Menu3Clicks)
            End Using
        End Sub

        <Fact>
        Public Sub EnterOnARow_StillZoomsAfterAZoomThatFailed()
            Dim failures As Integer
            Using f As New frmRechTest With {.FailFirstZoom = True}
                Run(f, Sub(frm)
                           ' Row 2 is selected so that Enter acts on a data row.
                           frm.Grid.Select(2, 1)
                           Dim onKeyDown As MethodInfo = GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance)
                           For i As Integer = 1 To 2
                               Try
                                   ' ZoomGrid's exception comes back wrapped in
                                   ' TargetInvocationException because the key handler is called
                                   ' through reflection.
                                   onKeyDown.Invoke(frm.Grid, {New KeyEventArgs(Keys.Enter)})
                               Catch ex As TargetInvocationException
                                   failures += 1
                               End Try
                           Next
                       End Sub)
                Assert.Equal(1, failures)
                ' One failure but two zooms means the second Enter still reached ZoomGrid.
                Assert.Equal(2, f.Zooms)
            End Using
        End Sub

        ''' <summary>
        ''' enCancel saves nothing, enContinue prints the grid with one header, and enDone saves the
        ''' screen's own document without printing a grid header.
        ''' </summary>
        <Theory>
        <InlineData(frmBaseGrid.SaveOptionResult.enCancel, 0)>
        <InlineData(frmBaseGrid.SaveOptionResult.enContinue, 1)>
        <InlineData(frmBaseGrid.SaveOptionResult.enDone, 0)>
        Public Sub SaveOptionChoice_DecidesWhetherTheGridIsSaved(ByVal choice As frmBaseGrid.SaveOptionResult, ByVal gridDocuments As Integer)
            Dim fileName As String = Path.Combine(Path.GetTempPath(), "BaseGrid008.pdf")
            File.Delete(fileName)
            Using f As New frmRechTest With {.SaveChoice = choice}
                Run(f, Sub(frm)
                           ' Only enContinue and enDone open the save dialog, so the answer is
                           ' queued for those two choices only.
                           If choice <> frmBaseGrid.SaveOptionResult.enCancel Then AnswerSaveDialog(fileName, "Enregistrer en PDF")
                           frm.MenuItem("Enregistrer en PDF").PerformClick()
                       End Sub)
                Assert.Equal(gridDocuments, f.HeaderPrints)
                ' Whatever the choice, the printer and printing mode must be cleared once the menu
                ' click returns.
                Assert.False(f.PdfStillBuilding)
            End Using
            Assert.Equal(choice <> frmBaseGrid.SaveOptionResult.enCancel, File.Exists(fileName))
        End Sub

    End Class

End Namespace
