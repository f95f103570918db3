' Declares an abstract callback that subclasses implement, taking an integer caisse id and
' returning a Boolean.
Imports System.Data.OleDb


Public MustInherit Class cCaisseClotureTrigger

    Public MustOverride Function OnCaisseCloturee(ByVal idCaisse As Integer) As Boolean


End Class
