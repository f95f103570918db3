' Stand-in for ComponentOne's C1.Win.C1Sizer, written from the callers in this code base: only the
' members they use. C1Sizer is a Panel; its children keep the places the designer gives them.
Namespace C1.Win.C1Sizer

	Public Enum AutoSizeEnum
		None = 0
		Grid = 1
		Proportional = 2
		Grow = 3
		Never = 4
		VerticalFixed = 5
	End Enum

	''' <summary>A layout panel.</summary>
	Public Class C1Sizer
		Inherits Panel
		Implements ISupportInitialize

		''' <summary>The layout grid written by the designer (rows and columns of the children).</summary>
		Public Property GridDefinition() As String = ""

		Public Property SplitterWidth() As Integer = 4

		Public Shadows Property AutoSizeMode() As AutoSizeEnum = AutoSizeEnum.None

		Public Sub BeginInit() Implements ISupportInitialize.BeginInit
		End Sub

		Public Sub EndInit() Implements ISupportInitialize.EndInit
		End Sub
	End Class

End Namespace
