' Keeps per-dialog window geometry and named string options in memory, keyed by the control's
' Name, and persists them through the configuration manager as one underscore-joined string per
' dialog. LoadOptions fills the table from the "DialogOptions" entry and SaveOptions writes it
' back whole, while forms call SaveDlgState/LoadDlgState and SetOption/GetOption in between.
' cOptions reads "GlobalConfig" on construction. It fills defaults for a first run or for fields
' absent from an older saved structure, and writes the result back through Save.
Imports Syvoza.slConfigMgr

Public Class cDialogOptMgr
    ''' <summary>
    ''' Maps a dialog's Name to its cDialogOptions, so every form with the same Name shares one
    ''' record.
    ''' </summary>
    Private dlgs As New System.Collections.Hashtable
    ''' <summary>
    ''' Geometry plus free-form string options for one dialog; Width and Height hold -1 when the
    ''' form was saved with a non-sizable border.
    ''' </summary>
    Private Class cDialogOptions
        Private _WinState As Integer
        Private _Left As Integer
        Private _Top As Integer
        Private _Width As Integer
        Private _Height As Integer

        Private _OtherOptions As New System.Collections.Hashtable
        Public Sub New()
        End Sub

        Public Property WinState() As Integer
            Get
                Return _WinState
            End Get
            Set(ByVal value As Integer)
                _WinState = value
            End Set
        End Property

        Public Property Left() As Integer
            Get
                Return _Left
            End Get
            Set(ByVal value As Integer)
                _Left = value
            End Set
        End Property

        Public Property Top() As Integer
            Get
                Return _Top
            End Get
            Set(ByVal value As Integer)
                _Top = value
            End Set
        End Property

        Public Property Width() As Integer
            Get
                Return _Width
            End Get
            Set(ByVal value As Integer)
                _Width = value
            End Set
        End Property
        Public Property Height() As Integer
            Get
                Return _Height
            End Get
            Set(ByVal value As Integer)
                _Height = value
            End Set
        End Property
        Public ReadOnly Property OtherOptions() As System.Collections.Hashtable
            Get
                Return _OtherOptions
            End Get
        End Property
    End Class
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Entries already in memory win over stored ones with the same name, so calling this after
    ''' forms have saved state does not overwrite them. It also copies the global visual style and
    ''' the dialog back color into shared globals, so it needs to run before base dialogs load.
    ''' </summary>
    Public Sub LoadOptions()
        Dim opts As New System.Collections.Hashtable
        opts = CType(ConfigurationManager.Read("DialogOptions"), System.Collections.Hashtable)
        ' A missing "DialogOptions" entry leaves opts as Nothing and no dialog record is loaded.
        If Not opts Is Nothing Then
            Dim de As System.Collections.DictionaryEntry

            For Each de In opts
                Dim s As String = CType(de.Key, String)
                If Not dlgs.Contains(s) Then
                    dlgs.Add(s, StringToDialogOptions(CType(de.Value, String)))
                End If
            Next
        End If

        gVisualStyle = MyPoste.GlobalVisualStyle
        Syvoza.slTools.defs.gDialogsBackColor = Utils.GetBackColor()
    End Sub

    ''' <summary>
    ''' Rebuilds the stored table from scratch each time, so the "DialogOptions" entry holds exactly
    ''' the dialogs currently in memory.
    ''' </summary>
    Public Sub SaveOptions()
        Dim opts As New System.Collections.Hashtable
        Dim de As System.Collections.DictionaryEntry
        Dim dlgOpt As cDialogOptions

        For Each de In dlgs
            dlgOpt = CType(de.Value, cDialogOptions)
            opts.Add(de.Key, DialogOptionsToString(dlgOpt))
        Next
        ConfigurationManager.Write("DialogOptions", opts)
    End Sub
    ''' <summary>
    ''' Creates an empty record for an unknown dialog, then inserts or replaces the value; booleans
    ''' arrive as "True"/"False" text from the CheckBox overload.
    ''' </summary>
    Public Sub SetOption(ByVal dlg As System.Windows.Forms.Control, ByVal optionName As String, ByVal OptionValue As String)
        Dim dlgOpt As cDialogOptions
        If Not dlgs.Contains(dlg.Name) Then
            dlgOpt = New cDialogOptions
            dlgs.Add(dlg.Name, dlgOpt)
        End If
        dlgOpt = CType(dlgs.Item(dlg.Name), cDialogOptions)
        If dlgOpt.OtherOptions.Contains(optionName) Then
            dlgOpt.OtherOptions.Item(optionName) = OptionValue
        Else
            dlgOpt.OtherOptions.Add(optionName, OptionValue)
        End If
    End Sub
    ''' <summary>
    ''' Returns an empty string, not defaultValue, when dlg is Nothing; otherwise falls back to
    ''' defaultValue whenever the dialog or the option is not stored.
    ''' </summary>
    Public Function GetOption(ByVal dlg As System.Windows.Forms.Control, ByVal optionName As String, ByVal defaultValue As String) As String
        If dlg Is Nothing Then Return ""
        If dlgs.Contains(dlg.Name) Then
            Dim dlgOpt As cDialogOptions = CType(dlgs.Item(dlg.Name), cDialogOptions)
            If dlgOpt.OtherOptions Is Nothing Then Return defaultValue
            If dlgOpt.OtherOptions.Contains(optionName) Then
                Return CType(dlgOpt.OtherOptions.Item(optionName), String)
            End If
        End If
        Return defaultValue
    End Function
    Public Sub SetOption(ByVal dlg As System.Windows.Forms.Control, ByVal chkB As CheckBox)
        SetOption(dlg, chkB.Name, chkB.Checked.ToString())
    End Sub
    ''' <summary>
    ''' The default is turned into "True"/"False" text and converted back, so a stored value must
    ''' parse as a Boolean or the conversion throws.
    ''' </summary>
    Public Sub GetOption(ByVal dlg As System.Windows.Forms.Control, ByVal chkB As CheckBox, ByVal defaultValue As Boolean)
        If chkB Is Nothing Then Exit Sub
        chkB.Checked = CType(GetOption(dlg, chkB.Name, defaultValue.ToString()), Boolean)
    End Sub
    ''' <summary>
    ''' Captures state in memory only, and SaveOptions persists it. Non-sizable borders store -1 for
    ''' both sizes, so LoadDlgState keeps the form's designed size.
    ''' </summary>
    Public Sub SaveDlgState(ByVal dlg As System.Windows.Forms.Form)
        Dim dlgOpt As cDialogOptions
        If dlgs.Contains(dlg.Name) Then
            dlgOpt = CType(dlgs.Item(dlg.Name), cDialogOptions)
        Else
            dlgOpt = New cDialogOptions
            dlgs.Add(dlg.Name, dlgOpt)
        End If
        dlgOpt.WinState = dlg.WindowState
        dlgOpt.Left = dlg.Left
        dlgOpt.Top = dlg.Top
        If dlg.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable OrElse dlg.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow Then
            dlgOpt.Width = dlg.Width
            dlgOpt.Height = dlg.Height
        Else
            dlgOpt.Width = -1
            dlgOpt.Height = -1
        End If

    End Sub
    ''' <summary>
    ''' Restores only when a record exists, and a maximized record just maximizes. Otherwise the
    ''' saved top-left and the bottom-right corner must both lie inside the primary screen; sizable
    ''' forms use the saved size for that corner, others their current size. Example: on a 1920x1080
    ''' screen, Left 1700, Top 100 and Width 300 give a right edge of 2000, which is outside, so the
    ''' location and size stay as designed.
    ''' </summary>
    Public Sub LoadDlgState(ByVal dlg As System.Windows.Forms.Form)
        If dlgs.Contains(dlg.Name) Then
            Dim dlgOpt As cDialogOptions
            Dim posIsValid As Boolean = False
            dlgOpt = CType(dlgs.Item(dlg.Name), cDialogOptions)
            If dlgOpt.WinState = FormWindowState.Maximized Then
                dlg.WindowState = FormWindowState.Maximized
            Else
                Dim r As Rectangle = System.Windows.Forms.Screen.PrimaryScreen.Bounds
                Dim p As New Point(dlgOpt.Left, dlgOpt.Top)
                If r.Contains(p) Then
                    If dlg.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable OrElse dlg.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow Then
                        r = System.Windows.Forms.Screen.PrimaryScreen.Bounds
                        p = New Point(dlgOpt.Left + dlgOpt.Width, dlgOpt.Top + dlgOpt.Height)
                        If r.Contains(p) Then posIsValid = True
                    Else
                        r = System.Windows.Forms.Screen.PrimaryScreen.Bounds
                        p = New Point(dlgOpt.Left + dlg.Width, dlgOpt.Top + dlg.Height)
                        If r.Contains(p) Then posIsValid = True
                    End If
                End If
                If posIsValid Then
                    dlg.Location = New Point(dlgOpt.Left, dlgOpt.Top)
                    If dlg.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable OrElse dlg.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow Then
                        dlg.Size = New Size(dlgOpt.Width, dlgOpt.Height)
                    End If
                    ' Set after the bounds, so the saved window state applies to the restored
                    ' location and size.
                    dlg.WindowState = CType(dlgOpt.WinState, FormWindowState)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Produces WinState_Left_Top_Width_Height followed by key_value pairs. For example, Normal
    ''' state at 10,20 sized 300x200 with chkA checked gives "0_10_20_300_200_chkA_True". Pair order
    ''' follows Hashtable enumeration and is not fixed.
    ''' </summary>
    Private Shared Function DialogOptionsToString(ByVal dlgOpt As cDialogOptions) As String
        Dim s As String
        Dim de As System.Collections.DictionaryEntry
        s = CType(dlgOpt.WinState, String) & "_" & CType(dlgOpt.Left, String) & "_" & CType(dlgOpt.Top, String) & "_" & CType(dlgOpt.Width, String) & "_" & CType(dlgOpt.Height, String)
        If Not dlgOpt.OtherOptions Is Nothing Then
            For Each de In dlgOpt.OtherOptions
                s = s & "_" & CType(de.Key, String) & "_" & CType(de.Value, String)
            Next
        End If

        Return s
    End Function
    ''' <summary>
    ''' Inverse of DialogOptionsToString: the first five fields are integers and the rest are read
    ''' two at a time as key and value. Fields are split on every underscore, so option names and
    ''' values must not contain one or all later fields shift.
    ''' </summary>
    Private Shared Function StringToDialogOptions(ByVal value As String) As cDialogOptions
        Dim dlgOpt As New cDialogOptions
        Dim values As String()
        values = value.Split("_"c)
        dlgOpt.WinState = CType(values(0), Integer)
        dlgOpt.Left = CType(values(1), Integer)
        dlgOpt.Top = CType(values(2), Integer)
        dlgOpt.Width = CType(values(3), Integer)
        dlgOpt.Height = CType(values(4), Integer)
        If values.Length > 5 Then
            Dim i As Integer
            i = 5
            Do While values.Length > i
                dlgOpt.OtherOptions.Add(values(i), values(i + 1))
                i = i + 2
            Loop
        End If
        Return dlgOpt
    End Function

