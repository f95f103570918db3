Namespace SyvozaCaisse

    ''' <summary>
    ''' The till's ribbon as frmCaisse2's Designer builds it: each item of a tab's groups shows on its
    ''' group's strip where a click reaches it, those after a separator too (T13, Aide → Traces).
    ''' </summary>
    Public Class RibbonTests

        ''' <summary>frmCaisse2 shown with the start that its Load runs held.</summary>
        Private Class Till
            Inherits Syvoza.Caisse.frmCaisse2
            Protected Overrides Sub OnLoad(e As EventArgs)
            End Sub
        End Class

        Private Shared Iterator Function Strips(parent As System.Windows.Forms.Control) As IEnumerable(Of System.Windows.Forms.ToolStrip)
            For Each c As System.Windows.Forms.Control In parent.Controls
                If TypeOf c Is System.Windows.Forms.ToolStrip Then Yield CType(c, System.Windows.Forms.ToolStrip)
                For Each s In Strips(c)
                    Yield s
                Next
            Next
        End Function

        <Fact>
        Public Sub ToolsTab_EveryItemIsWhereAClickReachesIt_TracesAmongThem()
            Using f As New Till
                f.Show()
                f.rbTabTools.Selected = True
                System.Windows.Forms.Application.DoEvents()
                Dim page = f.C1Ribbon1.Controls.OfType(Of System.Windows.Forms.TabControl)().First().SelectedTab
                Dim reached As New List(Of String)
                For Each strip In Strips(page)
                    For Each it As System.Windows.Forms.ToolStripItem In strip.Items
                        If strip.GetItemAt(it.Bounds.X + it.Bounds.Width \ 2, it.Bounds.Y + it.Bounds.Height \ 2) Is it Then reached.Add(it.Text)
                    Next
                Next
                Dim items = f.rbTabTools.Groups.Cast(Of C1.Win.C1Ribbon.RibbonGroup)().SelectMany(Function(g) g.Items.Cast(Of C1.Win.C1Ribbon.RibbonItem)())
                Assert.Equal(items.Select(Function(i) i.Text), reached)
                Assert.Contains(f.mnuHelpTrace.Text, reached)
            End Using
        End Sub

    End Class

End Namespace
