Imports System.ComponentModel

''' <summary>
''' Composant de recherche de fichier - répertoire 
''' </summary>
Public Class ucFileSelector

    ''' <summary>
    ''' Type de recherche à entreprendre
    ''' </summary>
    Public Enum TypeRecherche
        Ouvrir
        Sauver
        Repertoire
    End Enum

    ''' <summary>
    ''' Répertoire initial de recherche de fichier 
    ''' </summary>
    Public Enum RepertoirInitial
        AppDir
        DetailDir
        CaisseDir
        ImportProduitDir
        MyDocs
    End Enum

    ''' <summary>
    ''' Filtre à utiliser pour la recherche de fichier 
    ''' </summary>
    Public Enum FilterType
        Custom
        CSV
        TXT
        CSV_TXT
    End Enum

    Private _initialDir As RepertoirInitial
    Private _fileSelectionType As TypeRecherche
    ''' <summary>
    ''' Unless Filter is set, the dialog offers CSV files first.
    ''' </summary>
    Private _filter As FilterType = FilterType.CSV
    Private _controlName As String = Name
    Private _customFilter As String
    Private _isOptional As Boolean = False


    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

    End Sub

#Region "Propriétés"
    ''' <summary>
    ''' Descriptif court du controle 
    ''' </summary>
    <Category("Syvoza"), Description("Descriptif court"), Browsable(True)> _
    Public Property ShortDesc() As String
        Get
            Return _controlName
        End Get
        Set(ByVal value As String)
            _controlName = value
        End Set
    End Property

    ''' <summary>
    ''' Descriptif à utiliser pour la saisie d'un nom de fichier 
    ''' </summary>
    <Category("Syvoza"), Description("Descriptif long du fichier"), Browsable(True)> _
    Public Property LongDesc() As String
        Get
            Return lblDesc.Text
        End Get
        Set(ByVal value As String)
            lblDesc.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Type de recherche  : répertoire, ouverture de fichier, sauvegarde du fichier
    ''' </summary>
    <Category("Syvoza"), Description("Type d'opération lors de la recherche"), Browsable(True)> _
    Public Property FileSelectionType() As TypeRecherche
        Get
            Return _fileSelectionType
        End Get
        Set(ByVal value As TypeRecherche)
            _fileSelectionType = value
        End Set
    End Property

    ''' <summary>
    ''' Répertoire initial de recherche du fichier 
    ''' </summary>
    <Category("Syvoza"), Description("Répertoire initial de recherche ou de sauvegarde"), Browsable(True)> _
    Public Property InitialDir() As RepertoirInitial
        Get
            Return _initialDir
        End Get
        Set(ByVal value As RepertoirInitial)
            _initialDir = value
        End Set
    End Property

    ''' <summary>
    ''' Type de filtre à utiliser pour la recherche de fichier 
    ''' </summary>
    <Category("Syvoza"), Description("Filtre de recherche à utiliser"), Browsable(True)> _
    Public Property Filter() As FilterType
        Get
            Return _filter
        End Get
        Set(ByVal value As FilterType)
            _filter = value
        End Set
    End Property


    <Category("Syvoza"), Description("Filtre de recherche de fichier personnalisé"), Browsable(True)> _
    Public Property CustomFilter() As String
        Get
            Return _customFilter
        End Get
        Set(ByVal value As String)
            _customFilter = value
        End Set
    End Property

    ''' <summary>
    ''' Champ optionel  (true) ou nom (false)
    ''' </summary>
    <Category("Syvoza"), Description("Indique une saisie optionelle"), Browsable(True)> _
    Public Property IsOptional() As Boolean
        Get
            Return _isOptional
        End Get
        Set(ByVal value As Boolean)
            _isOptional = value
        End Set
    End Property

    ''' <summary>
    ''' chaine contenant le chemin du fichier ou du répertoire  selectionné 
    ''' </summary>
    Public Property FileName() As String
        Get
            Return tbFileName.Text
        End Get
        Set(ByVal value As String)
            tbFileName.Text = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' effectue des test de valitation à partir du chemin entré par le user 
    ''' la vaidation consiste à tester l'existance du fichier ou du réperoire ou la possibilté de créer le fichier 
    ''' </summary>
    ''' <returns>true si les tests sont ok</returns>
    Public Function Check() As Boolean
        Return Check(False)
    End Function

    ''' <summary>
    ''' effectue des test de valitation à partir du chemin entré par le user 
    ''' la vaidation consiste à tester l'existance du fichier ou du réperoire ou la possibilté de créer le fichier 
    ''' </summary>
    ''' <returns>true si les tests sont ok</returns>
    Public Function Check(ByVal askForOverride As Boolean) As Boolean


        ' This test and the file and folder tests below take IsOptional into account. An
        ' optional field left empty passes the existence tests.
        If IsOptional = False AndAlso FileName.Length = 0 Then 'test si remplit 
            ' Every message names the field through ShortDesc, so each instance needs its own
            ' short description.
            MessageBox.Show("Vous devez entrer un nom pour le champ " & ShortDesc, "Erreur de saisie")

            Return False 'si ça pete on quitte 
        End If

        'test si fichier existe : 
        If FileSelectionType = TypeRecherche.Ouvrir AndAlso (Not IsOptional OrElse FileName.Length <> 0) AndAlso Not My.Computer.FileSystem.FileExists(FileName) Then
            MessageBox.Show("Vous devez entrer un nom de fichier existant pour le champ " & ShortDesc, "Erreur de saisie")

            Return False 'si ça pete on quitte 

        End If


        'test si r"pertoire existe: 
        If FileSelectionType = TypeRecherche.Repertoire AndAlso Not My.Computer.FileSystem.DirectoryExists(FileName) Then
            'erreur si optionel et rempli 
            If Not IsOptional OrElse FileName.Length <> 0 Then
                ' An optional folder left empty is accepted, but a filled-in folder that does not
                ' exist is rejected even when the field is optional.
                MessageBox.Show("Vous devez entrer un nom de répertoire existant pour le champ " & ShortDesc, "Erreur de saisie")
                Return False 'si ça pete on quitte 
            End If

        End If

        ' Without askForOverride a Sauver path is accepted as soon as it is filled in. The
        ' overwrite question and the write test run only when the file already exists.
        If FileSelectionType = TypeRecherche.Sauver AndAlso askForOverride Then 'le type sauver
            If My.Computer.FileSystem.FileExists(FileName) Then 'on test si le fichier existe 
                If MessageBox.Show("Le fichier de destination pour le champ " & ShortDesc & " existe déjà. Voulez-vous le remplacer ?", "Ecrasement de fichier", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                    Return False 'si user répond pas oui on sort 
                End If

                Try 'on test si peut creer le fichier
                    ' Once the user agrees to replace the file, it is opened for writing without
                    ' changing its content to prove the path is writable, so after a successful
                    ' Check the target file is left intact.
                    Using fs As New System.IO.FileStream(FileName, System.IO.FileMode.Open, System.IO.FileAccess.Write)
                    End Using
                Catch ex As Exception
                    MessageBox.Show("Le fichier de destination pour le champ " & ShortDesc & " ne peut pas être créé. Vérifier le chemin.", "Création de fichier")
                    Return False
                End Try
            End If

        End If

        Return True
    End Function

    ''' <summary>
    ''' recherche d'un fichier ou d'un répertoire et place le nom/chemin dans la zone de texte 
    ''' </summary>
    Private Sub FindFile()
        Select Case FileSelectionType
            Case TypeRecherche.Ouvrir, TypeRecherche.Sauver 'si on ouvre ou on sauver on utilise la boite de dialogue 
                Using findDlg As New OpenFileDialog
                    ' The same open dialog serves Sauver. Turning off CheckFileExists there lets
                    ' the user type the name of a file that does not exist yet.
                    findDlg.CheckFileExists = FileSelectionType = TypeRecherche.Ouvrir


                    'on prépare le chemin initial : 
                    If FileName.Length = 0 OrElse Not My.Computer.FileSystem.FileExists(FileName) Then
                        findDlg.InitialDirectory = GetInitialDir() 'repertoire initial 

                    Else     'meilleur placement :
                        If My.Computer.FileSystem.DirectoryExists(System.IO.Path.GetDirectoryName(FileName)) Then
                            findDlg.InitialDirectory = System.IO.Path.GetDirectoryName(FileName)
                        Else
                            findDlg.InitialDirectory = GetInitialDir()
                        End If
                        findDlg.FileName = FileName 'on place le fichier en cours 
                    End If


                    findDlg.Title = LongDesc
                    findDlg.Filter = GetFilter

                    ' The text box changes only when the dialog is confirmed, so cancelling keeps
                    ' the previous path.
                    If findDlg.ShowDialog = DialogResult.OK Then 'test si user valide 
                        FileName = findDlg.FileName 'on place le chemin donc
                    End If
                End Using

            Case TypeRecherche.Repertoire 'si on recherche un rep : 
                Using findDlg As New FolderBrowserDialog
                    ' The folder dialog cannot create folders, so only existing folders can be
                    ' picked, in line with the folder test in Check.
                    findDlg.ShowNewFolderButton = False
                    findDlg.RootFolder = Environment.SpecialFolder.MyComputer

                    'on prépare le chemin initial : 
                    If FileName.Length = 0 OrElse Not My.Computer.FileSystem.DirectoryExists(FileName) Then
                        findDlg.SelectedPath = GetInitialDir()
                    Else
                        findDlg.SelectedPath = FileName
                    End If


                    findDlg.Description = LongDesc
                    If findDlg.ShowDialog = DialogResult.OK Then
                        FileName = findDlg.SelectedPath 'on place le chemin donc
                    End If
                End Using

        End Select
    End Sub


    ''' <summary>
    ''' renvoie le répertoire initial de classement 
    ''' par défaut c'est le répertoire de l'application 
    ''' </summary>
    Private Function GetInitialDir() As String
        ' The subfolder names are appended without a separator, so this base path must end with
        ' one for the result to name a folder inside it.
        Dim syvozaDir As String = cTools.GetProgramFilesDir()

        Select Case InitialDir
            Case RepertoirInitial.AppDir
                ' AppDir and MyDocs return at once and skip the existence test below.
                Return Application.StartupPath
            Case RepertoirInitial.DetailDir
                syvozaDir &= "Syvoza\Detail"
            Case RepertoirInitial.CaisseDir
                syvozaDir &= "Syvoza\Caisse"
            Case RepertoirInitial.ImportProduitDir
                syvozaDir &= "Syvoza\Import Produit"
            Case RepertoirInitial.MyDocs
                Return My.Computer.FileSystem.SpecialDirectories.MyDocuments
            Case Else
                ' An enum property can hold any integer, so a value outside the listed members
                ' ends here and throws.
                Throw New Exception("Type de répertoire initial inconnu! ")
        End Select

        'test si le répertoire existe : 
        If My.Computer.FileSystem.DirectoryExists(syvozaDir) Then
            Return syvozaDir
        Else 'si n'existe pas (erreur installation)
            Return My.Computer.FileSystem.SpecialDirectories.ProgramFiles
        End If

    End Function


    Private Function GetFilter() As String
        Select Case Filter
            Case FilterType.Custom
                ' With Custom the caller's string goes to the dialog as is, so it must follow the
                ' same label|pattern pairs as the built-in filters.
                Return CustomFilter
            Case FilterType.CSV
                ' Each built-in filter pairs a label with its pattern and always ends with an
                ' all-files entry.
                Return "Fichier d'import (*.csv)|*.csv|Tous les fichiers|*.*"
            Case FilterType.TXT
                Return "Fichier d'import (*.txt)|*.txt|Tous les fichiers|*.*"
            Case FilterType.CSV_TXT
                Return "Fichier d'import (*.txt;*.csv)|*.txt;*.csv|Tous les fichiers|*.*"
            Case Else
                Throw New Exception("Filtre inconnu !")
        End Select
    End Function

    Private Sub btFindFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFindFile.Click
        FindFile()
    End Sub

End Class
