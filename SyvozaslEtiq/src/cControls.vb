' Models the elements placed on a label design (barcodes, images, static text and row-bound text).
' It moves each element's settings between three forms: a live Windows control on the design
' surface, a C1DataRow for storage, and a caret-separated string for export. LoadWindowsControl
' pushes stored values onto a control, and PreserveWindowsControl reads the user's edits back, so
' Preserve must run before SaveData or ExportData if those edits are to be kept. Every LoadData
' and SaveData override calls the base first, so geometry and type travel with each subclass's own
' fields. RefreshData then fills an already attached control with values taken from a data row.
Imports System.Windows.Forms
Imports Syvoza.slTools
Imports C1.Data
Imports C1.C1Report
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Input
Imports Syvoza.slCommun.defs
Imports IDAutomation


''' <summary>
''' Holds the geometry, id and element type common to every label element; geometry lives in private
''' fields and reaches the Windows control only through LoadWindowsControl and
''' PreserveWindowsControl.
''' </summary>
Public MustInherit Class cEtiqControl

    Public etiqCtrlType As ctrlTypeEnum
    Private left As Integer
    Private top As Integer
    Private width As Integer
    Private height As Integer

    Protected Sub New()
    End Sub

    Protected id As Integer
    Public WriteOnly Property CtrlId() As Integer
        Set(ByVal Value As Integer)
            id = Value
        End Set
    End Property

    ''' <summary>
    ''' Minus signs become underscores, so id -5 gives ctrl_5 rather than ctrl-5.
    ''' </summary>
    Public ReadOnly Property CtrlName() As String
        Get
            Return ("ctrl" & id).Replace("-", "_")
        End Get
    End Property

    Protected m_windowsCtrl As Control
    Public ReadOnly Property WindowsControl() As Control
        Get
            Return m_windowsCtrl
        End Get
    End Property
    ''' <summary>
    ''' Takes the given control as this element's control and applies the stored geometry and name;
    ''' overrides call this first, then set their own properties.
    ''' </summary>
    Public Overridable Sub LoadWindowsControl(ByVal value As Control)
        m_windowsCtrl = value
        m_windowsCtrl.Left = left
        m_windowsCtrl.Top = top
        m_windowsCtrl.Width = width
        m_windowsCtrl.Height = height
        m_windowsCtrl.Name = CtrlName
    End Sub
    ''' <summary>
    ''' Reads geometry back after the user moved or resized the control; m_windowsCtrl is only set
    ''' by LoadWindowsControl, which must therefore have run.
    ''' </summary>
    Public Overridable Sub PreserveWindowsControl()
        left = m_windowsCtrl.Left
        top = m_windowsCtrl.Top
        width = m_windowsCtrl.Width
        height = m_windowsCtrl.Height
    End Sub

    ''' <summary>
    ''' Missing geometry and type attributes fall back to 0 through MyGetAttribute, but the id
    ''' column is read directly; SaveData does not write the id back.
    ''' </summary>
    Public Overridable Sub LoadData(ByVal row As C1DataRow)
        id = row("id")
        left = MyGetAttribute(row, "_Left", 0)
        top = MyGetAttribute(row, "_Top", 0)
        width = MyGetAttribute(row, "_Width", 0)
        height = MyGetAttribute(row, "_Height", 0)
        etiqCtrlType = MyGetAttribute(row, "type", 0)
    End Sub
    Public Overridable Sub SaveData(ByVal row As C1DataRow)
        row("_Left") = left
        row("_Top") = top
        row("_Width") = width
        row("_Height") = height
        row("type") = etiqCtrlType
    End Sub

    ''' <summary>
    ''' Writes type^left^top^width^height with the type as an integer, e.g. type 1 at (10,20) sized
    ''' 100x30 gives 1^10^20^100^30; ImportBaseData reads the same five positions.
    ''' </summary>
    Public Function ExportBaseData() As String
        Return String.Format("{0}^{1}^{2}^{3}^{4}", CInt(etiqCtrlType), left, top, width, height)
    End Function
    Public Sub ImportBaseData(ByVal dataStr As String)
        ' Relies on implicit string-to-number conversion; fewer than five fields raises an index
        ' exception and a non-numeric field a conversion exception.
        Dim values As String() = dataStr.Split("^")
        etiqCtrlType = values(0)
        left = values(1)
        top = values(2)
        width = values(3)
        height = values(4)
    End Sub

    ''' <summary>
    ''' Covers subclass-specific fields; base geometry has its own string from ExportBaseData.
    ''' </summary>
    Public MustOverride Function ExportData() As String
    Public MustOverride Sub ImportData(ByVal dataStr As String)

End Class


''' <summary>
''' Keeps two code types: tmp_codeType is what CodeType edits and what the control is rendered with,
''' while m_codeType is the committed value used by RefreshData, SaveData and ExportData;
''' PreserveWindowsControl, LoadData and ImportData bring them back in step.
''' </summary>
Public Class cEtiqBarCode
    Inherits cEtiqControl

    Private m_codeType As barCodeTypeEnum
    Public Property CodeType() As barCodeTypeEnum
        Get
            Return tmp_codeType
        End Get
        Set(ByVal value As barCodeTypeEnum)
            tmp_codeType = value
        End Set
    End Property
    ''' <summary>
    ''' Bar height and X-dimension are kept as centimetre strings and handed to the barcode control
    ''' unchanged.
    ''' </summary>
    Private m_barHeightCM As String = "1.0"
    Private m_XDimensionCM As String = "0.03"
    Private m_displayCode As Boolean = True
    ''' <summary>
    ''' Angle in degrees, while the control's RotationAngle counts quarter turns.
    ''' </summary>
    Protected m_angle As Integer = 0
    Private tmp_codeType As barCodeTypeEnum

    ''' <summary>
    ''' Without createDefault both code types keep the enum's default value until LoadData or
    ''' ImportData sets them.
    ''' </summary>
    Public Sub New(Optional ByVal createDefault As Boolean = False)
        If createDefault Then
            m_codeType = barCodeTypeEnum.I_2_5
            tmp_codeType = m_codeType
        End If
        etiqCtrlType = ctrlTypeEnum.barCode
    End Sub


    <System.CLSCompliant(False)> _
    Public ReadOnly Property WindowsControl() As IDAutomation.Windows.Forms.LinearBarCode.Barcode
        Get
            Return MyBase.m_windowsCtrl
        End Get
    End Property
    ''' <summary>
    ''' Sets only the encoded data, so LoadWindowsControl must have run first. Product labels use
    ''' column 5 as is for EAN13 and column 4 for I_2_5, while fidel and artspe use column 0; any
    ''' other combination leaves the sample data in place.
    ''' </summary>
    Public Sub RefreshData(ByVal row As C1DataRow, ByVal utilisation As typeEtiqEnum)

        ' Cas des codes-barre produit  
        If utilisation = typeEtiqEnum.product Then
            ' Premier cas : code EAN  
            If m_codeType = barCodeTypeEnum.EAN13 Then
                WindowsControl.DataToEncode = CType(row(5), String)

                ' Codes-barre standards      
            ElseIf m_codeType = barCodeTypeEnum.I_2_5 Then
                ' PadLeft then Replace zero-fills short codes, e.g. 42 becomes '    42' then
                ' 000042; values longer than six characters pass through untruncated.
                WindowsControl.DataToEncode = CType(row(4), String).PadLeft(6).Replace(" ", "0")

            End If

            ' Cas des fiches                  
        ElseIf utilisation = typeEtiqEnum.fidel Then
            WindowsControl.DataToEncode = CType(row(0), String).PadLeft(6).Replace(" ", "0")

        ElseIf utilisation = typeEtiqEnum.artspe Then
            WindowsControl.DataToEncode = CType(row(0), String).PadLeft(6).Replace(" ", "0")

        End If
    End Sub
    ''' <summary>
    ''' Applies the pending code type and sample data so the designer shows a barcode before any row
    ''' is bound.
    ''' </summary>
    Public Overrides Sub LoadWindowsControl(ByVal value As Control)
        MyBase.LoadWindowsControl(value)

        Dim barCode As IDAutomation.Windows.Forms.LinearBarCode.Barcode
        barCode = value

        barCode.SymbologyID = tmp_codeType
        ' Degrees to quarter turns: 270 gives 3; CInt rounds halves to even, so 45 gives 0 and 135
        ' gives 2.
        barCode.RotationAngle = CInt(m_angle / 90)
        barCode.BarHeightCM = m_barHeightCM
        barCode.XDimensionCM = m_XDimensionCM
        barCode.ShowText = m_displayCode
        Select Case tmp_codeType
            Case barCodeTypeEnum.EAN13
                ' EAN-13 carries twelve data digits plus a check digit, hence a twelve-digit
                ' sample with the check character enabled.
                barCode.CheckCharacter = True
                barCode.DataToEncode = "555555500001"
            Case barCodeTypeEnum.I_2_5
                barCode.CheckCharacter = False
                barCode.DataToEncode = "123456"
            ' Other symbologies keep whatever CheckCharacter setting the control already had.
            Case Else
                barCode.DataToEncode = "0"
        End Select
    End Sub
    ''' <summary>
    ''' Commits the pending code type and reads rotation, size and text display back, turning
    ''' quarter turns into degrees (2 gives 180).
    ''' </summary>
    Public Overrides Sub PreserveWindowsControl()
        MyBase.PreserveWindowsControl()

        m_codeType = tmp_codeType
        m_angle = CInt(WindowsControl.RotationAngle) * 90
        m_barHeightCM = WindowsControl.BarHeightCM
        m_XDimensionCM = WindowsControl.XDimensionCM
        m_displayCode = WindowsControl.ShowText
    End Sub

    Public Overrides Sub LoadData(ByVal row As C1DataRow)
        MyBase.LoadData(row)

        ' The code type is set both committed and pending, so a later LoadWindowsControl renders
        ' what was loaded.
        m_codeType = MyGetAttribute(row, "CodeType", 10)
        tmp_codeType = m_codeType
        m_barHeightCM = MyGetAttribute(row, "BarHeight", "1.000")
        m_XDimensionCM = MyGetAttribute(row, "XDim", "0.0300")
        m_displayCode = MyGetAttribute(row, "DisplayCode", True)
        m_angle = MyGetAttribute(row, "Angle", 0)
    End Sub

    Public Overrides Sub SaveData(ByVal row As C1DataRow)
        MyBase.SaveData(row)

        row("codetype") = m_codeType
        row("BarHeight") = m_barHeightCM
        row("XDim") = m_XDimensionCM
        row("Displaycode") = m_displayCode
        row("Angle") = m_angle
    End Sub

    Public Overrides Function ExportData() As String
        ' {0:d} writes the code type as its integer and the boolean as True or False, e.g.
        ' 5^1.000^0.0300^True^90; ImportData converts each field back implicitly.
        Return String.Format("{0:d}^{1}^{2}^{3}^{4}", m_codeType, m_barHeightCM, m_XDimensionCM, m_displayCode, m_angle)
    End Function

    Public Overrides Sub ImportData(ByVal dataStr As String)
        Dim values As String() = dataStr.Split("^")
        m_codeType = values(0)
        tmp_codeType = m_codeType
        m_barHeightCM = values(1)
        m_XDimensionCM = values(2)
        m_displayCode = values(3)
        m_angle = values(4)
    End Sub

