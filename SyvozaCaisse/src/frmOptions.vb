' Declares the designer half of an options dialog: a form whose constructor builds its controls,
' whose Dispose releases the components container before the base class, and whose fields hold
' every control and helper component the dialog uses. The controls are spread over several C1
' docking tab pages and include check boxes, text boxes, radio button groups, three instances of
' the same printer-port user control, a colour dialog and a folder browser. A C1 data set and view
' sit beside a combo box as non-visual components. One private Boolean flag, false on every new
' instance, is the only state that is not a control.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmOptions
    Inherits Syvoza.slBase.frmBaseDlg

    ''' <summary>
    ''' All WithEvents fields below are Nothing by language default, so any code touching a control
    ''' must run after InitializeComponent returns.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False the call comes from finalization, where other managed objects
        ' must not be touched; the Nothing test covers a form whose container was never created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call sits outside the If so the base form releases its own resources on both
        ' the explicit and the finalizer path.
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these fields, and assigning a new object to one
    ''' moves those handlers to it; Friend makes each field reachable from anywhere in the assembly.
    ''' </summary>
    Friend WithEvents tbHeaderFacture4 As System.Windows.Forms.TextBox
    Friend WithEvents btFmtHeaderFacture3 As System.Windows.Forms.Button
    Friend WithEvents dtpExtendedOpt As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ChkUpdateImages As System.Windows.Forms.CheckBox
    Friend WithEvents chkCompleteUpdate As System.Windows.Forms.CheckBox
    Friend WithEvents chkUpdateData As System.Windows.Forms.CheckBox
    Friend WithEvents dtpInit As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents cbPoste As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblInit As System.Windows.Forms.Label
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btOK As System.Windows.Forms.Button
    ''' <summary>
    ''' The data set and the data view are separate components, so rows shown through the view
    ''' depend on the view being attached to this set.
    ''' </summary>
    Friend WithEvents DSPoste As C1.Data.C1DataSet
    Friend WithEvents dvPoste As C1.Data.C1DataView
    Friend WithEvents dtpAfficheur As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents chkUseDisplay As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents tbMsg1Line1 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents tbMsg1Line2 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents chkMsg1 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents chkMsg3 As System.Windows.Forms.CheckBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents tbMsg3Line2 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents tbMsg3Line1 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents chkMsg2 As System.Windows.Forms.CheckBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents tbMsg2Line2 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents tbMsg2Line1 As System.Windows.Forms.TextBox
    Friend WithEvents gbMeth As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Radio buttons exclude one another only among siblings in the same parent container, so
    ''' moving one of these to another group box breaks the one-choice behaviour.
    ''' </summary>
    Friend WithEvents rbAlterne As System.Windows.Forms.RadioButton
    Friend WithEvents rbTourne As System.Windows.Forms.RadioButton
    Friend WithEvents rbDefile As System.Windows.Forms.RadioButton
    Friend WithEvents chkDoubleAcompte As System.Windows.Forms.CheckBox
    Friend WithEvents gbEmail As System.Windows.Forms.GroupBox
    Friend WithEvents tbEmail As System.Windows.Forms.TextBox
    Friend WithEvents tbSMTP As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents chkPrintPreview As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' The same port control type is reused here and for the display and terminal fields, so a
    ''' change to that control affects all three settings.
    ''' </summary>
    Friend WithEvents ucTicketPrintPort As Syvoza.slCommun.ucPrinterPort
    Friend WithEvents gbSynchro As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents btBackColor As System.Windows.Forms.Button
    Friend WithEvents lblBackColor As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents rbFilterDoNotLoad As System.Windows.Forms.RadioButton
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents rbFilterLoadAll As System.Windows.Forms.RadioButton
    Friend WithEvents chkThermique As System.Windows.Forms.CheckBox
    Friend WithEvents chkForceASCII As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents ucDisplayPort As Syvoza.slCommun.ucPrinterPort
    Friend WithEvents chkInterfaceNoDescription As System.Windows.Forms.CheckBox
    Friend WithEvents chkUseCBTerminal As System.Windows.Forms.CheckBox
    Friend WithEvents UcCBTerminalPort As Syvoza.slCommun.ucPrinterPort
    Friend WithEvents chkUsePreformatedPaper As System.Windows.Forms.CheckBox
    Friend WithEvents cbPrinterList As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' These two radio buttons follow the same sibling rule, so they form one choice only while
    ''' they share a parent.
    ''' </summary>
    Friend WithEvents rbUSB As System.Windows.Forms.RadioButton
    Friend WithEvents rbSerie As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents pnlTPE As System.Windows.Forms.Panel
    Friend WithEvents chkNoOpenDrawer As System.Windows.Forms.CheckBox
    Friend WithEvents chkPrintRetroTicket As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutoPrintRecap As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Unlike the other text boxes, this field is a C1Input text box, so code reading it must use
    ''' that control's API rather than assume a plain TextBox.
    ''' </summary>
    Friend WithEvents tbLineFeed As C1.Win.C1Input.C1TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkPassage As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents tbPassageDir As System.Windows.Forms.TextBox
    Friend WithEvents btBrowsePassageDir As System.Windows.Forms.Button
    ''' <summary>
    ''' A modal dialog kept as a field, so one instance is reused across browse requests instead of
    ''' being built each time.
    ''' </summary>
    Friend WithEvents fbPassage As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents chkRemiseDetail As System.Windows.Forms.CheckBox
    Friend WithEvents chkVenteAssist As System.Windows.Forms.CheckBox
    Friend WithEvents btChangeTicketLineContent As System.Windows.Forms.Button
    Friend WithEvents lblTicketLineContent As System.Windows.Forms.Label
    Friend WithEvents lblFactureLineContent As System.Windows.Forms.Label
    Friend WithEvents btChangeFactureLineContent As System.Windows.Forms.Button

    ''' <summary>
    ''' Dim at class level declares a private instance field, so each new dialog starts with this
    ''' flag False.
    ''' </summary>
    Dim mustReboot As Boolean = False
End Class
