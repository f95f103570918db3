' A label bound to one database field picked from ArtSpeLabelTypeEnum. At run time it shows that
' field's value from a data row, cut to a maximum length. In preview it shows the field's name
' padded to that length. The field id and m_maxSize are saved in two ways: as row columns through
' LoadData/SaveData, and as two caret-separated values through ExportData/ImportData. Each load
' path also copies the size into MaxSize, which is the size the preview reads.
Imports Syvoza.slBase

Public Class cArtSpeDBLabel
    Inherits cBaseDBLabel

    ' Type de champ sélectionnable dans une liste.
    Public dbId As ArtSpeLabelTypeEnum
    Private dbLabelControlMgr As New cArtSpeDBLabelControlMgr

    Public Sub New(ByVal id As ArtSpeLabelTypeEnum)
        MyBase.New()
        etiqCtrlType = ctrlTypeEnum.dbLabel

        dbId = id
        ' The length limit depends on the field type and comes from the control manager, so the
        ' stored size and the preview size start out equal.
        m_maxSize = dbLabelControlMgr.GetSize(id)
        MaxSize = m_maxSize
        etiqCtrlType = ctrlTypeEnum.dbLabel
    End Sub

    Public Sub New()
        MyBase.New()

        ' remember to set the id and derive the max length, fonts, ..., info thereafter
        etiqCtrlType = ctrlTypeEnum.dbLabel
    End Sub

    Public Sub RefreshData(ByVal row As C1.Data.C1DataRow)
        Dim val As String = Nothing

        ' String fields are copied as they are; Double fields use the "C" format, which is the
        ' current culture's currency format.
        Select Case dbLabelControlMgr.GetParamType(dbId)
            Case TypeCode.String
                val = row(dbId).ToString
            Case TypeCode.Double
                val = String.Format("{0:C}", CType(row(dbId), Double))
        End Select

        ' A size of zero or less turns truncation off; with a size of 5, "Chemise" becomes
        ' "Chemi".
        If (m_maxSize > 0) AndAlso (val.Length > m_maxSize) Then
            val = val.Substring(0, m_maxSize)

        End If

        Me.WindowsControl.Text = val
    End Sub


    Public Overrides Function GetDisplayText() As String
        Return GetDisplayText(dbLabelControlMgr.GetLabel(dbId))
    End Function

    Public Function GetFullText() As String
        Return "[" & dbLabelControlMgr.GetLabel(dbId) & "]"
    End Function



    Public Overrides Sub LoadWindowsControl(ByVal value As System.Windows.Forms.Control)
        MyBase.LoadWindowsControl(value)

        Dim dbLabel As Label = CType(value, Label)

        ' populate the real label with data for previewing purposes
        dbLabel.Text = GetDisplayText()
    End Sub

    Public Overrides Sub LoadData(ByVal row As C1.Data.C1DataRow)
        MyBase.LoadData(row)

        dbId = MyGetAttribute(row, "idDBField", 0)
        m_maxSize = MyGetAttribute(row, "maxSize", 10)
        ' The loaded size is also given to the preview size, so the designer shows the stored
        ' length.
        MaxSize = m_maxSize
    End Sub

    Public Overrides Sub SaveData(ByVal row As C1.Data.C1DataRow)
        MyBase.SaveData(row)

        row.Item("idDBField") = dbId
        row.Item("maxSize") = m_maxSize
    End Sub


    Public Overrides Function ExportData() As String
        ' "{0:d}" writes the enum as its integer. These two values follow whatever the base class
        ' exports, and ImportData reads them back at positions 7 and 8 of the same caret split.
        Return MyBase.ExportData & String.Format("^{0:d}^{1}", dbId, m_maxSize)
    End Function


    Public Overrides Sub ImportData(ByVal dataStr As String)
        MyBase.ImportData(dataStr)

        ' The whole string is split again here, so the indexes count the base class's fields as
        ' well.
        Dim parameters() As String = dataStr.Split(CType("^", Char))
        dbId = CType(parameters(7), ArtSpeLabelTypeEnum)
        m_maxSize = CType(parameters(8), Integer)

        ' Preview db label with dangling info
        MaxSize = m_maxSize
    End Sub

End Class
