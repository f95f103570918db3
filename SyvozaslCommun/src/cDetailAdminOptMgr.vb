' Keeps, per workstation id, an Int32 bitmask of PosteAccess flags, read through GetPosteOpt and
' written through SetPosteOpt. With a workstation id of 0, the manager loads the Poste table into
' its own data set and fetches options for every row. Save reuses that same view. HasRight and
' SetRight share the rights table with Load and Save. Dispose releases the data set and view,
' which exist only once the Poste table has been loaded.
Imports System.Data
Imports C1.Data
Imports Syvoza.slBase

Public Class cDetailAdminOptMgr

    Inherits cBaseAdminOptMgr
    Implements IDisposable

#Region "Implements IDisposable"

    Private disposed As Boolean
    ''' <summary>
    ''' The disposed flag makes later calls do nothing. The view is disposed before the data set it
    ''' reads from.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposed Then
            If disposing Then
                ' Free other state (managed objects).
                If Not dvPoste Is Nothing Then dvPoste.Dispose()
                If Not DSPoste Is Nothing Then DSPoste.Dispose()
            End If
        End If
        Me.disposed = True
    End Sub
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    ''' <summary>
    ''' Maps workstation id to bitmask. An absent id reads as 0 in HasRight and SetRight.
    ''' </summary>
    Private rights As New Hashtable
    Dim _currentPoste As Int32
    Private DSPoste As C1DataSet
    Private dvPoste As C1DataView

    ''' <summary>
    ''' A workstation id of 0 makes Load read every workstation in the Poste table.
    ''' </summary>
    Public Sub New()
        Me.Load()
    End Sub

    Public Sub New(ByVal currentPoste As Int32)
        _currentPoste = currentPoste
        Me.Load()
    End Sub

    ''' <summary>
    ''' Replaces any entry that Load already stored for this workstation id, or adds one.
    ''' </summary>
    Public Overrides Sub SetOptions(ByVal opt As Int32)
        Me.rights(_currentPoste) = opt
    End Sub

    Public Overrides Function HasRight(ByVal right As PosteAccess) As Boolean

        ' Returns True when any bit of right is set in the stored value, and False for an id with
        ' no entry.
        If (CType(rights(_currentPoste), Int32) And right) = 0 Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Adds each workstation flag and its label to the caller's table. A flag already present makes
    ''' Add throw.
    ''' </summary>
    Public Shared Sub GetPosteRightStrings(ByRef lst As Hashtable)

        lst.Add(PosteAccess.ModifyPerStock0, My.Resources.DetailRightAutorisationStocks0)
        lst.Add(PosteAccess.ModifyPerStock0CommandeIntern, My.Resources.DetailRightAutorisationStocks0PourLesCommandesInternes)
        lst.Add(PosteAccess.DontUseCaisse, My.Resources.DetailRightBloquageDuDetailDesCaisses)
        lst.Add(PosteAccess.DontHaveClients, My.Resources.DetailRightMasquageDesFournisseurs)

    End Sub

    Public Overloads Function HasRight(ByVal posteId As Int32, ByVal right As PosteAccess) As Boolean

        If (CType(rights(posteId), Int32) And right) = 0 Then
            Return False
        Else
            Return True
        End If

    End Function

    Public Sub SetRight(ByVal posteId As Int32, ByVal right As PosteAccess, ByVal hasRight As Boolean)
        If hasRight Then
            ' Or sets the bits of right, and And Not clears only those bits: clearing 4 from 7
            ' leaves 3.
            rights(posteId) = CType(rights(posteId), Int32) Or right
        Else
            rights(posteId) = CType(rights(posteId), Int32) And (Not right)
        End If
    End Sub

    Private Sub Load()
        ' Offline nothing is loaded, so HasRight returns False for every right.
        If slConnect.defs.gTxMgr.isConnected Then

            Using pe As New slConnect.cProcExec("GetPosteOpt")

                pe.AddParam("idPoste", _currentPoste)
                pe.AddParam("options", 0, ParameterDirection.Output)

                If _currentPoste <> 0 Then
                    pe.Exec()
                    Dim options As Integer = pe.IntParamValue("options")
                    Me.rights.Add(_currentPoste, options)
                Else
                    ' Builds the Poste view only on first use, and it is kept for Save and
                    ' Dispose.
                    If dvPoste Is Nothing Then
                        LoadPosteData()
                    End If

                    Dim j As Int32
                    For j = 0 To dvPoste.Count - 1
                        pe.ChangeParamValue("idPoste", CType(dvPoste(j)("id"), Int32))
                        pe.Exec()
                        ' Add throws if an id appears twice in the view.
                        Me.rights.Add(CType(dvPoste(j)("id"), Int32), pe.IntParamValue("options"))
                    Next
                End If

            End Using

        End If
        
    End Sub

    Public Sub Save()

        Using pe As New slConnect.cProcExec("SetPosteOpt")

            pe.AddParam("idPoste", 0)
            pe.AddParam("options", 0)

            ' Save writes one row per workstation in the Poste table that has an entry in this
            ' manager.
            If dvPoste Is Nothing Then
                ' A manager built for a single workstation still loads the whole table here, but
                ' writes only that one id.
                LoadPosteData()
            End If

            Dim i As Int32
            For i = 0 To dvPoste.Count - 1
                If Me.rights.ContainsKey(CType(dvPoste(i)("id"), Int32)) Then
                    pe.ChangeParamValue("idPoste", CType(dvPoste(i)("id"), Int32))
                    pe.ChangeParamValue("options", Me.rights(CType(dvPoste(i)("id"), Int32)))
                    pe.Exec()
                End If
            Next

        End Using

    End Sub

    Private Sub LoadPosteData()

        ' The data set definition comes from slDataLibrary. FillOnRequest is off, so rows arrive
        ' only through the explicit Fill below.
        Me.DSPoste = New C1.Data.C1DataSet

        Me.DSPoste.DataLibrary = "slDataLibrary"
        Me.DSPoste.DataSetDef = "DSPoste"
        Me.DSPoste.Locale = New System.Globalization.CultureInfo("fr-FR")
        Me.DSPoste.Name = "DSPoste"
        Me.DSPoste.SchemaClassName = "Syvoza.slDataLibrary.DataClass"
        Me.DSPoste.FillOnRequest = False

        Me.dvPoste = New C1DataView
        Me.dvPoste.DataSet = Me.DSPoste
        Me.dvPoste.TableName = "Poste"

        DSPoste.Fill()

    End Sub

End Class
