Imports System
Public Class ucModeRetrocession

    Public Enum ModeUtilisationRetro
        None = 0            'Rien n'est initialisé, aucune valeur n'est positionnée
        Configuration = 1   'Initialisation pour la configuration client
        SaisieBon = 2       'Initialisation pour la saisie des bons de vente
        AppliquéAuCommercial = SaisieBon
        MODE_REASSORT = SaisieBon
    End Enum

    Private tr As slTools.CBaseTrace = slTools.CBaseTrace.GetTracePtr()

    'événement lorsque le type de rétro à été modifié
    Public Event TypeRetroChanged As EventHandler(Of EventArgs)

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

    End Sub

#Region "Propriétés du controle"

    'Cette propriété pilote le mode de présentation
    Dim _ModeUtilisation As ModeUtilisationRetro
    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.Category("Syvoza"), _
    System.ComponentModel.Description("Mode de présentation de la liste des modes disponibles")> _
    Public Property ModeUtilisation() As ModeUtilisationRetro
        Get
            Return _ModeUtilisation
        End Get
        Set(ByVal value As ModeUtilisationRetro)
            _ModeUtilisation = value
            ' Configuration is compact and hides the margin. Every other mode, None included,
            ' shows it at a height of 50. Set this before InitializeControl: ChangeTypeRetro later
            ' hides the margin unless tMargeSurCoutVente is selected, and setting this property
            ' afterwards would show it again regardless.
            If _ModeUtilisation = ModeUtilisationRetro.Configuration Then
                'Compact
                Me.Height = Me.cbTypeRetro.Height
                Me.lblMarge.Visible = False
                Me.tbMarge.Visible = False
            Else
                'étendu
                Me.Height = 50
                Me.lblMarge.Visible = True
                Me.tbMarge.Visible = True
            End If
        End Set
    End Property

    'propriété utilisée pour positionner le type de retro affiché
    <System.ComponentModel.Category("Syvoza"), _
    System.ComponentModel.Description("Type de rétrocession sélectionné"), _
    System.ComponentModel.Browsable(True)> _
    Public Property SelectedTypeRetro() As Syvoza.slBase.TypeRetro
        Get
            ' With an empty list the enum's zero value comes back, the same as a member valued 0.
            If Me.cbTypeRetro.Items.Count = 0 Then Return Nothing
            Return CType(Me.cbTypeRetro.SelectedValue, Syvoza.slBase.TypeRetro)
        End Get
        Set(ByVal value As Syvoza.slBase.TypeRetro)
            If Me.cbTypeRetro.Items.Count = 0 Then Exit Property
            ' ValueMember holds the Integer ID, so the enum is converted before matching.
            Me.cbTypeRetro.SelectedValue = CInt(value)
        End Set
    End Property
#End Region

