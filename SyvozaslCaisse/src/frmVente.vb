' Declares the controls and the state fields of the sales dialog frmVente, a partial class marked
' DesignerGenerated that inherits frmBaseDlg. The controls include payment amount inputs,
' payment-type radio buttons, discount and total fields, a numeric pad, and buttons for sale and
' payment actions. The private fields carry the state of the current ticket, payment, discount and
' voucher handling. Every member of frmVente can read and change these fields, so that state is
' shared by all the form's methods. Shared and constant members fix the c:\slairtag file locations
' and decide once whether that exchange is active.
Imports System.Data.SqlClient
Imports Syvoza.slBase
Imports Syvoza.slCommun
Imports Syvoza.slTools
Imports Syvoza.slFidele
Imports C1.Win.C1Input
Imports System.ComponentModel
Imports System.IO
Imports Syvoza.slConnect
Imports slPrint
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Sizer
Imports System.Threading
Imports Syvoza.slStock
Imports Syvoza.slBaseGrid
Imports C1.C1Report

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmVente
    Inherits slBase.frmBaseDlg

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods bind to these controls' events through Handles clauses. Assigning a
    ''' different control to one of these fields moves those handlers onto the new instance.
    ''' </summary>
    Friend WithEvents C1Sizer1 As C1.Win.C1Sizer.C1Sizer
    Friend WithEvents lblImageError As System.Windows.Forms.Label
    Friend WithEvents pbImage As Syvoza.slCommun.ucImage
    Friend WithEvents gbReglementChange As System.Windows.Forms.GroupBox
    Friend WithEvents rbCC As System.Windows.Forms.RadioButton
    Friend WithEvents rbChq As System.Windows.Forms.RadioButton
    Friend WithEvents rbEsp As System.Windows.Forms.RadioButton
    Friend WithEvents lblInfoClient As System.Windows.Forms.Label
    Friend WithEvents gbReglement As System.Windows.Forms.GroupBox
    Friend WithEvents lblReglAvAc As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tbReglAvAc As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents tbReglCC As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents tbReglChq As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents tbReglEsp As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents lblReglEsp As System.Windows.Forms.Label
    Friend WithEvents rtbArtInfo As System.Windows.Forms.RichTextBox
    Friend WithEvents gbRendu As System.Windows.Forms.GroupBox
    Friend WithEvents neARendre As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents neVerse As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents lblVerse As System.Windows.Forms.Label
    Friend WithEvents lblARendre As System.Windows.Forms.Label
    Friend WithEvents gbRemise As System.Windows.Forms.GroupBox
    Friend WithEvents pnFidelite As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblRemiseP As System.Windows.Forms.Label
    Friend WithEvents tbRemise As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents tbPrixVente As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents pnBottom As System.Windows.Forms.Panel
    Friend WithEvents pnButtonsVente As System.Windows.Forms.Panel
    Friend WithEvents btFidel As System.Windows.Forms.Button
    Friend WithEvents btArtHorsStocks As System.Windows.Forms.Button
    Friend WithEvents btLoad As System.Windows.Forms.Button
    Friend WithEvents btQuantite As System.Windows.Forms.Button
    Friend WithEvents btStockArticle As System.Windows.Forms.Button
    Friend WithEvents btRetour As System.Windows.Forms.Button
    Friend WithEvents btRemise As System.Windows.Forms.Button
    Friend WithEvents btDeleteLine As System.Windows.Forms.Button
    Friend WithEvents btReglement As System.Windows.Forms.Button
    Friend WithEvents pnReglVente As System.Windows.Forms.Panel
    Friend WithEvents btObs2 As System.Windows.Forms.Button
    Friend WithEvents btTicketCadeau As System.Windows.Forms.Button
    Friend WithEvents btValidate As System.Windows.Forms.Button
    Friend WithEvents btFacture As System.Windows.Forms.Button
    Friend WithEvents btDetaxe As System.Windows.Forms.Button
    Friend WithEvents btRetourReglement As System.Windows.Forms.Button
    Friend WithEvents lblTot As System.Windows.Forms.Label
    Friend WithEvents tbTotal As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents lblReglLib As System.Windows.Forms.Label
    Friend WithEvents szBasVente As C1.Win.C1Sizer.C1Sizer
    Friend WithEvents szBasRegl As C1.Win.C1Sizer.C1Sizer
    Friend WithEvents UcVenteAssist1 As ucVenteAssist
    Friend WithEvents lblTNbrArt As System.Windows.Forms.Label
    Friend WithEvents lblNbrArt As System.Windows.Forms.Label
    Friend WithEvents lblTReglCompose As System.Windows.Forms.Label
    Friend WithEvents lblReglCompose As C1.Win.C1Input.C1Label
    Friend WithEvents tbRemiseFidelite As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents btObs1 As System.Windows.Forms.Button
    Friend WithEvents btExpressOrder As System.Windows.Forms.Button
    Friend WithEvents UcNumpad1 As ucNumpad
    Friend WithEvents btBonsAchat As System.Windows.Forms.Button
    Friend WithEvents lblBonAchat As System.Windows.Forms.Label
    Friend WithEvents pbBonAchat As System.Windows.Forms.PictureBox
    Friend WithEvents rtbError As System.Windows.Forms.Label
    Friend WithEvents lblBonAchatAuto As System.Windows.Forms.Label

    ''' <summary>
    ''' IdTicket is Public, so code outside the form can read or set it; like any Integer field it
    ''' starts at 0.
    ''' </summary>
    Public IdTicket As Integer

    ''' <summary>
    ''' These six discount codes run from -5 to 0 and are all distinct. An Integer field that has
    ''' not been assigned holds 0, which already equals REMISE_DIVERS, so it cannot be told apart
    ''' from an explicit "divers" choice.
    ''' </summary>
    Private Const ERREUR_REMISE As Integer = -5
    Private Const PAS_DE_REMISE As Integer = -4
    Private Const REMISE_GLOBALE As Integer = -3
    Private Const REMISE_SOLDE As Integer = -2
    Private Const REMISE_FIDELITE As Integer = -1
    Private Const REMISE_DIVERS As Integer = 0
    Private c_strARendre As String
    Private c_strVerse As String
    Private idCaisse As Integer
    ''' <summary>
    ''' Starts at 0 until it is assigned.
    ''' </summary>
    Private arrondi As Integer
    Private modeVente As Boolean
    Private prArt As cProcExec

    Private imageMap As Hashtable
    Private vendeurId As Integer
    Private vendeurStr As String
    Private colVente As colDef
    Private loadingFile As Boolean
    Private currentIdArt As Long
    Private isSpecialCurrentIdArt As Boolean
    Private currentIdArtCrits As List(Of ECaisse.Critere)
    ''' <summary>
    ''' Like any Integer field, this starts at 0, which matches REMISE_DIVERS until a value is
    ''' assigned.
    ''' </summary>
    Private typeRemise As Integer
    Private typeRemiseStr As String
    Private typeRegl As TypeRegl
    Private montantVerseEuro As Double
    Private montantTotalDevise As Double
    Private nomClient As String
    Private entete As String
    Private idDevis As Integer
    Private obsAvoir As String
    Private frmRegl As frmReglComp
    Private observations As String
    ''' <summary>
    ''' A DateTime field that is never assigned holds DateTime.MinValue, not the current time.
    ''' </summary>
    Private dateTicket As DateTime
    Private totQte As Double
    Private numTicket As Integer
    Private changingTicket As Boolean
    ''' <summary>
    ''' Both lists are untyped ArrayLists, so each element read from them must be cast to its real
    ''' type by the code that uses it.
    ''' </summary>
    Private initialTicketArtQte As ArrayList
    Private initialTicketArtPrice As ArrayList
    Private articleListHasChanged As Boolean
    Private initialTypeRegl As TypeRegl
    Private initialDateRegl As String
    Private isSoldePrivee As Boolean
    ''' <summary>
    ''' This list starts as Nothing, like every reference field here. It must be created before any
    ''' Add call, or the call throws a NullReferenceException.
    ''' </summary>
    Private lstIdBonAchat As List(Of Integer)

    Private _assistSaisieModel As slStock.cAssistSaisieModel

    Private idVenteDifferee As Integer
    Private codeBAcompte As Long
    Private codeBCarteCadeau As Long
    Private montantAcompteCarteCadeau As Double
    Private obsAcompteCarteCadeau As String
    Private dateValiditeAvCadeau As DateTime
    Private NomReglement As String
    Private numAvReglComp As Integer
    Private numAvAc As Integer
    Private vtSaveFile As String
    Private swVente As StreamWriter
    Private isBelgique As Boolean
    Private remiseBelge As Double
    Protected fidelMgr As cFidelMgr
    Private artListFidel As SortedList
    Private ancienTypeRemise As Integer
    Private ancienTypeRemiseStr As String

    Private theDisplay As cAfficheur

    ''' <summary>
    ''' These two flags are Friend, so any code in the same assembly can set them, not only this
    ''' form.
    ''' </summary>
    Friend ShouldSaveEmpreinteCaisse As Boolean
    Friend ShouldSaveEmpreinteTicket As Boolean

    Private _sendSMS As Boolean

    Private tr As CBaseTrace
    Private exitApplicationOnClose As Boolean
    Private maxRemise As cMaxRemise
    Private ventesHC As cVenteFileReader
    Private printEtiqRetour As Boolean
    Private isValidating As Boolean
    Private totalHasFocus As Boolean
    Private ticketCadeau As Boolean

    Protected detaxe As Boolean
    Protected defaultSelectedCol As Integer

    ''' <summary>
    ''' This Shared initializer runs once, when the class's shared fields are first set up. The flag
    ''' is True only when the c:\slairtag folder exists and ECHANGE_FID is exactly "1". AndAlso
    ''' skips reading the variable when the folder is missing. Changes to the folder or the variable
    ''' after that point do not change the flag.
    ''' </summary>
    Private Shared _airtag As Boolean = My.Computer.FileSystem.DirectoryExists("c:\slairtag") AndAlso (Environment.GetEnvironmentVariable("ECHANGE_FID") = "1")
    ''' <summary>
    ''' These three Public constants can be used by other classes. The compiler copies Const values
    ''' into each place that uses them, so changing one requires recompiling those users.
    ''' </summary>
    Public Const kModeReglChequeAirtag As String = "CARTE_CADEAU_AIRTAG"
    Public Const kAirtagResultFile As String = "c:\slairtag\resultvt.txt"
    Public Const kAirtagPanierFile As String = "c:\slairtag\panier.txt"
    ''' <summary>
    ''' Every file path here is absolute and sits under the same c:\slairtag folder whose presence
    ''' the _airtag check tests.
    ''' </summary>
    Private Const kAirtagRemiseFile As String = "c:\slairtag\remise.txt"
    Private Const kAirtagAnnulationRepriseVente As String = "c:\slairtag\modif_vente_passee.txt"
    Private Const kAirtagDebitCarteCadeauFile As String = "c:\slairtag\debit_carte_cadeau.txt"
    Private Const kAirtagAnnulationCarteCadeauFile As String = "c:\slairtag\annulation_carte_cadeau.txt"
    Private Const kAirtagAttenteCarteCadeauFile As String = "c:\slairtag\attente_carte_cadeau.txt"

    Private _canProcessDetaxe As Boolean

    ''' <summary>
    ''' Starts as Nothing, so it must be created before any element is added.
    ''' </summary>
    Private lstBonsAchat As List(Of BonAchat)
    ''' <summary>
    ''' The keys are Doubles and are compared by exact equality. For example, a computed 0.1 + 0.2
    ''' does not find a key stored as 0.3.
    ''' </summary>
    Private caisseArtRule As Dictionary(Of Double, Double)
    Private bonAchatAuto As cBonAchatAuto
    Private pasDeRenduSurBonAchat As Boolean
    ''' <summary>
    ''' A System.Windows.Forms.Timer raises Tick on the UI thread, so its handler can touch the
    ''' form's controls directly. While that handler runs, no other UI message is processed.
    ''' </summary>
    Friend WithEvents _displayTimer As System.Windows.Forms.Timer
End Class
