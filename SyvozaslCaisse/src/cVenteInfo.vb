' Holds the header data of one sales ticket: identifiers, time, seller, option flags, loyalty id,
' tax-free text and attached purchase vouchers. The Is… properties test single bits of options
' against slBase.TicketOptions. The footprint check runs when Empreinte is assigned, so heure and
' idTicket must be set before it. GetBonAchatInfo turns the vouchers into one multi-line text.
Imports Syvoza.slFidele
Imports Syvoza.slTools

Friend Class cVenteInfo

    Public idTicket As Integer
    Public idVendeur As Integer
    Public heure As Date
    Public vendeur As String
    ''' <summary>
    ''' Bit field of ticket options; several flags can be set at once.
    ''' </summary>
    Public options As Integer

    Private _isEmpreinteOK As Boolean

    Public idFidel As Integer
    Public obs As String
    Public hasChanges As Boolean
    Public allowChanges As Boolean = True
    Public detaxeInfo As String = ""
    ''' <summary>
    ''' A value here marks the ticket as replacing an earlier one, which makes IsModified true.
    ''' </summary>
    Public idPreviousTicket As Integer?

    Public lstBonsAchat As New List(Of BonAchat)

    Public ReadOnly Property IsCanceled As Boolean
        Get
            Return (Me.options And slBase.TicketOptions.Annulation) <> 0
        End Get
    End Property

    Public ReadOnly Property IsModified As Boolean
        Get
            Return Not IsNothing(idPreviousTicket)
        End Get
    End Property

    Public ReadOnly Property IsDetaxe As Boolean
        Get
            Return (Me.options And slBase.TicketOptions.Detaxe) <> 0
        End Get
    End Property

    Public ReadOnly Property IsDetaxeWithModule As Boolean
        Get
            ' True only when the Detaxe flag is set and detaxeInfo is non-empty.
            Return ((Me.options And slBase.TicketOptions.Detaxe) <> 0 AndAlso
                    Me.detaxeInfo.Length <> 0)
        End Get
    End Property

    Public ReadOnly Property IsAcompte As Boolean
        Get
            Return (Me.options And slBase.TicketOptions.Acompte) <> 0
        End Get
    End Property

    Public ReadOnly Property IsCarteCadeau As Boolean
        Get
            Return (Me.options And slBase.TicketOptions.CarteCadeau) <> 0
        End Get
    End Property

    Public WriteOnly Property Empreinte As String
        Set(value As String)
            ' Tickets dated before gDateDebutVerifEmpreinte pass without comparison; later ones
            ' pass only if value matches the footprint computed from idTicket.
            Me._isEmpreinteOK = (heure < gDateDebutVerifEmpreinte OrElse value = cFootprint.ComputeTicketEmpreinte(Me.idTicket))
        End Set
    End Property

    Public ReadOnly Property IsEmpreinteOK As Boolean
        Get
            Return Me._isEmpreinteOK
        End Get
    End Property

    Public Function GetBonAchatInfo() As String

        ' With no vouchers the result is Nothing, not an empty string.
        If lstBonsAchat Is Nothing OrElse lstBonsAchat.Count = 0 Then
            Return Nothing
        End If

        Dim builder As New cStringSeparator(vbCrLf)

        For Each bon As BonAchat In lstBonsAchat
            ' A zero amount marks a percentage voucher; the p format scales by 100, so 0.1 prints
            ' as 10 %.
            If bon.montant = 0 Then
                builder.AddElementFormat("Bon d'achat N° {1}{0}{2}{0}Pourcentage: {3:p}",
                                             vbCrLf, bon.codeBon, bon.label, bon.pourcent)
            Else
                builder.AddElementFormat("Bon d'achat N° {1}{0}{2}{0}Montant: {3:c}",
                                             vbCrLf, bon.codeBon, bon.label, bon.montant)
            End If
        Next bon

        Return builder.Build(True)

    End Function

End Class
