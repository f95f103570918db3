Imports System.Windows.Forms

Namespace SyvozaslConnect

    ''' <summary>
    ''' Drives a modal dialog from inside its own message loop: each step runs on its own tick of
    ''' a UI timer, and every message box (frmMessageBox) that opens meanwhile is answered OK, its
    ''' caption and text kept in Messages.
    ''' </summary>
    Friend NotInheritable Class DialogDriver
        Implements IDisposable

        Public ReadOnly Messages As New List(Of String)
        Private ReadOnly steps As Action()
        Private nextStep As Integer
        Private ReadOnly stepTimer As New Timer With {.Interval = 150}
        Private ReadOnly boxTimer As New Timer With {.Interval = 50}

        Public Sub New(ParamArray steps As Action())
            Me.steps = steps
            AddHandler stepTimer.Tick, AddressOf RunStep
            AddHandler boxTimer.Tick, AddressOf AnswerBoxes
            stepTimer.Start()
            boxTimer.Start()
        End Sub

        Private Sub RunStep(sender As Object, e As EventArgs)
            stepTimer.Stop()
            If nextStep >= steps.Length Then Return
            nextStep += 1
            steps(nextStep - 1)()
            stepTimer.Start()
        End Sub

        Private Sub AnswerBoxes(sender As Object, e As EventArgs)
            For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                If TypeOf f Is Syvoza.slTools.frmMessageBox AndAlso f.Visible Then
                    Messages.Add(f.Text & ": " & AllText(f))
                    f.DialogResult = DialogResult.OK
                End If
            Next
        End Sub

        Private Shared Function AllText(c As Control) As String
            Return String.Join(" ", c.Controls.Cast(Of Control)().Select(Function(x) x.Text & AllText(x)))
        End Function

        Public Shared Function Find(Of T As Control)(parent As Control, name As String) As T
            Return CType(parent.Controls.Find(name, True)(0), T)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            stepTimer.Dispose()
            boxTimer.Dispose()
        End Sub
    End Class

End Namespace
