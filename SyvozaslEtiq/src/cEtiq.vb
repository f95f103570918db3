Imports C1.Data
Imports System.Globalization
Imports System.IO
Imports Syvoza.slTools
Imports Syvoza.slTools.cTools

''' <summary>
''' One label design: its page format, price code, use (product, fidel or artspe) and its controls,
''' kept in controlList by control id. The design is read from the Etiq table and its controls from
''' the EtiqControl table (idEtiq). A new design has the id 0 until SaveNew and UpdateEtiqId; its new
''' controls keep the negative ids of their new rows, so their names stay valid after the save.
''' </summary>
Public Class cEtiq
    Implements IDisposable

    Private m_id As Integer
    Private m_name As String
    Private m_pageId As Integer
    Private m_codeType As codeTypeEnum
    Private m_code As String
    Private m_utilisation As typeEtiqEnum

    Public controlList As New Hashtable
    Private rowList As New Hashtable

    Private DSEtiq As C1DataSet
    Private dvEtiq As C1DataView
    Private etiqRow As C1DataRow
    Private DSEtiqControl As C1DataSet
    Private dvEtiqControl As C1DataView

    ''' <summary>
    ''' Loads a stored design. Throws a SyvozaException when the id is unknown.
    ''' </summary>
    Public Sub New(ByVal etiqId As Integer)
        InitData()
        DSEtiq.Fill()
        Dim index As Integer = dvEtiq.Find(etiqId)
        If index < 0 Then Throw New SyvozaException("Etiquette introuvable : " & etiqId)
        etiqRow = dvEtiq(index)
        m_id = etiqId
        m_name = MyGetAttribute(etiqRow, "nom", "")
        m_pageId = MyGetAttribute(etiqRow, "idFormat", 0)
        m_codeType = MyGetAttribute(etiqRow, "codeType", CInt(codeTypeEnum.endroit))
        m_code = MyGetAttribute(etiqRow, "code", "")
        m_utilisation = MyGetAttribute(etiqRow, "type", CInt(typeEtiqEnum.product))

        DSEtiqControl.Fill()
        ' The filter is applied on the rows read, so the controls of this design only are listed.
        dvEtiqControl.RowFilter = "idEtiq = " & etiqId
        For i As Integer = 0 To dvEtiqControl.Count - 1
            Dim row As C1DataRow = dvEtiqControl(i)
            Dim ctrl As cEtiqControl = NewControl(CType(MyGetAttribute(row, "type", 0), ctrlTypeEnum))
            If ctrl IsNot Nothing Then
                ctrl.LoadData(row)
                controlList.Add(CInt(row("id")), ctrl)
                rowList.Add(CInt(row("id")), row)
            End If
        Next
    End Sub

    ''' <summary>
    ''' A new design without controls, stored by SaveNew.
    ''' </summary>
    Public Sub New(ByVal pageId As Integer, ByVal name As String, ByVal codeType As codeTypeEnum, ByVal code As String, ByVal utilisation As typeEtiqEnum)
        InitData()
        m_pageId = pageId
        m_name = name
        m_codeType = codeType
        m_code = code
        m_utilisation = utilisation
    End Sub

    ''' <summary>
    ''' A new design read from a file: its first line holds the page id, the code type, the code and
    ''' the use, caret-separated; each further line holds one control, its ExportBaseData and its
    ''' ExportData separated by a tab.
    ''' </summary>
    Public Sub New(ByVal name As String, ByVal fileName As String)
        InitData()
        m_name = name
        Dim lines As String() = File.ReadAllLines(fileName)
        Dim header As String() = lines(0).Split("^"c)
        m_pageId = CInt(header(0))
        m_codeType = CType(CInt(header(1)), codeTypeEnum)
        m_code = header(2)
        m_utilisation = CType(CInt(header(3)), typeEtiqEnum)
        For i As Integer = 1 To lines.Length - 1
            If lines(i).Length = 0 Then Continue For
            Dim parts As String() = lines(i).Split(ControlChars.Tab)
            Dim ctrl As cEtiqControl = NewControl(CType(CInt(parts(0).Split("^"c)(0)), ctrlTypeEnum))
            If ctrl IsNot Nothing Then
                ctrl.ImportBaseData(parts(0))
                ctrl.ImportData(parts(1))
                AddControl(ctrl)
            End If
        Next
    End Sub

    Private Sub InitData()
        DSEtiq = NewDataSet("DSEtiq")
        dvEtiq = New C1DataView
        dvEtiq.DataSet = DSEtiq
        dvEtiq.TableName = "Etiq"
        dvEtiq.Sort = "id"

        DSEtiqControl = NewDataSet("DSEtiqControl")
        dvEtiqControl = New C1DataView
        dvEtiqControl.DataSet = DSEtiqControl
        dvEtiqControl.TableName = "EtiqControl"
    End Sub

    Private Shared Function NewDataSet(ByVal name As String) As C1DataSet
        Dim ds As New C1DataSet
        ds.DataLibrary = "slDataLibrary"
        ds.DataSetDef = name
        ds.Locale = New CultureInfo("fr-FR")
        ds.Name = name
        ds.SchemaClassName = "Syvoza.slDataLibrary.DataClass"
        ds.FillOnRequest = False
        Return ds
    End Function

    ''' <summary>
    ''' A data label takes the field list of the design's use.
    ''' </summary>
    Private Function NewControl(ByVal type As ctrlTypeEnum) As cEtiqControl
        Select Case type
            Case ctrlTypeEnum.label
                Return New cEtiqLabel
            Case ctrlTypeEnum.barCode
                Return New cEtiqBarCode
            Case ctrlTypeEnum.image
                Return New cEtiqImage
            Case ctrlTypeEnum.dbLabel
                Select Case m_utilisation
                    Case typeEtiqEnum.product
                        Return New cProductDBLabel
                    Case typeEtiqEnum.fidel
                        Return New cFidelDBLabel
                    Case typeEtiqEnum.artspe
                        Return New cArtSpeDBLabel
                End Select
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Gives the control the id of a new EtiqControl row, which SaveControls fills.
    ''' </summary>
    Private Function AddControl(ByVal ctrl As cEtiqControl) As cEtiqControl
        Dim row As C1DataRow = dvEtiqControl.AddNew()
        row("idEtiq") = m_id
        row("type") = ctrl.etiqCtrlType
        Dim id As Integer = CInt(row("id"))
        ctrl.CtrlId = id
        controlList.Add(id, ctrl)
        rowList.Add(id, row)
        Return ctrl
    End Function

#Region "Propriétés"

    Public Function GetId() As Integer
        Return m_id
    End Function

    Public ReadOnly Property Name() As String
        Get
            Return m_name
        End Get
    End Property

    Public ReadOnly Property PageId() As Integer
        Get
            Return m_pageId
        End Get
    End Property

    Public ReadOnly Property Utilisation() As typeEtiqEnum
        Get
            Return m_utilisation
        End Get
    End Property

#End Region

#Region "Contrôles"

    ''' <summary>
    ''' The control whose CtrlName is the given Windows control name, or Nothing.
    ''' </summary>
    Public Function GetEtiqControl(ByVal name As String) As cEtiqControl
        For Each ctrl As cEtiqControl In controlList.Values
            If ctrl.CtrlName = name Then Return ctrl
        Next
        Return Nothing
    End Function

    Public Function NewEtiqLabel() As cEtiqLabel
        Return AddControl(New cEtiqLabel)
    End Function

    Public Function NewEtiqBarCode() As cEtiqBarCode
        Return AddControl(New cEtiqBarCode(True))
    End Function

    Public Function NewProductDBLabel(ByVal id As ProductLabelTypeEnum) As cProductDBLabel
        Return AddControl(New cProductDBLabel(id))
    End Function

    Public Function NewFidelDBLabel(ByVal id As FidelLabelTypeEnum) As cFidelDBLabel
        Return AddControl(New cFidelDBLabel(id))
    End Function

    Public Function NewArtSpeDBLabel(ByVal id As ArtSpeLabelTypeEnum) As cArtSpeDBLabel
        Return AddControl(New cArtSpeDBLabel(id))
    End Function

    ''' <summary>
    ''' The row is deleted from the database at the next SaveControls.
    ''' </summary>
    Public Sub DeleteControl(ByVal name As String)
        For Each id As Integer In controlList.Keys
            If CType(controlList(id), cEtiqControl).CtrlName = name Then
                CType(rowList(id), C1DataRow).Delete()
                controlList.Remove(id)
                rowList.Remove(id)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Deletes every control of the design from the database at once.
    ''' </summary>
    Public Sub DeleteControls()
        For Each row As C1DataRow In rowList.Values
            row.Delete()
        Next
        controlList.Clear()
        rowList.Clear()
        DSEtiqControl.Update()
    End Sub

