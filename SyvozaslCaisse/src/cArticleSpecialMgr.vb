Imports Syvoza.slCaisse.ECaisse

''' <summary>
''' Articles spéciaux (hors stock: chèques cadeau, services) de la caisse et clôture des services.
''' Hors connexion, les clôtures de service sont gardées dans un fichier local, puis enregistrées
''' dans la base au démarrage suivant en mode connecté (SaveLocalClotureDataToDB).
''' </summary>
Public Class cArticleSpecialMgr

    Private Shared ReadOnly clotureFile As String = Application.StartupPath & "\Data\ClotureServices.txt"

    Private lstArtSpe As New Dictionary(Of Long, ArticleSpecial)

    ''' <summary>Charge les articles spéciaux quand la base est accessible</summary>
    Public Sub New()
        If Not slConnect.defs.gTxMgr.isConnected Then Exit Sub
        Using dc As New dcCaisseDataContext(slConnect.defs.gDBConfigMgr.cxString)
            lstArtSpe = dc.ArticleSpecials.ToDictionary(Function(a) a.id)
        End Using
    End Sub

    ''' <summary>Articles spéciaux proposés à la vente (F11)</summary>
    Public ReadOnly Property Articles As List(Of ArticleSpecial)
        Get
            Return lstArtSpe.Values.ToList
        End Get
    End Property

    ''' <summary>Le prix d'un article spécial à prix nul (prix libre) se saisit à la vente</summary>
    Public Function CanChangePV(ByVal idArtSpe As Long) As Boolean
        Dim art As ArticleSpecial = Nothing
        Return lstArtSpe.TryGetValue(idArtSpe, art) AndAlso art.PV = 0
    End Function

    ''' <summary>Clôture (ou rouvre) un service; hors connexion, la clôture est gardée en local</summary>
    Public Sub ClotureService(ByVal idService As Integer, ByVal cloture As Boolean)
        If slConnect.defs.gTxMgr.isConnected Then
            SaveCloture(idService, cloture)
        Else
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(clotureFile))
            IO.File.AppendAllText(clotureFile, String.Format("{0};{1}{2}", idService, cloture, vbCrLf))
        End If
    End Sub

    Private Shared Sub SaveCloture(ByVal idService As Integer, ByVal cloture As Boolean)
        Using dc As New dcCaisseDataContext(slConnect.defs.gDBConfigMgr.cxString)
            Dim serv = dc.Services.FirstOrDefault(Function(s) s.id = idService)
            If serv Is Nothing Then Exit Sub
            serv.cloture = cloture
            dc.SubmitChanges()
        End Using
    End Sub

    ''' <summary>Enregistre dans la base les clôtures de service faites hors connexion</summary>
    Public Shared Sub SaveLocalClotureDataToDB()
        If Not IO.File.Exists(clotureFile) Then Exit Sub
        For Each line In IO.File.ReadAllLines(clotureFile)
            Dim f = line.Split(";"c)
            If f.Length = 2 Then SaveCloture(CInt(f(0)), CBool(f(1)))
        Next
        IO.File.Delete(clotureFile)
    End Sub

End Class
