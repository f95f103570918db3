Imports System.Text

''' <summary>
''' Collects values with a separator after each one, and Build removes the last separator.
''' </summary>
Public Class cStringSeparator
    Implements IDisposable
    Private strList As New StringBuilder
    Private separator As String
    Private _count As Integer = 0

    Public ReadOnly Property Count() As Integer
        Get
            Return _count
        End Get
    End Property

    Public Sub New(ByVal separator As String)
        Me.separator = separator
    End Sub

    ''' <summary>
    ''' The initial value is not counted in Count and gets no separator after it.
    ''' </summary>
    Public Sub New(ByVal separator As String, ByVal initialValue As String)
        Me.separator = separator
        strList.Append(initialValue)
    End Sub


    ''' <summary>
    ''' Adds the text of each item.
    ''' </summary>
    Public Sub AddElementsFromValue(ByVal items As IEnumerable(Of ListItem))
        For Each i As ListItem In items
            AddElement(i.Value)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

    Public Sub AddElement(ByVal value As Object)
        AddElement(value.ToString)
    End Sub

    Public Sub AddElement(ByVal value As Integer)
        AddElement(value.ToString)
    End Sub

    Public Sub AddElement(ByVal value As String)
        strList.AppendFormat("{0}{1}", value, separator)
        _count += 1
    End Sub

    Public Sub AddElementFormat(ByVal formatStr As String, ByVal ParamArray Args() As Object)
        AddElement(String.Format(formatStr, Args))
    End Sub

    ''' <summary>
    ''' renvoie la chaine formatée, sans le séparateur final 
    ''' </summary>
    ''' <returns>la liste au format</returns>
    Public Function Build() As String
        ' Example: with separator ", " and elements "a" and "b" the buffer holds "a, b, " (6
        ' chars), and Build keeps the first 4, "a, b". A single empty element leaves only ", ",
        ' which gives "".
        If _count = 0 Then
            Return strList.ToString()
        ElseIf strList.Length > separator.Length Then
            Return strList.ToString(0, strList.Length - separator.Length)
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Build(True) renvoie la chaine sans le séparateur final, comme Build(); Build(False) le garde.
    ''' </summary>
    Public Function Build(ByVal removeLastSeparator As Boolean) As String
        Return If(removeLastSeparator, Build(), strList.ToString)
    End Function

    ''' <summary>
    ''' construit la chaine et ajoute une chaine de fin formatée 
    ''' permet de faire les where facilement 
    ''' </summary>
    Public Function Build(ByVal endingString As String) As String
        Return Build() & endingString
    End Function

    ''' <summary>
    ''' nettoie l'objet pour, par exemple, faire une seconde liste et ajout les élements suivant :-) 
    ''' </summary>
    Public Sub Clean()
        ' The text and the count are emptied; the separator stays for the next list.
        strList.Length = 0
        _count = 0
    End Sub

End Class
