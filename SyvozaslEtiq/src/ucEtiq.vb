' A user control for designing a label layout on a panel and printing it. Initialize must run
' first: it binds the cEtiq model, sizes the panels from the page format and builds one Windows
' control per model control. A left click on pnlEtiq adds a label, DB label or barcode according
' to currentEditMode. Every added control gets a Click handler and is selected through the shared
' pick box. The print routines fill a C1 data view and pass it to PrintList, which refreshes the
' model with each row and renders pnlEtiq into a grid of rows by columns. m_hasChanges and
' pb.HasChanges together track unsaved edits until PreserveControls resets both.
Imports Syvoza.slBase
Imports Syvoza.slCommun
Imports Syvoza.slTools
Imports IDAutomation.Windows.Forms.LinearBarCode
Imports System.Drawing.Printing
Imports System.Globalization

Public Class ucEtiq

    'Degraded mode with dynamic removal of controls :
    '	- Remove Label or Bar code from panel

    '	Remove first the control handler associated to Click event

    '   Remove control from pnlEtiq Controls list
    '   Dispose control

    Dim etiq As cEtiq

    ''' <summary>
    ''' Shared selection helper for every control on the panel; AddControlToPanel, SelectControl and
    ''' the print routines all select or unselect through it, and its own change flag is folded into
    ''' HasChanges.
    ''' </summary>
    Dim WithEvents pb As New PickBox

    ''' <summary>
    ''' Decides what a left click on pnlEtiq creates; in selector mode nothing is created and only
    ''' the property display is cleared.
    ''' </summary>
    Public currentEditMode As ctrlTypeEnum = ctrlTypeEnum.selector
    ''' <summary>
    ''' Cast in AddDBLabel to the product, fidel or artspe label enum, depending on
    ''' etiq.Utilisation.
    ''' </summary>
    Public currentDBLabelType As Integer

    ''' <summary>
    ''' Stays True until Initialize has finished LoadControls, so loading existing controls does not
    ''' raise DisplayProperties for each one.
    ''' </summary>
    Private m_initializing As Boolean = True

    Dim tr As CBaseTrace = CBaseTrace.GetTracePtr()
    Public Event BackToSelector()
    Public Event DisplayProperties(ByVal etiqCtrl As cEtiqControl)
    Public Event ChangeControlForm()

    ''' <summary>
    ''' Copied from the page in Initialize and used as the row count of the print grid.
    ''' </summary>
    Dim nbRowsToPrint As Integer
    Dim m_etiqPage As cEtiqPage
    Dim m_hasChanges As Boolean = False

    Public ReadOnly Property EtiqPage() As cEtiqPage
        Get
            Return m_etiqPage
        End Get
    End Property

    '---------------------------------------------------------------------------
    ' Purpose: Must be called each time a drag&drop, a resize or a modif 
    '          on the controls height or width
    '---------------------------------------------------------------------------
    Public ReadOnly Property HasChanges() As Boolean
        Get
            Return m_hasChanges Or pb.HasChanges
        End Get
    End Property

    Public ReadOnly Property EtiqName() As String
        Get
            Return etiq.Name
        End Get
    End Property

    ''' <summary>
    ''' Returns False, with the panels left unsized, when no page matches etiq.PageId; the other
    ''' members rely on etiq being set here.
    ''' </summary>
    Public Function Initialize(ByVal _etiq As cEtiq) As Boolean
        etiq = _etiq
        m_etiqPage = gEtiqPageMgr.GetEtiqPage(etiq.PageId)
        If m_etiqPage Is Nothing Then Return False

        ' Page dimensions are in millimetres and converted to pixels; pnlEtiq then covers
        ' pnlEtiqFull exactly, starting at its origin.
        pnlEtiqFull.Width = CV.MMToPix(m_etiqPage.etiqWidth)
        pnlEtiqFull.Height = CV.MMToPix(m_etiqPage.etiqHeight)
        pnlEtiq.Left = 0
        pnlEtiq.Top = 0
        pnlEtiq.Width = pnlEtiqFull.Width
        nbRowsToPrint = m_etiqPage.nbEtiqRow
        pnlEtiq.Height = pnlEtiqFull.Height

        ' Runs while m_initializing is still True; LoadControls sets m_hasChanges back to False
        ' itself.
        LoadControls()
        m_initializing = False
        Return True
    End Function

    ''' <summary>
    ''' Common last step for new and loaded controls: put the control on the panel, select it, and
    ''' wire its Click so it can be selected again later.
    ''' </summary>
    Private Sub AddControlToPanel(ByVal etiqCtrl As cEtiqControl)
        pnlEtiq.Controls.Add(etiqCtrl.WindowsControl)

        'PickBox (Displays the red corners)
        pb.SelectControl(etiqCtrl.WindowsControl, etiqCtrl.etiqCtrlType <> ctrlTypeEnum.barCode)
        ' RemoveControlFromPanel detaches this same handler with the same AddressOf, so both must
        ' keep pointing at SelectControl.
        AddHandler etiqCtrl.WindowsControl.Click, AddressOf SelectControl
        m_hasChanges = True '--- Control List changed and Pickbox 
        If Not m_initializing Then
            RaiseEvent DisplayProperties(etiqCtrl)
        End If
    End Sub

    ''' <summary>
    ''' Only detaches the control from the view; the caller removes it from the model and disposes
    ''' it.
    ''' </summary>
    Private Sub RemoveControlFromPanel(ByVal ctrl As Control)
        pnlEtiq.Controls.Remove(ctrl)
        RemoveHandler ctrl.Click, AddressOf SelectControl
        pb.UnselectControl()
        m_hasChanges = True '--- Control List changed and Pickbox 
        RaiseEvent DisplayProperties(Nothing)
    End Sub

    ''' <summary>
    ''' Dispatches on currentEditMode using the click position in pnlEtiq coordinates.
    ''' </summary>
    Private Sub AddControl(ByVal x As Integer, ByVal y As Integer)
        Select Case currentEditMode
            Case ctrlTypeEnum.selector
                RaiseEvent DisplayProperties(Nothing)

            Case ctrlTypeEnum.label
                AddLabel(x, y)

            Case ctrlTypeEnum.dbLabel
                AddDBLabel(x, y)

            Case ctrlTypeEnum.barCode
                AddBarCode(x, y)

        End Select
    End Sub

    ' --------------------------------------------------------------------------
    ' Objet   : Sub Add a Label Control to the Etiquette Workspace
    '
    ' --------------------------------------------------------------------------
    Public Sub AddLabel(ByVal x As Integer, ByVal y As Integer)
        Dim txt As String

        ' A Nothing result ends the add before NewEtiqLabel runs, so no model entry is created.
        txt = cTools.GetInput(My.Resources.TxtEntrezLeTexte, 50)
        If txt Is Nothing Then Return

        Dim lab As New Label

        Dim etiqLabel As cEtiqLabel
        etiqLabel = etiq.NewEtiqLabel()
        ' The Windows control is bound to the model first, then its name, text and geometry are
        ' set, and PreserveWindowsControl runs only after all of them.
        etiqLabel.LoadWindowsControl(lab)
        lab.Name = etiqLabel.ctrlName
        lab.Text = txt
        lab.Left = x
        lab.Top = y
        ' Sizes the label to fit the text just entered.
        lab.Width = lab.PreferredWidth
        lab.Height = lab.PreferredHeight
        lab.BackColor = System.Drawing.Color.White
        etiqLabel.PreserveWindowsControl()
        AddControlToPanel(etiqLabel)
    End Sub

    ' --------------------------------------------------------------------------
    ' Objet   : Sub Add a Text Control to the Etiquette Workspace
    '
    ' --------------------------------------------------------------------------
    Public Sub AddDBLabel(ByVal x As Integer, ByVal y As Integer)
        Dim lab As New Label

        Dim dbLabel As cBaseDBLabel = Nothing
        ' The model's usage picks the factory; currentDBLabelType is cast to that usage's enum.
        Select Case etiq.Utilisation
            Case typeEtiqEnum.product
                dbLabel = etiq.NewProductDBLabel(CType(currentDBLabelType, ProductLabelTypeEnum))
            Case typeEtiqEnum.fidel
                dbLabel = etiq.NewFidelDBLabel(CType(currentDBLabelType, FidelLabelTypeEnum))
            Case typeEtiqEnum.artspe
                dbLabel = etiq.NewArtSpeDBLabel(CType(currentDBLabelType, ArtSpeLabelTypeEnum))
        End Select
        dbLabel.LoadWindowsControl(lab)

        lab.Name = dbLabel.ctrlName
        ' Text shown in the designer; DisplayMaxChars can replace it for a while and
        ' DisplayNormalChars restores it.
        lab.Text = dbLabel.GetDisplayText()
        lab.Left = x
        lab.Top = y
        lab.Width = lab.PreferredWidth
        lab.Height = lab.PreferredHeight
        lab.BackColor = System.Drawing.Color.White
        dbLabel.PreserveWindowsControl()
        AddControlToPanel(dbLabel)
    End Sub

    ' --------------------------------------------------------------------------
    ' Objet   : Sub Ajoute un control BarCode sur le workspace, en x, y
    ' --------------------------------------------------------------------------
    Public Sub AddBarCode(ByVal x As Integer, ByVal y As Integer)
        Dim bc As New IDAutomation.Windows.Forms.LinearBarCode.Barcode
        Dim bcWidth, bcHeight As Integer

        Dim etiqBarcode As cEtiqBarCode
        etiqBarcode = etiq.NewEtiqBarCode()
        ' The symbology comes from the new model entry and is set before the default margins are
        ' applied.
        bc.SymbologyID = etiqBarcode.CodeType

        DefaultBarCodeInit(bc)
        ' The size reached after default init is kept here and set again after LoadWindowsControl,
        ' overriding whatever size that call applies.
        bcWidth = bc.Width
        bcHeight = bc.Height

        etiqBarcode.LoadWindowsControl(bc)
        bc.Name = etiqBarcode.CtrlName
        bc.Left = x            'Arbitrary Left
        bc.Top = y      'Arbitrary Top
        bc.Width = bcWidth
        bc.Height = bcHeight
        bc.BackColor = System.Drawing.Color.White

        ' First save happens before the barcode is painted; the second, after Refresh, stores the
        ' size the barcode takes once drawn.
        etiqBarcode.PreserveWindowsControl()
        AddControlToPanel(etiqBarcode)

        'Paint the window so barcode automatically adjust his size
        bc.Refresh()

        'Get new Width and Height
        etiqBarcode.PreserveWindowsControl()

        pb.SelectControl(bc, True)  ' Bar code Handle its resize by itself.

    End Sub

    ' --------------------------------------------------------------------------
    ' Objet  : Initialisation par défaut sur le control BARCODE
    '
    ' --------------------------------------------------------------------------
    Private Sub DefaultBarCodeInit(ByVal ctrl As IDAutomation.Windows.Forms.LinearBarCode.Barcode)
        ' Margins are given as strings in centimetres; LoadControls also calls this after
        ' LoadWindowsControl, so loaded barcodes get these values as well.
        ctrl.TopMarginCM = "0"
        ctrl.LeftMarginCM = "0"
        ctrl.TextMarginCM = "0"
        ctrl.CheckCharacterInText = True
    End Sub

    ' --------------------------------------------------------------------------
    ' Objet   : Efface le control courant, (ie le selectionne par le pick box)
    '
    ' --------------------------------------------------------------------------
    Public Sub DeleteCurrentControl()
        ' Acts only on the pick box's current selection, and only after the user answers Yes.
        Dim ctrl As Control
        ctrl = pb.GetSelectedControl()
        If ctrl Is Nothing Then Return
        If SyvozaMessage.Show(My.Resources.TxtVoulezVousVraimentEffacerLeControleSelectionne, My.Resources.TitleConfirmationDEffacement, _
                SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
            ' Order matters: the control is detached from the panel and the selection is cleared
            ' first, then the model entry is removed by the same name, then the control is
            ' disposed.
            RemoveControlFromPanel(ctrl)

            etiq.DeleteControl(ctrl.Name)
            ctrl.Dispose()
            ctrl = Nothing
        End If
    End Sub

    ' --------------------------------------------------------------------------
    ' Objet : Charge tous les controles de l'étiquette courante
    '
    ' --------------------------------------------------------------------------
    Public Sub LoadControls()
        Dim ctrlIndex As Integer
        ' Keys are read as Integer indexes; labels and DB labels both use a plain Label, and
        ' barcodes use the barcode control.
        For Each ctrlIndex In etiq.controlList.Keys
            Dim etiqCtrl As cEtiqControl = CType(etiq.controlList(ctrlIndex), cEtiqControl)

            Select Case etiqCtrl.etiqCtrlType
                Case ctrlTypeEnum.label, ctrlTypeEnum.dbLabel
                    Dim lbl As New Label
                    etiqCtrl.LoadWindowsControl(lbl)
                    AddControlToPanel(etiqCtrl)
                    lbl.BackColor = System.Drawing.Color.White

                Case ctrlTypeEnum.barCode
                    Dim bar As New Barcode
                    etiqCtrl.LoadWindowsControl(bar)
                    DefaultBarCodeInit(bar)
                    AddControlToPanel(etiqCtrl)
                    bar.BackColor = System.Drawing.Color.White

            End Select
        Next
        ' Each AddControlToPanel call selected its control, so the last one is unselected here;
        ' loading is not treated as an edit.
        pb.UnselectControl()
        m_hasChanges = False
    End Sub


    ' --------------------------------------------------------------------------
    ' Objet : Enregistre (saveto) tous les controles de l'étiquette courante
    '
    ' --------------------------------------------------------------------------
    Public Sub PreserveControls()
        Dim etiqCtrl As cEtiqControl

        'Inform each control

        pb.UnselectControl()
        ' DB labels get their display text back first, so a max-chars sample shown on screen is
        ' not what gets saved.
        DisplayNormalChars()

        Dim ctrl As Control
        For Each ctrl In pnlEtiq.Controls
            ' Invisible controls are skipped; each visible control's model entry is found by
            ' control name.
            If ctrl.Visible Then
                etiqCtrl = etiq.GetEtiqControl(ctrl.Name)
                etiqCtrl.PreserveWindowsControl()
            End If
        Next
        m_hasChanges = False
        ' Clears the pick box's own change flag, which HasChanges also reads.
        pb.CancelChanges()
    End Sub

    ' --------------------------------------------------------------------------
    ' Objet : Etiquette Selected Subroutine
    '
    ' --------------------------------------------------------------------------
    Private Sub SelectControl(ByVal sender As Object, ByVal e As EventArgs)
        Dim ctrl As Control = CType(sender, Control)   'Selected Control
        If pb.SelectControl(ctrl, True) Then
            RaiseEvent DisplayProperties(etiq.GetEtiqControl(ctrl.Name))
        End If
        Me.Select()
    End Sub

    ''' <summary>
    ''' Passes pick box form changes on to this control's listeners.
    ''' </summary>
    Private Sub pb_ControlFormChanged() Handles pb.ControlFormChanged
        RaiseEvent ChangeControlForm()
    End Sub

    ' --------------------------------------------------------------------------
    ' Purpose : Interafce for common etiq control : View->Chars
    '
    ' --------------------------------------------------------------------------
    Public Sub RefreshControl()
        ' Marks the layout changed every time, whatever the pick box did.
        pb.RefreshControl()
        m_hasChanges = True
    End Sub

    Public Sub EtiqPrintProduct(ByVal previewMode As Boolean)
        ' Shows the store selection by default.
        EtiqPrintProduct(previewMode, True)
    End Sub

    ' --------------------------------------------------------------------------
    ' Purpose: Print Etiq for Magasin
    '
    ' --------------------------------------------------------------------------
    Public Sub EtiqPrintProduct(ByVal previewMode As Boolean, ByVal showMagSelection As Boolean)
        tr.TraceFunctionEntry(False)
        ' Cancelling the store selection returns before any data is loaded.
        If showMagSelection Then
            If Not gMagSelector.SelectMultiElem() Then
                tr.TraceFunctionExit()
                Return
            End If
        End If
        Cursor.Current = Cursors.WaitCursor
        Using DS = New C1.Data.C1DataSet()
            ' The dataset is defined by names in slDataLibrary; FillOnRequest is off, so the
            ' explicit Fill below loads the rows.
            DS.DataLibrary = "slDataLibrary"
            DS.DataSetDef = "DSEtiqPrint"
            DS.Locale = New CultureInfo("fr-FR")
            DS.Name = "DSEtiqPrint"
            DS.SchemaClassName = "Syvoza.slDataLibrary.DataClass"
            DS.FillOnRequest = False
            Using DV As New C1.Data.C1DataView
                DV.DataSet = DS
                DV.TableViewName = "EtiqPrintList"

                ' When no sort preference is stored, the sort options dialog is shown before
                ' GetEtiqListSort builds the sort string.
                If MyPoste.PrintEtiqSort = 0 Then
                    Using optSort As New frmOptEtiqSort
                        optSort.ShowDialog()
                    End Using

                End If
                DV.Sort = GetEtiqListSort()

                DS.Fill()
                If DV.Count = 0 Then
                    SyvozaMessage.Show(My.Resources.TxtAucuneEtiquetteAImprimer, _
                        My.Resources.TitleImpressionEtiquettes, _
                        SyvozaMessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    ' The list is deleted only when PrintList returns True, that is, when the user
                    ' did not cancel.
                    If PrintList(DV, previewMode) Then
                        DeleteEtiqList(False)
                    End If
                End If
            End Using
        End Using
        ' Printing loaded row data into the model, so DB labels are reset to their display text.
        DisplayNormalChars()
        Cursor.Current = Cursors.Default
        tr.TraceFunctionExit()
    End Sub

    ' --------------------------------------------------------------------------
    ' Purpose: Print Etiq for Fidel
    '
    ' --------------------------------------------------------------------------
    Public Sub EtiqPrintFidel(ByVal previewMode As Boolean, ByVal printOpt As EtiqPrintOpt)
        tr.TraceFunctionEntry(False)
        Cursor.Current = Cursors.WaitCursor
        Using DS = New C1.Data.C1DataSet()
            DS.DataLibrary = "slDataLibrary"
            DS.DataSetDef = "DSFidelPrint"
            DS.Locale = New CultureInfo("fr-FR")
            DS.SchemaClassName = "Syvoza.slDataLibrary.DataClass"
            DS.FillOnRequest = False
            Using DV As New C1.Data.C1DataView
                DV.DataSet = DS
                DV.TableViewName = "FidelPrintList"
                DV.Sort = "mag, id"

                ' Bitwise test that keeps rows whose printOpt contains every bit of the requested
                ' option; for example, with option 2 a row with 3 passes (3 & 2 = 2) and a row
                ' with 1 fails (1 & 2 = 0).
                Dim Condition As New C1.Data.FilterCondition(DS, DV.TableViewName, _
                    String.Format("printOpt & {0} = {0}", CInt(printOpt)))
                DS.Fill(Condition, False)

                If DV.Count = 0 Then
                    SyvozaMessage.Show(My.Resources.TxtAucuneCarteDeFideliteAImprimer, _
                         My.Resources.TitleImpression, _
                     SyvozaMessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    If PrintList(DV, previewMode) Then
                        ' Only the print list for this option is deleted, and only after printing
                        ' went ahead.
                        DeleteFidelPrintList(printOpt)
                    End If
                End If
            End Using
        End Using
        DisplayNormalChars()
        Cursor.Current = Cursors.Default
        tr.TraceFunctionExit()
    End Sub

    ' --------------------------------------------------------------------------
    ' Purpose: Print Etiq for ArtSpe
    '
    ' --------------------------------------------------------------------------
    Public Sub EtiqPrintArtSpe(ByVal previewMode As Boolean)
        tr.TraceFunctionEntry(False)
        Cursor.Current = Cursors.WaitCursor
        Using DS = New C1.Data.C1DataSet()
            DS.DataLibrary = "slDataLibrary"
            DS.DataSetDef = "DSArtSpePrint"
            DS.Locale = New CultureInfo("fr-FR")
            DS.SchemaClassName = "Syvoza.slDataLibrary.DataClass"
            DS.FillOnRequest = False
            Using DV As New C1.Data.C1DataView
                DV.DataSet = DS
                DV.TableViewName = "ArtSpePrintList"
                DV.Sort = "libelle"

                DS.Fill()

                If DV.Count = 0 Then
                    SyvozaMessage.Show("Aucun article à imprimer", _
                                       My.Resources.TitleImpression, _
                                       SyvozaMessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    ' The result is ignored here; no list is deleted after printing articles.
                    PrintList(DV, previewMode)
                End If
            End Using
        End Using
        DisplayNormalChars()
        Cursor.Current = Cursors.Default
        tr.TraceFunctionExit()
    End Sub

    ' --------------------------------------------------------------------------
    ' Purpose: PrintPreview
    '
    ' --------------------------------------------------------------------------
    Public Sub PrintPreview()
        ' Fills a whole sheet, nbRowsToPrint by nbEtiqCol, with the current design and no data
        ' row, and shows it in preview.
        Dim printer As New cEtiqPrinter(EtiqPage.usePrinter, EtiqPage.printerName)

        printer.SetEtiqPageFormat( _
            nbRowsToPrint, _
            EtiqPage.nbEtiqCol, _
            EtiqPage.leftSpace, EtiqPage.topSpace, _
            EtiqPage.etiqSpaceWidth, EtiqPage.etiqSpaceHeight, _
            EtiqPage.etiqWidth, EtiqPage.etiqHeight _
        )
        Dim T = printer.PrepareEtiqTable()
        pb.UnselectControl()
        Dim AreaEtiq As C1.C1Preview.RenderArea
        ' The design is rendered once from pnlEtiq and then copied into every cell.
        AreaEtiq = printer.AddEtiq(T, 0, 0, pnlEtiq)

        For i = 0 To nbRowsToPrint - 1
            For j = 0 To EtiqPage.nbEtiqCol - 1
                cEtiqPrinter.CopyEtiq(T, i, j, AreaEtiq)
            Next
        Next

        printer.LaunchPrintDoc(My.Resources.TitlePrevisualisationEtiquettes, True, 1)
        printer = Nothing

    End Sub

    ' --------------------------------------------------------------------------
    ' Objet   : PrintList
    '
    ' --------------------------------------------------------------------------
    Private Function PrintList(ByVal dv As C1.Data.C1DataView, _
                               Optional ByVal previewMode As Boolean = False) As Boolean
        Dim i, j As Integer
        Dim x As Integer
        Dim printer As cEtiqPrinter
        Dim lastRow As Integer = nbRowsToPrint - 1

        tr.TraceFunctionEntry(False)
        Dim countEtiq As Integer

        tr.TraceMsg("Comptage du nombre d'etiq", System.Diagnostics.TraceLevel.Verbose)
        ' The total comes from the quantite field when the view has one; for example, rows with 3
        ' and 2 give 5. Otherwise each row counts as one.
        If dv.DataTable.Fields.IndexOf("quantite") >= 0 Then ' PrintOpt Si ETIQ ==> on a le champ quantité
            tr.TraceMsg("Etiq", System.Diagnostics.TraceLevel.Verbose)
            For i = 0 To dv.Count - 1
                countEtiq += CInt(dv(i)("quantite"))
            Next
        Else
            'Fidel & ArtSpe
            tr.TraceMsg("Fidel/ArtSpé", System.Diagnostics.TraceLevel.Verbose)
            countEtiq = dv.Count
        End If
        tr.TraceVar("nbr", countEtiq, System.Diagnostics.TraceLevel.Verbose)

        i = 0
        j = 0
        ' The start-position dialog appears only when the sheet has more than one row and more
        ' than one column and the label is not artspe. For such artspe labels printing starts at
        ' 0,0 with no dialog and no confirmation.
        If nbRowsToPrint <> 1 AndAlso EtiqPage.nbEtiqCol <> 1 Then
            If etiq.Utilisation <> typeEtiqEnum.artspe Then
                Using frmStartEtiq As New frmStartEtiq
                    If frmStartEtiq.ShowDialog(nbRowsToPrint, EtiqPage.nbEtiqCol, countEtiq) = System.Windows.Forms.DialogResult.Cancel Then
                        tr.TraceFunctionExit(False)
                        Return False
                    End If
                    ' The dialog returns 1-based positions; FirstRow 2 and FirstCol 3 start
                    ' printing at i = 1, j = 2.
                    i = frmStartEtiq.FirstRow - 1
                    j = frmStartEtiq.FirstCol - 1
                    ' Skipping the last row lowers lastRow for every page, not only the first one.
                    If frmStartEtiq.SkipLastRow Then lastRow -= 1
                End Using
            End If
        Else
            i = 0
            j = 0
            ' MAG 1 sheet, so no choice of first etiq to print
            If previewMode = False Then
                Dim messageKey As String = String.Format( _
                                            My.Resources.TxtFormatConfirmezVousLeLancementDeLImpressionDe0Etiquettes, _
                                            countEtiq)
                If SyvozaMessage.Show(messageKey, _
                            My.Resources.TitleImpressionEtiquettes, _
                            SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then

                    tr.TraceFunctionExit(False)
                    Return False
                End If
            End If
        End If

        Dim T As C1.C1Preview.RenderTable
        Dim AreaEtiq As C1.C1Preview.RenderArea
        Dim nbEtiq As Integer
        Dim titleOld As String
        Dim bSortCompleted As Boolean

        pb.UnselectControl()
        printer = New cEtiqPrinter(EtiqPage.usePrinter, EtiqPage.printerName)

        printer.SetEtiqPageFormat( _
            nbRowsToPrint, _
            EtiqPage.nbEtiqCol, _
              EtiqPage.leftSpace, EtiqPage.topSpace, _
              EtiqPage.etiqSpaceWidth, EtiqPage.etiqSpaceHeight, _
              EtiqPage.etiqWidth, EtiqPage.etiqHeight _
          )
        x = -1
        nbEtiq = 0
        AreaEtiq = Nothing
        ' Column 2 of the first row seeds the grouping comparison used when PrintEtiqGroupByMag is
        ' set.
        titleOld = CStr(dv(0)(2))

        ' Each pass builds one page table; i and j keep the chosen start position on the first
        ' page and are reset to 0 afterwards.
        Do
            T = printer.PrepareEtiqTable()
            For i = i To lastRow
                For j = j To EtiqPage.nbEtiqCol - 1
                    'SI mode enregistré en pref = ON  ET 
                    'Le titre change alors là on sort de la boucle
                    If nbEtiq <= 0 OrElse bSortCompleted Then
                        If bSortCompleted Then
                            bSortCompleted = False

                        Else
                            x += 1
                            ' Leaves the page loop once all rows are used; the partly filled page
                            ' is launched after the loop.
                            If x >= dv.Count Then Exit Do
                            ' Lorsque le mag change on passe à une nouvelle etiq 
                            If titleOld <> CStr(dv(x)(2)) AndAlso MyPoste.PrintEtiqGroupByMag Then
                                'Lorsque l'on print groupé par magasin et que le magasin change
                                titleOld = CStr(dv(x)(2))
                                bSortCompleted = True
                                Exit For
                            End If
                        End If

                        If etiq.Utilisation = typeEtiqEnum.product Then
                            ' Product rows repeat as many times as column 18 says; other usages
                            ' print one label per row. With 3, the row is rendered at one cell and
                            ' then copied into the next two.
                            nbEtiq = CInt(dv(x)(18))
                        Else
                            nbEtiq = 1
                        End If
                        ' The model is refreshed with the row before pnlEtiq is rendered into the
                        ' cell; repeats reuse that rendered area through CopyEtiq.
                        etiq.RefreshData(dv(x))
                        AreaEtiq = printer.AddEtiq(T, i, j, pnlEtiq)
                    Else
                        cEtiqPrinter.CopyEtiq(T, i, j, AreaEtiq)
                    End If
                    nbEtiq = nbEtiq - 1
                Next
                ' Only the first row of the first page can start at a column other than 0.
                j = 0 'Reset col index for next row
                If bSortCompleted Then Exit For
            Next
            i = 0
            ' When printing for real with printSeparatePages, each page is sent as its own
            ' document and cleared; otherwise pages build up and go out together below.
            If Not previewMode AndAlso EtiqPage.printSeparatePages Then
                printer.LaunchPrintDoc(My.Resources.TitleImpressionEtiquettes, False, 1)
                printer.ClearContent()
            End If
        Loop

        ' Launches the remaining content, as a preview or as a print job depending on previewMode.
        printer.LaunchPrintDoc(My.Resources.TitleImpressionEtiquettes, previewMode, 1)

        printer = Nothing
        tr.TraceFunctionExit(True)
        Return True

    End Function

    Public Sub ResizeControlToMin()
        ' Leaves 8 pixels on each side and 16 above and below the label panel, matching the
        ' offsets set just after.
        Me.Width = pnlEtiqFull.Width + 16
        Me.Height = pnlEtiqFull.Height + 32

        pnlEtiqFull.Left = 8
        pnlEtiqFull.Top = 16
    End Sub

    Public Sub CenterEtiq()
        ' Integer halving; a 300-pixel-wide control with a 200-pixel panel gives Left = 50. A
        ' panel as large as the control or larger is pinned at 0.
        If Me.Width > pnlEtiqFull.Width Then
            pnlEtiqFull.Left = (Me.Width - pnlEtiqFull.Width) \ 2
        Else
            pnlEtiqFull.Left = 0
        End If
        If Me.Height > pnlEtiqFull.Height Then
            pnlEtiqFull.Top = (Me.Height - pnlEtiqFull.Height) \ 2
        Else
            pnlEtiqFull.Top = 0
        End If
    End Sub

    ''' <summary>
    ''' Replace temporaly the DBLabel with the Max Chars
    ''' </summary>
    Public Sub DisplayMaxChars()
        ' Temporarily puts each DB label's maximum-length sample text on screen;
        ' DisplayNormalChars, called by PreserveControls and the print routines, undoes it.
        ' Controls with an empty Name are skipped before the model lookup.
        Dim c As Control
        For Each c In pnlEtiq.Controls
            If c.Name.Length <> 0 AndAlso _
                etiq.GetEtiqControl(c.Name).etiqCtrlType = ctrlTypeEnum.dbLabel Then
                ' Empecher d'avoir des caractere saux dans un label
                c.Text = CType(etiq.GetEtiqControl(c.Name), cBaseDBLabel).GetMaxChars()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Restore the DBLabel with its display text
    ''' </summary>
    Public Sub DisplayNormalChars()
        ' Puts each DB label's display text back; the empty-name check guards the model lookup as
        ' above.
        Dim c As Control
        For Each c In pnlEtiq.Controls
            If c.Name.Length <> 0 AndAlso _
                etiq.GetEtiqControl(c.Name).etiqCtrlType = ctrlTypeEnum.dbLabel Then
                ' Empecher d'avoir des caractere saux dans un label
                c.Text = CType(etiq.GetEtiqControl(c.Name), cBaseDBLabel).GetDisplayText()
            End If
        Next
    End Sub

    Private Sub pnlEtiq_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlEtiq.MouseDown
        ' Only the left button acts; the selection is cleared, a control is added at the click
        ' point for the current mode, and BackToSelector is raised after every such click,
        ' selector mode included.
        If e.Button <> Windows.Forms.MouseButtons.Left Then Return
        pb.UnselectControl()
        Me.AddControl(e.X, e.Y)
        RaiseEvent BackToSelector()
    End Sub

    Private Sub pnlEtiqFull_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlEtiqFull.MouseDown
        If e.Button <> Windows.Forms.MouseButtons.Left Then Return
        ' Clicking the outer panel clears the selection only in selector mode.
        If currentEditMode = ctrlTypeEnum.selector Then
            ' Unselect
            pb.UnselectControl()
            RaiseEvent DisplayProperties(Nothing)
        End If
    End Sub

    Private Sub ucEtiq_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Keeps the label panel centred whenever the control is resized.
        CenterEtiq()
    End Sub

End Class
