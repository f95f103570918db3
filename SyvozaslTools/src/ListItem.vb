''' <summary>
''' Item of a list or combo box: Value is the text shown, ID the key. Two items with the same ID and
''' Value are equal.
''' </summary>
Public Class ListItem
    Public Property ID As Integer
    Public Property Value As String

    Public Sub New()
    End Sub

    Public Sub New(ByVal value As String, ByVal id As Integer)
        Me.Value = value
        Me.ID = id
    End Sub

    Public Overrides Function ToString() As String
        Return Value
    End Function

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        Dim other As ListItem = TryCast(obj, ListItem)
        Return other IsNot Nothing AndAlso other.ID = ID AndAlso other.Value = Value
    End Function

    Public Overrides Function GetHashCode() As Integer
        Return ID.GetHashCode Xor If(Value, "").GetHashCode
    End Function
End Class

''' <summary>The same list item under the name most callers use.</summary>
Public Class cListItem
    Inherits ListItem

    Public Sub New()
    End Sub

    Public Sub New(ByVal value As String, ByVal id As Integer)
        MyBase.New(value, id)
    End Sub
End Class
