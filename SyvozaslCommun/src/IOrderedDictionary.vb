' Only when CLR2 is defined, declares insertion and removal at an index position.
#If CLR2 Then
Friend Interface IOrderedDictionary
    Sub Insert(ByVal index As Integer, ByVal key As Object, ByVal value As Object)
    Sub RemoveAt(ByVal index As Integer)
End Interface
#End If