#End Region

#Region "Sauvegarde"

    ''' <summary>
    ''' Inserts the design row. Its id is read back by UpdateEtiqId.
    ''' </summary>
    Public Sub SaveNew()
        etiqRow = dvEtiq.AddNew()
        etiqRow("nom") = m_name
        etiqRow("idFormat") = m_pageId
        etiqRow("codeType") = m_codeType
        etiqRow("code") = m_code
        etiqRow("type") = m_utilisation
        etiqRow.EndEdit()
        DSEtiq.Update()
    End Sub

    ''' <summary>
    ''' Takes the id the database gave to the design and hands it to the rows of its controls.
    ''' </summary>
    Public Sub UpdateEtiqId()
        m_id = CInt(etiqRow("id"))
        For Each row As C1DataRow In rowList.Values
            row("idEtiq") = m_id
        Next
    End Sub

    Public Sub SaveControls()
        For Each id As Integer In controlList.Keys
            Dim row As C1DataRow = CType(rowList(id), C1DataRow)
            CType(controlList(id), cEtiqControl).SaveData(row)
            row.EndEdit()
        Next
        DSEtiqControl.Update()
    End Sub

#End Region

    ''' <summary>
    ''' Fills the data labels and barcodes with a record of the print list, before the panel is
    ''' rendered. Free text and images keep their content.
    ''' </summary>
    Public Sub RefreshData(ByVal row As C1DataRow)
        For Each ctrl As cEtiqControl In controlList.Values
            If TypeOf ctrl Is cEtiqBarCode Then
                CType(ctrl, cEtiqBarCode).RefreshData(row, m_utilisation)
            ElseIf TypeOf ctrl Is cProductDBLabel Then
                CType(ctrl, cProductDBLabel).RefreshData(row, m_codeType, m_code)
            ElseIf TypeOf ctrl Is cFidelDBLabel Then
                CType(ctrl, cFidelDBLabel).RefreshData(row)
            ElseIf TypeOf ctrl Is cArtSpeDBLabel Then
                CType(ctrl, cArtSpeDBLabel).RefreshData(row)
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        controlList.Clear()
        rowList.Clear()
        dvEtiq.Dispose()
        dvEtiqControl.Dispose()
        DSEtiq.Dispose()
        DSEtiqControl.Dispose()
        GC.SuppressFinalize(Me)
    End Sub

End Class
