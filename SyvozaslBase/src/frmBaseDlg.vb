' Base for the program's ribbon-styled dialogs, tying each form to shared access rights,
' remembered geometry and help. ShowDialog checks the required level and access once before
' showing. Load restores the saved position, lets subclasses load options through
' LoadDialogOptions and applies the global visual style. Closed saves geometry and calls
' SaveDialogOptions through CloseForm, and Disposed can restore the user's previous level. F1
' opens help and other keys go to the main form.
Option Explicit On 
Option Strict On
Imports Syvoza.slTools
Imports System.Drawing
''' <summary>
''' Classe de base pour les formulaires defini dans l'application
''' </summary>
''' <remarks></remarks>
Partial Public Class frmBaseDlg
    Inherits C1.Win.C1Ribbon.C1RibbonForm
#Region "Declaration des membres"
#End Region

#Region "Declaration des proprietes"

    ''' <summary>
    ''' While this and RequiredAccess keep their None/Aucun defaults, ShowDialog performs no rights
    ''' check and Disposed never changes the level.
    ''' </summary>
    Private _RequiredLevel As AccessLevel = AccessLevel.None
    ''' <summary>
    ''' Niveau d'accés requis pour exécuter la dlg
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Description("Niveau d'accés requis pour l'accès à la boite de dialogue"), _
    System.ComponentModel.Category("Syvoza"), _
    System.ComponentModel.Browsable(True)> _
Protected Property RequiredLevel() As AccessLevel
        Get
            Return _RequiredLevel
        End Get
        Set(ByVal value As AccessLevel)
            _RequiredLevel = value
        End Set
    End Property
    Private _RequiredAccess As UserAccess = UserAccess.Aucun
    ''' <summary>
    ''' Type d'accès requis pour exécuter la dlg
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Description("Type d'access requis pour l'accès à la boite de dialogue"), _
System.ComponentModel.Browsable(True), _
System.ComponentModel.Category("Syvoza")> _
Protected Property RequiredAccess() As UserAccess
        Get
            Return _RequiredAccess
        End Get
        Set(ByVal value As UserAccess)
            _RequiredAccess = value
        End Set
    End Property
    Private _RevertToOldLevel As Boolean
    ''' <summary>
    ''' Indique si le niveau doit revenir au niveau précédent à la sortie
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Description("Retour au niveau utilisateur précédent à la sortie"), _
System.ComponentModel.Category("Syvoza"), _
System.ComponentModel.Browsable(True)> _
Protected Property RevertToOldLevel() As Boolean
        Get
            Return _RevertToOldLevel
        End Get
        Set(ByVal value As Boolean)
            _RevertToOldLevel = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to True; when False the form opens in Normal state and its geometry is not saved on
    ''' close.
    ''' </summary>
    Private _KeepDialogPosition As Boolean = True
    ''' <summary>
    ''' Conservation de la position de la fenetre
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.Description("Conservation de la position de la fenêtre"), _
    System.ComponentModel.Category("Syvoza")> _
    Public Overridable Property KeepDialogPosition() As Boolean
        Get
            Return _KeepDialogPosition
        End Get
        Set(ByVal value As Boolean)
            _KeepDialogPosition = value
        End Set
    End Property
    Private _HelpIndex As HelpPage = HelpPage.Aucun
    ''' <summary>
    ''' Indique le numéro du topic d'aide dans le fichier associé
    ''' Par defaut pas de topic associé
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Description("Index dans le fichier d'aide"), _
    System.ComponentModel.Category("Syvoza"), _
    System.ComponentModel.Browsable(True)> _
    Public Overridable Property HelpIndex() As HelpPage
        Get
            Return _HelpIndex
        End Get
        Set(ByVal value As HelpPage)
            _HelpIndex = value
        End Set
    End Property
#End Region

#Region "Declaration des évènements"
#End Region

#Region "Implémentation des constructeurs"

    Public Sub New()
        MyBase.New()
        ' Cet appel est requis par le concepteur de formulaire.
        InitializeComponent()
        ' This is a Shared setting, so creating any dialog turns off cross-thread checking for
        ' every control in the process.
        System.Windows.Forms.Control.CheckForIllegalCrossThreadCalls = False

    End Sub
    Private hasIcon As Boolean
    ''' <summary>
    ''' Marks the icon as set so ShowDialog keeps it instead of applying the default one.
    ''' </summary>
    Protected Sub SetIcon(ByVal img As Bitmap)
        hasIcon = True
        Me.Icon = cTools.GetIcon(img)
    End Sub
#End Region

