''' <summary>
''' Declares a public class whose body adds no members or behavior.
''' </summary>
Public Class ucNumpad

End Class
