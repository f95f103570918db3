Imports System.Windows.Forms
Imports Syvoza.slTools

Public Class SlToolsDialogTests

    <Fact>
    Public Sub EnterNumber_OkWithTheFieldEmptyKeepsTheDialogOpen_ThenGivesTheNumber()
        Using f As New frmEnterNumber
            ' The controls are looked up by name through DialogDriver.Find.
            Dim neText = SyvozaslConnect.DialogDriver.Find(Of C1.Win.C1Input.C1NumericEdit)(f, "neText")
            Dim btOK = SyvozaslConnect.DialogDriver.Find(Of Button)(f, "btOK")
            Dim stillOpen As Boolean
            Using driver As New SyvozaslConnect.DialogDriver(
                    Sub()
                        ' First attempt: the field is emptied and OK is pressed. The dialog must
                        ' stay open.
                        neText.Value = DBNull.Value
                        btOK.PerformClick()
                    End Sub,
                    Sub()
                        ' The second action runs only if the dialog is still showing. It records
                        ' that, enters 12 and presses OK again.
                        stillOpen = f.Visible
                        neText.Value = 12
                        btOK.PerformClick()
                    End Sub)
                Assert.Equal(DialogResult.OK, f.ShowDialog("Quantité"))
            End Using
            Assert.True(stillOpen)
            Assert.Equal(12, CInt(f.Result))
        End Using
    End Sub

    <Fact>
    Public Sub DateRange_TheWeekKeyGivesTheSevenDaysFromSundayToSaturday()
        Using range As New ucDateRangeBase
            ' The "s" key is handled, so ProcessKey returns True. It sets a week running from a
            ' Sunday to the next Saturday, 6 days apart and 7 days inclusive.
            Assert.True(range.ProcessKey("s"c))
            Assert.Equal(DayOfWeek.Sunday, range.StartDate().DayOfWeek)
            Assert.Equal(DayOfWeek.Saturday, range.EndDate().DayOfWeek)
            Assert.Equal(6, (range.EndDate() - range.StartDate()).Days)
        End Using
    End Sub

End Class
