''' <summary>
''' A label acting as an on-screen key: setting KeyValue also makes it the caption, and each click
''' sends that value as keystrokes to the focused control through SendKeys.
''' </summary>
Public Class NumpadButton
    Inherits System.Windows.Forms.Label

    Private m_KeyValue As String

    <System.ComponentModel.Browsable(True)>
    Public Property KeyValue As String
        Set(ByVal value As String)
            m_KeyValue = value
            Me.Text = value
        End Set
        Get
            Return m_KeyValue
        End Get
    End Property

    Private Sub ClickOnMe(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Click
        SendKeys.Send(Me.KeyValue)
    End Sub
End Class
