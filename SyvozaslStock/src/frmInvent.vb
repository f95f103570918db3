' Runs an inventory count for one store. The user picks an inventory type and an optional filter
' (supplier, category, model or criterion), then the store and its prepared inventory date are
' checked, and article codes are scanned, typed or imported into the fgSaisie grid with their
' counted quantities. Each code goes through CheckArtCode, which runs the shared GetArtInfo
' command and leaves its outputs and currentIdArt for AjoutLigne to copy into the row, so the two
' calls must run back to back. The grid holds a header row, the data rows and one empty entry row
' at the end, and loadingArtList switches bulk loading to buffered errors and mutes the grid event
' handlers. SaveData sums the quantities per article and writes them through InventUpdateStockInv,
' while CompareStock hands off to the comparison dialog, which is the whole job when ShowDialog is
' called outside entry mode.
Imports System.IO
Imports Syvoza.slConnect
Imports Syvoza.slTools
Imports Syvoza.slCommun
Imports Syvoza.slBase

Public Class frmInvent
    Inherits Syvoza.slBase.frmBaseDlg

    ''' <summary>
    ''' Column indices of fgSaisie. Only codeB and qte stay visible during entry; the rest carry
    ''' article details for the info panel and for printing. lastCol is only a loop bound, so a new
    ''' column must be added before it.
    ''' </summary>
    Private Enum coldef
        codeB = 0
        qte = 1
        idArt = 2
        fournStr = 3
        modStr = 4
        catStr = 5
        sCatStr = 6
        coulStr = 7
        tailStr = 8
        longStr = 9
        stockTheo = 10
        crit = 11
        imageFile = 12
        lastCol = 13
    End Enum

    ''' <summary>
    ''' Store being counted, set by GetMag before any stored procedure that takes idMag is built or
    ''' run.
    ''' </summary>
    Private idMag As Integer
    ''' <summary>
    ''' Article id resolved by the last CheckArtCode call and read by AjoutLigne. Within
    ''' CheckArtCode, -1 means an unknown code and 0 is only kept for users with the UserMag right.
    ''' </summary>
    Private currentIdArt As Long
    ''' <summary>
    ''' Reusable GetArtInfo and InventGetStockTheo commands, built once in InitArtProc with
    ''' parameters changed per call, and disposed in frmInvent_Closed.
    ''' </summary>
    Private prArt As cProcExec
    Private prInventSto As cProcExec
    ''' <summary>
    ''' Inventory preparation date returned by InventGetDate; it is shown in the form title and the
    ''' printed report.
    ''' </summary>
    Private dtPrep As Date
    ''' <summary>
    ''' CRLF-separated messages collected by DisplayError while loadingArtList is set, then shown
    ''' together by DisplayAllErrors.
    ''' </summary>
    Private errorList As String = ""
    ''' <summary>
    ''' True during bulk loads. Errors are then buffered, AjoutLigne does not move the cursor or
    ''' mark the data unsaved, and the grid edit and row-change handlers return early.
    ''' </summary>
    Private loadingArtList As Boolean
    ''' <summary>
    ''' Starts True so that closing an untouched form does not prompt. Any added, loaded or deleted
    ''' line clears it, and SaveData sets it again.
    ''' </summary>
    Private successfullySaved As Boolean = True
    ''' <summary>
    ''' Set while PrintGrid has reshaped the grid, so fgSaisie_RowColChange does not read cells by
    ''' coldef index while the columns are shifted.
    ''' </summary>
    Private printing As Boolean

    ''' <summary>
    ''' Filter ids stay at -1 until SelectInventFilter sets the single one matching typeInventaire.
    ''' CompareStock passes -1 when there is no filter.
    ''' </summary>
    Private idFourn As Integer = -1
    Private idCat As Integer = -1
    Private idMod As Integer = -1
    Private idCrit As Integer = -1
    ''' <summary>
    ''' Maps a model id to its criteria list from slCommun.Utils.GetModCrit, filled on first use.
    ''' </summary>
    Private modCritHash As New Hashtable
    ''' <summary>
    ''' Kind of inventory chosen in frmInventType. It selects the filter, the extra
    ''' InventDebutSaisie parameter, the CheckArtCode match and the report title line.
    ''' </summary>
    Private typeInventaire As TypeInventaire

    ''' <summary>
    ''' When the quantity checkbox is unchecked, each accepted code counts as 1 and the cursor jumps
    ''' straight to the next code cell.
    ''' </summary>
    Private ReadOnly Property SkipQtt() As Boolean
        Get
            Return Not chkVarQtt.Checked
        End Get
    End Property

    Public Sub New()
        InitializeComponent()
        Me.C1Sizer1.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.Grid
    End Sub

    ''' <summary>
    ''' Order matters: type, then filter, then store and date, and any refusal returns Abort before
    ''' the form is shown. With modeSaisie the entry grid is prepared and shown modally; otherwise
    ''' only the comparison dialog runs and its outcome is returned through Me.DialogResult.
    ''' </summary>
    Overloads Function ShowDialog(ByVal modeSaisie As Boolean) As System.Windows.Forms.DialogResult

        Me.SetIcon(My.Resources.Invent_Saisie_16)

        Using dlgType As New frmInventType
            If dlgType.ShowDialog = DialogResult.OK Then
                Me.typeInventaire = CType(dlgType.Result, TypeInventaire)
            Else
                Return DialogResult.Abort
            End If
        End Using

        If Not SelectInventFilter() Then Return DialogResult.Abort

        'Récupérer le magasin
        If Not GetMag() Then Return DialogResult.Abort

        If modeSaisie Then

            'Supprimer les colonnes cachees
            fgSaisie.Rows.Count = 2
            ' Hides columns idArt through imageFile (indices 2 to 12), leaving only the code and
            ' quantity columns visible. PrintGrid hides the same range again after printing.
            Dim iCol As Integer
            For iCol = 2 To coldef.lastCol - 1
                fgSaisie.Cols(iCol).Visible = False
            Next

            Me.Text &= " - " & String.Format(My.Resources.TxtFormatStockAu0, dtPrep.ToShortDateString())

            If Not gGlobalOptions.UseLongueur Then
                Me.lblLong.Visible = False
                Me.lblLongT.Visible = False
            End If

            If Not MyPoste.DispPrintPrev Then
                If Not slCommun.Utils.HasPrinterInstalled Then
                    Me.btPrint.Enabled = False
                End If
            End If

            ' InitArtProc must run before FillExistingInvent, because loading the existing lines
            ' goes through CheckArtCode and AjoutLigne, which use prArt and prInventSto.
            ClearError()
            InitArtProc()
            FillExistingInvent()

            Return MyBase.ShowDialog()
        Else
            CompareStock()
            Return Me.DialogResult
        End If
    End Function


    ''' <summary>
    ''' Gives the error box the form's background so that it reads as a label.
    ''' </summary>
    Protected Overrides Sub SetVisualStyle()
        MyBase.SetVisualStyle()
        rtbError.BackColor = Me.BackColor
    End Sub


    ''' <summary>
    ''' A central post asks which store to use; any other post uses its own store. The store must
    ''' have a preparation date, and a preparation more than a month old needs confirmation: one
    ''' made five weeks ago asks the question, one made two weeks ago does not.
    ''' </summary>
    Private Function GetMag() As Boolean

        Dim magName As String = Nothing

        If MyPoste.IsCentral Then
            If Not gMagSelector.SelectOneElem(magName, Me.idMag) Then Return False
            lblMagT.Text = magName
        Else
            Me.idMag = MyPoste.IdMag
            lblMagT.Text = MyPoste.MagName
        End If

        Using prVerif As New cProcExec("InventGetDate")
            prVerif.AddParam("idMag", Me.idMag)
            prVerif.AddParam("datePrep", Me.dtPrep, ParameterDirection.Output)
            prVerif.Exec()
            Me.dtPrep = prVerif.DateParamValue("datePrep")
            ' A Date output parameter that comes back unset equals Nothing, meaning no inventory
            ' has been prepared for this store.
            If dtPrep = Nothing Then
                SyvozaMessage.Show(My.Resources.ErrorLInventaireNAPasEtePreparePourCeMagasin, My.Resources.TitleInventaire, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            If dtPrep.AddMonths(1) < Now Then
                If SyvozaMessage.Show(String.Format(My.Resources.TxtFormatLaPreparationDInventaireDateDu0, dtPrep.ToShortDateString), My.Resources.TxtConfirmezVousLEditionDeLInventairePourLaPreparation, My.Resources.TitleInventaire, SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                    Return False
                End If
            End If
        End Using

        Return True
    End Function

    ''' <summary>
    ''' Fills a combo dialog from a two-column id/name query and returns the chosen id, with its
    ''' name in nom. It returns Nothing (0 for Integer) when the list is empty or the dialog is
    ''' cancelled. Because every query used here excludes id 0, callers read 0 as no selection.
    ''' </summary>
    Private Function GetId(ByVal title As String, ByVal request As String, ByRef nom As String) As Integer

        Dim listId As New ArrayList
        Try
            SqlUtils.FillListItems(listId, request)

            If listId.Count = 0 Then
                Beep()
                Return Nothing
            End If

            Using dlgCombo As New frmCombo
                If dlgCombo.ShowDialog(title, listId, "Value", "ID") = DialogResult.OK Then
                    nom = dlgCombo.Result
                    Return CType(dlgCombo.ResultValue, Integer)
                Else
                    nom = ""
                    Return Nothing
                End If
            End Using

        Catch ex As Exception
            Throw New cTools.SyvozaException(My.Resources.ErrorErreurDeRecuperationDeLaListe, ex)
        Finally
            listId.Clear()
            listId = Nothing
        End Try
    End Function

    ''' <summary>
    ''' For total and partial inventories the filter labels are hidden and no id is set. For the
    ''' other types the matching filter id and its label are filled, and a cancelled or empty choice
    ''' returns False so that ShowDialog aborts.
    ''' </summary>
    Private Function SelectInventFilter() As Boolean

        Dim id As Integer
        Dim nom As String = ""

        With Me
            Select Case typeInventaire
                Case TypeInventaire.total, TypeInventaire.partiel
                    .lblFiltre.Visible = False
                    .lblFiltreT.Visible = False
                Case TypeInventaire.fourn
                    id = GetId(My.Resources.TitleSelectionDuFournisseur, "select id, raison_sociale from fournmag where type = 1 and id <> 0 order by raison_sociale", nom)
                    If id <> Nothing Then
                        idFourn = id
                        .lblFiltre.Text = My.Resources.ButtonFournisseur
                        .lblFiltreT.Text = nom
                    Else
                        Return False
                    End If
                Case TypeInventaire.cat
                    id = GetId(My.Resources.TitleSelectionDeLaCategorie, "select id, nom from categorie where id <> 0 order by nom", nom)
                    If id <> Nothing Then
                        idCat = id
                        .lblFiltre.Text = My.Resources.ButtonCategorie
                        .lblFiltreT.Text = nom
                    Else
                        Return False
                    End If
                Case TypeInventaire.model
                    id = GetId(My.Resources.TitleSelectionDuModele, "select id, nom from model where id <> 0 order by nom", nom)
                    If id <> Nothing Then
                        idMod = id
                        .lblFiltre.Text = My.Resources.TxtModele
                        .lblFiltreT.Text = nom
                    Else
                        Return False
                    End If
                Case TypeInventaire.crit
                    id = GetId(My.Resources.TitleSelectionDuCritere, "select id, nom from critere where id <> 0 order by nom", nom)
                    If id <> Nothing Then
                        idCrit = id
                        .lblFiltre.Text = My.Resources.ButtonCriteres
                        .lblFiltreT.Text = nom
                    Else
                        Return False
                    End If
            End Select
        End With

        Return True
    End Function

    ''' <summary>
    ''' idArt and codeEAN are InputOutput because CheckArtCode sends either an id or an EAN and
    ''' reads the resolved id back. The string sizes fix the output buffer lengths, so a longer
    ''' value from the procedure would not fit.
    ''' </summary>
    Private Sub InitArtProc()
        prArt = New cProcExec("GetArtInfo")
        With prArt
            .AddParam("idMag", Me.idMag)
            .AddParam("idArt", CType(0, Long), ParameterDirection.InputOutput)
            .AddParam("codeEAN", "", 15, ParameterDirection.InputOutput)
            .AddParam("qteStock", CType(0, Integer), ParameterDirection.Output)
            .AddParam("pv", CType(0, Decimal), ParameterDirection.Output)
            .AddParam("pvs", CType(0, Decimal), ParameterDirection.Output)
            .AddParam("pam", CType(0, Decimal), ParameterDirection.Output)
            .AddParam("dernierPA", CType(0, Decimal), ParameterDirection.Output)
            .AddParam("idFourn", CType(0, Integer), ParameterDirection.Output)
            .AddParam("nomFourn", "", 32, ParameterDirection.Output)
            .AddParam("idMod", CType(0, Integer), ParameterDirection.Output)
            .AddParam("nomMod", "", 25, ParameterDirection.Output)
            .AddParam("nomSCat", "", 50, ParameterDirection.Output)
            .AddParam("idCat", CType(0, Integer), ParameterDirection.Output)
            .AddParam("nomCat", "", 50, ParameterDirection.Output)
            .AddParam("couleur", "", 25, ParameterDirection.Output)
            .AddParam("taille", "", 10, ParameterDirection.Output)
            .AddParam("longueur", "", 10, ParameterDirection.Output)
            .AddParam("tva", CType(0, Decimal), ParameterDirection.Output)
            .AddParam("imageFile", "", 256, ParameterDirection.Output)
            .AddParam("obs", "", 255, ParameterDirection.Output)
        End With


        prInventSto = New cProcExec("InventGetStockTheo")
        With prInventSto
            .AddParam("idArt", 0L)
            .AddParam("idMag", Me.idMag)
            .AddParam("qtt", 0I, ParameterDirection.Output)
        End With


    End Sub

    ''' <summary>
    ''' Reloads the lines already saved for this store and filter. Each (idArt, quantity) pair goes
    ''' back through CheckArtCode, so stored lines that no longer pass the code or filter checks are
    ''' reported and left out instead of being shown.
    ''' </summary>
    Private Sub FillExistingInvent()

        Dim r As SqlClient.SqlDataReader
        Dim newRow As Integer
        Dim idArt As Long
        Dim qte As Integer

        ' Set before ClearError so that the buffered errorList is reset rather than the visible
        ' error box.
        loadingArtList = True

        ClearError()

        Using prInvent As New cProcExec("InventDebutSaisie", True)
            prInvent.AddParam("idMag", Me.idMag)
            Select Case typeInventaire
                Case TypeInventaire.cat
                    prInvent.AddParam("idCat", idCat)
                Case TypeInventaire.crit
                    prInvent.AddParam("idCrit", idCrit)
                Case TypeInventaire.fourn
                    prInvent.AddParam("idFourn", idFourn)
                Case TypeInventaire.model
                    prInvent.AddParam("idMod", idMod)
            End Select
            Dim st As New frmStatus
            Try
            st.Show("Chargement de l'inventaire en cours ...")
            Cursor = Cursors.WaitCursor
            r = prInvent.ExecReader()
            Do While r.Read()
                idArt = r.GetInt64(0)
                qte = r.GetInt32(1)
                Try
                    If CheckArtCode(CStr(idArt)) Then
                        newRow = fgSaisie.Rows.Count - 1
                        fgSaisie.Item(newRow, coldef.codeB) = idArt
                        AjoutLigne(newRow)
                        ' AjoutLigne writes a quantity of 1, so the stored quantity has to
                        ' overwrite it afterwards.
                        fgSaisie.Item(newRow, coldef.qte) = qte
                    End If
                Catch ex As Exception
                    DisplayError(ex.Message)
                End Try
            Loop
            r.Close()
            st.Hide()
            Finally
                st.Dispose()
            End Try
            Cursor = Cursors.Default
        End Using

        loadingArtList = False
        ' When the cursor is already on the entry row, the info panel is refreshed directly.
        ' Otherwise moving Row lets fgSaisie_RowColChange refresh it, now that loadingArtList is
        ' false.
        If fgSaisie.Row = fgSaisie.Rows.Count - 1 Then
            RefreshArtInfo()
        Else
            fgSaisie.Row = fgSaisie.Rows.Count - 1
        End If
        DisplayAllErrors()
    End Sub

    ''' <summary>
    ''' Checks one code and leaves prArt's outputs and currentIdArt ready for AjoutLigne. A
    ''' 13-character code is sent as an EAN with id -1, and anything shorter is sent as an article
    ''' id: "0012345678905" is looked up by EAN, "123" as article 123. The article must then match
    ''' the active filter.
    ''' </summary>
    Private Function CheckArtCode(ByVal codeB As String) As Boolean

        codeB = codeB.Trim

        If Not cTools.IsInteger(codeB) Then
            DisplayError(My.Resources.ErrorFormatDeCodeBarreInvalide)
            Return False
        End If

        ' A code of all zeros is rejected here; the procedure returning 0 is handled further down.
        If CType(codeB, Long) = 0 Then
            DisplayError(My.Resources.ErrorCodeDIVERSInvalide)
            Return False
        End If

        Dim codeEAN As String

        If codeB.Length = 13 Then
            currentIdArt = -1
            codeEAN = codeB
        Else
            currentIdArt = CType(codeB, Long)
            codeEAN = ""
        End If

        prArt.ChangeParamValue("idArt", currentIdArt)
        prArt.ChangeParamValue("codeEAN", codeEAN)
        prArt.Exec()

        currentIdArt = prArt.LngParamValue("idArt")

        If currentIdArt = -1 Then
            DisplayError(String.Format(My.Resources.TxtFormatCodeBarreInvalide0, codeB))
            Return False
        ElseIf currentIdArt = 0 Then
            If Not gAdminOptMgr.HasRight(slBase.PosteAccess.UserMag) Then
                DisplayError(My.Resources.ErrorCodeDIVERSInvalide)
                Return False
            End If
        End If

        Select Case typeInventaire
            Case TypeInventaire.fourn
                If idFourn <> prArt.IntParamValue("idFourn") Then
                    DisplayError(String.Format(My.Resources.TxtFormatLeCode0NeCorrespondPasAuFournisseur1, codeB, Me.lblFiltreT.Text))
                    Return False
                End If
            Case TypeInventaire.cat
                If idCat <> prArt.IntParamValue("idCat") Then
                    DisplayError(String.Format(My.Resources.TxtFormatLeCode0NeCorrespondPasALaCategorie1, codeB, Me.lblFiltreT.Text))
                    Return False
                End If
            Case TypeInventaire.model
                If idMod <> prArt.IntParamValue("idMod") Then
                    DisplayError(String.Format(My.Resources.TxtFormatLeCode0NeCorrespondPasAuModele1, codeB, Me.lblFiltreT.Text))
                    Return False
                End If
            Case TypeInventaire.crit
                ' Criteria lists are cached per model in modCritHash so that GetModCrit runs once
                ' per model. The list is split on ';' and compared with the selected criterion's
                ' display name: a list "A;B" matches the filter "B", but not "b" or " B".
                If Not modCritHash.Contains(prArt.IntParamValue("idMod")) Then
                    modCritHash(prArt.IntParamValue("idMod")) = slCommun.Utils.GetModCrit(prArt.IntParamValue("idMod"))
                End If
                Dim trouve As Boolean = False
                If Not modCritHash(prArt.IntParamValue("idMod")) Is Nothing Then
                    Dim critList As String = CType(modCritHash(prArt.IntParamValue("idMod")), String)
                    For Each crit As String In critList.Split(";"c)
                        If crit = Me.lblFiltreT.Text Then
                            trouve = True
                            Exit For
                        End If
                    Next
                End If
                If Not trouve Then
                    DisplayError(String.Format(My.Resources.TxtFormatLeCode0NeCorrespondPasAuCritere1, codeB, Me.lblFiltreT.Text))
                    Return False
                End If
        End Select

        Return True
    End Function

    ''' <summary>
    ''' Copies the details of the article found by the last CheckArtCode into the given row, fetches
    ''' its theoretical stock, and appends a fresh empty entry row. During bulk loads it stops
    ''' there; when a code is typed it either keeps quantity 1 and moves to the next code, or opens
    ''' the quantity cell for editing, depending on SkipQtt.
    ''' </summary>
    Private Sub AjoutLigne(ByVal row As Integer)

        With fgSaisie.Rows(row)
            .Item(coldef.qte) = 1
            .Item(coldef.idArt) = currentIdArt
            .Item(coldef.fournStr) = prArt.StrParamValue("nomFourn")
            .Item(coldef.modStr) = prArt.StrParamValue("nomMod")
            .Item(coldef.catStr) = prArt.StrParamValue("nomCat")
            .Item(coldef.sCatStr) = prArt.StrParamValue("nomSCat")
            .Item(coldef.coulStr) = prArt.StrParamValue("couleur")
            .Item(coldef.tailStr) = prArt.StrParamValue("taille")
            .Item(coldef.longStr) = prArt.StrParamValue("longueur")
            .Item(coldef.imageFile) = prArt.StrParamValue("imageFile")

            If Not modCritHash.Contains(prArt.IntParamValue("idMod")) Then
                modCritHash(prArt.IntParamValue("idMod")) = slCommun.Utils.GetModCrit(prArt.IntParamValue("idMod"))
            End If

            .Item(coldef.crit) = modCritHash(prArt.IntParamValue("idMod"))

            'Get the stock théorique
            prInventSto.ChangeParamValue("idArt", currentIdArt)
            prInventSto.Exec()
            .Item(coldef.stockTheo) = prInventSto.IntParamValue("qtt")
        End With
        ' Keeps the invariant that the last grid row is always an empty entry row, which SaveData,
        ' SaveFile and RefreshArtInfo rely on by stopping at Rows.Count - 2.
        fgSaisie.Rows.Add()
        If Not loadingArtList Then
            If SkipQtt Then
                fgSaisie.Item(row, coldef.qte) = 1
                fgSaisie.Select(row + 1, coldef.codeB)
            Else
                fgSaisie.StartEditing(row, coldef.qte)
            End If
            successfullySaved = False
        End If
    End Sub

    ''' <summary>
    ''' After a quantity edit the cursor goes to the code cell of the next row, which is the entry
    ''' row when the last line was edited.
    ''' </summary>
    Private Sub ModifQte(ByVal row As Integer)
        fgSaisie.Select(row + 1, coldef.codeB)
    End Sub

    ''' <summary>
    ''' The empty entry row has no code and is ignored. The counted stock stored for this article is
    ''' set to 0 in the database at once, before the row leaves the grid; if other rows hold the
    ''' same article, the next SaveData writes their summed quantity again.
    ''' </summary>
    Private Sub DeleteLine(ByVal row As Integer)
        If fgSaisie.Item(row, coldef.codeB) Is Nothing Then Return

        Using prDelete As New cProcExec("InventUpdateStockInv")
            prDelete.AddParam("idArt", fgSaisie.Item(row, coldef.idArt))
            prDelete.AddParam("idMag", Me.idMag)
            prDelete.AddParam("stoInv", 0)
            prDelete.Exec()
        End Using

        fgSaisie.Rows.Remove(row)
        successfullySaved = False
        RefreshArtInfo()
    End Sub

    ''' <summary>
    ''' On the empty entry row, the panel shows the previous row when data rows exist (more than the
    ''' header and entry rows) and is cleared otherwise.
    ''' </summary>
    Private Sub RefreshArtInfo()

        If fgSaisie.Item(fgSaisie.Row, coldef.codeB) Is Nothing Then
            If fgSaisie.Rows.Count > 2 Then
                DisplayArtInfo(fgSaisie.Row - 1)
            Else
                CleanArtInfo()
            End If
        Else
            DisplayArtInfo(fgSaisie.Row)
        End If

    End Sub

    Private Sub CleanArtInfo()
        lblFournArtT.Text = ""
        lblCatT.Text = ""
        lblSCatT.Text = ""
        lblModeleT.Text = ""
        lblCoulT.Text = ""
        lblTailT.Text = ""
        lblCritT.Text = ""
        ' Resets the tooltip too, because long criteria lists may not fit in the label.
        tTip.SetToolTip(Me.lblCritT, lblCritT.Text)
        lblStockPrepT.Text = ""
        lblLongT.Text = ""
    End Sub

    Private Sub DisplayArtInfo(ByVal row As Integer)

        With Me.fgSaisie.Rows(row)
            Me.lblFournArtT.Text = CType(.Item(coldef.fournStr), String)
            Me.lblCatT.Text = CType(.Item(coldef.catStr), String)
            Me.lblSCatT.Text = CType(.Item(coldef.sCatStr), String)
            Me.lblModeleT.Text = CType(.Item(coldef.modStr), String)
            Me.lblCoulT.Text = CType(.Item(coldef.coulStr), String)
            Me.lblTailT.Text = CType(.Item(coldef.tailStr), String)
            Me.lblCritT.Text = CType(.Item(coldef.crit), String)
            tTip.SetToolTip(Me.lblCritT, lblCritT.Text)
            Me.lblStockPrepT.Text = CType(.Item(coldef.stockTheo), String)
            ' The length labels are shown only when the article has a length, so they follow each
            ' displayed row.
            If CType(.Item(coldef.longStr), String) = "" Then
                Me.lblLong.Visible = False
                Me.lblLongT.Visible = False
            Else
                Me.lblLong.Visible = True
                Me.lblLongT.Visible = True
                Me.lblLongT.Text = CType(.Item(coldef.longStr), String)
            End If
        End With

    End Sub

    ''' <summary>
    ''' Imports codes and quantities from a file whose line layout comes from the post's inventory
    ''' format, or from the global one when the post has none. Reading stops at end of file or at
    ''' the first empty line. Each line is checked and added like a scanned code, with errors
    ''' buffered and shown together at the end.
    ''' </summary>
    Private Sub LoadFile()


        Dim codeB As String
        Dim qte As Integer
        Dim newRow As Integer
        Dim line As Integer = 1
        Dim filePath As String
        Dim buffer As String

        Dim format As New cFormatInventaire()

        If MyPoste.FormatInventaire = "" Then
            format.Initialize(gGlobalOptions.FormatInventaire)
        Else
            format.Initialize(MyPoste.FormatInventaire)
        End If
        filePath = format.OpenFile

        ' OpenFile returns Nothing when no file was chosen, and nothing changes then.
        If filePath Is Nothing Then Return

        Dim fr As StreamReader
        Try
            fr = New StreamReader(filePath)
        Catch ex As Exception
            SyvozaMessage.Show(My.Resources.ErrorErreurDeLectureDuFichierVerifiezQueLeFichierNEstPas, ex.Message, My.Resources.TitleSaisieDeCodes, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        Me.loadingArtList = True
        ClearError()

        Try
            Using wait As New frmStatus
                wait.Show(My.Resources.TxtImportationDeLaListeDesCodes)

                Cursor = Cursors.WaitCursor

                fgSaisie.BeginUpdate()

                Do While fr.Peek >= 0
                    buffer = fr.ReadLine
                    ' An empty line ends the import, so any lines after it are ignored.
                    If buffer.Length = 0 Then Exit Do
                    codeB = format.Code(buffer)
                    qte = format.Qte(buffer)
                    Try
                        If CheckArtCode(codeB) Then
                            newRow = fgSaisie.Rows.Count - 1
                            fgSaisie.Item(newRow, coldef.codeB) = codeB
                            AjoutLigne(newRow)
                            fgSaisie.Item(newRow, coldef.qte) = qte
                        End If
                    Catch ex As Exception
                        DisplayError(ex.Message)
                    End Try
                    ' line starts at 1 and advances after each processed line, so the error
                    ' message names the line that was being read.
                    line += 1
                Loop
            End Using
        Catch ex As Exception
            SyvozaMessage.Show(String.Format(My.Resources.ErrorErreurDeLectureDuFichierLigne01, line, ex.Message), My.Resources.TitleSaisieDeCodes, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
            ' The Finally block still runs on this exit, so the reader is closed and the grid,
            ' cursor and flags are restored.
            Exit Sub
        Finally
            fr.Close()
            fr = Nothing
            Me.loadingArtList = False
            ' Set even when the import fails part way, because the lines read before the failure
            ' are already in the grid.
            successfullySaved = False
            fgSaisie.EndUpdate()
            Cursor = Cursors.Default
        End Try
        ' Moves to the first data row; when the cursor is already there, the panel is refreshed
        ' directly.
        If fgSaisie.Row = 1 Then RefreshArtInfo() Else fgSaisie.Row = 1

        Cursor = Cursors.Default

        DisplayAllErrors()
    End Sub

    Private Sub SaveFile()
        ' Exports the data rows only (1 to Rows.Count - 2), skipping the header and the empty
        ' entry row, and uses the article id and quantity columns.
        slCommun.Utils.ExportToPHL(Me.fgSaisie, 1, fgSaisie.Rows.Count - 2, coldef.idArt, coldef.qte, Nothing, -1, False, False)
    End Sub

    ''' <summary>
    ''' Sums the quantities per article, since the same article can be scanned on several rows, and
    ''' writes one InventUpdateStockInv call per article. Rows (id 5, qty 2), (id 7, qty 1) and (id
    ''' 5, qty 3) give 5 → 5 and 7 → 1.
    ''' </summary>
    Private Sub SaveData()

        Dim cumulLines As New Hashtable
        Dim idArt As Long
        Dim i As Integer
        Dim qte As Integer
        Dim st As New frmStatus
        Try

        st.Show("Sauvegarde des données en cours ...")
        Cursor = Cursors.WaitCursor

        For i = 1 To fgSaisie.Rows.Count - 2
            idArt = CType(fgSaisie.Item(i, coldef.idArt), Long)
            qte = CType(fgSaisie.Item(i, coldef.qte), Integer)
            If cumulLines.Contains(idArt) Then
                cumulLines(idArt) = CType(cumulLines(idArt), Integer) + qte
            Else
                cumulLines.Add(idArt, qte)
            End If
        Next

        Using prUpdStock As New cProcExec("InventUpdateStockInv")
            prUpdStock.AddParam("idArt", 0L)
            prUpdStock.AddParam("idMag", Me.idMag)
            prUpdStock.AddParam("stoInv", 0)
            For Each idArt In cumulLines.Keys
                prUpdStock.ChangeParamValue("idArt", idArt)
                prUpdStock.ChangeParamValue("stoInv", CType(cumulLines(idArt), Integer))
                prUpdStock.Exec()
            Next
        End Using

        cumulLines.Clear()
        cumulLines = Nothing
        st.Hide()
        Finally
            st.Dispose()
        End Try
        Cursor = Cursors.Default
        successfullySaved = True
    End Sub

    ''' <summary>
    ''' Passes the filter id matching the inventory type, or -1 for total and partial inventories.
    ''' An OK from the comparison dialog becomes this form's DialogResult, which closes the form
    ''' when it is shown modally.
    ''' </summary>
    Private Sub CompareStock()

        Dim idFiltre As Integer = -1

        Select Case Me.typeInventaire
            Case TypeInventaire.fourn
                idFiltre = idFourn
            Case TypeInventaire.cat
                idFiltre = idCat
            Case TypeInventaire.model
                idFiltre = idMod
            Case TypeInventaire.crit
                idFiltre = idCrit
        End Select

        Using dlgComp As New frmInventComp()
            If dlgComp.ShowDialog(idMag, Me.typeInventaire, idFiltre) = DialogResult.OK Then
                Me.DialogResult = DialogResult.OK
            End If
        End Using

    End Sub

    ''' <summary>
    ''' While loading, messages are appended with CRLF for DisplayAllErrors. Otherwise the error box
    ''' shows only the latest message, with a beep.
    ''' </summary>
    Private Sub DisplayError(ByVal errTxt As String)
        If Me.loadingArtList Then
            errorList &= errTxt & ChrW(13) & ChrW(10)
        Else
            rtbError.Clear()
            rtbError.SelectedText = errTxt
            Beep()
        End If
    End Sub

    Private Sub ClearError()
        If Me.loadingArtList Then
            errorList = ""
        Else
            rtbError.Clear()
        End If
    End Sub

    ''' <summary>
    ''' A non-zero length converts to True. The list is not cleared here; the next bulk load resets
    ''' it through ClearError.
    ''' </summary>
    Private Sub DisplayAllErrors()
        If errorList.Length Then
            Using dlgEM As New frmExtendedMessage
                dlgEM.Add(errorList, frmExtendedMessage.MessageLevel.Information)
                dlgEM.ShowDialog(My.Resources.TitleSaisieDeCodes, My.Resources.ErrorDesErreurSeSontProduitesDurantLaLectureDuFichier & ChrW(13) & ChrW(10) & My.Resources.ErrorLesCodesNOntPasEteAjoutes)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Temporarily reshapes the grid for printing, then undoes each step in reverse. Info columns
    ''' are shown, highlighting is turned off, and a second fixed header row is added with a merged
    ''' designation caption. The quantity column is moved beside the theoretical stock. Holding
    ''' Shift forces a preview.
    ''' </summary>
    Private Sub PrintGrid(ByVal forcePreview As Boolean)

        printing = True

        fgSaisie.BeginUpdate()

        fgSaisie.Cols(coldef.catStr).Visible = True
        fgSaisie.Cols(coldef.coulStr).Visible = True
        fgSaisie.Cols(coldef.fournStr).Visible = True
        fgSaisie.Cols(coldef.modStr).Visible = True
        fgSaisie.Cols(coldef.sCatStr).Visible = True
        fgSaisie.Cols(coldef.stockTheo).Visible = True
        fgSaisie.Cols(coldef.tailStr).Visible = True
        If gGlobalOptions.UseLongueur Then
            fgSaisie.Cols(coldef.longStr).Visible = True
        End If

        fgSaisie.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never

        fgSaisie.Cols(coldef.qte).Caption = My.Resources.ButtonInvent
        ' The inserted row 0 becomes the extra fixed header, so every data row index is one higher
        ' until it is removed below.
        fgSaisie.Rows.Insert(0)
        fgSaisie.Rows.Fixed = 2

        With fgSaisie.Rows(0)
            .AllowMerging = True
            .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            .Style.Font = New Font(.Style.Font, FontStyle.Bold)
            fgSaisie.GetCellRange(0, coldef.fournStr, 0, coldef.longStr).Data = My.Resources.TxtDesignation
        End With
        fgSaisie.Item(0, coldef.stockTheo) = My.Resources.ButtonStock
        fgSaisie.Item(0, coldef.qte) = My.Resources.ButtonStock

        ' Moving qte to index 10 shifts columns 2 to 10 left by one, so coldef indices do not
        ' match the columns until the move back.
        fgSaisie.Cols(coldef.qte).Move(coldef.stockTheo)

        fgSaisie.AutoSizeCols()

        ' The title puts the store and the preparation date on one line, separated by a tab, and
        ' adds a second line naming the filter for filtered inventories.
        Dim reportTitle As String = My.Resources.TitleInventaire & " " & Me.lblMagT.Text & ChrW(9) & String.Format(My.Resources.TxtFormatStockAu0, dtPrep.ToShortDateString) & ChrW(13) & ChrW(10)
        Select Case typeInventaire
            Case TypeInventaire.fourn
                reportTitle &= String.Format(My.Resources.TxtFormatFournisseur0, Me.lblFiltreT.Text) & ChrW(13) & ChrW(10)
            Case TypeInventaire.cat
                reportTitle &= String.Format(My.Resources.TxtFormatCategorie0, Me.lblFiltreT.Text) & ChrW(13) & ChrW(10)
            Case TypeInventaire.model
                reportTitle &= String.Format(My.Resources.TxtFormatModele0, Me.lblFiltreT.Text) & ChrW(13) & ChrW(10)
            Case TypeInventaire.crit
                reportTitle &= String.Format(My.Resources.TxtFormatCritere0, Me.lblFiltreT.Text) & ChrW(13) & ChrW(10)
        End Select

        Dim gridPrinter As New cGridPrinter()
        gridPrinter.AddTitle(reportTitle)
        gridPrinter.AddGrid(Me.fgSaisie)
        If forcePreview Then
            gridPrinter.LaunchPrintDoc(My.Resources.TitleInventaire, True, 1)
        Else
            gridPrinter.LaunchPrintDoc(My.Resources.TitleInventaire, MyPoste.DispPrintPrev, 1)
        End If
        gridPrinter = Nothing

        fgSaisie.Rows.Remove(0)
        fgSaisie.Rows.Fixed = 1
        ' After the earlier move, index stockTheo holds the quantity column, so this puts it back
        ' at index qte and the other columns return to their coldef positions.
        fgSaisie.Cols(coldef.stockTheo).Move(coldef.qte)
        fgSaisie.Cols(coldef.qte).Caption = My.Resources.ButtonQuantite
        fgSaisie.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Always

        ' Hides the same range that ShowDialog hid, because the display columns were made visible
        ' for printing.
        For i As Integer = coldef.idArt To coldef.lastCol - 1
            fgSaisie.Cols(i).Visible = False
        Next

        'restore width
        fgSaisie.EndUpdate()
        fgSaisie.AutoSizeCols()

        printing = False
    End Sub

    ''' <summary>
    ''' A cell that already has a code cannot be edited again; the line must be deleted and scanned
    ''' again. A quantity cannot be entered on a row with no code.
    ''' </summary>
    Private Sub fgSaisie_StartEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgSaisie.StartEdit
        If Me.loadingArtList Then Return
        ClearError()
        If e.Col = coldef.codeB And Not fgSaisie.Item(e.Row, coldef.codeB) Is Nothing Then
            Beep()
            e.Cancel = True
        End If
        If e.Col = coldef.qte And fgSaisie.Item(e.Row, coldef.codeB) Is Nothing Then
            Beep()
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' An empty editor cancels the edit. A typed code must pass CheckArtCode, which also leaves
    ''' prArt ready for AjoutLigne in fgSaisie_AfterEdit. On failure the text is selected so that
    ''' the next scan replaces it.
    ''' </summary>
    Private Sub fgSaisie_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles fgSaisie.ValidateEdit
        If Me.loadingArtList Then Return
        If fgSaisie.Editor.Text.Length = 0 Then
            e.Cancel = True
            Exit Sub
        End If
        Try
            Select Case e.Col
                Case coldef.codeB
                    If fgSaisie.Editor.Text.Length >= 1 AndAlso Not CheckArtCode(fgSaisie.Editor.Text) Then
                        CType(fgSaisie.Editor, TextBox).SelectAll()
                        e.Cancel = True
                    End If
                Case coldef.qte
            End Select
        Catch ex As Exception
            DisplayError(My.Resources.ErrorSaisieInvalide)
            e.Cancel = True
        End Try
    End Sub

    ''' <summary>
    ''' A committed code turns its row into a full line and appends a new entry row. A committed
    ''' quantity moves the cursor to the next code cell.
    ''' </summary>
    Private Sub fgSaisie_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgSaisie.AfterEdit
        If Me.loadingArtList Then Return
        Select Case e.Col
            Case coldef.codeB
                AjoutLigne(e.Row)
                ClearError()
            Case coldef.qte
                ModifQte(e.Row)
        End Select
    End Sub

    ''' <summary>
    ''' Keys rejected by cTools.IsGridCharNumeric are swallowed, so both the code and quantity
    ''' editors take only those characters.
    ''' </summary>
    Private Sub fgSaisie_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles fgSaisie.KeyPressEdit
        If Not cTools.IsGridCharNumeric(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub fgSaisie_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgSaisie.RowColChange
        If Me.loadingArtList Then Return
        If printing Then Exit Sub
        RefreshArtInfo()
    End Sub

    ''' <summary>
    ''' F2 deletes the current line, F3 imports a file, F8 saves and compares when the compare
    ''' button is visible, and F5 prints with Shift forcing a preview. Escape cancels the form only
    ''' when no cell editor is open.
    ''' </summary>
    Private Sub frmInvent_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.F2
                DeleteLine(fgSaisie.Row)
                e.Handled = True
            Case Keys.F3
                LoadFile()
                e.Handled = True
            Case Keys.F8
                If btCompare.Visible Then
                    SaveData()
                    CompareStock()
                    e.Handled = True
                End If
            Case Keys.F5
                If btPrint.Enabled Then
                    PrintGrid((Control.ModifierKeys And Keys.Shift) = Keys.Shift)
                End If
                e.Handled = True
            Case Keys.Escape
                If fgSaisie.Editor Is Nothing Then
                    DialogResult = Windows.Forms.DialogResult.Cancel
                End If
        End Select
    End Sub

    Private Sub btLoadFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLoadFile.Click
        LoadFile()
    End Sub

    Private Sub btSaveFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSaveFile.Click
        SaveFile()
    End Sub

    ''' <summary>
    ''' The lines are saved before comparing, so the comparison works on the counts in the grid.
    ''' </summary>
    Private Sub btCompare_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCompare.Click
        SaveData()
        CompareStock()
    End Sub

    ''' <summary>
    ''' Asks for confirmation only when data rows exist and there are changes since the last
    ''' SaveData; answering No keeps the form open.
    ''' </summary>
    Private Sub frmInvent_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If fgSaisie.Rows.Count > 2 And Not Me.successfullySaved Then
            If SyvozaMessage.Show(My.Resources.TxtVoulezVousAbandonnerLaSaisieSansSauvegarder, My.Resources.TitleInventaire, SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Releases the two reusable commands built in InitArtProc. In compare-only mode they were
    ''' never built and stay Nothing.
    ''' </summary>
    Private Sub frmInvent_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        If Not prArt Is Nothing Then
            prArt.Dispose()
            prArt = Nothing
        End If
        If Not prInventSto Is Nothing Then
            prInventSto.Dispose()
            prInventSto = Nothing
        End If
    End Sub


    Private Sub btPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btPrint.Click
        PrintGrid((Control.ModifierKeys And Keys.Shift) = Keys.Shift)
    End Sub

    ''' <summary>
    ''' Saves the lines only; the button's own dialog result decides whether the form closes.
    ''' </summary>
    Private Sub btOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btOK.Click
        SaveData()
    End Sub

    Private Sub btDeleteLine_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btDeleteLine.Click
        DeleteLine(fgSaisie.Row)
    End Sub


    ''' <summary>
    ''' Stores the quantity checkbox state per dialog; LoadDialogOptions restores it with True as
    ''' the default.
    ''' </summary>
    Protected Overrides Sub SaveDialogOptions()
        gDialogOptMgr.SetOption(Me, chkVarQtt)
    End Sub

    Protected Overrides Sub LoadDialogOptions()
        gDialogOptMgr.GetOption(Me, chkVarQtt, True)
    End Sub

End Class