#Region "Méthodes du controle"

    Public Sub InitializeControl(ByVal type As Syvoza.slBase.DestType)

        tr.TraceFunctionEntry()
        ' Only these two recipient types are supported. Any other throws before the list is built.
        If type <> slBase.DestType.CCPeriode AndAlso type <> slBase.DestType.cltCpt Then Throw New slTools.cTools.SyvozaException("Type de destinataire non supporté par ce controle: " & type)
        tr.TraceVar("ModeUtilisation", ModeUtilisation)

        Dim i As Integer
        Dim source As New ArrayList

        ' With None, nothing is added or bound and the combo stays empty.
        Select Case Me.ModeUtilisation
            Case ucModeRetrocession.ModeUtilisationRetro.Configuration
                ' Configuration offers neither the margin mode nor tPR6.
                With source
                    'cas particulier source avec : Nc=0
                    .Add(New slTools.cListItem(My.Resources.TxtClassiquePADeLExpediteur, CInt(slBase.TypeRetro.tTextInside)))
                    'cas particulier source avec : Nc=2
                    If type = slBase.DestType.cltCpt Then
                        .Add(New slTools.cListItem(My.Resources.TxtSansModifDuPAMDuDestinataire, CInt(slBase.TypeRetro.tTextNoEdit)))
                    End If

                    'cas Nc = 4 à 8, prix de revente
                    If gGlobalOptions.CanUsePR Then
                        For i = 1 To 5
                            ' Levels 1 to 5 map to consecutive values from tPR1: i = 3 gives
                            ' CInt(tPR1) + 2.
                            .Add(New slTools.cListItem(String.Format(My.Resources.FormatingPrixDeRevente01, i, gPrixReventeMgr.FormuleRevente(i)(True)), CInt(slBase.TypeRetro.tPR1) + i - 1))
                        Next
                    End If
                End With

                With cbTypeRetro
                    .DisplayMember = "Value"
                    .ValueMember = "ID"
                    ' The members are set before DataSource so binding uses ID. Binding can raise
                    ' SelectedIndexChanged and so TypeRetroChanged.
                    .DataSource = source
                End With

            Case ucModeRetrocession.ModeUtilisationRetro.SaisieBon

                With source
                    'cas particulier source avec : Nc=0
                    .Add(New slTools.cListItem(My.Resources.TxtClassiquePADeLExpediteur, CInt(slBase.TypeRetro.tTextInside)))
                    'cas particulier source avec : Nc=1
                    .Add(New slTools.cListItem(My.Resources.TxtAvecMargeSurLePADeLExpediteur, CInt(slBase.TypeRetro.tMargeSurCoutVente)))
                    'cas particulier source avec : Nc=2
                    If type = slBase.DestType.cltCpt Then
                        .Add(New slTools.cListItem(My.Resources.TxtSansModifDuPAMDuDestinataire, CInt(slBase.TypeRetro.tTextNoEdit)))
                    End If

                    'cas Nc = 3, prix de revente configure par défaut sur le destinataire
                    If gGlobalOptions.CanUsePR Then
                        .Add(New slTools.cListItem(My.Resources.PrixDeReventeConfigurePourLeDestinataire, CInt(slBase.TypeRetro.tPR6)))

                        'cas Nc = 4 à 8, prix de revente
                        For i = 1 To 5
                            .Add(New slTools.cListItem(String.Format(My.Resources.FormatingPrixDeRevente01, i, gPrixReventeMgr.FormuleRevente(i)(True)), CInt(slBase.TypeRetro.tPR1) + i - 1))
                        Next
                    End If
                End With

                With cbTypeRetro
                    .DisplayMember = "Value"
                    .ValueMember = "ID"
                    .DataSource = source
                    If gGlobalOptions.CanUsePR Then
                        ' The default matches the list, since tPR6 is only added when CanUsePR.
                        .SelectedValue = CInt(slBase.TypeRetro.tPR6)
                    Else
                        .SelectedValue = CInt(slBase.TypeRetro.tTextInside)
                    End If
                End With
        End Select
        tr.TraceFunctionExit()

    End Sub

    Public Function GetMarge() As Double
        ' An empty margin box yields DBNull, which is read as a margin of 0.
        If tbMarge.Value Is DBNull.Value Then
            Return 0
        Else
            Return CDbl(tbMarge.Value)
        End If
    End Function
    Public Sub SetMarge(ByVal value As Double)
        tbMarge.Value = value
    End Sub

#End Region

#Region "Gestion des evenements"

    'Propriété ReadOnly permettant de lire si on dois afficher le nc ou non
    'on se base sur la visibilité du controle du nc
    Public ReadOnly Property IsMargeVisible() As Boolean
        Get
            ' Follows both ModeUtilisation and the selected mode, since both change this label's
            ' visibility.
            Return Me.lblMarge.Visible
        End Get
    End Property
    Private Sub ChangeTypeRetro()
        If Me.cbTypeRetro.SelectedValue Is Nothing Then
            ' comportement normal: ça arrive quand la liste est vide
        Else
            Dim rt As slBase.TypeRetro = CType(Me.cbTypeRetro.SelectedValue, slBase.TypeRetro)

            If rt = slBase.TypeRetro.tMargeSurCoutVente Then
                lblMarge.Visible = True
                tbMarge.Visible = True
                tbMarge.Select()
            Else
                lblMarge.Visible = False
                tbMarge.Visible = False
            End If
        End If
    End Sub
    Private Sub cbTypeRetro_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTypeRetro.SelectedIndexChanged
        ChangeTypeRetro()
        ' Raised even when nothing is selected. The sender is the combo box, not this control.
        RaiseEvent TypeRetroChanged(sender, e)
    End Sub
#End Region

End Class
