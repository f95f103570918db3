' Shared helpers for label printing: turning a price into a printable code, filling and emptying
' the print queues through stored procedures, and reading the workstation's label settings.
' HasDefaultEtiq and GetEtiqListSort both read the same workstation settings in
' slBase.defs.MyPoste, so their results follow whatever that object holds at call time. The
' MyGetAttribute overloads read a row column and fall back to a default when it is DBNull.
Imports Syvoza.slCommun
Imports Syvoza.slBase
Imports C1.Win.C1FlexGrid
Imports Syvoza.slTools
Imports Syvoza.slTools.cTools
Imports C1.Data

#Region "Enumérations"

''' <summary>
''' Starts at 1, so envers is 2, code is 3 and txMarque is 4; zero is not a member, and EncodeValue
''' throws for it.
''' </summary>
Public Enum codeTypeEnum
    endroit = 1
    envers
    code
    txMarque
End Enum

Public Enum barCodeTypeEnum
    EAN13 = 7
    I_2_5 = 10
End Enum

Public Enum ctrlTypeEnum
    label
    dbLabel
    barCode
    image
    line
    selector
End Enum

''' <summary>
''' Aucun is -1, so product, fidel and artspe take 0, 1 and 2.
''' </summary>
Public Enum typeEtiqEnum As Short
    Aucun = -1
    product
    fidel
    artspe
End Enum

Public Enum PrintEtiqSort
    undefined
    id
    idArt
    model
    cat
    fourn
End Enum

Public Enum FidelLabelTypeEnum
    id
    idMag
    mag
    idIntitule
    nom
    prenom
    adr
    cp
    ville
    pays
    dateCreation
    adr2
    intitule
    nomComplet
    numInterne
    txFixe
End Enum

Public Enum ProductLabelTypeEnum

    id
    idMag
    mag
    initiales
    idArt
    EAN
    idMod
    model
    idFourn
    fourn
    couleur
    taille
    longueur
    scat
    cat
    pa
    pv
    pvs
    quantite
    observation
    dummy

    '-------------- Codes spéciaux (pas de colonne dans la DB)
    paCode = 100
    ''' <summary>
    ''' These continue from paCode, so txMarqueCode2 is 101, datePrint 102, crit 103 and pvMinCode
    ''' 104.
    ''' </summary>
    txMarqueCode2
    datePrint
    crit
    pvMinCode

End Enum

Public Enum ArtSpeLabelTypeEnum
    id
    idMag
    mag
    libelle
    pv
End Enum

#End Region

Public Class Utils

    ''' <summary>
    ''' Formats the price to a printable code in one of four ways. Any codeType outside those
    ''' four throws a SyvozaException.
    ''' </summary>
    Public Shared Function EncodeValue(ByVal data As Double, ByVal codeType As codeTypeEnum, ByVal code As String) As String

        Dim c As Char
        Dim s As String
        Dim sData As String = ""

        Select Case codeType
            Case codeTypeEnum.endroit
                ' With a comma decimal separator, 12.5 gives "0012,50" and then "001250": at least
                ' four integer digits plus two decimals.
                sData = data.ToString("0000.00").Replace(",", "")
                Return sData
            Case codeTypeEnum.envers
                s = data.ToString("0000.00").Replace(",", "")
                ' Builds the string backwards by prepending each character, so "001250" becomes
                ' "052100".
                For Each c In s
                    sData = c & sData
                Next
                Return sData
            Case codeTypeEnum.code
                s = data.ToString("0000.00").Replace(",", "")
                ' Each digit picks the character at that index in code, so code needs at least ten
                ' characters; with code "ABCDEFGHIJ", "001250" gives "AABCFA".
                For Each c In s
                    sData &= code(Val(c))
                Next
                Return sData
            Case codeTypeEnum.txMarque
                ' Only the first digit is turned into a letter by adding 64, so 1 gives "A". The
                ' two characters after it are kept and the rest is dropped. 12.5 gives "1250" and
                ' then "A25"; 123.45 gives "12345" and then "A23".
                s = data.ToString("0.00").Replace(",", "")
                sData = Chr(Val(s(0)) + 64)
                sData &= s.Substring(1, 2)
                Return sData
            Case Else
                Dim ex As New SyvozaException("codeType " & CInt(codeType) & " non reconnu.")
                Throw ex
        End Select

    End Function

    Public Shared Sub DeleteEtiqList( _
        Optional ByVal resetIndex As Boolean = False)

        ' The stored procedure runs only when the user answers Yes; any other answer leaves the
        ' list untouched.
        If SyvozaMessage.Show(My.Resources.TxtVoulezVousViderLaListeDesEtiquettesAImprimerPourLes, My.Resources.TitleImpression, SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            SqlUtils.ExecSimpleProc("DeleteEtiqPrintMag", "resetIndex", resetIndex)
        End If

    End Sub

    Public Shared Sub DeleteFidelPrintList(ByVal opt As EtiqPrintOpt)

        If SyvozaMessage.Show(My.Resources.TxtVoulezVousViderLaListeDesCartesDeFideliteAImprimer, My.Resources.TitleImpression, SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            SqlUtils.ExecSimpleProc("DeleteFidelPrint", "opt", opt)
        End If

    End Sub

    ''' <summary>
    ''' Types other than product and fidel fall through to End Function and return False.
    ''' </summary>
    ''' <summary>
    ''' Queues in the store's label print list the given quantity of labels of each article.
    ''' </summary>
    Public Shared Sub AddEtiqToPrint(ByVal idMag As Integer, ByVal artQte As IDictionary(Of Long, Integer))
        ' One command is built, and its parameters are added once with placeholder values. Each
        ' dictionary entry then only changes idArt and qte before running the command again. An
        ' empty dictionary runs nothing.
        Using cmd As New slConnect.cProcExec("AddEtiqArtPrint")
            cmd.AddParam("idArt", 0L)
            cmd.AddParam("idMag", idMag)
            cmd.AddParam("qte", 0)
            cmd.AddParam("id", 0, ParameterDirection.Output)
            For Each kv As KeyValuePair(Of Long, Integer) In artQte
                cmd.ChangeParamValue("idArt", kv.Key)
                cmd.ChangeParamValue("qte", kv.Value)
                cmd.Exec()
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Queues in the store's label print list the given number of labels of a parcel.
    ''' </summary>
    Public Shared Sub AddEtiqColisToPrint(ByVal idMag As Integer, ByVal idColis As Long, ByVal qte As Integer)
        Using cmd As New slConnect.cProcExec("AddEtiqColisPrint")
            cmd.AddParam("idColis", idColis)
            cmd.AddParam("idMag", idMag)
            cmd.AddParam("qte", qte)
            cmd.Exec()
        End Using
    End Sub

    Public Shared Function HasDefaultEtiq(ByVal type As typeEtiqEnum) As Boolean

        Select Case type

            Case typeEtiqEnum.product

                ' A product default exists when the internal designer has a layout id above zero,
                ' or when the external-file mode has a non-empty file format name; any other
                ' format type returns False.
                If (slBase.defs.MyPoste.TypeFormatEtiqProduct = TypeFormatEtiq.InternalDesigner AndAlso slBase.defs.MyPoste.DefaultProductEtiq > 0) OrElse _
                    (slBase.defs.MyPoste.TypeFormatEtiqProduct = TypeFormatEtiq.ExternalFile AndAlso slBase.defs.MyPoste.DefaultProductEtiqFileFormat.Length > 0) Then
                    Return True
                Else
                    Return False
                End If

            Case typeEtiqEnum.fidel
                Return slBase.defs.MyPoste.DefaultFidelEtiq > 0
        End Select

    End Function

    ''' <summary>
    ''' Builds a column list for sorting the print list. With grouping by store and the model sort
    ''' it returns "idMag, nomMod, nomCoul, idTail, idLong".
    ''' </summary>
    Public Shared Function GetEtiqListSort() As String
        Dim str As String = ""

        If slBase.defs.MyPoste.PrintEtiqGroupByMag Then
            str = "idMag, "
        End If
        Select Case slBase.defs.MyPoste.PrintEtiqSort
            Case PrintEtiqSort.undefined
                ' Replaces the "idMag, " prefix with "idMag", so no trailing comma is left;
                ' without grouping the result is an empty string.
                If slBase.defs.MyPoste.PrintEtiqGroupByMag Then
                    str = "idMag"
                End If
            Case PrintEtiqSort.id
                str &= "id"
            Case PrintEtiqSort.idArt
                str &= "idArt"
            Case PrintEtiqSort.model
                str &= "nomMod, nomCoul, idTail, idLong"
            Case PrintEtiqSort.cat
                str &= "nomCat, nomMod, nomCoul, idTail, idLong"
            Case PrintEtiqSort.fourn
                str &= "nomFourn, nomCat, nomMod, nomCoul, idTail, idLong"
        End Select

        Return str

    End Function

    ''' <summary>
    ''' The type of defaultValue selects the overload and the return type. A DBNull column returns
    ''' the default; any other value goes through CType, which throws when it cannot be converted.
    ''' </summary>
    Public Shared Function MyGetAttribute(ByVal row As C1DataRow, ByVal attribName As String, ByVal defaultValue As Integer) As Integer

        If row.Item(attribName) Is DBNull.Value Then
            Return defaultValue
        Else
            Return CType(row.Item(attribName), Integer)
        End If

    End Function

    Public Shared Function MyGetAttribute(ByVal row As C1DataRow, ByVal attribName As String, ByVal defaultValue As String) As String

        If row.Item(attribName) Is DBNull.Value Then
            Return defaultValue
        Else
            Return CType(row.Item(attribName), String)
        End If

    End Function

    Public Shared Function MyGetAttribute(ByVal row As C1DataRow, ByVal attribName As String, ByVal defaultValue As Boolean) As Boolean

        If row.Item(attribName) Is DBNull.Value Then
            Return defaultValue
        Else
            Return CType(row.Item(attribName), Boolean)
        End If

    End Function

    Public Shared Function MyGetAttribute(ByVal row As C1DataRow, ByVal attribName As String, ByVal defaultValue As Double) As Double

        If row.Item(attribName) Is DBNull.Value Then
            Return defaultValue
        Else
            Return CType(row.Item(attribName), Double)
        End If

    End Function

End Class
