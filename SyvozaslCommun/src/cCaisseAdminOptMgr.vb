' Keeps, per store id, an Int32 bitmask of PosteAccess flags for cash registers. The bitmasks are
' read through the GetCaisseOpt procedure and written back through SetCaisseOpt. The constructor
' fixes the store id and runs Load at once. An id of 0 loads every store in the global store
' selector list, and with no connection only the local workstation's options are stored. HasRight,
' SetRight and Save then all work on the same rights table.
Imports System.Data
Imports C1.Data
Imports Syvoza.slBase


Public Class cCaisseAdminOptMgr

    Inherits cBaseAdminOptMgr

    ''' <summary>
    ''' Maps store id to its option bitmask. A missing id reads as Nothing, which CType turns into
    ''' 0, meaning no rights.
    ''' </summary>
    Private rights As New Hashtable
    Dim _idMag As Int32

    ''' <summary>
    ''' Leaves _idMag at 0, so Load fetches the options of all stores.
    ''' </summary>
    Public Sub New()
        Me.Load()
    End Sub

    Public Sub New(ByVal idMag As Int32)
        ' Must be set before Load, which reads it.
        _idMag = idMag
        Me.Load()
    End Sub

    Public Overrides Sub SetOptions(ByVal opt As Int32)
        ' The indexer replaces any value that Load already stored for this store id, or adds
        ' a new entry.
        Me.rights(_idMag) = opt
    End Sub

    Public Overrides Function HasRight(ByVal right As PosteAccess) As Boolean

        ' Any shared bit counts: with a stored value of 6 and a right worth 2, 6 And 2 = 2 gives
        ' True, while a right worth 1 gives 6 And 1 = 0, so False.
        If (CType(rights(_idMag), Int32) And right) = 0 Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Fills the caller's table with each cash-register flag and its display label. Hashtable.Add
    ''' throws if lst already holds one of these flags.
    ''' </summary>
    Public Shared Sub GetCaisseRightStrings(ByRef lst As Hashtable)

        lst.Add(PosteAccess.ModifyPerStartDate, My.Resources.CaisseRightPeriodeDeSolde)
        lst.Add(PosteAccess.ModifyPerHandMadeProduct, My.Resources.CaisseRightAutorisationDeLArticleDivers)
        lst.Add(PosteAccess.ModifyPerStock0, My.Resources.CaisseRightAutorisationStocks0)
        lst.Add(PosteAccess.ModifyPerStock0CommandeIntern, My.Resources.CaisseRightAutorisationStocks0PourLesCommandesInternes)
        lst.Add(PosteAccess.ModifyPerHasPurchasePrice, My.Resources.CaisseRightVisualisationDesPrixDAchat)
        lst.Add(PosteAccess.ModifyPerHasVentePrice, My.Resources.CaisseRightModificationDesPrixDeVente)
        lst.Add(PosteAccess.ModifyPerHasPointeuse, My.Resources.CaisseRightUtilisationDUnePointeuse)

    End Sub

    Public Overloads Function HasRight(ByVal idMag As Int32, ByVal right As PosteAccess) As Boolean

        If (CType(rights(idMag), Int32) And right) = 0 Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' A missing entry is treated as 0, so this also creates the entry. Clearing a right worth 2
    ''' from 6 gives 6 And Not 2 = 4.
    ''' </summary>
    Public Sub SetRight(ByVal idMag As Int32, ByVal right As PosteAccess, ByVal hasRight As Boolean)
        If hasRight Then
            rights(idMag) = CType(rights(idMag), Int32) Or right
        Else
            rights(idMag) = CType(rights(idMag), Int32) And (Not right)
        End If
    End Sub

    Private Sub Load()
        If slConnect.defs.gTxMgr.isConnected Then
            Using pe As New slConnect.cProcExec("GetCaisseOpt")

                pe.AddParam("idMag", _idMag)
                pe.AddParam("options", 0, ParameterDirection.Output)

                If _idMag <> 0 Then
                    pe.Exec()
                    ' Hashtable.Add throws if this id is already present.
                    rights.Add(_idMag, pe.IntParamValue("options"))
                Else
                    Dim list As C1DataView = defs.gMagSelector.ElemList
                    Dim i As Int32
                    ' One procedure object serves every store, and only the idMag value changes
                    ' between executions. Add throws if the list holds the same id twice.
                    For i = 0 To list.Count - 1
                        pe.ChangeParamValue("idMag", CType(list(i)("id"), Int32))
                        pe.Exec()
                        rights.Add(CType(list(i)("id"), Int32), pe.IntParamValue("options"))
                    Next
                End If

            End Using
        Else
            ' Offline, the options come from the local workstation definition and are stored under
            ' the current store id.
            rights.Add(_idMag, slBase.defs.MyPoste.Options)
        End If
    End Sub

    Public Sub Save()

        Using pe As New slConnect.cProcExec("SetCaisseOpt")

            pe.AddParam("idMag", 0)
            pe.AddParam("options", 0)

            Dim list As C1DataView = defs.gMagSelector.ElemList
            Dim i As Int32
            ' Makes one SetCaisseOpt call per store in the selector list, whatever store id this
            ' manager was built with.
            For i = 0 To list.Count - 1
                pe.ChangeParamValue("idMag", CType(list(i)("id"), Int32))
                pe.ChangeParamValue("options", rights(CType(list(i)("id"), Int32)))
                pe.Exec()
            Next

        End Using

    End Sub

End Class
