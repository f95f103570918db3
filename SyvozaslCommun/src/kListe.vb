' Ordered dictionary that keeps every entry in two places: a Hashtable for key lookup and an
' ArrayList of DictionaryEntry pairs for insertion order and index access. Each mutating member
' updates both stores so they hold the same pairs. Enumeration, Keys and Values follow the list
' order, while CopyTo copies from the Hashtable. KeyedListEnumerator walks the list directly for
' both enumerator interfaces.
Imports System.Collections.Specialized

<Serializable()> _
Public Class cKeyedList
    Implements ICollection, IDictionary, IEnumerable, IOrderedDictionary


    'store objects in a hashtable and arraylist
    Private objectTable As New Hashtable
    ''' <summary>
    ''' Holds the same pairs as objectTable, in insertion order.
    ''' </summary>
    Private objectList As New ArrayList


    Public Sub Add(ByVal key As Object, ByVal value As Object) Implements IDictionary.Add
        ' The Hashtable add runs first, so a duplicate or null key throws before the list changes,
        ' which keeps both stores aligned.
        Me.objectTable.Add(key, value)
        Me.objectList.Add(New DictionaryEntry(key, value))
    End Sub
    Public Sub Clear() Implements IDictionary.Clear
        Me.objectTable.Clear()
        Me.objectList.Clear()
    End Sub
    Public Function Contains(ByVal key As Object) As Boolean Implements IDictionary.Contains
        Return Me.objectTable.Contains(key)
    End Function
    Public Sub CopyTo(ByVal array As Array, ByVal idx As Integer) Implements ICollection.CopyTo
        ' Copies from the Hashtable, so the array receives DictionaryEntry items in hash order,
        ' not in list order.
        Me.objectTable.CopyTo(array, idx)
    End Sub
    Public Sub Insert(ByVal idx As Integer, ByVal key As Object, ByVal value As Object) Implements IOrderedDictionary.Insert
        ' An idx equal to Count appends; for example, with 3 entries, Insert(3, ...) adds at the
        ' end.
        If idx > Me.Count Then Throw New ArgumentOutOfRangeException("index")

        Me.objectTable.Add(key, value)
        Me.objectList.Insert(idx, New DictionaryEntry(key, value))
    End Sub
    Public Sub Remove(ByVal key As Object) Implements IDictionary.Remove
        If Not Me.objectTable.Contains(key) Then Return
        Me.objectTable.Remove(key)
        ' Linear search through IndexOf; the Contains check above ensures the key is found, so the
        ' index is never -1.
        Me.objectList.RemoveAt(Me.IndexOf(key))
    End Sub
    Public Sub RemoveAt(ByVal idx As Integer) Implements IOrderedDictionary.RemoveAt
        ' Reads the entry before removing it so its key can be dropped from the Hashtable too.
        If idx >= Me.Count Then Throw New ArgumentOutOfRangeException("index")

        Dim de As DictionaryEntry = Me.objectList(idx)
        Me.objectTable.Remove(de.Key)
        Me.objectList.RemoveAt(idx)
    End Sub
    Public Function GetEnumerator1() As IDictionaryEnumerator Implements IDictionary.GetEnumerator, IOrderedDictionary.GetEnumerator
        Return New KeyedListEnumerator(Me.objectList)
    End Function
    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return New KeyedListEnumerator(Me.objectList)
    End Function

    Public ReadOnly Property Count() As Integer Implements IDictionary.Count
        Get
            Return Me.objectList.Count
        End Get
    End Property
    Public ReadOnly Property IsFixedSize() As Boolean Implements IDictionary.IsFixedSize
        Get
            Return False
        End Get
    End Property
    Public ReadOnly Property IsReadOnly() As Boolean Implements IDictionary.IsReadOnly
        Get
            Return False
        End Get
    End Property
    Public ReadOnly Property IsSynchronized() As Boolean Implements IDictionary.IsSynchronized
        Get
            Return False
        End Get
    End Property
    Default Public Property Item(ByVal idx As Integer) As Object Implements IOrderedDictionary.Item
        Get
            ' No range check on read; an out-of-range index is left to the ArrayList, which
            ' throws.
            Dim de As DictionaryEntry = Me.objectList.Item(idx)
            Return de.Value
        End Get
        Set(ByVal Value As Object)
            If idx < 0 OrElse idx >= Me.Count Then Throw New ArgumentOutOfRangeException("index")

            Dim de As DictionaryEntry = Me.objectList.Item(idx)
            Dim key As Object = de.Key
            ' The key is kept and a new pair is stored, since DictionaryEntry is a value type held
            ' boxed in the list.
            Me.objectList.Item(idx) = New DictionaryEntry(key, Value)
            Me.objectTable.Item(key) = Value
        End Set
    End Property
    Default Public Property Item(ByVal key As Object) As Object Implements IDictionary.Item
        Get
            ' A missing key returns Nothing, as Hashtable does.
            Return Me.objectTable.Item(key)
        End Get
        Set(ByVal Value As Object)
            ' Setting an existing key replaces its value in place and keeps its position; a new
            ' key is appended as by Add.
            If Me.objectTable.Contains(key) Then
                Me.objectTable.Item(key) = Value
                Me.objectList.Item(Me.IndexOf(key)) = New DictionaryEntry(key, Value)
            Else
                Me.Add(key, Value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Looks up a boxed Integer, so it only matches keys stored as Integer values.
    ''' </summary>
    Public Function ValueForKey(ByVal key As Integer) As Object
        Return Me.objectTable.Item(key)
    End Function
    Public Function KeyAt(ByVal idx As Integer) As Object
        Dim de As DictionaryEntry = Me.objectList.Item(idx)
        Return de.Key
    End Function
    ''' <summary>
    ''' Builds a new list on each read, in insertion order, so changes to the result do not affect
    ''' the dictionary.
    ''' </summary>
    Public ReadOnly Property Keys() As ICollection Implements IDictionary.Keys
        Get
            Dim i As Integer
            Dim keyList As New ArrayList
            i = 0
            While i < Me.objectList.Count
                Dim de As DictionaryEntry = Me.objectList.Item(i)
                keyList.Add(de.Key)
                ' Advances i by one; the Math.Min result is discarded.
                Math.Min(System.Threading.Interlocked.Increment(i), i - 1)
            End While
            Return keyList
        End Get
    End Property
    Public ReadOnly Property Values() As ICollection Implements IDictionary.Values
        Get
            Dim i As Integer
            Dim valueList As New ArrayList
            i = 0
            While i < Me.objectList.Count
                Dim de As DictionaryEntry = Me.objectList.Item(i)
                valueList.Add(de.Value)
                Math.Min(System.Threading.Interlocked.Increment(i), i - 1)
            End While
            Return valueList
        End Get
    End Property

    Public ReadOnly Property SyncRoot() As Object Implements IDictionary.SyncRoot
        Get
            Return Me
        End Get
    End Property

    'find the index of the given key
    Private Function IndexOf(ByVal key As Object) As Integer
        Dim i As Integer = 0
        While i < Me.objectList.Count
            Dim de As DictionaryEntry = Me.objectList.Item(i)
            ' Uses the stored key's Equals, so keys match by value where the key type defines it.
            If de.Key.Equals(key) Then Return i
            Math.Min(System.Threading.Interlocked.Increment(i), i - 1)
        End While
        Return -1
    End Function

