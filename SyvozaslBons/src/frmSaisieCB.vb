' Declares the state of a dialog form built on frmBaseDlg. It holds event-bound controls, among
' them a C1FlexGrid, labels, buttons, a check box and a rich text box, plus C1 data objects and
' plain fields for ids, a file name, flags, totals and a colis list. No logic runs here, and every
' field starts at its type default except _MargeRetro, which starts at 1.
Imports System.Drawing.Printing
Imports System.Transactions
Imports Syvoza.slBase
Imports Syvoza.slBase.BaseExcelConnector.eColumns
Imports Syvoza.slCommun
Imports Syvoza.slConnect
Imports Syvoza.slEtiq
Imports Syvoza.slStock
Imports Syvoza.slTools

Partial Public Class frmSaisieCB
    Inherits Syvoza.slBase.frmBaseDlg

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach to these controls through Handles clauses, so assigning
    ''' another control to one of these fields moves those handlers onto the new control.
    ''' </summary>
    Friend WithEvents lblModele As System.Windows.Forms.Label
    Friend WithEvents lblSCat As System.Windows.Forms.Label
    Friend WithEvents lblCat As System.Windows.Forms.Label
    Friend WithEvents lblSCatT As System.Windows.Forms.Label
    Friend WithEvents lblStock As System.Windows.Forms.Label
    Friend WithEvents lblTailT As System.Windows.Forms.Label
    Friend WithEvents lblCoulT As System.Windows.Forms.Label
    Friend WithEvents lblTail As System.Windows.Forms.Label
    Friend WithEvents lblCoul As System.Windows.Forms.Label
    Friend WithEvents lblModeleT As System.Windows.Forms.Label
    Friend WithEvents lblCatT As System.Windows.Forms.Label
    Friend WithEvents fgSaisie As C1.Win.C1FlexGrid.C1FlexGrid
    ''' <summary>
    ''' Protected Friend widens access, so derived forms can reach these labels and inputs as well
    ''' as code in this assembly.
    ''' </summary>
    Protected Friend WithEvents lblMagT As System.Windows.Forms.Label
    Protected Friend WithEvents lblMag As System.Windows.Forms.Label
    Protected Friend WithEvents lblFournT As System.Windows.Forms.Label
    Protected Friend WithEvents lblFourn As System.Windows.Forms.Label
    Friend WithEvents btFillBon As System.Windows.Forms.Button
    Private WithEvents dvFourn As C1.Data.C1DataView
    Private WithEvents DSFourn As C1.Data.C1DataSet
    Friend WithEvents lblFournArt As System.Windows.Forms.Label
    Friend WithEvents lblFournArtT As System.Windows.Forms.Label
    Friend WithEvents lblLongT As System.Windows.Forms.Label
    Friend WithEvents lblLong As System.Windows.Forms.Label
    Friend WithEvents lblStockDest As System.Windows.Forms.Label
    Friend WithEvents lblStockDestT As System.Windows.Forms.Label
    Friend WithEvents lblCritT As System.Windows.Forms.Label
    Friend WithEvents lblCrit As System.Windows.Forms.Label
    Friend WithEvents chkVarQtt As System.Windows.Forms.CheckBox
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btDelete As System.Windows.Forms.Button
    Friend WithEvents lblStockT As System.Windows.Forms.Label
    Friend WithEvents rtbError As System.Windows.Forms.RichTextBox
    Protected Friend WithEvents lblDate As System.Windows.Forms.Label
    Protected Friend WithEvents lblNum As System.Windows.Forms.Label
    Protected Friend WithEvents lblRemise As System.Windows.Forms.Label
    Protected Friend WithEvents tbRemise As C1.Win.C1Input.C1TextBox
    Protected Friend WithEvents tbNum As System.Windows.Forms.TextBox

#Region "Declarations"

    ''' <summary>
    ''' Protected, so derived forms can read or set the bon type.
    ''' </summary>
    Protected typeBL As TypeBonLivraison

    Private typeBonText As String
    Private currentIdArt As Long
    Private prArt As cProcExec
    Private prStockArt As cProcExec
    ''' <summary>
    ''' Starts False, like the other Boolean flags below, until code sets it.
    ''' </summary>
    Private readingFile As Boolean

    Private retroInfo As cRetroInfo

    Private _assistSaisieModel As cAssistSaisieModel

    Private _isDorsatecBLC As Boolean

    Private colisStyle As C1.Win.C1FlexGrid.CellStyle

    Private _IdMag As Int32
    Private _IdDest As Int32
    Private _CodeFileName As String

    Private _InitialTypeRetro As TypeRetro
    ''' <summary>
    ''' Set to 1 at construction, unlike the other numeric fields here, which start at 0.
    ''' </summary>
    Private _MargeRetro As Double = 1

    Private _AutoValidation As Boolean
    Private _UpdateStatA As Boolean
    Private _successfullySaved As Boolean

    ''' <summary>
    ''' The total is a Double while the quantity is a Decimal, so amounts summed here can carry
    ''' binary rounding that quantities do not.
    ''' </summary>
    Private _TotalBon As Double
    Private _QteBon As Decimal

    ''' <summary>
    ''' Last used idbon
    ''' </summary>
    Private _idBon As Integer

    Private _usingTempFile As Boolean
    ''' <summary>
    ''' Starts as Nothing and must be created before any item is added.
    ''' </summary>
    Private listColis As List(Of ListItem)

#End Region

End Class
