' Module-wide globals: the access-rights and dialog-options managers every frmBaseDlg uses, the
' main form that receives forwarded keys, the help file name that F1 needs, the default ribbon
' visual style and a delegate taking an integer level.
Imports System.Collections
Public Module defs


#Region "Gestion des droits"
    'Gestion des droits
    Public gAccessRights As New cAccessRightsMgr
#End Region

#Region "Fenetres"
    Public MyPoste As cBasePoste

    Public Const CstNewEAN As String = "NOUVEAU"
    Public gHelpFileName As String
    Public mainForm As System.Windows.Forms.Form

#End Region

    'Langage de l'application
    Public gInterfaceLanguage As InterfaceLanguage

    Public gDialogOptMgr As New cDialogOptMgr

    Public LastC1DS As String = ""
    Public LastC1SQLRequest As String = ""
    'Styled
    Public gVisualStyle As C1.Win.C1Ribbon.VisualStyle = C1.Win.C1Ribbon.VisualStyle.Custom

    Public gLstMagBloquesEnCommandeInterne As New ArrayList

    Public Delegate Sub LevelChanges(ByVal newLevel As Integer)

End Module
