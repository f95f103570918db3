''' <summary>
''' Holds a fixed table of label definitions keyed by FidelLabelTypeEnum, filled once in the
''' constructor, and answers lookups of caption, field length and parameter type for one key. Each
''' getter casts the Hashtable entry, so a key that was not added in the constructor yields Nothing
''' and the member access then throws a NullReferenceException.
''' </summary>
Public Class cFidelDBLabelControlMgr

    Protected m_DBCtrlDef As Hashtable = New Hashtable

    ''' <summary>
    ''' One table entry: the key it is stored under, its caption, its maximum length and the
    ''' TypeCode of its value.
    ''' </summary>
    Private Class cFidelDBControlDef
        Public id As FidelLabelTypeEnum
        Public displayName As String
        Public fieldLength As Integer
        Public paramType As System.TypeCode

        Public Sub New(ByVal _id As FidelLabelTypeEnum, ByVal _displayName As String, ByVal _fieldLength As Integer, ByVal _paramType As System.TypeCode)
            Me.id = _id
            Me.displayName = _displayName
            Me.fieldLength = _fieldLength
            Me.paramType = _paramType
        End Sub
    End Class


    Public Sub New()
        'Defini la liste des labels utilisés
        m_DBCtrlDef.Add(FidelLabelTypeEnum.id, New cFidelDBControlDef(FidelLabelTypeEnum.id, My.Resources.TxtNumero, 6, TypeCode.String))
        m_DBCtrlDef.Add(FidelLabelTypeEnum.mag, New cFidelDBControlDef(FidelLabelTypeEnum.mag, My.Resources.TxtMagasin, 20, TypeCode.String))
        m_DBCtrlDef.Add(FidelLabelTypeEnum.intitule, New cFidelDBControlDef(FidelLabelTypeEnum.intitule, My.Resources.TxtIntitule, 7, TypeCode.String))
        m_DBCtrlDef.Add(FidelLabelTypeEnum.nom, New cFidelDBControlDef(FidelLabelTypeEnum.nom, My.Resources.TxtNom, 20, TypeCode.String))
        m_DBCtrlDef.Add(FidelLabelTypeEnum.prenom, New cFidelDBControlDef(FidelLabelTypeEnum.prenom, My.Resources.TxtPrenom, 20, TypeCode.String))
        m_DBCtrlDef.Add(FidelLabelTypeEnum.adr, New cFidelDBControlDef(FidelLabelTypeEnum.adr, My.Resources.TxtAdresse, 30, TypeCode.String))
        m_DBCtrlDef.Add(FidelLabelTypeEnum.cp, New cFidelDBControlDef(FidelLabelTypeEnum.cp, My.Resources.TxtCP, 10, TypeCode.String))
        m_DBCtrlDef.Add(FidelLabelTypeEnum.ville, New cFidelDBControlDef(FidelLabelTypeEnum.ville, My.Resources.TxtVille, 20, TypeCode.String))
        m_DBCtrlDef.Add(FidelLabelTypeEnum.pays, New cFidelDBControlDef(FidelLabelTypeEnum.pays, My.Resources.TxtPays, 20, TypeCode.String))
        m_DBCtrlDef.Add(FidelLabelTypeEnum.dateCreation, New cFidelDBControlDef(FidelLabelTypeEnum.dateCreation, My.Resources.TxtDateCreation, 10, TypeCode.String))
        m_DBCtrlDef.Add(FidelLabelTypeEnum.adr2, New cFidelDBControlDef(FidelLabelTypeEnum.adr2, My.Resources.TxtAdresse2, 30, TypeCode.String))
        ' The length 47 equals the intitule, nom and prenom lengths added together: 7 + 20 + 20.
        m_DBCtrlDef.Add(FidelLabelTypeEnum.nomComplet, New cFidelDBControlDef(FidelLabelTypeEnum.nomComplet, My.Resources.TxtNomComplet, 47, TypeCode.String))
        m_DBCtrlDef.Add(FidelLabelTypeEnum.numInterne, New cFidelDBControlDef(FidelLabelTypeEnum.numInterne, "Numéro", 50, TypeCode.String))
        m_DBCtrlDef.Add(FidelLabelTypeEnum.txFixe, New cFidelDBControlDef(FidelLabelTypeEnum.txFixe, "Tx Remise", 10, TypeCode.String))

    End Sub

    Public Function GetLabel(ByVal id As FidelLabelTypeEnum) As String
        Return CType(Me.m_DBCtrlDef(id), cFidelDBControlDef).displayName
    End Function

    Public Function GetSize(ByVal id As FidelLabelTypeEnum) As Integer
        Return CType(Me.m_DBCtrlDef(id), cFidelDBControlDef).fieldLength
    End Function

    Public Function GetParamType(ByVal id As FidelLabelTypeEnum) As TypeCode
        Return CType(Me.m_DBCtrlDef(id), cFidelDBControlDef).paramType
    End Function
End Class