End Class
Public Class cOptions

#Region "Déclaration des Options"
    ''' <summary>
    ''' Read and written as one unit under "GlobalConfig"; callers change fields and then call Save.
    ''' </summary>
    Public opt As gOpt
    'Liste d’options globales à l’application
    Public Structure gOpt
        Public m_viewModelImage As Boolean
        Public m_displayPrintPreview As Boolean
        Public m_printImages As Boolean
        Public m_imageDirectory As String
        Public m_SMTPServer As String
        Public m_mailSender As String
        Public m_defaultProductEtiqId As Integer
        Public m_formatInventaire As String
        Public m_defaultCrit As Integer
        Public m_defaultFidelEtiqId As Integer
        Public m_typeFormatEtiqProduct As Integer
        Public m_defaultProductEtiqFileFormat As String
        Public m_portEtiqFileFormat As String
        Public m_mainWindowBackColor As Integer
        Public m_visualStyle As Integer
        Public m_loadSimpleProductFilter As Boolean
        Public m_portConfigEtiqFileFormat As String
        Public m_optMaxRemise As String
        Public m_usePreformatedPaper As Boolean
        Public m_printRetroTicket As Boolean
        Public m_autoPrintRecap As Boolean
        Public m_printEtiqGroupByMag As Boolean
        Public m_printEtiqSort As Integer
        Public m_enterPReventeOnNewArt As Boolean
        Public m_hideFournOnPrint As Boolean
        Public m_showAssistVente As Boolean
        Public m_showEAN As Boolean
        Public m_assistanceSaisieModeles As Boolean
        Public m_assistVenteLarge As Boolean
        Public m_blocageDeplacementReglement As Boolean
        Public m_codeVendeurDivers As String
        Public m_showNumpad As Boolean
    End Structure
#End Region

    Public Sub New()
        opt = CType(ConfigurationManager.Read("GlobalConfig"), gOpt)
        ' A string compared with = Nothing is also true when empty, so an empty or absent image
        ' directory is taken as a first run and every default below is written and saved.
        If opt.m_imageDirectory = Nothing Then
            'First Access
            opt.m_imageDirectory = System.Windows.Forms.Application.StartupPath + "\images"
            opt.m_viewModelImage = False
            opt.m_displayPrintPreview = False
            opt.m_printImages = False
            opt.m_imageDirectory = System.Windows.Forms.Application.StartupPath + "\images"
            opt.m_SMTPServer = "smtp.wanadoo.fr"
            opt.m_mailSender = ""
            opt.m_defaultProductEtiqId = 0
            opt.m_formatInventaire = ""
            opt.m_defaultCrit = 0
            opt.m_typeFormatEtiqProduct = 0
            opt.m_defaultProductEtiqFileFormat = ""
            opt.m_portEtiqFileFormat = "LPT1"
            opt.m_mainWindowBackColor = System.Drawing.Color.Snow.ToArgb()
            opt.m_visualStyle = C1.Win.C1Ribbon.VisualStyle.Custom
            opt.m_loadSimpleProductFilter = True
            opt.m_portConfigEtiqFileFormat = ""
            opt.m_optMaxRemise = ""
            Save()
        Else
            ' Each Is Nothing test detects a saved structure that predates a group of fields,
            ' fills that group's defaults and saves at once; the later groups are still checked.
            If opt.m_defaultProductEtiqFileFormat Is Nothing Then
                opt.m_defaultProductEtiqFileFormat = ""
                opt.m_portEtiqFileFormat = "LPT1"
                Save()
            End If
            ' An Integer compared with Nothing means zero, so a stored back color of zero is
            ' replaced by Snow.
            If opt.m_mainWindowBackColor = Nothing Then
                opt.m_mainWindowBackColor = System.Drawing.Color.Snow.ToArgb()
                Save()
            End If
            If opt.m_portConfigEtiqFileFormat Is Nothing Then
                opt.m_loadSimpleProductFilter = True
                opt.m_visualStyle = C1.Win.C1Ribbon.VisualStyle.Custom
                opt.m_portConfigEtiqFileFormat = ""
                Save()
            End If
            If opt.m_optMaxRemise Is Nothing Then
                opt.m_optMaxRemise = ""
                Save()
            End If
        End If
    End Sub

    Friend Sub Save()
        ConfigurationManager.Write("GlobalConfig", opt)
    End Sub

End Class
