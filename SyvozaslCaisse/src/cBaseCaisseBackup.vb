' Keeps the current article's identity and its stock and price values in two serializable
' structures, and exposes them through read-only properties. The fields are protected, so only
' this class or derived code can fill them; nothing here assigns them, so every property returns
' the structures' defaults (zero or Nothing) until that happens. The default IdArt lookup returns
' -1 whatever id or EAN code it is given.
Imports Syvoza.slTools
Imports Syvoza.slCommun
Imports Syvoza.slConnect
Imports Syvoza.slBase
Imports Syvoza.slBaseGrid

Public Class cBaseCaisseBackup
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Identity and descriptive data of one article, including its tax rate, read back by EAN,
    ''' Fourn, Model, Categ, Designation and TVA.
    ''' </summary>
    <Serializable()> _
    Protected Structure artInfo
        Public idArt As Long
        Public EAN As String
        Public fourn As String
        Public model As String
        Public categ As String
        Public designation As String
        Public tva As Double
    End Structure
    ''' <summary>
    ''' Shared by every article property below; replacing this one value changes all of them at
    ''' once.
    ''' </summary>
    Protected currentArt As artInfo

    ''' <summary>
    ''' Quantity and price values of the current article, read back by Qte, PV, PVS and PA.
    ''' </summary>
    <Serializable()> _
    Protected Structure stockInfo
        Public qte As Double
        Public pv As Double
        Public pvs As Double
        Public pa As Double
    End Structure
    Protected currentStock As stockInfo

    ''' <summary>
    ''' Base lookup gives -1 for any pair of arguments, so a caller that gets -1 from this class has
    ''' found no article.
    ''' </summary>
    Default Public Overridable ReadOnly Property IdArt(ByVal ArtId As Long, ByVal CodeEAN As String) As Long
        Get
            Return -1
        End Get
    End Property

    Public ReadOnly Property EAN() As String
        Get
            Return Me.currentArt.EAN
        End Get
    End Property

    Public ReadOnly Property Fourn() As String
        Get
            Return Me.currentArt.fourn
        End Get
    End Property

    Public ReadOnly Property Model() As String
        Get
            Return Me.currentArt.model
        End Get
    End Property

    Public ReadOnly Property Categ() As String
        Get
            Return Me.currentArt.categ
        End Get
    End Property

    Public ReadOnly Property Designation() As String
        Get
            ' Joins three fields with single spaces, e.g. model "A", categ "B", designation "C"
            ' gives "A B C"; empty fields still leave their spaces.
            Return String.Concat(Me.currentArt.model, " ", Me.currentArt.categ, " ", Me.currentArt.designation)
        End Get
    End Property

    Public ReadOnly Property TVA() As Double
        Get
            Return Me.currentArt.tva
        End Get
    End Property

    Public ReadOnly Property Qte() As Double
        Get
            Return Me.currentStock.qte
        End Get
    End Property

    Public ReadOnly Property PV() As Double
        Get
            Return Me.currentStock.pv
        End Get
    End Property

    Public ReadOnly Property PVS() As Double
        Get
            Return Me.currentStock.pvs
        End Get
    End Property

    Public ReadOnly Property PA() As Double
        Get
            Return Me.currentStock.pa
        End Get
    End Property
End Class
