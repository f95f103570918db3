''' <summary>
''' Editor of the inventory file format (cFormatInventaire): file mask, fixed-width or separated
''' layout, positions and widths of the code and the quantity, separator.
''' </summary>
Public Class ucFormatInventaire
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' These defaults are a fixed-width layout, a code at 1 over 13 characters, a quantity at 15
    ''' over 5, and ';' as separator. They stay on screen when Initialize gets an empty format.
    ''' </summary>
    Private tbMask As New TextBox
    Private rbFixedSize As New RadioButton With {.Text = "Largeur fixe", .AutoSize = True, .Checked = True}
    Private rbSeparator As New RadioButton With {.Text = "Séparateur", .AutoSize = True}
    Private tbSepChar As New TextBox With {.MaxLength = 1, .Text = ";", .Width = 30}
    Private nudPosCode As New NumericUpDown With {.Minimum = 0, .Maximum = 999, .Value = 1, .Width = 60}
    Private nudSizeCode As New NumericUpDown With {.Minimum = 0, .Maximum = 999, .Value = 13, .Width = 60}
    Private nudPosQte As New NumericUpDown With {.Minimum = 0, .Maximum = 999, .Value = 15, .Width = 60}
    Private nudSizeQte As New NumericUpDown With {.Minimum = 0, .Maximum = 999, .Value = 5, .Width = 60}

    Public Sub New()
        MyBase.New()
        Me.Size = New Size(420, 150)
        Dim gb As New GroupBox With {.Text = "Format du fichier d'inventaire", .Dock = DockStyle.Fill}
        ' Four columns fit one AddRow call: its title label, then three controls.
        Dim tbl As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 4, .AutoScroll = True}
        AddRow(tbl, "Masque du fichier :", tbMask, rbFixedSize, rbSeparator)
        AddRow(tbl, "Position du code :", nudPosCode, New Label With {.Text = "Longueur :", .AutoSize = True, .Anchor = AnchorStyles.Left}, nudSizeCode)
        AddRow(tbl, "Position de la qté :", nudPosQte, New Label With {.Text = "Longueur :", .AutoSize = True, .Anchor = AnchorStyles.Left}, nudSizeQte)
        AddRow(tbl, "Séparateur :", tbSepChar, Nothing, Nothing)
        gb.Controls.Add(tbl)
        Me.Controls.Add(gb)
        ' Only rbSeparator is watched. Both radio buttons sit in the same container, so switching
        ' between them always changes rbSeparator too.
        AddHandler rbSeparator.CheckedChanged, AddressOf LayoutChanged
        ' It is run once by hand so the enabled state fits the default fixed-width choice before
        ' any event is raised.
        LayoutChanged(Nothing, Nothing)
    End Sub

    Private Shared Sub AddRow(ByVal tbl As TableLayoutPanel, ByVal title As String, ByVal ParamArray ctls() As Control)
        tbl.Controls.Add(New Label With {.Text = title, .AutoSize = True, .Anchor = AnchorStyles.Left})
        For Each c As Control In ctls
            ' A Nothing slot becomes an empty label so the cell is still filled and the next row's
            ' controls keep their columns.
            If c Is Nothing Then c = New Label
            tbl.Controls.Add(c)
        Next
    End Sub

    Private Sub LayoutChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Positions and widths only mean something for the fixed-width layout, the separator only
        ' for the other one.
        tbSepChar.Enabled = rbSeparator.Checked
        nudPosCode.Enabled = Not rbSeparator.Checked
        nudSizeCode.Enabled = Not rbSeparator.Checked
        nudPosQte.Enabled = Not rbSeparator.Checked
        nudSizeQte.Enabled = Not rbSeparator.Checked
    End Sub

    ''' <summary>
    ''' Shows the given format. An empty format leaves the default values.
    ''' </summary>
    Public Sub Initialize(ByVal format As String)
        If String.IsNullOrEmpty(format) Then Exit Sub
        Using fi As New cFormatInventaire
            fi.Initialize(format)
            tbMask.Text = fi.fileMask
            ' This fires LayoutChanged. Unchecking rbSeparator does not check its partner, so the
            ' next line sets rbFixedSize explicitly.
            rbSeparator.Checked = (fi.formatInvent = cFormatInventaire.formatType.separator)
            rbFixedSize.Checked = Not rbSeparator.Checked
            tbSepChar.Text = fi.sepChar
            ' NumericUpDown.Value throws ArgumentOutOfRangeException for a number outside 0..999,
            ' so a stored position or width beyond that range stops Initialize here.
            nudPosCode.Value = fi.posCode
            nudSizeCode.Value = fi.sizeCode
            nudPosQte.Value = fi.posQte
            nudSizeQte.Value = fi.sizeQte
        End Using
    End Sub

    ''' <summary>
    ''' The edited format, in the form cFormatInventaire.Initialize reads.
    ''' </summary>
    Public ReadOnly Property Data() As String
        Get
            Using fi As New cFormatInventaire
                fi.fileMask = tbMask.Text
                fi.formatInvent = If(rbSeparator.Checked, cFormatInventaire.formatType.separator, cFormatInventaire.formatType.fixedSize)
                ' An emptied box falls back to ';'. MaxLength 1 keeps the typed text to at most
                ' one character.
                fi.sepChar = If(tbSepChar.Text.Length = 0, ";"c, tbSepChar.Text(0))
                fi.posCode = CInt(nudPosCode.Value)
                fi.sizeCode = CInt(nudSizeCode.Value)
                fi.posQte = CInt(nudPosQte.Value)
                fi.sizeQte = CInt(nudSizeQte.Value)
                ' Format is read inside the Using block, before fi is disposed.
                Return fi.Format
            End Using
        End Get
    End Property
End Class
