' Defines the enums that name grid display modes and data kinds, and a shared helper class for
' looking up article ids and reading or saving grid style strings. The enums give many alias names
' to a few values, so different names for the same mode compare equal. GetIdArtFromCode runs one
' parameterised command per call and returns its output parameter. DisplayStyle and PrintStyle
' each read a user setting, return a built-in style string when the setting holds the word
' Default, and save settings on every assignment.
Imports Syvoza.slConnect

''' <summary>
''' The primary members get values by declaration order, from None = 0 to Ecart = 9. Each alias
''' below takes the value of the member it names. Inserting a primary member renumbers every later
''' member, and the aliases move with it.
''' </summary>
Public Enum CTLDisplayMode
    None
    Qte
    PA
    PAMoyen
    PV
    PVSoldes
    QteRestant
    QteRecue
    Seuil
    Ecart
    ' The same modes under the names that 005 and 006 give them
    displayNone = None
    displayQtt = Qte
    Stock = Qte
    Quantity = Qte
    Undividied = Qte
    Tree = Qte
    ShowCoulInRows = Qte
    CTLDisplayModePR = Qte
    kcCTL_displayModeCommande = Qte
    displayModeQttBase = Qte
    displayLastPrice = PA
    Prix = PA
    DetailsAcheteur = PA
    displayPrixAchatMoyen = PAMoyen
    displayPrixVente = PV
    displaySoldePrixVente = PVSoldes
    CTLDisplayModeQC = QteRestant
    kcCTL_displayModeReste = QteRestant
    displayModeQttRestante = QteRestant
    RestitutionQuantity = QteRestant
    CTLDisplayModeQL = QteRecue
    kcCTL_displayModeLivree = QteRecue
    ReceptionQuantity = QteRecue
    displayModeQttRecomandee = QteRecue
End Enum

''' <summary>
''' Numbering runs from None = 0 to Magasin = 4. Every alias below equals one of these five values,
''' so a Select Case on the primary names also matches the aliases.
''' </summary>
Public Enum CTLDataType
    None
    Couleur
    Taille
    Longueur
    Magasin
    ' The same kinds under the names that 005 and 006 give them
    dataNone = None
    dt0 = None
    dataCoul = Couleur
    Couleurs = Couleur
    dt1 = Couleur
    CTLHorizontal = Couleur
    dataTail = Taille
    Tailles = Taille
    dt2 = Taille
    CTLVertical = Taille
    dataCalc = Longueur
    Longueurs = Longueur
    dt3 = Longueur
    CTLGrid = Longueur
    dataMag = Magasin
    Magasins = Magasin
    dt4 = Magasin
    dataArt = Magasin
End Enum

''' <summary>
''' These values are explicit, so they stay at 0 and 1 even if members are reordered.
''' </summary>
Public Enum gridElemBonSaisieEnum
    pa = 0
    pv = 1
End Enum

''' <summary>
''' The private constructor and NotInheritable mean no instance can be made, so callers use only the
''' Shared members.
''' </summary>
Public NotInheritable Class Utils

