' Stand-in for ComponentOne Input for WinForms (namespace C1.Win.C1Input), which no registry
' serves. Written from the parts' calls only: C1TextBox, C1NumericEdit and C1DateEdit are
' TextBoxes that hold a typed Value (DataType), show it with their format (FormatType,
' CustomFormat), parse what the user types when the field is validated (leaving it, Enter,
' ValidateText), check the PostValidation intervals and the EditMask, and on a bad entry raise
' ValidationError, show ErrorInfo's message and apply its ErrorAction. An empty field holds
' DBNull.Value. C1Label is a Label that shows a typed Value with its format. The look
' properties (visual styles, calculator and calendar looks) are kept and not drawn.
Imports System.Globalization

Namespace C1.Win.C1Input

	Public Enum FormatTypeEnum
		DefaultFormat
		CustomFormat
		GeneralNumber
		Currency
		Percent
		[Integer]
		Hexadecimal
	End Enum

	Public Enum ErrorActionEnum
		None = 0
		Beep = 1
		ResetValue = 2
		SetValueOnError = 3
	End Enum

	Public Enum VisualStyle
		System
		Office2007Blue
		Office2007Black
		Office2010Blue
	End Enum

	' The enums below are kept as set by the designers; only the members they name are given.
	<Flags()> Public Enum NumericInputKeyFlags
		None = 0
		X = 1
		P = 2
	End Enum

	<Flags()> Public Enum DropDownControlButtonFlags
		None = 0
	End Enum

	<Flags()> Public Enum FormatInfoInheritFlags
		None = 0
		FormatType = 1
	End Enum

	<Flags()> Public Enum PostValidationInheritFlags
		None = 0
	End Enum

	<Flags()> Public Enum PreValidationInheritFlags
		None = 0
	End Enum

	<Flags()> Public Enum MaskInfoInheritFlags
		None = 0
	End Enum

	<Flags()> Public Enum ParseInfoInheritFlags
		None = 0
	End Enum

	Public Enum PostValidationTypeEnum
		ValuesAndIntervals
	End Enum

	Public Enum PreValidationTypeEnum
		ExactList
	End Enum

	Public Enum ShowLiteralsEnum
		DoNotShow
	End Enum

	<Flags()> Public Enum NumberStyleFlags
		None = 0
	End Enum

	<Flags()> Public Enum DateTimeStyleFlags
		None = 0
	End Enum

	<Flags()> Public Enum RegexOptionFlags
		None = 0
	End Enum

	''' <summary>A range of accepted values; a Nothing bound leaves that side open.</summary>
	<Serializable()> Public Class ValueInterval
		Public Property MinValue As Object
		Public Property MaxValue As Object
		Public Property IncludeMin As Boolean = True
		Public Property IncludeMax As Boolean = True

		Public Sub New()
		End Sub

		Public Sub New(ByVal minValue As Object, ByVal maxValue As Object, ByVal includeMin As Boolean, ByVal includeMax As Boolean)
			Me.MinValue = minValue
			Me.MaxValue = maxValue
			Me.IncludeMin = includeMin
			Me.IncludeMax = includeMax
		End Sub

		Public Function Contains(ByVal value As Object) As Boolean
			If value Is Nothing OrElse value Is DBNull.Value Then Return True
			Dim c As Integer
			If MinValue IsNot Nothing AndAlso MinValue IsNot DBNull.Value Then
				c = Compare(value, MinValue)
				If c < 0 OrElse (c = 0 AndAlso Not IncludeMin) Then Return False
			End If
			If MaxValue IsNot Nothing AndAlso MaxValue IsNot DBNull.Value Then
				c = Compare(value, MaxValue)
				If c > 0 OrElse (c = 0 AndAlso Not IncludeMax) Then Return False
			End If
			Return True
		End Function

		Private Shared Function Compare(ByVal a As Object, ByVal b As Object) As Integer
			If TypeOf a Is Date Then Return CDate(a).CompareTo(CDate(b))
			If TypeOf a Is String Then Return String.Compare(CStr(a), CStr(b), StringComparison.CurrentCulture)
			Return CDec(a).CompareTo(CDec(b))
		End Function
	End Class

	Public Class ValueIntervalCollection
		Inherits System.Collections.ObjectModel.Collection(Of ValueInterval)

		Public Sub AddRange(ByVal items() As ValueInterval)
			' A designer interval that its resources leave out comes as Nothing and is skipped.
			For Each it As ValueInterval In items
				If it IsNot Nothing Then Add(it)
			Next
		End Sub
	End Class

	Public Class PostValidation
		Public Property Inherit As PostValidationInheritFlags
		Public Property ErrorMessage As String = ""
		Public Property Validation As PostValidationTypeEnum
		Public ReadOnly Property Intervals As New ValueIntervalCollection

		Public Function IsValid(ByVal value As Object) As Boolean
			If Intervals.Count = 0 Then Return True
			For Each it As ValueInterval In Intervals
				If it.Contains(value) Then Return True
			Next
			Return False
		End Function
	End Class

	''' <summary>
	''' PreValidation is kept and never applied in this stub: ValidateText parses the text without
	''' checking PatternString, unlike C1Input, which checks the typed text against the
	''' pre-validation (an exact list, for ExactList) before parsing it.
	''' </summary>
	Public Class PreValidation
		Public Property Inherit As PreValidationInheritFlags
		Public Property ItemSeparator As String = "|"
		Public Property PatternString As String = ""
		Public Property RegexOptions As RegexOptionFlags
		Public Property Validation As PreValidationTypeEnum
	End Class

	Public Class MaskInfo
		Public Property AutoTabWhenFilled As Boolean
		Public Property CopyWithLiterals As Boolean
		Public Property Inherit As MaskInfoInheritFlags
		Public Property PromptChar As Char = "_"c
		Public Property ShowLiterals As ShowLiteralsEnum
		Public Property StoredEmptyChar As Char
	End Class

	''' <summary>
	''' ParseInfo is kept and ignored in this stub: ValueFormat.Parse always reads numbers with
	''' NumberStyles.Float and dates with DateTimeStyles.AllowWhiteSpaces, unlike C1Input, which
	''' parses with the NumberStyle and DateTimeStyle given here.
	''' </summary>
	Public Class ParseInfo
		Public Property Inherit As ParseInfoInheritFlags
		Public Property NumberStyle As NumberStyleFlags
		Public Property DateTimeStyle As DateTimeStyleFlags
	End Class

	''' <summary>Display or edit format; a FormatType given here, with Inherit off, replaces the control's.</summary>
	Public Class FormatInfo
		Public Property Inherit As FormatInfoInheritFlags = FormatInfoInheritFlags.FormatType
		Public Property FormatType As FormatTypeEnum
	End Class

	Public Class ErrorInfo
		Public Property ErrorMessage As String = ""
		Public Property ErrorMessageCaption As String = ""
		Public Property ValueOnError As Object
		Public Property ErrorAction As ErrorActionEnum = ErrorActionEnum.None
		Public Property BeepOnError As Boolean
		Public Property ShowErrorMessage As Boolean = True
	End Class

	Public Class ValidationErrorEventArgs
		Inherits EventArgs
		Public ReadOnly Property ErrorInfo As ErrorInfo
		Public Sub New(ByVal info As ErrorInfo)
			ErrorInfo = info
		End Sub
	End Class

	Public Delegate Sub ValidationErrorEventHandler(ByVal sender As Object, ByVal e As ValidationErrorEventArgs)

	Public Class UIStrings
		Public Property Content As String()
	End Class

	''' <summary>Value formatting and parsing shared by the editors and C1Label.</summary>
	Friend NotInheritable Class ValueFormat
		Private Sub New()
		End Sub

		Public Shared Function Format(ByVal value As Object, ByVal fmt As FormatTypeEnum, ByVal custom As String, ByVal forEdit As Boolean) As String
			If value Is Nothing OrElse value Is DBNull.Value Then Return ""
			Dim fmtValue As IFormattable = TryCast(value, IFormattable)
			If fmtValue Is Nothing Then Return value.ToString
			If forEdit AndAlso Not TypeOf value Is Date Then
				If fmt = FormatTypeEnum.Percent Then Return (CDec(value) * 100D).ToString("G", CultureInfo.CurrentCulture)
				If fmt = FormatTypeEnum.Hexadecimal Then Return CLng(value).ToString("X")
				Return fmtValue.ToString("G", CultureInfo.CurrentCulture)
			End If
			Select Case fmt
				Case FormatTypeEnum.CustomFormat
					Return fmtValue.ToString(custom, CultureInfo.CurrentCulture)
				Case FormatTypeEnum.Currency
					Return fmtValue.ToString("C", CultureInfo.CurrentCulture)
				Case FormatTypeEnum.Percent
					Return fmtValue.ToString("0.##%", CultureInfo.CurrentCulture)
				Case FormatTypeEnum.Integer
					Return fmtValue.ToString("N0", CultureInfo.CurrentCulture)
				Case FormatTypeEnum.Hexadecimal
					Return CLng(value).ToString("X")
				Case Else
					If TypeOf value Is Date Then
						Dim d As Date = CDate(value)
						Return d.ToString(If(d.TimeOfDay = TimeSpan.Zero, "d", "g"), CultureInfo.CurrentCulture)
					End If
					Return fmtValue.ToString("G", CultureInfo.CurrentCulture)
			End Select
		End Function

		''' <summary>Reads text as a value of the data type; Nothing when it can't.</summary>
		Public Shared Function Parse(ByVal text As String, ByVal dataType As Type, ByVal fmt As FormatTypeEnum, ByVal custom As String) As Object
			text = text.Trim
			If text.Length = 0 Then Return DBNull.Value
			If dataType Is GetType(String) Then Return text
			If dataType Is GetType(Date) Then
				Dim d As Date
				If fmt = FormatTypeEnum.CustomFormat AndAlso Not String.IsNullOrEmpty(custom) AndAlso Date.TryParseExact(text, custom, CultureInfo.CurrentCulture, DateTimeStyles.AllowWhiteSpaces, d) Then Return d
				If Date.TryParse(text, CultureInfo.CurrentCulture, DateTimeStyles.AllowWhiteSpaces, d) Then Return d
				Return Nothing
			End If
			Dim num As Decimal
			If fmt = FormatTypeEnum.Hexadecimal Then
				Dim h As Long
				If Not Long.TryParse(text, NumberStyles.HexNumber, CultureInfo.InvariantCulture, h) Then Return Nothing
				num = h
			Else
				Dim isPercent As Boolean = text.EndsWith("%") OrElse fmt = FormatTypeEnum.Percent
				Dim nfi As NumberFormatInfo = CultureInfo.CurrentCulture.NumberFormat
				Dim clean As String = text.Replace("%", "").Replace(nfi.CurrencySymbol, "").Replace(ChrW(160), "").Replace(ChrW(&H202F), "").Replace(" ", "").Trim
				If Not Decimal.TryParse(clean, NumberStyles.Float, CultureInfo.CurrentCulture, num) Then
					' Either decimal separator is taken ("12.5" or "12,5"); group separators are not.
					Dim alt As String = If(nfi.NumberDecimalSeparator = ",", clean.Replace(".", ","), clean.Replace(",", "."))
					If Not Decimal.TryParse(alt, NumberStyles.Float, CultureInfo.CurrentCulture, num) Then Return Nothing
				End If
				If isPercent Then num /= 100D
			End If
			Try
				Return Convert.ChangeType(num, dataType, CultureInfo.CurrentCulture)
			Catch ex As Exception
				Return Nothing
			End Try
		End Function
	End Class

	''' <summary>Text box holding a typed Value.</summary>
	Public Class C1TextBox
		Inherits TextBox
		Implements ISupportInitialize

		Private _value As Object = DBNull.Value
		Private _dataType As Type = GetType(String)
		Private _formatType As FormatTypeEnum = FormatTypeEnum.DefaultFormat
		Private _customFormat As String = ""
		Private _editMask As String = ""
		Private settingText As Boolean
		Private dirty As Boolean

		Public Event ValueChanged As EventHandler
		Public Event ValidationError As ValidationErrorEventHandler

		Public ReadOnly Property ErrorInfo As New ErrorInfo
		Public ReadOnly Property PostValidation As New PostValidation
		Public ReadOnly Property PreValidation As New PreValidation
		Public ReadOnly Property MaskInfo As New MaskInfo
		Public ReadOnly Property ParseInfo As New ParseInfo
		Public ReadOnly Property DisplayFormat As New FormatInfo
		Public ReadOnly Property EditFormat As New FormatInfo
		Public Property VisualStyle As VisualStyle = VisualStyle.System
		Public Property VisualStyleBaseStyle As VisualStyle = VisualStyle.System
		Public Property NumericInputKeys As NumericInputKeyFlags
		Public Property AutoOpen As Boolean
		Public Property ImagePadding As Padding
		Public Property VisibleButtons As DropDownControlButtonFlags
		''' <summary>The label that names this field.</summary>
		Public Property Label As Control

		Public Sub New()
			MyBase.New()
		End Sub

		<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
		Public Overridable Property DataType As Type
			Get
				Return _dataType
			End Get
			Set(ByVal v As Type)
				_dataType = If(v, GetType(String))
				If _value IsNot DBNull.Value Then Value = _value
			End Set
		End Property

		Public Property FormatType As FormatTypeEnum
			Get
				Return _formatType
			End Get
			Set(ByVal v As FormatTypeEnum)
				_formatType = v
				ShowValue()
			End Set
		End Property

		Public Property CustomFormat As String
			Get
				Return _customFormat
			End Get
			Set(ByVal v As String)
				_customFormat = If(v, "")
				ShowValue()
			End Set
		End Property

		''' <summary>"#" takes a digit; the mask also bounds the length.</summary>
		Public Property EditMask As String
			Get
				Return _editMask
			End Get
			Set(ByVal v As String)
				_editMask = If(v, "")
				MaxLength = If(_editMask.Length > 0, _editMask.Length, 32767)
			End Set
		End Property

		''' <summary>The committed value: DBNull.Value when the field is empty.</summary>
		<Bindable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
		Public Property Value As Object
			Get
				Return _value
			End Get
			Set(ByVal v As Object)
				If v Is Nothing Then v = DBNull.Value
				If v IsNot DBNull.Value AndAlso _dataType IsNot Nothing AndAlso Not _dataType.IsInstanceOfType(v) Then
					Try
						v = If(TypeOf v Is String, ValueFormat.Parse(CStr(v), _dataType, FormatTypeEnum.DefaultFormat, ""), Convert.ChangeType(v, _dataType, CultureInfo.CurrentCulture))
					Catch ex As Exception
						' An unconvertible value is kept as it is.
					End Try
					If v Is Nothing Then v = DBNull.Value
				End If
				Dim changed As Boolean = Not Object.Equals(v, _value)
				_value = v
				dirty = False
				ShowValue()
				If changed Then OnValueChanged(EventArgs.Empty)
			End Set
		End Property

		Protected Overridable Sub OnValueChanged(ByVal e As EventArgs)
			RaiseEvent ValueChanged(Me, e)
		End Sub

		Private ReadOnly Property ShownFormat As FormatTypeEnum
			Get
				If (DisplayFormat.Inherit And FormatInfoInheritFlags.FormatType) = 0 AndAlso DisplayFormat.FormatType <> FormatTypeEnum.DefaultFormat Then Return DisplayFormat.FormatType
				Return _formatType
			End Get
		End Property

		Private Sub ShowValue()
			settingText = True
			MyBase.Text = ValueFormat.Format(_value, ShownFormat, _customFormat, Focused AndAlso Not TypeOf _value Is Date)
			settingText = False
		End Sub

		Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
			If Not settingText Then
				' Text set by code is taken as the value when it reads as one; typed text waits
				' for validation.
				Dim v As Object = If(Focused, Nothing, ValueFormat.Parse(MyBase.Text, _dataType, _formatType, _customFormat))
				If v Is Nothing Then
					dirty = True
				Else
					Dim changed As Boolean = Not Object.Equals(v, _value)
					_value = v
					dirty = False
					If changed Then OnValueChanged(EventArgs.Empty)
				End If
			End If
			MyBase.OnTextChanged(e)
		End Sub

		Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
			MyBase.OnGotFocus(e)
			If Not dirty Then ShowValue()
		End Sub

		Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
			MyBase.OnLostFocus(e)
			If Not dirty Then ShowValue()
		End Sub

		Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
			MyBase.OnKeyPress(e)
			If e.Handled OrElse Char.IsControl(e.KeyChar) OrElse _editMask.Length = 0 Then Return
			Dim pos As Integer = SelectionStart
			If pos < _editMask.Length AndAlso _editMask(pos) = "#"c AndAlso Not Char.IsDigit(e.KeyChar) Then e.Handled = True
		End Sub

		Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
			' Enter commits the typed text before the form's accept button reads the value.
			If keyData = Keys.Enter AndAlso dirty AndAlso Not ValidateText() Then Return True
			Return MyBase.ProcessDialogKey(keyData)
		End Function

		Protected Overrides Sub OnValidating(ByVal e As CancelEventArgs)
			MyBase.OnValidating(e)
			' A bad entry is answered by ValidateText; the focus may still leave the field.
			If Not e.Cancel AndAlso dirty Then ValidateText()
		End Sub

		''' <summary>
		''' Parses the typed text into Value. On a bad entry: ValidationError, the message, then
		''' ErrorAction (ValueOnError, or back to the last good value), and False.
		''' </summary>
		Public Function ValidateText() As Boolean
			If Not dirty Then Return True
			Dim v As Object = ValueFormat.Parse(MyBase.Text, _dataType, _formatType, _customFormat)
			If v IsNot Nothing AndAlso _editMask.Length > 0 AndAlso v IsNot DBNull.Value AndAlso Not MaskMatches(MyBase.Text.Trim) Then v = Nothing
			Dim intervalError As Boolean = v IsNot Nothing AndAlso Not PostValidation.IsValid(v)
			If v IsNot Nothing AndAlso Not intervalError Then
				Value = v
				Return True
			End If
			RaiseEvent ValidationError(Me, New ValidationErrorEventArgs(ErrorInfo))
			If ErrorInfo.BeepOnError OrElse ErrorInfo.ErrorAction = ErrorActionEnum.Beep Then Microsoft.VisualBasic.Interaction.Beep()
			If ErrorInfo.ShowErrorMessage Then
				Dim msg As String = If(intervalError AndAlso PostValidation.ErrorMessage.Length > 0, PostValidation.ErrorMessage, ErrorInfo.ErrorMessage)
				If msg.Length = 0 Then msg = "Valeur incorrecte : " & MyBase.Text
				MessageBox.Show(msg, ErrorInfo.ErrorMessageCaption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If
			If ErrorInfo.ErrorAction = ErrorActionEnum.SetValueOnError OrElse (ErrorInfo.ErrorAction = ErrorActionEnum.ResetValue AndAlso ErrorInfo.ValueOnError IsNot Nothing) Then
				Value = ErrorInfo.ValueOnError
			Else
				dirty = False
				ShowValue()
			End If
			Return False
		End Function

		''' <summary>True when the typed text is accepted as the value (the text is committed).</summary>
		Public ReadOnly Property UpdateValueWithCurrentText As Boolean
			Get
				Return ValidateText()
			End Get
		End Property

		''' <summary>
		''' Only "#" is checked here, as a digit; any other mask character takes any character and
		''' no prompt char is shown, unlike C1Input, whose EditMask has further placeholder
		''' characters and shows the prompt char in unfilled positions.
		''' </summary>
		Private Function MaskMatches(ByVal s As String) As Boolean
			If s.Length > _editMask.Length Then Return False
			For i As Integer = 0 To s.Length - 1
				If _editMask(i) = "#"c AndAlso Not Char.IsDigit(s(i)) Then Return False
			Next
			Return True
		End Function

		Public Sub BeginInit() Implements ISupportInitialize.BeginInit
		End Sub

		Public Sub EndInit() Implements ISupportInitialize.EndInit
			ShowValue()
		End Sub
	End Class

	''' <summary>Drop-down calculator of C1NumericEdit: its settings are kept.</summary>
	Public Class DropDownCalculator
		Inherits Control
		Public Property ButtonFlatStyle As FlatStyle
		Public Property DisplayFormat As String = ""
		Public Property StoredFormat As String = ""
		Public Property FormatOnClose As Boolean
		Public ReadOnly Property UIStrings As New UIStrings
		Public Property VisualStyle As VisualStyle = VisualStyle.System
		Public Property VisualStyleBaseStyle As VisualStyle = VisualStyle.System
	End Class

	''' <summary>Numeric field: a right-aligned C1TextBox holding a Decimal by default.</summary>
	Public Class C1NumericEdit
		Inherits C1TextBox

		Public ReadOnly Property Calculator As New DropDownCalculator

		Public Sub New()
			MyBase.New()
			DataType = GetType(Decimal)
			TextAlign = HorizontalAlignment.Right
		End Sub
	End Class

	''' <summary>Month calendar dropped down by C1DateEdit.</summary>
	Public Class DropDownCalendar
		Inherits MonthCalendar
		Public Property ShowClearButton As Boolean
		Public ReadOnly Property UIStrings As New UIStrings
		Public Property VisualStyle As VisualStyle = VisualStyle.System
		Public Property VisualStyleBaseStyle As VisualStyle = VisualStyle.System
	End Class

	''' <summary>Date field: a C1TextBox holding a Date; F4 or Alt+Down drops the calendar down.</summary>
	Public Class C1DateEdit
		Inherits C1TextBox

		Public ReadOnly Property Calendar As New DropDownCalendar
		Private dropDown As ToolStripDropDown

		Public Sub New()
			MyBase.New()
			DataType = GetType(Date)
			Calendar.MaxSelectionCount = 1
			AddHandler Calendar.DateSelected, AddressOf Calendar_DateSelected
		End Sub

		Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
			MyBase.OnKeyDown(e)
			If Not e.Handled AndAlso Not [ReadOnly] AndAlso (e.KeyCode = Keys.F4 OrElse (e.KeyCode = Keys.Down AndAlso e.Alt)) Then
				OpenCalendar()
				e.Handled = True
			End If
		End Sub

		Private Sub OpenCalendar()
			If dropDown Is Nothing Then
				dropDown = New ToolStripDropDown With {.Padding = Padding.Empty}
				dropDown.Items.Add(New ToolStripControlHost(Calendar) With {.Margin = Padding.Empty, .Padding = Padding.Empty})
			End If
			If TypeOf Value Is Date Then Calendar.SetDate(CDate(Value))
			dropDown.Show(Me, New Point(0, Height))
		End Sub

		Private Sub Calendar_DateSelected(ByVal sender As Object, ByVal e As DateRangeEventArgs)
			Value = e.Start.Date
			If dropDown IsNot Nothing Then dropDown.Close()
		End Sub
	End Class

	''' <summary>Label showing a typed Value with its format.</summary>
	Public Class C1Label
		Inherits Label
		Implements ISupportInitialize

		Private _value As Object = DBNull.Value
		Private _customFormat As String = ""

		Public Event ValueChanged As EventHandler

		Public Property DataType As Type = GetType(String)

		''' <summary>Format string of the value; empty shows it plainly.</summary>
		Public Property CustomFormat As String
			Get
				Return _customFormat
			End Get
			Set(ByVal v As String)
				_customFormat = If(v, "")
				ShowValue()
			End Set
		End Property

		<Bindable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
		Public Property Value As Object
			Get
				' A number label not yet given a value reads as 0, as its callers cast it.
				If _value Is DBNull.Value AndAlso DataType IsNot Nothing AndAlso DataType.IsValueType Then Return Activator.CreateInstance(DataType)
				Return _value
			End Get
			Set(ByVal v As Object)
				If v Is Nothing Then v = DBNull.Value
				If v IsNot DBNull.Value AndAlso DataType IsNot Nothing AndAlso Not DataType.IsInstanceOfType(v) Then
					Try
						v = Convert.ChangeType(v, DataType, CultureInfo.CurrentCulture)
					Catch ex As Exception
					End Try
				End If
				Dim changed As Boolean = Not Object.Equals(v, _value)
				_value = v
				ShowValue()
				If changed Then RaiseEvent ValueChanged(Me, EventArgs.Empty)
			End Set
		End Property

		Private Sub ShowValue()
			Text = ValueFormat.Format(_value, If(_customFormat.Length > 0, FormatTypeEnum.CustomFormat, FormatTypeEnum.DefaultFormat), _customFormat, False)
		End Sub

		Public Sub BeginInit() Implements ISupportInitialize.BeginInit
		End Sub

		Public Sub EndInit() Implements ISupportInitialize.EndInit
		End Sub
	End Class

	''' <summary>Item of a C1SplitButton's menu; Click runs its handler.</summary>
	Public Class DropDownItem
		Inherits ToolStripMenuItem
	End Class

	Public Class DropDownItemCollection
		Inherits System.Collections.ObjectModel.Collection(Of DropDownItem)
		Private ReadOnly menu As ContextMenuStrip

		Friend Sub New(ByVal menu As ContextMenuStrip)
			Me.menu = menu
		End Sub

		Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As DropDownItem)
			MyBase.InsertItem(index, item)
			menu.Items.Insert(index, item)
		End Sub
	End Class

	''' <summary>Button that drops its items down as a menu when clicked.</summary>
	Public Class C1SplitButton
		Inherits Button
		Implements ISupportInitialize

		Private ReadOnly menu As New ContextMenuStrip
		Public ReadOnly Property Items As DropDownItemCollection

		Public Sub New()
			MyBase.New()
			Items = New DropDownItemCollection(menu)
		End Sub

		Protected Overrides Sub OnClick(ByVal e As EventArgs)
			MyBase.OnClick(e)
			If Items.Count > 0 Then menu.Show(Me, New Point(0, Height))
		End Sub

		Public Sub BeginInit() Implements ISupportInitialize.BeginInit
		End Sub

		Public Sub EndInit() Implements ISupportInitialize.EndInit
		End Sub
	End Class
End Namespace
