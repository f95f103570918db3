Imports System.Drawing.Printing
Imports C1.C1Report
Imports C1.C1Preview

Public Class frmPrev
    ''' <summary>
    ''' Passes straight through to the preview control, so the form keeps no copy of its own.
    ''' </summary>
    Public Property Document As Object
        Get
            Return Me.previewCtrl.Document
        End Get
        Set(value As Object)
            Me.previewCtrl.Document = value
        End Set
    End Property

    ''' <summary>
    ''' Edits the preview pane's printer settings, which the F5 print in frmPrev_KeyDown then uses.
    ''' </summary>
    Public Property PrinterName As String
        Get
            Return previewCtrl.PreviewPane.PrinterSettings.PrinterName
        End Get
        Set(value As String)
            previewCtrl.PreviewPane.PrinterSettings.PrinterName = value
        End Set
    End Property
    ''' <summary>
    ''' Shadows rather than overrides, so this step runs only when called through a frmPrev
    ''' reference.
    ''' </summary>
    Public Shadows Function ShowDialog() As System.Windows.Forms.DialogResult
        SetIcon(My.Resources.print_preview_16)
        Return MyBase.ShowDialog()
    End Function

    Private Sub frmPrev_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape : Me.Close()
            ' Prints with the pane's current settings, then closes the form.
            Case Keys.F5
                previewCtrl.PreviewPane.Print()
                Me.Close()
        End Select
    End Sub

    Public Sub ModeNoPrint()
        ' Replaces the whole set of enabled preview actions with one fixed flag combination.
        previewCtrl.AvailablePreviewActions = CType(1886519040, C1.Win.C1Preview.C1PreviewActionFlags)
    End Sub

End Class