#Region "Initialisation"
    ''' <summary>
    ''' Each entry has the form Name{key:value;...} and ends with a tab. The display set has 22
    ''' entries, including TotalHRetro.
    ''' </summary>
    Private Const OPT_DEFAULT_STYLE_DISP As String = "Normal{Font:Microsoft Sans Serif, 9pt;BackColor:Navy;ForeColor:White;Border:Flat,1,Control,Vertical;}" & vbTab & _
                                    "Fixed{Font:Microsoft Sans Serif, 9pt, style=Bold;BackColor:MidnightBlue;ForeColor:Yellow;Border:Flat,1,ControlDark,Both;}" & vbTab & _
                                    "Highlight{BackColor:LightGray;ForeColor:HighlightText;}" & vbTab & _
                                    "Focus{BackColor:WhiteSmoke;ForeColor:Black;}" & vbTab & _
                                    "Search{BackColor:Highlight;ForeColor:HighlightText;}" & vbTab & _
                                    "Frozen{BackColor:Beige;}" & vbTab & _
                                    "EmptyArea{BackColor:AppWorkspace;Border:Flat,1,ControlDarkDark,Both;}" & vbTab & _
                                    "GrandTotal{BackColor:RoyalBlue;ForeColor:White;Font:Microsoft Sans Serif, 9pt, style=Bold}" & vbTab & _
                                    "Subtotal0{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & _
                                    "Subtotal1{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & _
                                    "Subtotal2{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & _
                                    "Subtotal3{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & _
                                    "Subtotal4{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & _
                                    "Subtotal5{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & _
                                    "SousTot{Font:Microsoft Sans Serif, 9pt, style=Bold;BackColor:MediumVioletRed;}" & vbTab & _
                                    "TotalV{Font:Microsoft Sans Serif, 9pt, style=Bold;BackColor:MediumBlue;ForeColor:White;Border:Flat,1,ControlDark,Vertical;}" & vbTab & _
                                    "TotalH{Font:Microsoft Sans Serif, 9pt, style=Bold;BackColor:MediumBlue;ForeColor:White;Border:Flat,1,ControlDark,Both;DataType:System.Int32;}" & vbTab & _
                                    "TotalHDouble{Font:Microsoft Sans Serif, 9pt, style=Bold;BackColor:MediumBlue;ForeColor:White;Border:Flat,1,ControlDark,Both;Format:'c';DataType:System.Double;}" & vbTab & _
                                    "TotalHRetro{Font:Microsoft Sans Serif, 9pt, style=Bold;BackColor:Blue;ForeColor:White;Border:Flat,1,ControlDark,Both;DataType:System.Int32;}" & vbTab & _
                                    "TitresH{TextAlign:CenterCenter;Border:Flat,1,Control,Both;}" & vbTab & _
                                    "TitresV{TextAlign:LeftCenter;Border:Flat,1,ControlDark,Vertical;}" & vbTab & _
                                    "Disable{ForeColor:Gray;}" & vbTab
    ''' <summary>
    ''' This print set mirrors the display set with light backgrounds and dark text. It has 21
    ''' entries: there is no TotalHRetro, and GrandTotal sets no font.
    ''' </summary>
    Private Const OPT_DEFAULT_STYLE_PRINT As String = "Normal{Font:Microsoft Sans Serif, 9pt;BackColor:White;ForeColor:Black;Border:Flat,1,Control,Vertical;}" & vbTab & _
                                    "Fixed{Font:Microsoft Sans Serif, 9pt, style=Bold;BackColor:LightGray;ForeColor:Blue;Border:Flat,1,ControlDark,Both;}" & vbTab & _
                                    "Highlight{BackColor:LightGray;ForeColor:HighlightText;}" & vbTab & _
                                    "Focus{BackColor:White;ForeColor:Black;}" & vbTab & _
                                    "Search{BackColor:Highlight;ForeColor:HighlightText;}" & vbTab & _
                                    "Frozen{BackColor:Beige;}" & vbTab & _
                                    "EmptyArea{BackColor:AppWorkspace;Border:Flat,1,ControlDarkDark,Both;}" & vbTab & _
                                    "GrandTotal{BackColor:Black;ForeColor:White;}" & vbTab & _
                                    "Subtotal0{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & _
                                    "Subtotal1{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & _
                                    "Subtotal2{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & _
                                    "Subtotal3{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & _
                                    "Subtotal4{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & _
                                    "Subtotal5{BackColor:ControlDarkDark;ForeColor:White;}" & vbTab & _
                                    "SousTot{Font:Microsoft Sans Serif, 9pt, style=Bold;BackColor:LightGray;}" & vbTab & _
                                    "TotalV{Font:Microsoft Sans Serif, 9pt, style=Bold;BackColor:DarkGray;ForeColor:Black;Border:Flat,1,ControlDark,Vertical;}" & vbTab & _
                                    "TotalH{Font:Microsoft Sans Serif, 9pt, style=Bold;BackColor:DarkGray;ForeColor:Black;Border:Flat,1,ControlDark,Both;DataType:System.Int32;}" & vbTab & _
                                    "TotalHDouble{Font:Microsoft Sans Serif, 9pt, style=Bold;BackColor:DarkGray;ForeColor:Black;Border:Flat,1,ControlDark,Both;Format:'c';DataType:System.Double;}" & vbTab & _
                                    "TitresH{TextAlign:CenterCenter;Border:Flat,1,Control,Both;}" & vbTab & _
                                    "TitresV{TextAlign:LeftCenter;Border:Flat,1,ControlDark,Vertical;}" & vbTab & _
                                    "Disable{ForeColor:Gray;}" & vbTab

    Private Sub New()

    End Sub
#End Region

#Region "Récupérations Statiques"

    ''' <summary>
    ''' The command is built, executed and disposed inside the Using block, even if Exec throws.
    ''' </summary>
    Public Shared Function GetIdArtFromCode(ByVal code As String) As Long
        Using db As New cProcExec("GetIdFromEAN")
            ' The code goes in as an input parameter declared with size 15. The id comes back
            ' through the output parameter named idArt, which is seeded with a Long zero.
            db.AddParam("CodeEAN", code, 15, ParameterDirection.Input)
            db.AddParam("idArt", 0L, ParameterDirection.Output)
            db.Exec()
            ' The result is assigned to the function name, so the value is read before the Using
            ' block disposes db.
            GetIdArtFromCode = db.LngParamValue("idArt")
        End Using
    End Function

#End Region


#Region "DisplayStyle"

    Shared Property DisplayStyle() As String
        Get
            ' The exact text Default works as a marker. For example, a setting of Default returns
            ' the built-in display string, while any other text is returned unchanged.
            If My.Settings.CTLStyleDisplay = "Default" Then
                Return OPT_DEFAULT_STYLE_DISP
            Else
                Return My.Settings.CTLStyleDisplay
            End If
        End Get
        Set(ByVal Value As String)
            ' Assigning Nothing stores the full built-in string, not the marker, so later reads
            ' return that stored copy. Assigning the text Default stores the marker, so later
            ' reads return the constant.
            If Value Is Nothing Then
                My.Settings.CTLStyleDisplay = OPT_DEFAULT_STYLE_DISP
            Else
                My.Settings.CTLStyleDisplay = Value
            End If
            ' Settings are persisted on every assignment, so each change survives a restart
            ' without a separate save call.
            My.Settings.Save()
        End Set
    End Property

#End Region

#Region "PrintStyle"

    Shared Property PrintStyle() As String
        Get
            ' This is the same marker test as in DisplayStyle, but it is made against the print
            ' setting and returns the print constant.
            If My.Settings.CTLStylePrint = "Default" Then
                Return OPT_DEFAULT_STYLE_PRINT
            Else
                Return My.Settings.CTLStylePrint
            End If
        End Get
        Set(ByVal Value As String)
            ' Nothing stores the full print string, just as DisplayStyle does for its setting.
            If Value Is Nothing Then
                My.Settings.CTLStylePrint = OPT_DEFAULT_STYLE_PRINT
            Else
                My.Settings.CTLStylePrint = Value
            End If
            ' Every assignment saves the user settings right away, in the same way as the display
            ' setter.
            My.Settings.Save()
        End Set
    End Property

#End Region

End Class
