' Keeps an offline copy of the article catalogue and per-article stock for the till. While
' connected, SaveDBData fetches articles and stocks through a C1 dataset and builds three
' Hashtables: articles by idArt, articles by EAN code, and stocks by idArt. Each table is written
' with BinaryFormatter to its own file under Data, and then the other local saves run. Lookups go
' through the IdArt property, which reloads the tables it needs from those files on first use via
' LoadStocks and sets currentArt and currentStock. SaveStocks frees the stock table after every
' save, so the next lookup reads it back from disk.
Imports C1.Data

Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

Imports Syvoza.slConnect.defs
Imports Syvoza.slCaisse

Imports Syvoza.slBase
Imports Syvoza.slCommun
Imports Syvoza.slTools

Public Class cCaisseBackup : Inherits cBaseCaisseBackup : Implements IDisposable
    Private disposed As Boolean = False

    Private tr As CBaseTrace = CBaseTrace.GetTracePtr()

    ' Local file saving
    Private artSaveFile As String = System.Windows.Forms.Application.StartupPath + "\Data\DBArt.dat"
    Private artEANSaveFile As String = System.Windows.Forms.Application.StartupPath + "\Data\DBArtEAN.dat"
    Private stocksSaveFile As String = System.Windows.Forms.Application.StartupPath + "\Data\Stocks.dat"

    ''' <summary>
    ''' Highest idArt written to the article files. It is read from caisseOptMgr.LastIdArt before
    ''' SaveStocks and copied back after it, and a value of zero forces a full rebuild.
    ''' </summary>
    Private lastIdArt As Long

    ''' <summary>
    ''' Maps idArt (Long) to artInfo. It stays Nothing until a save or LoadStocks(False) fills it.
    ''' </summary>
    Private artListArray As Hashtable
    ''' <summary>
    ''' Maps the EAN string to artInfo. When two articles share a code, the first one added is kept.
    ''' </summary>
    Private artEANListArray As Hashtable

    ''' <summary>
    ''' Maps idArt to stockInfo and is rebuilt from scratch on every save.
    ''' </summary>
    Private stocksListArray As Hashtable

    Public Sub New()
        tr.TraceTimer = True

    End Sub

    ' Dispose(ByVal disposing As Boolean) executes in two distinct scenarios.
    ' If disposing equals true, the method has been called directly
    ' or indirectly by a user's code. Managed and unmanaged resources
    ' can be disposed.
    ' If disposing equals false, the method has been called by the 
    ' runtime from inside the finalizer and you should not reference 
    ' other objects. Only unmanaged resources can be disposed.
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        ' We release only one time
        If Not Me.disposed Then
            ' Check for disposing status ' False = disposed by GC
            If disposing Then
                ' Release all managed resources
                If Not Me.artListArray Is Nothing Then
                    ' Each table is cleared and dropped. Only managed Hashtables are held, so
                    ' nothing is released on the finalizer path.
                    Me.artListArray.Clear()
                    Me.artListArray = Nothing
                End If

                If Not Me.artEANListArray Is Nothing Then
                    Me.artEANListArray.Clear()
                    Me.artEANListArray = Nothing
                End If

                If Not Me.stocksListArray Is Nothing Then
                    Me.stocksListArray.Clear()
                    Me.stocksListArray = Nothing
                End If
            End If
        End If

        ' ----
        ' No shared (static) fields to dispose here.
        ' ----

        Me.disposed = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.  
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    'Sauvegarde et chargement des data du vendeur
    Public Sub SaveDBData(ByVal incremental As Boolean)
        tr.TraceFunctionEntry(False)

        ' Does nothing when offline, so the files keep their last connected snapshot.
        If gTxMgr.isConnected Then
            ' Loading the stored value first lets an incremental SaveStocks fetch only articles
            ' added since the last run. SaveStocks updates the field, and it is copied back before
            ' SaveOptions persists it below.
            lastIdArt = caisseOptMgr.LastIdArt

            Me.SaveStocks(incremental)

            caisseOptMgr.LastIdArt = lastIdArt
            tr.TraceTime("Debut sauvegarde vendeurs")
            gVendeurMgr.SaveDataLocally()
            tr.TraceTime("Fin sauvegarde vendeurs")

            tr.TraceTime("Debut sauvegardes diverses ")
            caisseDataMgr.SaveDBData()
            tr.TraceTime("Fin sauvegardes diverses ")

            ' Charger infos config depuis la base
            caisseOptMgr.GlobalOpt = SqlUtils.ExecReturnProc("OptionsRead", "optionStr", "", 512)

            ' Persists the updated LastIdArt and the freshly read GlobalOpt in one write.
            caisseOptMgr.SaveOptions()
        End If

        tr.TraceFunctionExit()
    End Sub

    ''' <summary>
    ''' Rebuilds and writes the snapshot files. Incremental mode needs a nonzero lastIdArt and both
    ''' article files. It fetches only rows with a larger idArt and merges them into the tables read
    ''' back from disk; otherwise every row is fetched into fresh tables. The stock table is always
    ''' rebuilt from whatever the stocks view holds after the fill.
    ''' </summary>
    Private Sub SaveStocks(ByVal incremental As Boolean)
        tr.TraceFunctionEntry(False)

        ' Stays True unless an incremental fetch finds no new article, in which case the article
        ' files and lastIdArt are left as they were.
        Dim UpdateArticleList As Boolean = True
        Dim i As Integer

        Dim binForm As BinaryFormatter
        Dim fStocks As FileStream

        Dim stock As stockInfo

        Dim art As artInfo

        ' Charger les articles/modeles/categ/fournisseur
        If gTxMgr.isConnected Then
            ' Sélection du poste courant
            CType(slCommun.defs.gMagSelector, cBaseElemSel).MonoSelection = slBase.defs.MyPoste.IdMag

            Dim _ds As New C1.Data.C1DataSet
            Dim vwArticle As New C1.Data.C1DataView
            Dim vwStocks As New C1.Data.C1DataView
            _ds.DataLibrary = "slDataLibrary"
            _ds.DataSetDef = "DSCaisseBackup"
            _ds.FillOnRequest = False
            _ds.SchemaClassName = "Syvoza.slDataLibrary.DataClass"

            vwArticle.DataSet = _ds
            ' Both views sort by idArt, which the loop below relies on to record the highest id.
            vwArticle.Sort = "idArt"
            vwArticle.TableViewName = "CaisseBackup"

            vwStocks.DataSet = _ds
            vwStocks.Sort = "idArt"
            vwStocks.TableViewName = "CaisseBackupStocks"

            If incremental AndAlso Me.lastIdArt <> 0 AndAlso IO.File.Exists(artSaveFile) AndAlso IO.File.Exists(artEANSaveFile) Then
                tr.TraceTime("Recherche stocks idArt > " + CStr(Me.lastIdArt) + " en base")
                ' Example: with lastIdArt 1200, only articles 1201 and above are fetched.
                _ds.Fill(New FilterCondition(_ds, vwArticle.TableViewName, "idArt > " + CStr(Me.lastIdArt)), False)

                If vwArticle.Count = 0 Then
                    UpdateArticleList = False
                Else
                    ' Both calls are needed because each one loads only one article table (plus
                    ' stocks). The existing contents must be in memory before the new rows are
                    ' added and the files rewritten.
                    Me.LoadStocks(False)
                    Me.LoadStocks(True)
                End If
            Else
                tr.TraceTime("Recherche stocks complets base")
                _ds.Fill()

                Me.artListArray = New Hashtable
                Me.artEANListArray = New Hashtable
            End If

            tr.TraceTime("Fin recherche base, préparation des tables articles et stocks")
            If UpdateArticleList Then
                For i = 0 To vwArticle.Count - 1
                    art.idArt = CLng(vwArticle.Item(i)("idArt"))
                    art.EAN = CStr(vwArticle.Item(i)("codeEAN"))
                    art.fourn = CStr(vwArticle.Item(i)("nomFourn"))
                    art.model = CStr(vwArticle.Item(i)("nomMod"))
                    art.categ = CStr(vwArticle.Item(i)("nomCat"))
                    art.designation = CStr(vwArticle.Item(i)("designation"))
                    art.tva = slCaisse.Utils.GetTVALocale(CDbl(vwArticle.Item(i)("tva")))

                    ' Skipping keys that are already present avoids the exception Hashtable.Add
                    ' throws on duplicates, and keeps the earlier entry.
                    If Not Me.artListArray.Contains(art.idArt) Then
                        Me.artListArray.Add(art.idArt, art)
                    End If

                    If Not Me.artEANListArray.Contains(art.EAN) Then
                        Me.artEANListArray.Add(art.EAN, art)
                    End If
                Next
                ' Because of the idArt sort, the last row holds the highest id: rows 5, 9, 14 give
                ' 14. A full fetch with no rows leaves art at its default, so lastIdArt becomes 0
                ' and the next save is full again.
                Me.lastIdArt = art.idArt
            End If

            Me.stocksListArray = New Hashtable

            ' There is no Contains check here, so an idArt repeated in the stocks view makes Add
            ' throw.
            For i = 0 To vwStocks.Count - 1
                stock.qte = CInt(vwStocks.Item(i)("qteStock"))
                stock.pv = CDbl(vwStocks.Item(i)("pv"))
                stock.pvs = CDbl(vwStocks.Item(i)("pvs"))
                stock.pa = CDbl(vwStocks.Item(i)("pa"))

                ' stock is a structure, so each Add stores its own boxed copy even though the
                ' variable is reused.
                Me.stocksListArray.Add(CLng(vwStocks.Item(i)("idArt")), stock)
            Next
            tr.TraceTime("Fin préparation tables")

            binForm = New BinaryFormatter
            Dim fileArt As FileStream
            Dim fileArtEAN As FileStream

            tr.TraceTime("Debut sauvegarde sur stream ")
            ' When no new article was found, the article tables may be Nothing, so they are
            ' neither written nor cleared.
            If UpdateArticleList Then
                fileArt = New FileStream(Me.artSaveFile, FileMode.OpenOrCreate, FileAccess.Write)
                fileArtEAN = New FileStream(Me.artEANSaveFile, FileMode.OpenOrCreate, FileAccess.Write)
                Try
                    binForm.Serialize(fileArt, Me.artListArray)
                    binForm.Serialize(fileArtEAN, Me.artEANListArray)
                Finally
                    fileArt.Close()
                    fileArtEAN.Close()
                End Try
            End If

            fStocks = New FileStream(Me.stocksSaveFile, FileMode.OpenOrCreate, FileAccess.Write)
            Try
                binForm.Serialize(fStocks, Me.stocksListArray)
            Finally
                fStocks.Close()
            End Try

            tr.TraceTime("Fin sauvegarde stocks sur stream ")

            ' Dropping the tables frees memory, and IdArt reloads them from the files on demand.
            If UpdateArticleList Then
                Me.artListArray.Clear()
                Me.artListArray = Nothing

                Me.artEANListArray.Clear()
                Me.artEANListArray = Nothing
            End If

            Me.stocksListArray.Clear()
            Me.stocksListArray = Nothing

            _ds.Clear()
            vwArticle.Dispose()
            vwStocks.Dispose()
            _ds.Dispose()
        End If

        tr.TraceFunctionExit()
    End Sub

    ''' <summary>
    ''' Only delegates to caisseDataMgr. The article and stock tables are not read here but lazily
    ''' by IdArt.
    ''' </summary>
    Public Sub LoadLocalData()

        ' Charger les articles/modeles/categ/fournisseur
        caisseDataMgr.LoadDBData()
    End Sub

    ''' <summary>
    ''' Reads the EAN table when useEan is True and the idArt table otherwise, then always re-reads
    ''' the stocks file. A missing file shows the startup error and asks the application to exit.
    ''' Because Application.Exit returns to the caller, empty tables are installed so that code
    ''' still running does not meet Nothing.
    ''' </summary>
    Private Sub LoadStocks(ByVal useEan As Boolean)
        tr.TraceFunctionEntry(True)

        Dim binForm As BinaryFormatter = New BinaryFormatter
        Dim fStocks As FileStream

        If useEan Then
            If Not My.Computer.FileSystem.FileExists(Me.artEANSaveFile) Then
                SyvozaMessage.Show(My.Resources.ErrorFichierDeSynchronisationIntrouvable + Me.artEANSaveFile, My.Resources.ErrorLApplicationDoitEtreLanceeEnModeConnecteAuMoinsUneFois, My.Resources.TitleErreurDeLancement, SyvozaMessageBoxButtons.btOK, MessageBoxIcon.Error)
                Application.Exit()
                Me.artEANListArray = New Hashtable
                Me.stocksListArray = New Hashtable
                tr.TraceFunctionExit()
                Return
            End If

            Me.artEANListArray = New Hashtable
            fStocks = New FileStream(Me.artEANSaveFile, FileMode.Open, FileAccess.Read)
            Try
                Me.artEANListArray = CType(binForm.Deserialize(fStocks), Hashtable)
            Finally
                fStocks.Close()
            End Try
        Else
            If Not My.Computer.FileSystem.FileExists(Me.artSaveFile) Then
                SyvozaMessage.Show(My.Resources.ErrorFichierDeSynchronisationIntrouvable + Me.artSaveFile, My.Resources.ErrorLApplicationDoitEtreLanceeEnModeConnecteAuMoinsUneFois, My.Resources.TitleErreurDeLancement, SyvozaMessageBoxButtons.btOK, MessageBoxIcon.Error)
                Application.Exit()
                Me.artListArray = New Hashtable
                Me.stocksListArray = New Hashtable
                tr.TraceFunctionExit()
                Return
            End If

            Me.artListArray = New Hashtable
            fStocks = New FileStream(Me.artSaveFile, FileMode.Open, FileAccess.Read)
            Try
                Me.artListArray = CType(binForm.Deserialize(fStocks), Hashtable)
            Finally
                fStocks.Close()
            End Try
        End If

        If Not My.Computer.FileSystem.FileExists(Me.stocksSaveFile) Then
            SyvozaMessage.Show(My.Resources.ErrorFichierDeSynchronisationIntrouvable + Me.stocksSaveFile, My.Resources.ErrorLApplicationDoitEtreLanceeEnModeConnecteAuMoinsUneFois, My.Resources.TitleErreurDeLancement, SyvozaMessageBoxButtons.btOK, MessageBoxIcon.Error)
            Application.Exit()
            Me.stocksListArray = New Hashtable
            tr.TraceFunctionExit()
            Return
        End If

        Me.stocksListArray = New Hashtable
        fStocks = New FileStream(Me.stocksSaveFile, FileMode.Open, FileAccess.Read)
        Try
            Me.stocksListArray = CType(binForm.Deserialize(fStocks), Hashtable)
        Finally
            fStocks.Close()
        End Try

        tr.TraceFunctionExit()
    End Sub

    ''' <summary>
    ''' An artId of -1 selects lookup by EAN code; any other value selects lookup by id. The
    ''' matching table is loaded on first use, currentArt and currentStock are set, and -1 is
    ''' returned with both cleared when nothing matches.
    ''' </summary>
    Public Overrides ReadOnly Property IdArt(ByVal artId As Long, ByVal CodeEAN As String) As Long
        Get
            If artId = -1 Then
                ' Stocks are part of the check because SaveStocks drops them after every save,
                ' while an article table may still be loaded.
                If Me.artEANListArray Is Nothing OrElse Me.stocksListArray Is Nothing Then
                    Me.LoadStocks(True)
                End If

                If Me.artEANListArray.ContainsKey(CodeEAN) Then
                    currentArt = CType(Me.artEANListArray.Item(CodeEAN), artInfo)
                    ' An article with no stock entry gets Nothing from the Hashtable, which
                    ' converts to a default stockInfo.
                    currentStock = CType(Me.stocksListArray.Item(Me.currentArt.idArt), stockInfo)

                    Return currentArt.idArt
                Else
                    currentArt = Nothing
                    currentStock = Nothing

                    Return -1
                End If
            Else
                If Me.artListArray Is Nothing OrElse Me.stocksListArray Is Nothing Then
                    Me.LoadStocks(False)
                End If

                If Me.artListArray.ContainsKey(artId) Then
                    currentArt = CType(Me.artListArray.Item(artId), artInfo)
                    currentStock = CType(Me.stocksListArray.Item(artId), stockInfo)

                    Return artId
                Else
                    currentArt = Nothing
                    currentStock = Nothing

                    Return -1
                End If
            End If
        End Get
    End Property
End Class
