Imports System.Text
Imports Syvoza.slC
Imports Syvoza.slTools

Public Class cAccessRightsMgr


    ' Variables
    Private maxRights As Integer
    ''' <summary>
    ''' Starts at None. Only the ChangeLevel overloads and ForceUserLevel change it, and each of
    ''' them invokes LevelChangesCallback after doing so.
    ''' </summary>
    Private _currentLevel As AccessLevel
    ''' <summary>
    ''' Maps AccessLevel to a plain password string. GetUserLevel consults it only while passList is
    ''' empty; SaveCaisseRecapAccessRights also reads it through PassTable.
    ''' </summary>
    Private passwords As Hashtable
    ''' <summary>
    ''' Maps AccessLevel to an Integer made by OR-ing UserAccess flags. A level with no entry reads
    ''' as 0 through CInt(Nothing), so it has no rights until SetAccess writes it.
    ''' </summary>
    Private rights As Hashtable

    ''' <summary>
    ''' Called with the new level whenever the current level is set by the level-changing methods.
    ''' It can be Nothing, and each caller checks for that first.
    ''' </summary>
    Private _lvlChangeHandler As LevelChanges

#Region "parametres Caisse_Mots des droits"
    ''' <summary>
    ''' Encrypted file beside the executable, under a Data subfolder. SaveCaisseRecapAccessRights
    ''' writes it and LoadCaisseRecapAccessRights reads it.
    ''' </summary>
    Private passSaveFile As String
    'caractéristiques du fichier
    Private passList As String
