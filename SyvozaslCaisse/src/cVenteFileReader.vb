' Reads a sales file line by line and models its content as cVenteDiff headers, each holding a
' list of cVenteDiffDetail lines. A caller calls Open, then FirstLine, then NextLine until it
' returns False, testing CurrentLine or the default property along the way, and ends with Close.
' Open passes the file to slBase.Utils.DecryptFile before reading it. Close always passes it to
' EncryptFile, and when success is True it first overwrites the file with empty text.
Imports System.IO
Imports System.Text
Imports Syvoza.slTools

Public Class cVenteDiff
    Public idVenteDiff As Integer
    Public idVendeur As Integer
    Public nomVendeur As String
    Public dateVente As Date
    Public artList As New List(Of cVenteDiffDetail)

    Public Sub addArt(ByVal idArt As Long, ByVal qtt As Double, ByVal pv As Double)
        artList.Add(New cVenteDiffDetail(idArt, qtt, pv))
    End Sub
End Class

Public Class cVenteDiffDetail
    Public idArt As Long
    Public qtt As Double
    Public pv As Double

    Public Sub New(ByVal idArt As Long, ByVal qtt As Double, ByVal pv As Double)
        Me.idArt = idArt
        Me.qtt = qtt
        Me.pv = pv
    End Sub
End Class

Public Class cVenteFileReader
    Private srVente As StreamReader = Nothing
    Private srLine As String = ""
    Private currentFileName As String

    Public ReadOnly Property IsActive() As Boolean
        Get
            Return Not (srVente Is Nothing)
        End Get
    End Property

    Public ReadOnly Property IsFinished() As Boolean
        Get
            ' In VB a String compared to Nothing is also equal when it is "", so this is True
            ' after Close and on an empty line, not only past the end of the file.
            Return srLine = Nothing
        End Get
    End Property

    Public ReadOnly Property CurrentLine() As String
        Get
            Return srLine
        End Get
    End Property

    Public ReadOnly Property Position() As Long
        Get
            ' This is the underlying stream's position, which StreamReader buffering can put ahead
            ' of the line held in srLine.
            Return srVente.BaseStream.Position
        End Get
    End Property

    Default Public ReadOnly Property CurrentLineStartsWith(ByVal str As String) As Boolean
        Get
            Return srLine.StartsWith(str)
        End Get
    End Property

    Public Sub FirstLine()
        srLine = srVente.ReadLine()
    End Sub

    Public Function NextLine() As Boolean
        ' Peek returns -1 at the end of the stream, so any non-positive Peek stops reading and
        ' leaves srLine as Nothing; the default property must not be used then, as it would call
        ' StartsWith on Nothing.
        If srVente.Peek > 0 Then
            srLine = srVente.ReadLine()
            Return True
        Else
            srLine = Nothing
            Return False
        End If
    End Function

    Public Sub Open(ByVal fileName As String)
        currentFileName = fileName
        slBase.Utils.DecryptFile(fileName)
        srVente = New StreamReader(fileName, Encoding.Default)
    End Sub

    Public Sub Close(ByVal success As Boolean)
        srVente.Close()
        srVente = Nothing
        srLine = ""
        If success Then
            My.Computer.FileSystem.WriteAllText(currentFileName, "", False, System.Text.Encoding.Default)
        End If

        slBase.Utils.EncryptFile(currentFileName)
    End Sub

End Class