End Class

''' <summary>
''' Adds only the PictureBox typing to the base; it exports an empty string and ignores imported
''' data, so the base geometry alone describes an image.
''' </summary>
Public Class cEtiqImage
    Inherits cEtiqControl

    Public ReadOnly Property WindowsControl() As PictureBox
        Get
            Return MyBase.m_windowsCtrl
        End Get
    End Property
    Public Sub New()
        etiqCtrlType = ctrlTypeEnum.image
    End Sub

    Public Overrides Sub LoadWindowsControl(ByVal value As Control)
        MyBase.LoadWindowsControl(value)
    End Sub

    Public Overrides Sub PreserveWindowsControl()
        MyBase.PreserveWindowsControl()
    End Sub

    Public Overrides Sub LoadData(ByVal row As C1DataRow)
        MyBase.LoadData(row)
    End Sub

    Public Overrides Sub SaveData(ByVal row As C1DataRow)
        MyBase.SaveData(row)
    End Sub

    Public Overrides Function ExportData() As String
        Return ""
    End Function

    Public Overrides Sub ImportData(ByVal dataStr As String)

    End Sub

End Class
''' <summary>
''' Static text element whose text, font, border, colour and alignment LoadWindowsControl applies to
''' a Label and PreserveWindowsControl reads back.
''' </summary>
Public Class cEtiqLabel
    Inherits cEtiqControl

    Private lblText As String
    Private lblFont As System.Drawing.Font
    Private hasBorder As Boolean
    Private lblColor As Color
    Private lblAlign As System.Drawing.ContentAlignment = System.Drawing.ContentAlignment.TopLeft

    Public ReadOnly Property WindowsControl() As Label
        Get
            Return MyBase.m_windowsCtrl
        End Get
    End Property
    Public Sub New()
        etiqCtrlType = ctrlTypeEnum.label
    End Sub

    Public Overrides Sub LoadWindowsControl(ByVal value As Control)
        MyBase.LoadWindowsControl(value)
        Dim textbox As Label
        textbox = value
        textbox.Text = lblText
        textbox.Font = lblFont
        ' Border is a yes/no choice mapped to FixedSingle or None; reading back treats anything
        ' but FixedSingle as no border.
        If hasBorder Then
            textbox.BorderStyle = BorderStyle.FixedSingle
        Else
            textbox.BorderStyle = BorderStyle.None
        End If
        value.ForeColor = lblColor
        textbox.TextAlign = lblAlign
    End Sub

    Public Overrides Sub PreserveWindowsControl()
        MyBase.PreserveWindowsControl()
        lblText = m_windowsCtrl.Text
        lblFont = m_windowsCtrl.Font
        hasBorder = (WindowsControl.BorderStyle = BorderStyle.FixedSingle)
        lblColor = WindowsControl.ForeColor
        lblAlign = WindowsControl.TextAlign
    End Sub

    Public Overrides Sub LoadData(ByVal row As C1DataRow)
        MyBase.LoadData(row)

        lblText = MyGetAttribute(row, "Texte", "")
        ' Font columns are read directly with no default, so a row lacking them fails here instead
        ' of getting a fallback font.
        lblFont = New System.Drawing.Font(CStr(row("FontName")), _
                                          CSng(row("FontSize")), _
                                          CType(row("FontStyle"), System.Drawing.FontStyle))
        hasBorder = MyGetAttribute(row, "Border", False)

        ' -16777216 is ARGB FF000000, opaque black, used when no colour is stored.
        lblColor = System.Drawing.Color.FromArgb(MyGetAttribute(row, "Color", -16777216))
        lblAlign = MyGetAttribute(row, "Align", System.Drawing.ContentAlignment.TopLeft)
    End Sub

    Public Overrides Sub SaveData(ByVal row As C1DataRow)
        MyBase.SaveData(row)

        row("Texte") = lblText
        row("FontName") = lblFont.Name
        row("FontSize") = lblFont.Size
        row("FontStyle") = lblFont.Style
        row("Border") = hasBorder
        row("color") = lblColor.ToArgb
        row("align") = lblAlign
    End Sub

    Public Overrides Function ExportData() As String
        ' Seven fields: text, font name, size, style and alignment as integers, border as
        ' True/False, colour as signed ARGB, e.g. Total^Arial^10^1^False^-16777216^1; the text
        ' must hold no caret, or Split would shift every later field.
        Return String.Format("{0}^{1}^{2}^{3:d}^{4}^{5}^{6:d}", _
                               lblText, lblFont.Name, lblFont.Size, _
                               lblFont.Style, hasBorder, lblColor.ToArgb, lblAlign)

    End Function

    Public Overrides Sub ImportData(ByVal dataStr As String)
        Dim values As String()
        values = dataStr.Split("^")

        lblText = values(0)

        ' Size and style are parsed with the current culture, matching how ExportData formatted
        ' them.
        lblFont = New System.Drawing.Font(CStr(values(1)), _
                                            CSng(values(2)), _
                                            CType(values(3), System.Drawing.FontStyle))
        hasBorder = CBool(values(4))
        lblColor = System.Drawing.Color.FromArgb(CInt(values(5)))
        lblAlign = CInt(values(6))
    End Sub