End Class

'implement IDictionaryEnumerator that enforces the process by collection
Friend Class KeyedListEnumerator
    Implements IDictionaryEnumerator


    Private index As Integer = -1
    Private objs As ArrayList

    'constructor
    Friend Sub New(ByVal list As ArrayList)
        ' Keeps a reference to the live list, so changes made while enumerating are seen by the
        ' enumerator.
        Me.objs = list
    End Sub

    'move the index to the next position
    Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
        ' The index starts at -1, so the first call moves to 0, and for an empty list it returns
        ' False at once.
        Math.Min(System.Threading.Interlocked.Increment(index), index - 1)
        If index >= Me.objs.Count Then Return False
        Return True
    End Function

    'reset the enumerator index
    Public Sub Reset() Implements IEnumerator.Reset
        index = -1
    End Sub

    'get the current element
    Public ReadOnly Property Current() As Object Implements IEnumerator.Current
        Get
            ' Throws before the first MoveNext and after the end of the list.
            If index < 0 OrElse index >= Me.objs.Count Then Throw New InvalidOperationException()
            Return Me.objs.Item(index)
        End Get
    End Property

    'get the current element as a dictionary entry
    Public ReadOnly Property Entry() As DictionaryEntry Implements IDictionaryEnumerator.Entry
        Get
            ' Items in the list are always DictionaryEntry pairs, so the conversion below succeeds
            ' for any valid position.
            Dim de As Object = Me.Current
            If de Is Nothing Then Return Nothing
            Dim dicDe As DictionaryEntry = de
            Return dicDe
        End Get
    End Property
    'get the current dictionary key
    Public ReadOnly Property Key() As Object Implements IDictionaryEnumerator.Key
        Get
            Return Me.Entry.Key
        End Get
    End Property
    'get the current dictionary value
    Public ReadOnly Property Value() As Object Implements IDictionaryEnumerator.Value
        Get
            Return Me.Entry.Value
        End Get
    End Property

End Class
