''' <summary>
''' Keeps one user's current pick from an element table (none, one, several or all) along with the
''' database filter that records it. Subclasses set the data set and view names, titles and filter
''' type in their constructors. They then call InitData, which sets ElemCount and the selection
''' state, and InitC1Data, which builds the filter data set and view. SelectOneElem, SelectMultiElem
''' and SelectAllElem update the state and then empty the cached filter rows, so the next
''' SelectedElemList, SelectedElemListOfInt or BuildElemFilter call refills them for the current
''' userId. ElemList loads the whole element table once and caches it for name and discount lookups.
''' </summary>
Public MustInherit Class cBaseElemSel
    Implements IDisposable

    Private _elemCount As Integer
    Private _selectedElemCount As Integer
    Private _allElemSelected As Boolean
    Private _elemTitle As String
    ''' <summary>
    ''' -1 marks that no single element is identified.
    ''' </summary>
    Private _selectedElemId As Integer
    Private _selectedElemName As String

    Public Property ElemCount() As Integer
        Get
            Return _elemCount
        End Get
        Protected Set(ByVal value As Integer)
            _elemCount = value
        End Set
    End Property
    Public Property SelectedElemCount() As Integer
        Get
            Return _selectedElemCount
        End Get
        Protected Set(ByVal value As Integer)
            _selectedElemCount = value
        End Set
    End Property
    Public Property AllElemSelected() As Boolean
        Get
            Return _allElemSelected
        End Get
        Protected Set(ByVal value As Boolean)
            _allElemSelected = value
        End Set
    End Property
    Public Property Title() As String
        Get
            Return _elemTitle
        End Get
        Protected Set(ByVal value As String)
            _elemTitle = value
        End Set
    End Property
    Public Property SelectedElemId() As Integer
        Get
            Return _selectedElemId
        End Get
        Protected Set(ByVal value As Integer)
            _selectedElemId = value
        End Set
    End Property
    Public Property SelectedElemName() As String
        Get
            Return _selectedElemName
        End Get
        Protected Set(ByVal value As String)
            _selectedElemName = value
        End Set
    End Property

    ''' <summary>
    ''' The subclass constructor must set these names before InitC1Data, which copies them into the
    ''' filter data set definition and table view name.
    ''' </summary>
    Protected DSFilterName As String
    Protected dvFilterName As String
    ''' <summary>
    ''' Filter data set and view over the per-user filter table; every fill in this class uses the
    ''' condition uId equal to the current userId.
    ''' </summary>
    Protected DSFilter As C1.Data.C1DataSet = Nothing
    Protected dvFilter As C1.Data.C1DataView = Nothing
    Protected DSName As String
    ''' <summary>
    ''' ElemList uses this only when extendedFilter is Nothing, and only on its first call.
    ''' </summary>
    Protected DSElemFilterString As String
    Protected DSElem As C1.Data.C1DataSet = Nothing
    ''' <summary>
    ''' Created together with DSElem on the first ElemList call and returned on later calls.
    ''' </summary>
    Private dvElem As C1.Data.C1DataView = Nothing
    Protected extendedFilter As C1.Data.FilterCondition = Nothing
    ''' <summary>
    ''' InitMonoSelection passes this to Utils.EmptyFilter.
    ''' </summary>
    Protected filterType as slBase.FilterTableType
    ''' <summary>
    ''' Default dialog titles for the SelectOneElem and SelectMultiElem overloads that take no
    ''' title.
    ''' </summary>
    Protected title1 As String
    Protected titlem As String

    ' default init: ALL selected
    Protected Sub InitVars()
        SelectedElemName = Nothing
        SelectedElemId = -1
        SelectedElemCount = ElemCount
        AllElemSelected = True
    End Sub

    ''' <summary>
    ''' Builds the filter data set and view without filling them; rows are loaded only by the
    ''' explicit Fill calls in SelectedElemList, BuildElemFilter, MonoSelection and
    ''' RestoreMagSelection. Sorting on raison_sociale decides which row is dvFilter(0).
    ''' </summary>
    Protected Sub InitC1Data()

        DSFilter = New C1.Data.C1DataSet
        dvFilter = New C1.Data.C1DataView

        DSFilter.DataLibrary = "slDataLibrary"
        DSFilter.DataSetDef = DSFilterName
        DSFilter.FillOnRequest = False
        DSFilter.SchemaClassName = "Syvoza.slDataLibrary.DataClass"
        DSFilter.CaseSensitive = False

        dvFilter.AllowAddNew = True
        dvFilter.AllowDelete = False
        dvFilter.DataSet = DSFilter
        dvFilter.ReadOnly = True
        dvFilter.Sort = "raison_sociale"
        dvFilter.TableViewName = dvFilterName
    End Sub

    Private disposed As Boolean

    ''' <summary>
    ''' Releases the two views and two data sets once; the disposed flag makes later calls do
    ''' nothing, and a call with disposing False releases nothing.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposed Then
            If disposing Then
                If Not (Me.dvFilter Is Nothing) Then
                    Me.dvFilter.Dispose()
                End If
                If Not (Me.DSFilter Is Nothing) Then
                    Me.DSFilter.Dispose()
                End If
                If Not (Me.dvElem Is Nothing) Then
                    Me.dvElem.Dispose()
                End If
                If Not (Me.DSElem Is Nothing) Then
                    Me.DSElem.Dispose()
                End If

            End If
        End If
        Me.disposed = True
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Dispose of the assets (managed and unmanaged)
        Me.Dispose(True)

        ' Stop the runtime from calling finalize later
        GC.SuppressFinalize(Me)
    End Sub

    Public Function SelectOneElem(ByRef elem As String, ByRef elemId As Integer) As Boolean
        ' Uses the default title and an excludeId of 0.
        Return SelectOneElem(elem, elemId, title1, 0)
    End Function
    Public Function SelectOneElem(ByRef elem As String, ByRef elemId As Integer, ByVal title As String) As Boolean
        Return SelectOneElem(elem, elemId, title, 0)
    End Function
    Public Function SelectOneElem(ByVal title As String) As Boolean
        ' Literals passed to ByRef parameters get temporary copies, so the chosen name and id are
        ' kept only in this object's properties.
        Return SelectOneElem(Nothing, -1, title, 0)
    End Function

    ' allow one elem to be selected amongst all elements of the table
    'exludeId allow JUST to exclude an element from the table (excludeId = -1 accepted)
    Public Overridable Function SelectOneElem(ByRef elem As String, ByRef elemId As Integer, ByVal title As String, ByVal excludeId As Integer) As Boolean
        ' Using disposes the form on every path, including the early return on Cancel, which
        ' leaves all selection state unchanged.
        Using frm As frmBaseElemList = GetSingleFrm()
            If frm.ShowDialog(title, excludeId, elemId) = Windows.Forms.DialogResult.Cancel Then Return False

            elem = frm.Result
            elemId = frm.ResultValue
        End Using
        ' Backing fields are written directly, and the chosen name also becomes the title.
        _selectedElemCount = 1
        _allElemSelected = False
        _elemTitle = elem
        _selectedElemId = elemId
        _selectedElemName = elem

        ' Emptying the filter rows makes the next SelectedElemList or BuildElemFilter refill them
        ' from the database, since those fill only when the view is empty.
        If dvFilter.Count <> 0 Then DSFilter.Clear()
        Return True
    End Function

    ' allow none/all or several elems to be selected amongst all elements of the table
    Public Function SelectMultiElem() As Boolean
        Return SelectMultiElem(titlem, 0)
    End Function
    Public Function SelectMultiElem(ByVal title As String) As Boolean
        Return SelectMultiElem(title, 0)
    End Function
    Public Function SelectMultiElem(ByVal title As String, ByVal excludeId As Integer) As Boolean
        ' With a single element there is nothing to choose, so the state is left as is and no
        ' dialog is shown.
        If ElemCount = 1 Then Return True

        Using frm As frmBaseMultiElemList = GetMultiFrm()
            If frm.ShowDialog(title, excludeId) = Windows.Forms.DialogResult.Cancel Then Return False

            ' A form Count of -1 means all. For example, with 10 elements, -1 gives 10 selected
            ' and AllElemSelected True, while 3 gives 3 selected and False.
            _selectedElemCount = IIf(frm.Count = -1, _elemCount, frm.Count)
            _allElemSelected = IIf(_selectedElemCount = _elemCount, True, False)
            _elemTitle = frm.GetTitle
            ' Id and name are kept only for a single pick, so BuildElemFilter can emit an equality
            ' test on SelectedElemId.
            If _selectedElemCount = 1 Then
                _selectedElemId = frm.SelectedId
                _selectedElemName = frm.SelectedName
            Else
                _selectedElemId = -1
                _selectedElemName = Nothing
            End If
        End Using

        If dvFilter.Count <> 0 Then DSFilter.Clear()
        Return True
    End Function

    Public Sub SelectAllElem()
        ' InitData reloads ElemCount from the database and, in the subclasses here, resets the
        ' state to all selected.
        InitData()
        If dvFilter.Count <> 0 Then DSFilter.Clear()
    End Sub

    ''' <summary>
    ''' Reads the cached filter view without refilling it. With more than one row it empties the
    ''' stored filter for filterType and returns -1; otherwise it returns the current id.
    ''' </summary>
    Public Function InitMonoSelection() As Integer
        If dvFilter.Count > 1 Then
            Utils.EmptyFilter(filterType)
            Return -1
        Else
            Return _selectedElemId
        End If
    End Function

    Public Property MonoSelection() As Integer
        Set(ByVal value As Integer)
            ' Setting the id already held does nothing and makes no database call.
            If _selectedElemId = value Then Return
            ' SetFilter stores the single id in the per-user filter before the refill below reads
            ' it back.
            SetFilter(value)
            If dvFilter.Count <> 0 Then DSFilter.Clear()
            DSFilter.Fill(New C1.Data.FilterCondition(DSFilter, dvFilter.TableViewName, "uId=" + CType(slConnect.defs.gDBConfigMgr.userId, String)), False)

            ' The first row in raison_sociale order supplies both the title and the name.
            _elemTitle = dvFilter(0).Item("raison_sociale")
            _selectedElemName = dvFilter(0).Item("raison_sociale")
            _selectedElemId = value
            _selectedElemCount = 1
            ' All elements count as selected only when the table holds exactly one.
            _allElemSelected = (_elemCount = 1)
        End Set
        Get
            Return _selectedElemId
        End Get
    End Property

    Public Function ElemList() As C1.Data.C1DataView
        ' Built and filled once; later calls return the same view, so changes to extendedFilter or
        ' DSElemFilterString after the first call have no effect.
        If DSElem Is Nothing Then
            DSElem = New C1.Data.C1DataSet
            dvElem = New C1.Data.C1DataView

            ' Every subclass reads the same FournMagSimple table; DSName picks the data set
            ' definition.
            Dim tables(0) As String
            tables(0) = "FournMagSimple"

            Dim conds As New C1.Data.FilterConditions

            DSElem.DataLibrary = "slDataLibrary"
            DSElem.DataSetDef = DSName
            DSElem.FillOnRequest = False
            DSElem.SchemaClassName = "Syvoza.slDataLibrary.DataClass"
            DSElem.CaseSensitive = False

            dvElem.AllowAddNew = False
            dvElem.AllowDelete = False
            dvElem.DataSet = DSElem
            dvElem.ReadOnly = True
            dvElem.Sort = "raison_sociale"
            dvElem.TableViewName = "FournMagSimple"

            ' When set, extendedFilter replaces the filter string.
            If Not extendedFilter Is Nothing Then
                conds.Add(extendedFilter)
            Else
                conds.Add(New C1.Data.FilterCondition(DSElem, "FournMagSimple", DSElemFilterString))
            End If

            DSElem.Fill(conds, tables)
        End If

        Return dvElem
    End Function

    Public Function SelectedElemList() As C1.Data.C1DataView
        ' Fills only when the view is empty, so it returns the cached rows until a selection
        ' method clears them.
        If dvFilter.Count = 0 Then DSFilter.Fill(New C1.Data.FilterCondition(DSFilter, dvFilter.TableViewName, String.Format("uId={0}", slConnect.defs.gDBConfigMgr.userId)), False)
        Return dvFilter
    End Function

    ''' <summary>
    ''' Collects the id column of every filter row, in the view's raison_sociale order.
    ''' </summary>
    Public Function SelectedElemListOfInt() As List(Of Integer)
        Dim ids As New List(Of Integer)
        Dim dv As C1.Data.C1DataView = SelectedElemList()
        For i As Integer = 0 To dv.Count - 1
            ids.Add(CInt(dv(i).Item("id")))
        Next
        Return ids
    End Function

    Public Function BuildElemFilter(ByVal colName As String) As String
        ' The view is loaded even when the result below is an empty string.
        If dvFilter.Count = 0 Then DSFilter.Fill(New C1.Data.FilterCondition(DSFilter, dvFilter.TableViewName, "uId=" + CType(slConnect.defs.gDBConfigMgr.userId, String)), False)

        ' An empty string means no restriction.
        If AllElemSelected Then Return ""

        ' One row yields an equality on SelectedElemId; for example, colName idMag and id 42 give
        ' "idMag = 42". This relies on the stored id matching that row.
        If dvFilter.Count = 1 Then
            Return String.Format("{0} = {1}", colName, SelectedElemId)
        Else
            ' For several rows, the ids go to slTools.cStringSeparator with the separator ",", the
            ' prefix colName plus " in (" and the closing ")".
            Dim sep As New slTools.cStringSeparator(",", colName + " in (")

            For i As Integer = 0 To dvFilter.Count - 1
                sep.AddElement(dvFilter(i).Item("id"))
            Next
            Return sep.Build(")")
        End If
    End Function

    ''' <summary>
    ''' Linear scan of the cached element list; returns Nothing when no row has the id.
    ''' </summary>
    Public Function ElemName(ByVal id As Integer) As String
        Dim data As C1.Data.C1DataView
        data = ElemList()

        For i As Integer = 0 To data.Count - 1
            If CInt(data(i).Item("id")) = id Then Return data(i).Item("raison_sociale")
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Must set ElemCount before resetting the state, because InitVars copies it. Constructors call
    ''' it before InitC1Data, so it cannot use dvFilter.
    ''' </summary>
    Protected MustOverride Sub InitData()
    Protected MustOverride Function GetSingleFrm() As frmBaseElemList
    Protected MustOverride Function GetMultiFrm() As frmBaseMultiElemList
    ''' <summary>
    ''' Must write the single id into the per-user filter in the database; MonoSelection refills
    ''' from it right after.
    ''' </summary>
    Protected MustOverride Sub SetFilter(ByVal value As Integer)

End Class

Public Class cClientSel
    Inherits cBaseElemSel

    ''' <summary>
    ''' Names and titles are set first, since InitData and InitC1Data read them.
    ''' </summary>
    Public Sub New()
        DSFilterName = "DSClientFilter"
        dvFilterName = "CTFilterClient"
        DSName = "DSClient"
        DSElemFilterString = "type = 3"

        title1 = "Sélection du client"
        titlem = "Sélection des clients"
        filterType = slBase.FilterTableType.Client
        InitData()
        InitC1Data()
    End Sub

    Protected Overrides Sub InitData()
        ' The count is the value SqlUtils.ExecReturnProc gives back for the InitializeClient
        ' procedure's count parameter.
        ElemCount = SqlUtils.ExecReturnProc("InitializeClient", "count", 0)
        Title = "Tous clients"
        InitVars()
    End Sub

    ''' <summary>
    ''' Returns the remise column of the matching row, or 0 when the id is missing.
    ''' </summary>
    Public Function ClientRemise(ByVal id As Integer) As Double
        Dim data As C1.Data.C1DataView
        data = ElemList()

        For i As Integer = 0 To data.Count - 1
            If CInt(data(i).Item("id")) = id Then Return data(i).Item("remise")
        Next
        Return 0
    End Function

    Protected Overrides Function GetMultiFrm() As frmBaseMultiElemList
        Return New frmMultiCliList()
    End Function

    Protected Overrides Function GetSingleFrm() As frmBaseElemList
        Return New frmCliList()
    End Function

    Protected Overrides Sub SetFilter(ByVal value As Integer)
        ' Writes the client id into the current user's filter through the SetClientFilter
        ' procedure.
        SqlUtils.ExecSimpleProc("SetClientFilter", "uId", slConnect.defs.gDBConfigMgr.userId, "idClient", value)
    End Sub
End Class

Public Class cCliMagSel
    Inherits cBaseElemSel

    Public Sub New()
        DSFilterName = "DSCliMagFilter"
        dvFilterName = "CTFilterCliMag"
        DSName = "DSCliMag"
        ' Recipients cover rows of type 2 and 3, where clients use type 3 alone.
        DSElemFilterString = "type in (2,3)"

        title1 = "Sélection du destinataire"
        titlem = "Sélection des destinataires"
        filterType = slBase.FilterTableType.CliMag
        InitData()
        InitC1Data()
    End Sub

    Protected Overrides Sub InitData()
        ElemCount = SqlUtils.ExecReturnProc("InitializeCliMag", "count", 0)
        Title = "Tous destinataires"
        InitVars()
    End Sub

    ''' <summary>
    ''' Same lookup as ElemName: Nothing when the id is missing.
    ''' </summary>
    Public Function CliMagName(ByVal id As Integer) As String
        Dim data As C1.Data.C1DataView
        data = ElemList()

        For i As Integer = 0 To data.Count - 1
            If CInt(data(i).Item("id")) = id Then Return data(i).Item("raison_sociale")
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns 0 when no row has the id.
    ''' </summary>
    Public Function CliMagRemise(ByVal id As Integer) As Double
        Dim data As C1.Data.C1DataView
        data = ElemList()

        For i As Integer = 0 To data.Count - 1
            If CInt(data(i).Item("id")) = id Then Return data(i).Item("remise")
        Next
        Return 0
    End Function

    Protected Overrides Function GetMultiFrm() As frmBaseMultiElemList
        Return New frmMultiCliMagList()
    End Function

    Protected Overrides Function GetSingleFrm() As frmBaseElemList
        Return New frmCliMagList()
    End Function

    Protected Overrides Sub SetFilter(ByVal value As Integer)
        SqlUtils.ExecSimpleProc("SetCliMagFilter", "uId", slConnect.defs.gDBConfigMgr.userId, _
                                                             "idCliMag", value)
    End Sub
End Class

' le choix du magasin est un peu different des autres car on teste en interne s'il
' y a un seul magasin possible, auquel cas cette classe est mono-magasin
' elle reste mono en meme temps,  et on ne peut pas passer en multimagasin
Public Class cMagSel
    Inherits cBaseElemSel

    ''' <summary>
    ''' Set only when InitData finds a single store; SingleMagId keeps its default 0 otherwise.
    ''' </summary>
    Private _singleMagId As Integer
    Private _singleMagName As String
    ''' <summary>
    ''' True between SaveMagSelection and the next RestoreMagSelection.
    ''' </summary>
    Private _savedMagList As Boolean

    Public Sub New()
        DSFilterName = "DSMagFilter"
        dvFilterName = "CTFilterMag"
        DSName = "DSMag"
        DSElemFilterString = "type = 2"

        title1 = My.Resources.TxtSelectionDuMagasin
        titlem = My.Resources.TxtSelectionDesMagasins
        filterType = slBase.FilterTableType.Mag
        InitData()
        InitC1Data()

        ' Without a poste the filter string stays "type = 2". Otherwise it is replaced after
        ' InitC1Data, which is still in time because ElemList reads it only on its first call.
        If slBase.defs.MyPoste Is Nothing Then Return
        DSElemFilterString = SqlUtils.FilterMagString()

    End Sub

    Protected Overrides Sub InitData()
        Using proc As New slConnect.cProcExec("InitializeMag")
            With proc
                If slBase.defs.MyPoste Is Nothing Then
                    ' -1 is passed as the source poste id when no poste is defined.
                    .AddParam("idPosteSrc", -1)
                Else
                    .AddParam("idPosteSrc", slBase.defs.MyPoste.PosteId)
                End If
                .AddParam("count", 0, ParameterDirection.Output)
                .AddParam("selCount", 0, ParameterDirection.Output)
                .AddParam("idMag", 0, ParameterDirection.Output)
                .AddParam("nomMag", "", 50, ParameterDirection.Output)
                .Exec()
                ' ElemCount takes selCount, not count.
                ElemCount = .IntParamValue("selCount")

                ' With a single store, the state is fixed to that store and counted as all
                ' selected. InitVars is skipped, so the id is not reset to -1.
                If ElemCount = 1 Then
                    ' monomagasin
                    _singleMagId = .IntParamValue("idMag")
                    _singleMagName = .StrParamValue("nomMag")

                    SelectedElemName = _singleMagName
                    SelectedElemId = _singleMagId
                    SelectedElemCount = 1
                    AllElemSelected = True
                    Title = _singleMagName
                    Return
                End If
            End With

            ' With more than one store, the default all-selected state applies.
            InitVars()
            Title = My.Resources.TxtTousMagasins
        End Using
    End Sub

    Public ReadOnly Property SingleMagId() As Integer
        Get
            Return _singleMagId
        End Get
    End Property

    Public ReadOnly Property IsMagListSaved() As Boolean
        Get
            Return _savedMagList
        End Get
    End Property

    Public Overrides Function SelectOneElem(ByRef elem As String, ByRef elemId As Integer, _
                                            ByVal title As String, ByVal excludeId As Integer) As Boolean
        ' In single-store mode the stored store is returned without a dialog, and the object's
        ' state is untouched.
        If ElemCount = 1 Then
            elem = _singleMagName
            elemId = _singleMagId
            Return True
        End If
        Return MyBase.SelectOneElem(elem, elemId, title, excludeId)
    End Function

    Protected Overrides Function GetSingleFrm() As frmBaseElemList
        Return New frmMagList()
    End Function

    Protected Overrides Function GetMultiFrm() As frmBaseMultiElemList
        Return New frmMultiMagList()
    End Function

    Protected Overrides Sub SetFilter(ByVal value As Integer)
        SqlUtils.ExecSimpleProc("SetMagFilter", "uId", slConnect.defs.gDBConfigMgr.userId, _
                                                          "idMag", value)
    End Sub

    Public Sub SaveMagSelection()
        ' There is nothing to save in single-store mode.
        If ElemCount = 1 Then Return
        ' SaveFilterMag is called without parameters. Only the id and name are reset here; count
        ' and title stay as they were.
        SqlUtils.ExecSimpleProc("SaveFilterMag")

        _savedMagList = True
        SelectedElemId = -1
        SelectedElemName = Nothing
    End Sub

    Public Sub RestoreMagSelection()
        If ElemCount = 1 Then Return
        ' Only a saved selection is restored, and the flag is cleared at the end, so a second call
        ' does nothing.
        If _savedMagList Then
            SqlUtils.ExecSimpleProc("RestoreFilterMag")

            If dvFilter.Count <> 0 Then DSFilter.Clear()
            ' The view is refilled at once so the count and title can be rebuilt from the restored
            ' rows.
            DSFilter.Fill(New C1.Data.FilterCondition(DSFilter, dvFilter.TableViewName, "uId=" + CType(slConnect.defs.gDBConfigMgr.userId, String)), False)

            SelectedElemCount = dvFilter.Count
            AllElemSelected = IIf(SelectedElemCount = ElemCount, True, False)
            If AllElemSelected Then
                Title = My.Resources.TxtTousMagasins
            Else
                ' Names are joined with "/" in view order; for example, rows A and B out of 5
                ' stores give count 2, AllElemSelected False and title "A/B".
                Title = dvFilter(0).Item("raison_sociale")
                For i As Integer = 1 To dvFilter.Count - 1
                    Title = Title & "/" & dvFilter(i).Item("raison_sociale")
                Next
            End If

            ' A single row keeps its id and uses the title as its name; otherwise the id is -1.
            If SelectedElemCount = 1 Then
                SelectedElemId = dvFilter(0).Item("id")
                SelectedElemName = Title
            Else
                SelectedElemId = -1
                SelectedElemName = Nothing
            End If

            _savedMagList = False
        End If
    End Sub

End Class