#Region "Implémentation des Méthodes"

    ''' <summary>
    ''' Declared Overloads rather than Overrides, so the rights check runs only when ShowDialog is
    ''' called through a frmBaseDlg-typed reference. A refusal returns Abort without showing, and
    ''' once rights pass, rightsChecked skips the check on later calls. The tooltip title takes the
    ''' caption as it stands at this point.
    ''' </summary>
    Public Overloads Function ShowDialog() As System.Windows.Forms.DialogResult

        If RequiredAccess <> UserAccess.Aucun OrElse RequiredLevel <> AccessLevel.None Then
            If Not rightsChecked Then
                If Not CheckRights() Then
                    Return System.Windows.Forms.DialogResult.Abort
                End If
            End If
        End If
        If hasIcon = False Then
            Me.Icon = cTools.GetIcon(My.Resources.Syvoza_corners_16)
        End If
        tTip.ToolTipTitle = Me.Text
        Return MyBase.ShowDialog()
    End Function

    ''' <summary>
    ''' Geometry is restored before LoadDialogOptions so subclasses see the final bounds; the visual
    ''' style is applied even when the options manager is absent.
    ''' </summary>
    Private Sub frmBaseDlg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not Me.DesignMode Then
            If defs.gDialogOptMgr IsNot Nothing Then
                'Récupère les données de configuration de la fenetre (position, taille)
                LoadDialogState()
                'Récupère les données de configuration (méthode virtuelle)
                LoadDialogOptions()
            End If
            SetVisualStyle()
        End If
    End Sub

    Protected Overridable Sub SetVisualStyle()
        Me.VisualStyle = defs.gVisualStyle
        Me.BackColor = Utils.GetBackColor
    End Sub
    ''' <summary>
    ''' When no control has focus yet, selection steps forward from the first child and back again
    ''' to place focus on a selectable control; a form without children raises an error that the
    ''' Catch absorbs.
    ''' </summary>
    Protected Sub LoadDialogState()
        If _KeepDialogPosition Then
            defs.gDialogOptMgr.LoadDlgState(Me)
        Else
            Me.WindowState = FormWindowState.Normal
        End If
        'Set initial focus when activating the form: select first control
        If Me.ActiveControl Is Nothing Then
            Try
                Me.SelectNextControl(Me.Controls(0), True, True, True, False)
                Me.SelectNextControl(Me.ActiveControl, False, True, True, False)
            Catch ex As Exception
                '	 Cas ou le focus ne peut etre placer sur aucun contrôle
            End Try
        End If
    End Sub

    Protected Sub SaveDialogState()
        defs.gDialogOptMgr.SaveDlgState(Me)
    End Sub
    Dim oldLevel As AccessLevel
    Private rightsChecked As Boolean
    ''' <summary>
    ''' Records the current level for a later revert and marks the rights as checked, but for a
    ''' refusal after the prompt, so that a later ShowDialog asks again. With noMessage the level
    ''' is never changed and no message appears; the result only reports whether access is held.
    ''' </summary>
    Protected Function CheckRights(Optional ByVal noMessage As Boolean = False) As Boolean
        oldLevel = gAccessRights.GetLevel
        rightsChecked = True
        Dim ret As Boolean = True
        ' Example: with noMessage True, a missing level but held access gives False without any
        ' prompt; with noMessage False, ChangeLevel is asked for the required level and a failure
        ' ends the check at once.
        If gAccessRights.HasLevel(RequiredLevel) = False Then
            If noMessage Then
                ret = False
            Else
                If gAccessRights.ChangeLevel(RequiredLevel) = False Then
                    SyvozaMessage.Show("Droits d'accès insuffisants!", "Erreur d'accès", SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
                    If RevertToOldLevel Then gAccessRights.ChangeLevel(oldLevel)
                    rightsChecked = False
                    Return False
                End If
            End If
        End If
        If RequiredAccess <> UserAccess.Aucun Then
            If gAccessRights.HasAccess(RequiredAccess) = False Then
                If noMessage Then
                    ret = False
                Else
                    ' Asks for a level change without a target level, then tests access again;
                    ' passing returns True immediately.
                    gAccessRights.ChangeLevel()
                    If gAccessRights.HasAccess(RequiredAccess) = False Then
                        SyvozaMessage.Show("Droits d'accès insuffisants!", "Erreur d'accès", SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
                        If RevertToOldLevel Then gAccessRights.ChangeLevel(oldLevel)
                        rightsChecked = False
                        Return False
                    Else
                        Return True
                    End If
                End If
            End If
        End If
        Return ret
    End Function
    Dim disabledCtrlList As New ArrayList
    ''' <summary>
    ''' Only direct children of the form are visited, so nested controls are untouched. Exclusions
    ''' match by reference, and only controls that were enabled are recorded, so EnableControls
    ''' never enables one that was already disabled.
    ''' </summary>
    Protected Sub DisableControls(ByVal ParamArray excluded() As Object)
        Dim ctl As System.Windows.Forms.Control
        For Each ctl In Me.Controls
            If Array.IndexOf(excluded, ctl) < 0 AndAlso ctl.Enabled = True Then
                ctl.Enabled = False
                disabledCtrlList.Add(ctl)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Re-enables exactly the controls DisableControls recorded and empties the list, so a second
    ''' call does nothing.
    ''' </summary>
    Protected Sub EnableControls()
        Dim ctl As System.Windows.Forms.Control
        For Each ctl In disabledCtrlList
            ctl.Enabled = True
        Next
        disabledCtrlList.Clear()
    End Sub

    Protected Overridable Sub LoadDialogOptions()

    End Sub

    Protected Overridable Sub SaveDialogOptions()

    End Sub
    ''' <summary>
    ''' Updates the in-memory records only; writing them to the configuration is left to
    ''' cDialogOptMgr.SaveOptions.
    ''' </summary>
    Protected Overridable Sub CloseForm()
        If defs.gDialogOptMgr IsNot Nothing Then
            If _KeepDialogPosition Then SaveDialogState()
            SaveDialogOptions()
        End If
    End Sub

    Private Sub frmBaseDlg_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        CloseForm()
    End Sub

    ' Under Mono a modal form closes before its buttons' Click handlers have run: cModalClose.
    Private ReadOnly modalClose As New cModalClose(Me)
    ''' <summary>
    ''' Shadows hides the base property, so reads and writes through a Form-typed reference do not
    ''' go through modalClose.
    ''' </summary>
    Public Shadows Property DialogResult() As System.Windows.Forms.DialogResult
        Get
            Return modalClose.DialogResult
        End Get
        Set(ByVal value As System.Windows.Forms.DialogResult)
            modalClose.DialogResult = value
        End Set
    End Property
    ''' <summary>
    ''' The base handler, and with it the Closing event, runs only when modalClose.Closing returns
    ''' True.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        If modalClose.Closing(e) Then MyBase.OnClosing(e)
    End Sub
    ''' <summary>
    ''' FormClosing is not raised while modalClose reports a pending close.
    ''' </summary>
    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
        If Not modalClose.Pending Then MyBase.OnFormClosing(e)
    End Sub
    ''' <summary>
    ''' Called on the main form for keys a dialog does not handle itself; True marks the key as
    ''' handled, and the base returns False.
    ''' </summary>
    Public Overridable Function HandleApplicationKey(ByVal key As System.Windows.Forms.Keys, ByVal modifier As System.Windows.Forms.Keys) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' F1 opens help only when a help file name is set. Other keys go to the main form; if that
    ''' form is not a frmBaseDlg, the cast fails and the empty Catch drops the key.
    ''' </summary>
    Private Sub frmBaseDlg_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.F1 AndAlso Not gHelpFileName Is Nothing Then
            DisplayHelp()
            e.Handled = True
        Else
            Try
                If mainForm IsNot Nothing AndAlso CType(mainForm, frmBaseDlg).HandleApplicationKey(e.KeyCode, e.Modifiers) Then
                    e.Handled = True
                End If
            Catch
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Uses the topic of HelpIndex when one is set, else the help file's table of contents.
    ''' </summary>
    Protected Overridable Sub DisplayHelp()
        If _HelpIndex <> HelpPage.Aucun Then
            LaunchHelp(_HelpIndex)
        Else
            System.Windows.Forms.Help.ShowHelp(Me, gHelpFileName, System.Windows.Forms.HelpNavigator.TableOfContents)
        End If
    End Sub
    Protected Overridable Sub LaunchHelp(ByVal index As HelpPage)
        ' CStr on the enum gives its numeric value, which serves as the topic ID.
        System.Windows.Forms.Help.ShowHelp(Me, gHelpFileName, System.Windows.Forms.HelpNavigator.TopicId, CStr(index))
    End Sub

    ''' <summary>
    ''' oldLevel is recorded by CheckRights, so the revert restores the level held before the rights
    ''' check.
    ''' </summary>
    Private Sub frmBaseDlg_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        If RequiredAccess <> UserAccess.Aucun OrElse RequiredLevel <> AccessLevel.None Then
            If RevertToOldLevel Then gAccessRights.ChangeLevel(oldLevel)
        End If

    End Sub
#End Region
End Class
