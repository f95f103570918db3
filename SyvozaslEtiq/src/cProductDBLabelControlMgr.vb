''' <summary>
''' Serves a fixed catalogue of product label fields, keyed by ProductLabelTypeEnum, giving each
''' field a display caption, a length and a value type. The constructor fills the table once, and
''' GetLabel, GetSize and GetParamType each read one attribute of an entry. Only the keys added in
''' the constructor can be looked up.
''' </summary>
Public Class cProductDBLabelControlMgr

    ''' <summary>
    ''' Registers every entry. Hashtable.Add throws ArgumentException on a duplicate key, so each
    ''' enum value may appear only once here. Lengths are written as products, so for example 2 * 10
    ''' gives a field length of 20.
    ''' </summary>
    Sub New()
        m_DBCtrlDef.Add(ProductLabelTypeEnum.mag, New cEtiqDBControlDef(ProductLabelTypeEnum.mag, My.Resources.TxtMagasin, 2 * 10, TypeCode.String))
        m_DBCtrlDef.Add(ProductLabelTypeEnum.fourn, New cEtiqDBControlDef(ProductLabelTypeEnum.fourn, My.Resources.TxtFournisseur, 2 * 10, TypeCode.String))
        m_DBCtrlDef.Add(ProductLabelTypeEnum.model, New cEtiqDBControlDef(ProductLabelTypeEnum.model, My.Resources.txtModele, 3 * 5, TypeCode.String))
        m_DBCtrlDef.Add(ProductLabelTypeEnum.cat, New cEtiqDBControlDef(ProductLabelTypeEnum.cat, My.Resources.txtCategorie, 3 * 5, TypeCode.String))
        m_DBCtrlDef.Add(ProductLabelTypeEnum.scat, New cEtiqDBControlDef(ProductLabelTypeEnum.scat, My.Resources.TxtSousCateg, 3 * 5, TypeCode.String))
        m_DBCtrlDef.Add(ProductLabelTypeEnum.couleur, New cEtiqDBControlDef(ProductLabelTypeEnum.couleur, My.Resources.TxtCouleur, 2 * 5, TypeCode.String))
        m_DBCtrlDef.Add(ProductLabelTypeEnum.taille, New cEtiqDBControlDef(ProductLabelTypeEnum.taille, My.Resources.TxtTaille, 5, TypeCode.String))
        m_DBCtrlDef.Add(ProductLabelTypeEnum.longueur, New cEtiqDBControlDef(ProductLabelTypeEnum.longueur, My.Resources.TxtLongueur, 5, TypeCode.String))
        ' The price entries (pv, pvs, paCode, txMarqueCode2, pvMinCode) are typed Double. The
        ' other entries are typed String.
        m_DBCtrlDef.Add(ProductLabelTypeEnum.pv, New cEtiqDBControlDef(ProductLabelTypeEnum.pv, My.Resources.TxtPVente, 2 * 5, TypeCode.Double))
        m_DBCtrlDef.Add(ProductLabelTypeEnum.pvs, New cEtiqDBControlDef(ProductLabelTypeEnum.pvs, My.Resources.TxtPVSolde, 2 * 5, TypeCode.Double))
        m_DBCtrlDef.Add(ProductLabelTypeEnum.initiales, New cEtiqDBControlDef(ProductLabelTypeEnum.initiales, My.Resources.TxtMag, 3, TypeCode.String))
        m_DBCtrlDef.Add(ProductLabelTypeEnum.idArt, New cEtiqDBControlDef(ProductLabelTypeEnum.idArt, My.Resources.TxtCode, 6, TypeCode.String))
        m_DBCtrlDef.Add(ProductLabelTypeEnum.EAN, New cEtiqDBControlDef(ProductLabelTypeEnum.EAN, My.Resources.TxtCodeEAN, 13, TypeCode.String))
        m_DBCtrlDef.Add(ProductLabelTypeEnum.idFourn, New cEtiqDBControlDef(ProductLabelTypeEnum.idFourn, My.Resources.TxtCF, 3, TypeCode.String))
        m_DBCtrlDef.Add(ProductLabelTypeEnum.datePrint, New cEtiqDBControlDef(ProductLabelTypeEnum.datePrint, My.Resources.TxtDate, 3, TypeCode.String))
        m_DBCtrlDef.Add(ProductLabelTypeEnum.crit, New cEtiqDBControlDef(ProductLabelTypeEnum.crit, My.Resources.TxtCriteres, 2 * 4, TypeCode.String))
        m_DBCtrlDef.Add(ProductLabelTypeEnum.paCode, New cEtiqDBControlDef(ProductLabelTypeEnum.paCode, My.Resources.TxtPAchat, 2 * 5, TypeCode.Double))
        m_DBCtrlDef.Add(ProductLabelTypeEnum.txMarqueCode2, New cEtiqDBControlDef(ProductLabelTypeEnum.txMarqueCode2, My.Resources.TxtTM, 2 * 2, TypeCode.Double))
        m_DBCtrlDef.Add(ProductLabelTypeEnum.pvMinCode, New cEtiqDBControlDef(ProductLabelTypeEnum.pvMinCode, My.Resources.TxtPVMin, 2 * 5, TypeCode.Double))
        m_DBCtrlDef.Add(ProductLabelTypeEnum.observation, New cEtiqDBControlDef(ProductLabelTypeEnum.observation, My.Resources.TxtObservations, 25, TypeCode.String))
    End Sub

    ''' <summary>
    ''' Holds the record for one label field. It is stored as the value in m_DBCtrlDef under the
    ''' same id.
    ''' </summary>
    Private Class cEtiqDBControlDef
        Public id As ProductLabelTypeEnum
        Public displayName As String
        Public fieldLength As Integer
        Public paramType As TypeCode
        ''' <summary>
        ''' The optional type defaults to String. Every call in the constructor still passes it
        ''' explicitly.
        ''' </summary>
        Sub New(ByVal _id As ProductLabelTypeEnum, ByVal _displayName As String, ByVal _fieldLength As Integer, _
                        Optional ByVal _paramType As TypeCode = TypeCode.String)
            id = _id
            displayName = _displayName
            fieldLength = _fieldLength
            paramType = _paramType
        End Sub
    End Class

    ''' <summary>
    ''' Maps ProductLabelTypeEnum to cEtiqDBControlDef. The values are untyped, so each getter casts
    ''' them back.
    ''' </summary>
    Protected m_DBCtrlDef As New Hashtable

    ''' <summary>
    ''' For a key that was never registered, the Hashtable indexer returns Nothing, so reading the
    ''' member throws NullReferenceException. The same applies to GetSize and GetParamType.
    ''' </summary>
    Public Function GetLabel(ByVal id As ProductLabelTypeEnum) As String
        Return CType(m_DBCtrlDef(id), cEtiqDBControlDef).displayName
    End Function

    Public Function GetSize(ByVal id As ProductLabelTypeEnum) As Integer
        Return CType(m_DBCtrlDef(id), cEtiqDBControlDef).fieldLength
    End Function

    Public Function GetParamType(ByVal id As ProductLabelTypeEnum) As TypeCode
        Return CType(m_DBCtrlDef(id), cEtiqDBControlDef).paramType
    End Function

End Class