End Class


''' <summary>
''' Text element bound to one field of a row, chosen by dbId; cFidelDBLabelControlMgr supplies its
''' caption, default length and value type, and m_maxSize caps the text shown.
''' </summary>
Public Class cFidelDBLabel
    Inherits cBaseDBLabel

    Public dbId As FidelLabelTypeEnum
    Private dbLabelControlMgr As New cFidelDBLabelControlMgr

    ''' <summary>
    ''' Takes its initial length limit from the manager; the parameterless form leaves dbId and size
    ''' to LoadData or ImportData.
    ''' </summary>
    Public Sub New(ByVal id As FidelLabelTypeEnum)
        etiqCtrlType = ctrlTypeEnum.dbLabel
        dbId = id
        m_maxSize = dbLabelControlMgr.GetSize(id)
        maxSize = m_maxSize
        etiqCtrlType = ctrlTypeEnum.dbLabel
    End Sub

    Public Sub New()
        etiqCtrlType = ctrlTypeEnum.dbLabel
    End Sub

    ''' <summary>
    ''' Builds the text for the bound field and writes it to the control, which LoadWindowsControl
    ''' must already have attached.
    ''' </summary>
    Public Sub RefreshData(ByVal row As C1DataRow)
        Dim value As String = Nothing
        Dim numValue As Double

        Select Case dbId
            Case FidelLabelTypeEnum.intitule
                value = slCommun.Utils.GetIntitule(row(3))
            Case FidelLabelTypeEnum.nomComplet
                ' Joins the title from column 3 with columns 5 and 4 trimmed, separated by single
                ' spaces.
                value = slCommun.Utils.GetIntitule(row(3)) & " " & row(5).ToString().Trim & " " & row(4).ToString.Trim
            Case FidelLabelTypeEnum.txFixe
                If row(15) Is DBNull.Value Then
                    value = ""
                Else
                    numValue = row(15)
                    ' Uses the current culture's percent format, so 0.05 becomes 5.00 with a
                    ' percent sign; a null column shows empty.
                    value = numValue.ToString("p")
                End If
            Case Else
                ' Other fields read the column whose index equals the enum value; only
                ' string-typed fields produce text here.
                Select Case dbLabelControlMgr.GetParamType(dbId)
                    Case TypeCode.String
                        value = row(CInt(dbId)).ToString()

                        If value Is Nothing Then
                            value = ""
                        End If
                End Select
        End Select
        If dbId = FidelLabelTypeEnum.nom Then
            ' For the name field only the part after the tilde is kept, via cTools.SubstringAfter.
            If value.IndexOf("~") >= 0 Then
                value = cTools.SubstringAfter(value, "~")
            End If
        End If
        ' A limit of zero or less disables truncation; with 10, Jean-Pierre Martin becomes
        ' Jean-Pierr.
        If m_maxSize > 0 Then
            If value.Length > m_maxSize Then
                value = value.Substring(0, m_maxSize)
            End If
        End If
        WindowsControl.Text = value
    End Sub

    Public Overrides Function GetDisplayText() As String
        Return GetDisplayText(dbLabelControlMgr.GetLabel(dbId))
    End Function
    Public Function GetFullText() As String
        ' Bracketed field label, e.g. [Nom] for a field labelled Nom.
        Return "[" & dbLabelControlMgr.GetLabel(dbId) & "]"
    End Function

    ''' <summary>
    ''' Shows the field caption rather than data until RefreshData supplies a row.
    ''' </summary>
    Public Overrides Sub LoadWindowsControl(ByVal value As Control)
        MyBase.LoadWindowsControl(value)
        Dim textbox As Label
        textbox = value
        textbox.Text = GetDisplayText()
    End Sub
    Public Overrides Sub LoadData(ByVal row As C1DataRow)
        MyBase.LoadData(row)

        ' Missing attributes give field 0 and a ten-character limit; MaxSize is kept equal to
        ' m_maxSize.
        dbId = MyGetAttribute(row, "idDBField", 0)
        m_maxSize = MyGetAttribute(row, "maxSize", 10)
        MaxSize = m_maxSize
    End Sub

    Public Overrides Sub SaveData(ByVal row As C1DataRow)
        MyBase.SaveData(row)

        row("idDBField") = dbId
        row("maxSize") = m_maxSize
    End Sub
    Public Overrides Function ExportData() As String
        ' Appends the field id as an integer and the length to the base export; ImportData reads
        ' them at positions 7 and 8, so the base part must occupy exactly seven fields.
        Return String.Format("{0}^{1:d}^{2}", MyBase.ExportData, dbId, m_maxSize)
    End Function

    Public Overrides Sub ImportData(ByVal dataStr As String)
        MyBase.ImportData(dataStr)

        Dim values As String() = dataStr.Split("^")
        dbId = CInt(values(7))
        m_maxSize = CInt(values(8))
        maxSize = m_maxSize
    End Sub

End Class

''' <summary>
''' Same binding scheme as the fidel variant over product fields, with price columns passed through
''' EncodeValue.
''' </summary>
Public Class cProductDBLabel
    Inherits cBaseDBLabel

    Public dbId As ProductLabelTypeEnum
    Private dbLabelControlMgr As New cProductDBLabelControlMgr

    Public Sub New(ByVal id As ProductLabelTypeEnum)
        etiqCtrlType = ctrlTypeEnum.dbLabel
        dbId = id
        m_maxSize = dbLabelControlMgr.GetSize(id)
        MaxSize = m_maxSize
        etiqCtrlType = ctrlTypeEnum.dbLabel
    End Sub

    Public Sub New()
        etiqCtrlType = ctrlTypeEnum.dbLabel
    End Sub

    ''' <summary>
    ''' codeType and code go to EncodeValue for the price fields; the margin-ratio field always uses
    ''' txMarque with an empty code.
    ''' </summary>
    Public Sub RefreshData(ByVal row As C1DataRow, _
                           ByVal codeType As codeTypeEnum, _
                           ByVal code As String)
        Dim value As String = Nothing

        Select Case dbId
            Case ProductLabelTypeEnum.crit
                value = slCommun.Utils.GetModCrit(row(6))
            Case ProductLabelTypeEnum.datePrint
                ' MMyy gives two month digits then two year digits; Remove(2, 1) drops the first
                ' year digit, so 1234 becomes 124.
                value = String.Format("{0:MMyy}", Now).Remove(2, 1)
            Case ProductLabelTypeEnum.paCode
                value = EncodeValue(row(15), codeType, code)
            Case ProductLabelTypeEnum.pvMinCode
                ' Minimum price is column 15 scaled by the global minimum margin rate before
                ' encoding.
                value = EncodeValue(CDbl(row(15)) * gGlobalOptions.TauxMarqueMin, codeType, code)
            Case ProductLabelTypeEnum.txMarqueCode2
                ' Ratio of column 16 to column 15; a zero in column 15 gives Infinity or NaN
                ' through Double division rather than an exception.
                value = EncodeValue(CDbl(row(16)) / CDbl(row(15)), codeTypeEnum.txMarque, "")
            Case Else
                Select Case dbLabelControlMgr.GetParamType(dbId)
                    Case TypeCode.String
                        value = row(CInt(dbId)).ToString()
                    Case TypeCode.Double
                        ' Uses the current culture's currency format, so 12.5 shows as 12.50 with
                        ' that culture's symbol and placement.
                        value = String.Format("{0:C}", CDbl(row(CInt(dbId))))
                End Select
        End Select

        ' Field types other than String and Double leave value unset, so it is blanked here before
        ' truncation.
        If value Is Nothing Then
            value = ""
        End If
        If m_maxSize > 0 Then
            If value.Length > m_maxSize Then
                value = value.Substring(0, m_maxSize)
            End If
        End If
        WindowsControl.Text = value
    End Sub

    Public Overrides Function GetDisplayText() As String
        Return GetDisplayText(dbLabelControlMgr.GetLabel(dbId))
    End Function


    Public Function GetFullText() As String
        Return "[" & dbLabelControlMgr.GetLabel(dbId) & "]"
    End Function
    Public Overrides Sub LoadWindowsControl(ByVal value As Control)
        MyBase.LoadWindowsControl(value)
        Dim textbox As Label
        textbox = value
        textbox.Text = GetDisplayText()
    End Sub
    Public Overrides Sub LoadData(ByVal row As C1DataRow)
        MyBase.LoadData(row)

        dbId = MyGetAttribute(row, "idDBField", 0)
        m_maxSize = MyGetAttribute(row, "maxSize", 10)
        MaxSize = m_maxSize
    End Sub

    Public Overrides Sub SaveData(ByVal row As C1DataRow)
        MyBase.SaveData(row)

        row("idDBField") = dbId
        row("maxSize") = m_maxSize
    End Sub
    Public Overrides Function ExportData() As String
        ' Same layout as the fidel label: base fields, then field id and length at positions 7 and
        ' 8.
        Return String.Format("{0}^{1:d}^{2}", MyBase.ExportData, dbId, m_maxSize)
    End Function

    Public Overrides Sub ImportData(ByVal dataStr As String)
        MyBase.ImportData(dataStr)

        Dim values As String() = dataStr.Split("^")
        dbId = CInt(values(7))
        m_maxSize = CInt(values(8))
        MaxSize = m_maxSize
    End Sub


End Class
