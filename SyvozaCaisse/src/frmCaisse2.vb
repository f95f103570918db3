' Declares the ribbon tabs, groups, buttons, separators and a grid for one partial part of a form
' built on frmMain, plus a private integer identifier. WithEvents lets event handlers in the
' class's other partial files attach to these controls through Handles clauses. Dispose releases
' the designer's component container before handing cleanup to the base form.
Imports System
Imports System.Diagnostics
Imports System.Windows.Forms
Imports System.Threading

Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Input
Imports C1.Win.C1Command
Imports C1.Win.C1Ribbon

Imports Syvoza.slTools
Imports Syvoza.slCommun
Imports Syvoza.slConfigMgr
Imports Syvoza.slBase
Imports Syvoza.slBaseGrid
Imports Syvoza.slConnect


<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCaisse2
    Inherits frmMain

    ''' <summary>
    ''' Container for designer-created components that need disposal. It stays Nothing when the
    ''' designer adds none, which is why Dispose checks it before use.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Every control field uses WithEvents, so handlers declared elsewhere with Handles bind to
    ''' whatever instance the field holds. Assigning a new instance detaches the old handlers and
    ''' attaches them to the new control.
    ''' </summary>
    Friend WithEvents mnuHelpWebSyvoza As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents mnuHelpMailSupport As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents RibbonSeparator15 As C1.Win.C1Ribbon.RibbonSeparator
    Friend WithEvents mnuHelpTrace As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents RibbonStyleMenu As C1.Win.C1Ribbon.RibbonMenu
    Friend WithEvents ribbonToggleGroup2 As C1.Win.C1Ribbon.RibbonToggleGroup
    Friend WithEvents Office2007BlueStyleButton As C1.Win.C1Ribbon.RibbonToggleButton
    Friend WithEvents Office2007SilverStyleButton As C1.Win.C1Ribbon.RibbonToggleButton
    Friend WithEvents Office2007BlackStyleButton As C1.Win.C1Ribbon.RibbonToggleButton
    Friend WithEvents rbTabGestion As C1.Win.C1Ribbon.RibbonTab
    Friend WithEvents rbGrpEtiq As C1.Win.C1Ribbon.RibbonGroup
    Friend WithEvents mnuEtiqSelectModel As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents RibbonSeparator9 As C1.Win.C1Ribbon.RibbonSeparator
    Friend WithEvents mnuEtiqList As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents mnuEtiqPrint As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents rbGrpFidel As C1.Win.C1Ribbon.RibbonGroup
    Friend WithEvents mnuRechFidel As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents mnuCreateFidel As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents rbGrpMessage As C1.Win.C1Ribbon.RibbonGroup
    Friend WithEvents rbGrpVendeurs As C1.Win.C1Ribbon.RibbonGroup
    Friend WithEvents mnuOptPointeuse As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents RibbonSeparator10 As C1.Win.C1Ribbon.RibbonSeparator
    Friend WithEvents mnuOptExt As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents RibbonGroup1 As C1.Win.C1Ribbon.RibbonGroup
    Friend WithEvents mnuConsultOp As C1.Win.C1Ribbon.RibbonButton
    ''' <summary>
    ''' This is the only grid among these fields. The rest are ribbon items that live inside the
    ''' tabs and groups declared around them.
    ''' </summary>
    Friend WithEvents fgPointeuse As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents mnuOptVendeurs As C1.Win.C1Ribbon.RibbonButton

    ''' <summary>
    ''' The fields from here to the end of the list belong to a second ribbon tab, with its own
    ''' groups, buttons and separators.
    ''' </summary>
    Friend WithEvents rbTabInterne As C1.Win.C1Ribbon.RibbonTab
    Friend WithEvents rbGrpInterneCommande As C1.Win.C1Ribbon.RibbonGroup
    Friend WithEvents cmd_SaisieCommandeRetroManuel As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents cmd_SaisieCommandeRetroCB As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents RibbonSeparator12 As C1.Win.C1Ribbon.RibbonSeparator
    Friend WithEvents cmd_ConsBCInterne As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents rbGrpLivraisonsInternes As C1.Win.C1Ribbon.RibbonGroup
    Friend WithEvents mnuStockRetro As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents RibbonSeparator6 As C1.Win.C1Ribbon.RibbonSeparator
    Friend WithEvents mnuSaisieBL_Retro As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents RibbonSeparator7 As C1.Win.C1Ribbon.RibbonSeparator
    Friend WithEvents mnuConsultBLI As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents RibbonGroup11 As C1.Win.C1Ribbon.RibbonGroup
    Friend WithEvents mnuConsultOp1 As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents cmd_SaisieRetroBCI As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents mnuEtiqOpt As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents RibbonSeparator13 As C1.Win.C1Ribbon.RibbonSeparator
    Friend WithEvents RibbonSeparator17 As C1.Win.C1Ribbon.RibbonSeparator
    Friend WithEvents mnuConsultServices As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents mnuOptTeamViewer As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents mnuClotureServiceHC As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents mnuCaisseCompteurPassage As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents mnuCaisseArticlesVendus As C1.Win.C1Ribbon.RibbonButton

#Region "Member declarations"
    ''' <summary>
    ''' Because it is private, only members of this class, across all its partial files, can read or
    ''' set it. Like any Integer, it holds 0 until assigned.
    ''' </summary>
    Private idCaisse As Integer
#End Region

    ''' <summary>
    ''' The attribute makes the debugger step over this method when Just My Code is enabled.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed members such as the container are released only when disposing is True. When it
        ' is False, they are left untouched.
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' This call runs whether disposing is True or False, so frmMain and Form always release
        ' their own resources after this class's.
        MyBase.Dispose(disposing)
    End Sub

End Class
