''' <summary>
''' Holds a fixed table of label definitions keyed by ArtSpeLabelTypeEnum, filled once in the
''' constructor, and answers lookups of caption, field length and parameter type for one key. Each
''' getter casts the Hashtable entry, so a key that was not added in the constructor yields Nothing
''' and the member access then throws a NullReferenceException.
''' </summary>
Public Class cArtSpeDBLabelControlMgr

    Protected m_DBCtrlDef As Hashtable = New Hashtable

    ''' <summary>
    ''' One table entry: the key it is stored under, its caption, its maximum length and the
    ''' TypeCode of its value.
    ''' </summary>
    Private Class cArtSpeDBControlDef
        Public id As ArtSpeLabelTypeEnum
        Public displayName As String
        Public fieldLength As Integer
        Public paramType As System.TypeCode

        Public Sub New(ByVal _id As ArtSpeLabelTypeEnum, ByVal _displayName As String, ByVal _fieldLength As Integer, ByVal _paramType As System.TypeCode)
            Me.id = _id
            Me.displayName = _displayName
            Me.fieldLength = _fieldLength
            Me.paramType = _paramType
        End Sub
    End Class


    Public Sub New()
        'Defini la liste des labels utilisés
        m_DBCtrlDef.Add(ArtSpeLabelTypeEnum.id, New cArtSpeDBControlDef(ArtSpeLabelTypeEnum.id, My.Resources.TxtCode, 6, TypeCode.String))
        m_DBCtrlDef.Add(ArtSpeLabelTypeEnum.libelle, New cArtSpeDBControlDef(ArtSpeLabelTypeEnum.libelle, "libellé", 50, TypeCode.String))
        m_DBCtrlDef.Add(ArtSpeLabelTypeEnum.pv, New cArtSpeDBControlDef(ArtSpeLabelTypeEnum.pv, My.Resources.TxtPVente, 10, TypeCode.Double))

    End Sub

    Public Function GetLabel(ByVal id As ArtSpeLabelTypeEnum) As String
        Return CType(Me.m_DBCtrlDef(id), cArtSpeDBControlDef).displayName
    End Function

    Public Function GetSize(ByVal id As ArtSpeLabelTypeEnum) As Integer
        Return CType(Me.m_DBCtrlDef(id), cArtSpeDBControlDef).fieldLength
    End Function

    Public Function GetParamType(ByVal id As ArtSpeLabelTypeEnum) As TypeCode
        Return CType(Me.m_DBCtrlDef(id), cArtSpeDBControlDef).paramType
    End Function
End Class