#End Region

    Public ReadOnly Property MaxRightsValue() As Integer
        Get
            Return maxRights
        End Get
    End Property

    Public ReadOnly Property GetLevel() As AccessLevel
        Get
            Return _currentLevel
        End Get
    End Property

    ''' <summary>
    ''' Returns the live Hashtable itself, so changes made by a caller affect this manager's
    ''' password lookups.
    ''' </summary>
    Public ReadOnly Property PassTable() As Hashtable
        Get
            Return passwords
        End Get
    End Property


    ' Renvoie la table des droits d'accès.
    Public ReadOnly Property RightsTable() As Hashtable
        Get
            Return rights
        End Get
    End Property


    Public Property LevelChangesCallback() As LevelChanges
        Get
            Return _lvlChangeHandler
        End Get
        Set(ByVal value As LevelChanges)
            _lvlChangeHandler = value
        End Set
    End Property

    ' Constructor
    Public Sub New()
        ' Every right for L0 and L1. L2 to L4 get no rights entry here, so HasAccess is False for
        ' them until SetAccess adds bits.
        maxRights = 262143 '0011 1111 1111 1111 1111
        _currentLevel = AccessLevel.None
        passwords = New Hashtable
        rights = New Hashtable

        ' passList stays empty until LoadCaisseRecapAccessRights runs, so until then passwords are
        ' checked against the in-memory table.
        passSaveFile = Application.StartupPath & "\Data\Misc.dat"
        passList = ""

        ' Ajoute le level 0 (admin)
        passwords.Add(AccessLevel.L0, "chaft")
        ' Toutes les rights
        rights.Add(AccessLevel.L0, maxRights)

        ' Le level 1 possède les mêmes droits par defaut que le 0
        rights.Add(AccessLevel.L1, maxRights)
    End Sub


    'enregistre et crypte le fichier qui définit les droits d'accès aux caisses
    Public Sub SaveCaisseRecapAccessRights()
        ' Builds exactly four lines, one per level from L1 to L4 in order. A line holds the
        ' scrambled "Mot<password>Pass" token when that level has GestionCaisse or
        ' VisuCaissesNonCloturees, and is blank otherwise. The rights and passwords come from the
        ' shared gAccessRights instance rather than Me.
        Dim sb As New Text.StringBuilder()

        For i As AccessLevel = AccessLevel.L1 To AccessLevel.L4
            If gAccessRights.HasAccess(i, UserAccess.GestionCaisse) OrElse gAccessRights.HasAccess(i, UserAccess.VisuCaissesNonCloturees) Then
                sb.AppendLine(Utils.ScrambleString(String.Format("Mot{0}Pass", gAccessRights.PassTable(i))))
            Else
                sb.AppendLine()
            End If
        Next


        ' WriteAllText needs the folder to exist, so the Data directory is created on first save.
        If Not My.Computer.FileSystem.DirectoryExists(Application.StartupPath & "\Data") Then
            My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\Data")
        End If

        ' Passing False overwrites the previous file instead of appending, so the file always
        ' reflects the current rights.
        My.Computer.FileSystem.WriteAllText(passSaveFile, sb.ToString, False)

        ' The text is written unencrypted and then encrypted in place. LoadCaisseRecapAccessRights
        ' depends on this format, since it decrypts before reading.
        Utils.EncryptFile(passSaveFile)
    End Sub

    'Charge et décrypte le fichier qui définit les droits d'acces aux caisses
    Public Sub LoadCaisseRecapAccessRights()
        If My.Computer.FileSystem.FileExists(passSaveFile) Then
            ' Decrypt, read and re-encrypt must run in this order so the text can be read and the
            ' file is left encrypted again afterwards.
            Utils.DecryptFile(passSaveFile)
            passList = My.Computer.FileSystem.ReadAllText(passSaveFile)
            Utils.EncryptFile(passSaveFile)
        Else
            ' With no file, passList is set to a single scrambled token so it is non-empty.
            ' GetUserLevel then uses the scrambled-list lookup, not the passwords table.
            passList = Utils.ScrambleString("MotAdminPass")
        End If
    End Sub


    ' Permet de changer son niveau d'accès courant
    Public Function ChangeLevel() As AccessLevel
        ' Stays empty on the first prompt. After a wrong password it carries the error text, which
        ' is shown on the next ShowDialog.
        Dim warningMsg As String = ""

        Using frmEntry As New frmEnterName
            frmEntry.SetDescription("Entrez votre mot de passe.")
            frmEntry.HideEntry = True
            frmEntry.TopMost = True

            ' Keeps prompting until a password resolves to a level or the dialog is closed with
            ' something other than OK. On cancel, the current level is returned unchanged.
            While frmEntry.ShowDialog("Contrôle d'accès", warningMsg) = DialogResult.OK
                Dim lvl As AccessLevel = GetUserLevel(frmEntry.Result)
                If lvl = AccessLevel.None Then
                    warningMsg = "Mot de passe incorrect"
                Else
                    _currentLevel = lvl
                    If LevelChangesCallback IsNot Nothing Then
                        LevelChangesCallback.Invoke(_currentLevel)
                    End If
                    Exit While
                End If
            End While
        End Using

        Return _currentLevel
    End Function

    ''' <summary>
    ''' Non-interactive variant. A password that resolves to None leaves the current level alone and
    ''' returns False, without notifying the callback.
    ''' </summary>
    Public Function ChangeLevel(ByVal password As String) As Boolean
        Dim lvl As AccessLevel = GetUserLevel(password)
        If lvl = AccessLevel.None Then
            Return False
        Else
            _currentLevel = lvl
            If LevelChangesCallback IsNot Nothing Then
                LevelChangesCallback.Invoke(_currentLevel)
            End If
            Return True
        End If
    End Function

    ''' <summary>
    ''' There are three outcomes. An equal level returns True at once. A numerically greater
    ''' requested level is applied directly and notified. Otherwise the password prompt runs, and
    ''' the method returns True only if the resulting level is numerically at most requiredLevel; if
    ''' not, the function ends without a Return and yields False.
    ''' </summary>
    Public Function ChangeLevel(ByVal requiredLevel As AccessLevel) As Boolean
        If requiredLevel = GetLevel Then
            Return True
        ElseIf requiredLevel > GetLevel Then
            _currentLevel = requiredLevel
            If LevelChangesCallback IsNot Nothing Then
                LevelChangesCallback.Invoke(GetLevel)
            End If
            Return True
        ElseIf ChangeLevel() <= requiredLevel Then
            Return True
        End If
    End Function


    ''' <summary>
    ''' Sets the current level to L4. The callback fires only when the level actually changes, so
    ''' repeated calls notify once.
    ''' </summary>
    Public Sub ForceUserLevel()
        If GetLevel <> AccessLevel.L4 Then
            _currentLevel = AccessLevel.L4
            If LevelChangesCallback IsNot Nothing Then
                LevelChangesCallback.Invoke(GetLevel)
            End If
        End If
    End Sub

    ' Permet de connaître le niveau de l'utilisateur
    Private Function GetUserLevel(ByVal password As String) As AccessLevel
        ' Table mode compares case-insensitively under the current culture. Hashtable key order is
        ' unspecified, so if two levels share a password, either one may be returned.
        If passList.Length = 0 Then
            For Each lvl As AccessLevel In passwords.Keys
                If String.Compare(CStr(passwords.Item(lvl)), password, True, Globalization.CultureInfo.CurrentCulture) = 0 Then
                    Return lvl
                End If
            Next
            Return AccessLevel.None
        Else
            ' File mode scrambles the typed password in the same "Mot{0}Pass" format used by the
            ' save, then looks for it anywhere in the loaded text. Any match yields L1, whichever
            ' line it came from.
            If passList.Contains(Utils.ScrambleString(String.Format("Mot{0}Pass", password))) Then
                Return AccessLevel.L1
            Else
                Return AccessLevel.None
            End If
        End If
    End Function


    ' Permet de vérifier qu'un utilisateur a accès à un niveau plus élevé
    Public Function HasLevel(ByVal requiredLevel As AccessLevel) As Boolean
        ' Requesting None always succeeds. Otherwise the current level must be numerically lower
        ' than or equal to the requested one, so lower enum values count as higher privilege.
        If requiredLevel = AccessLevel.None Then
            Return True
        ElseIf GetLevel <= requiredLevel Then
            Return True
        Else
            Return False
        End If
    End Function


    ' Permet de vérifier les droits d'accès sur une fonctionnalité
    Public Function HasAccess(ByVal access As UserAccess) As Boolean
        ' A current level with no rights entry, such as None, converts to 0 and so has no access.
        Dim value As Integer = CInt(rights.Item(_currentLevel))

        ' The test is a bitwise AND. If access combines several flags, the result is True when at
        ' least one of them is granted. For example, value 0b0110 with access 0b0011 gives 0b0010,
        ' which is True.
        If (value And access) = 0 Then
            Return False
        Else
            Return True
        End If
    End Function


    ''' <summary>
    ''' Produces one text line per granted right in a fixed order, using the current level's rights.
    ''' Each line comes from the resources except the VisuPAMMag line, which is a literal.
    ''' </summary>
    Public Function BuildLevelAccessString() As String
        Dim sb As New Text.StringBuilder()
        ' Administration options
        If HasAccess(UserAccess.Administration) Then
            sb.AppendLine(My.Resources.TxtDroitsDeModificationDesOptionsDAdministration)
        End If


        ' Bons
        If HasAccess(UserAccess.BonSortieStock) Then
            sb.AppendLine(My.Resources.TxtDroitsDeSaisirDesBonsDeTypeSortieDeStock)
        End If

        If HasAccess(UserAccess.BonCreationStock) Then
            sb.AppendLine(My.Resources.TxtDroitsDeSaisirDesBonsDeTypeCreationDeStock)
        End If

        If HasAccess(UserAccess.SortieStockInterne) Then
            sb.AppendLine(My.Resources.TxtDroitsDeSortirDesStocksEnInterne)
        End If

        If HasAccess(UserAccess.CreaArt) Then
            sb.AppendLine(My.Resources.TxtDroitsDeCreationDArticles)
        End If

        If HasAccess(UserAccess.CreationModele) Then
            sb.AppendLine(My.Resources.TxtDroitsDeCreationDeNouveauxModeles)
        End If

        ' Operations de gestion de caisse
        If HasAccess(UserAccess.GestionCaisse) Then
            sb.AppendLine(My.Resources.TxtDroitsDeGestionCompleteDesCaisses)
        End If

        If HasAccess(UserAccess.VisuCaissesNonCloturees) Then
            sb.AppendLine(My.Resources.TxtDroitsDeVisualisationDesCaissesNonCloturees)
        End If

        If HasAccess(UserAccess.AnnulationVente) Then
            sb.AppendLine(My.Resources.TxtDroitsDAnnulationDeRepriseEtDeModificationDeVente)
        End If

        If HasAccess(UserAccess.ImpressionCaisse) Then
            sb.AppendLine(My.Resources.TxtDroitsDImpressionDesCaisses)
        End If

        If HasAccess(UserAccess.VentesDiff) Then
            sb.AppendLine(My.Resources.TxtDroitsDeSaisieEtDEditionDesVentesDifferees)
        End If

        If HasAccess(UserAccess.VisuPAMMag) Then
            sb.AppendLine("Droits de visualisation des PAM du magasin")
        End If

        ' Opération de visualisation des statistiques, marges, modification des options, ..
        If HasAccess(UserAccess.GestionStats) Then
            sb.AppendLine(My.Resources.TxtDroitsDeVisualisationDesStatistiques)
        End If

        If HasAccess(UserAccess.VisuMarges) Then
            sb.AppendLine(My.Resources.TxtDroitsDeVisualisationDesPrixDAchatEtDesMarges)
        End If

        If HasAccess(UserAccess.ChangementOptions) Then
            sb.AppendLine(My.Resources.TxtDroitsDeModificationDesOptions)
        End If

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Fills the caller's table with a display string for each UserAccess flag. The table must not
    ''' already contain any of these keys, because Hashtable.Add throws on a duplicate.
    ''' </summary>
    Public Shared Sub GetAccessRightStrings(ByRef lst As Hashtable)
        lst.Add(UserAccess.Administration, My.Resources.AccessOptionsDAdministration)
        lst.Add(UserAccess.BonSortieStock, My.Resources.AccessBonsSaisieDeTypeSortieDeStocks)
        lst.Add(UserAccess.BonCreationStock, My.Resources.AccessBonsSaisieDeTypeEntreeDeStocks)
        lst.Add(UserAccess.SortieStockInterne, My.Resources.AccessBonsSortieDeStockInterne)
        lst.Add(UserAccess.CreaArt, My.Resources.AccessBonsCreationDArticles)
        lst.Add(UserAccess.CreationModele, My.Resources.AccessBonsCreationDeModeles)
        lst.Add(UserAccess.GestionCaisse, My.Resources.AccessCaisseGestionToutesOperationsDeVisualisation)
        lst.Add(UserAccess.VisuCaissesNonCloturees, My.Resources.AccessCaisseVisualisationDesCaissesNonCloturees)
        lst.Add(UserAccess.AnnulationVente, My.Resources.AccessCaisseAnnulationEtRepriseDeVente)
        lst.Add(UserAccess.ModificationAjoutVente, My.Resources.AccessCaisseModificationEtAjoutDeVente)
        lst.Add(UserAccess.ImpressionCaisse, My.Resources.AccessCaisseImpression)
        lst.Add(UserAccess.VentesDiff, My.Resources.AccessCaisseVentesDifferees)
        lst.Add(UserAccess.VisuPAMMag, My.Resources.AccessCaisseVisualisationDesPAMDuMagasin)
        lst.Add(UserAccess.VisuMarges, My.Resources.AccessVisualisationDesPrixDAchatEtDesMarges)
        lst.Add(UserAccess.GestionStats, My.Resources.AccessVisualisationDesStatistiques)
        lst.Add(UserAccess.ChangementOptions, My.Resources.AccessModificationDesOptionsLocales)
    End Sub

    ' Permet de modifier les droits d'accès
    Public Sub SetAccess(ByVal level As AccessLevel, ByVal access As UserAccess, ByVal canAccess As Boolean)
        ' Setting ORs the flag in and clearing ANDs with its complement. For example, rights
        ' 0b0110 with access 0b0010 cleared gives 0b0100. A level with no entry starts from 0, and
        ' the Item setter adds the key.
        If canAccess Then
            rights.Item(level) = CInt(rights.Item(level)) Or access
        Else
            rights.Item(level) = CInt(rights.Item(level)) And (Not access)
        End If
    End Sub

    ' Permet de vérifier les droits d'accès sur une fonctionnalité
    Public Function HasAccess(ByVal level As AccessLevel, ByVal access As UserAccess) As Boolean
        ' Same bit test as the single-argument HasAccess, but for any given level instead of the
        ' current one. The caisse-file save uses it to decide which levels get a password line.
        Dim value As Integer = CInt(rights.Item(level))

        If (value And access) = 0 Then
            Return False
        Else
            Return True
        End If
    End Function

    ' Permet de changer le mot de passe d'un niveau d'accès.
    Public Sub ChangePassword(ByVal level As AccessLevel, ByVal password As String)
        ' The Item setter replaces an existing password or adds the level if it is missing. The
        ' change affects login only while passList is empty, or after the next
        ' SaveCaisseRecapAccessRights followed by a load.
        passwords.Item(level) = password
    End Sub

    Public Function GetPassword(ByVal level As AccessLevel) As String
        Return CStr(passwords.Item(level))
    End Function

End Class
