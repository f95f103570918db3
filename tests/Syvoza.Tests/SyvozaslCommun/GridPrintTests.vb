Imports System.Reflection
Imports SC = Syvoza.slCommun

Namespace Commun012

    Public Class GridPrintTests

        ''' <summary>The grid printer, giving the texts laid out on each page of its document.</summary>
        Private Class Printer
            Inherits SC.cGridPrinter

            Public Sub New(ByVal mode As SC.defs.EPrintMode)
                MyBase.New(mode)
            End Sub

            Public ReadOnly Property Landscape As Boolean
                Get
                    Return printDoc.PageLayout.PageSettings.Landscape
                End Get
            End Property

            Public Function Pages() As List(Of String())
                Dim texts = GetType(C1.C1Preview.C1PrintDocument).GetMethod("PageTexts", BindingFlags.NonPublic Or BindingFlags.Instance)
                Return Enumerable.Range(0, printDoc.PageCount).Select(Function(i) CType(texts.Invoke(printDoc, New Object() {i}), IEnumerable(Of String)).ToArray()).ToList()
            End Function
        End Class

        ''' <summary>12 columns of 40 mm under a header row, 120 rows.</summary>
        Private Shared Function WideGrid() As C1.Win.C1FlexGrid.C1FlexGrid
            Dim fg As New C1.Win.C1FlexGrid.C1FlexGrid
            fg.Cols.Count = 12
            fg.Cols.Fixed = 0
            fg.Rows.Count = 121
            fg.Rows.Fixed = 1
            For c As Integer = 0 To 11
                fg.Cols(c).Width = 150
                fg(0, c) = "Col" & c
                For r As Integer = 1 To 120
                    fg(r, c) = r * 100 + c
                Next
            Next
            Return fg
        End Function

        <Fact>
        Public Sub WideGridPrintedAcrossPagesWithItsHeaderOnEach()
            ' Automatic orientation: the columns go by four (what a portrait page holds), each four
            ' over pages that all start with their header row.
            Using fg = WideGrid(), p As New Printer(SC.defs.EPrintMode.ModeAuto)
                p.AddGrid(fg)
                Dim pages = p.Pages()
                Assert.True(pages.Count > 3)
                For Each texts In pages
                    Dim heads = texts.Where(Function(t) t.StartsWith("Col")).ToArray()
                    Assert.Contains(heads, Function(h) {"Col0", "Col4", "Col8"}.Contains(h))
                    Dim first = CInt(heads.First().Substring(3))
                    Assert.Equal(Enumerable.Range(first, 4).Select(Function(c) "Col" & c), heads)
                Next
                Assert.True(pages.Where(Function(t) t.Contains("Col0")).Count() > 1)
                Assert.Contains("12011", pages.Last())
                Assert.False(p.Landscape)
            End Using
            ' A fixed portrait orientation breaks by rows only: the page turns to landscape.
            Using fg = WideGrid(), p As New Printer(SC.defs.EPrintMode.ModePortrait)
                p.AddGrid(fg)
                Assert.True(p.Landscape)
                Assert.All(p.Pages(), Sub(texts) Assert.Contains("Col11", texts))
            End Using
        End Sub

    End Class

End Namespace
