' Looks up an article's descriptive text from a barcode or a numeric article id, through the
' stored procedure GetArtGeneralInfo. The procedure fills the output parameters, and the method
' joins them into one space-separated string, or returns an empty string when no article matches.
Option Explicit On
Option Strict On

Imports Syvoza.slConnect

Public Class cArtInfo

    Public Shared Function GetArtInfo(ByVal codeB As String) As String
        Dim codeEAN As String
        Dim idArt As Long
        ' A 13-character code is passed to the procedure as the EAN, with idArt set to the invalid
        ' sentinel. Any other length must parse as a Long, or CLng throws.
        If codeB.Length = 13 Then
            idArt = c.idArtInvalid
            codeEAN = codeB
        Else
            idArt = CLng(codeB)
            codeEAN = ""
        End If
        Using ep As New cProcExec("GetArtGeneralInfo")
            ' idArt and codeEAN are InputOutput so the procedure can return the id it resolved
            ' from the EAN. That returned value is the found or not-found signal checked after
            ' Exec.
            ep.AddParam("idArt", idArt, ParameterDirection.InputOutput)
            ep.AddParam("codeEAN", codeEAN, 15, ParameterDirection.InputOutput)
            ep.AddParam("nomFourn", "", 32, ParameterDirection.Output)
            ep.AddParam("nomMod", "", 25, ParameterDirection.Output)
            ep.AddParam("nomSCat", "", 50, ParameterDirection.Output)
            ep.AddParam("nomCat", "", 50, ParameterDirection.Output)
            ep.AddParam("couleur", "", 25, ParameterDirection.Output)
            ep.AddParam("taille", "", 10, ParameterDirection.Output)
            ep.AddParam("longueur", "", 10, ParameterDirection.Output)
            ep.Exec()
            ' The procedure reports no match by leaving idArt at the sentinel, so callers get ""
            ' rather than a string of blanks.
            If ep.lngParamValue("idArt") = c.idArtInvalid Then
                Return ""
            End If
            ' The supplier name is added in front only when Utils.CanShowFourn allows it. Both
            ' formats put nomCat before nomSCat, and any empty field leaves a double space.
            If Utils.CanShowFourn() Then
                Return String.Format("{0} {1} {2} {3} {4} {5} {6}", _
                                     ep.strParamValue("nomFourn"), ep.strParamValue("nomMod"), ep.strParamValue("nomCat"), ep.strParamValue("nomSCat"), _
                                     ep.strParamValue("couleur"), ep.strParamValue("taille"), ep.strParamValue("longueur"))
            Else
                Return String.Format("{0} {1} {2} {3} {4} {5}", _
                                     ep.strParamValue("nomMod"), ep.strParamValue("nomCat"), ep.strParamValue("nomSCat"), _
                                     ep.strParamValue("couleur"), ep.strParamValue("taille"), ep.strParamValue("longueur"))
            End If
        End Using

    End Function

End Class
