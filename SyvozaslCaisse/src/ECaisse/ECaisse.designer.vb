Option Strict Off
Option Explicit On

Namespace ECaisse
#Region "Service"
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.Service")>  _
Public Class Service
	Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
	
	Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)
	
	Private _id As Integer
	
	Private _idArtSpe As Long
	
	Private _idTicketLigne As Long
	
	Private _idArtService As System.Nullable(Of Long)
	
	Private _observation As String
	
	Private _nomClient As String
	
	Private _dateLivr As System.Nullable(Of Date)
	
	Private _cloture As Boolean
	
	Private _ArticleSpecial As System.Data.Linq.EntityRef(Of ArticleSpecial)
	
	Private _TicketLigne As System.Data.Linq.EntityRef(Of TicketLigne)
	
	Public Sub New()
		MyBase.New
		Me._ArticleSpecial = CType(Nothing,System.Data.Linq.EntityRef(Of ArticleSpecial))
		Me._TicketLigne = CType(Nothing,System.Data.Linq.EntityRef(Of TicketLigne))
	End Sub
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_id", AutoSync:=Global.System.Data.Linq.Mapping.AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)>  _
	Public Property id() As Integer
		Get
			Return Me._id
		End Get
		Set
			If ((Me._id = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._id = value
				Me.SendPropertyChanged("id")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idArtSpe", DbType:="BigInt NOT NULL")>  _
	Public Property idArtSpe() As Long
		Get
			Return Me._idArtSpe
		End Get
		Set
			If ((Me._idArtSpe = value)  _
						= false) Then
				If Me._ArticleSpecial.HasLoadedOrAssignedValue Then
					Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
				End If
				Me.SendPropertyChanging
				Me._idArtSpe = value
				Me.SendPropertyChanged("idArtSpe")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idTicketLigne", DbType:="BigInt NOT NULL")>  _
	Public Property idTicketLigne() As Long
		Get
			Return Me._idTicketLigne
		End Get
		Set
			If ((Me._idTicketLigne = value)  _
						= false) Then
				If Me._TicketLigne.HasLoadedOrAssignedValue Then
					Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
				End If
				Me.SendPropertyChanging
				Me._idTicketLigne = value
				Me.SendPropertyChanged("idTicketLigne")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idArtService", DbType:="BigInt")>  _
	Public Property idArtService() As System.Nullable(Of Long)
		Get
			Return Me._idArtService
		End Get
		Set
			If (Me._idArtService.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._idArtService = value
				Me.SendPropertyChanged("idArtService")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_observation", DbType:="VarChar(255)")>  _
	Public Property observation() As String
		Get
			Return Me._observation
		End Get
		Set
			If (String.Equals(Me._observation, value) = false) Then
				Me.SendPropertyChanging
				Me._observation = value
				Me.SendPropertyChanged("observation")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_nomClient", DbType:="VarChar(50)")>  _
	Public Property nomClient() As String
		Get
			Return Me._nomClient
		End Get
		Set
			If (String.Equals(Me._nomClient, value) = false) Then
				Me.SendPropertyChanging
				Me._nomClient = value
				Me.SendPropertyChanged("nomClient")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_dateLivr", DbType:="SmallDateTime")>  _
	Public Property dateLivr() As System.Nullable(Of Date)
		Get
			Return Me._dateLivr
		End Get
		Set
			If (Me._dateLivr.Equals(value) = false) Then
				Me.SendPropertyChanging
				Me._dateLivr = value
				Me.SendPropertyChanged("dateLivr")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_cloture", DbType:="Bit NOT NULL")>  _
	Public Property cloture() As Boolean
		Get
			Return Me._cloture
		End Get
		Set
			If ((Me._cloture = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._cloture = value
				Me.SendPropertyChanged("cloture")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="ArticleSpecial_Service", Storage:="_ArticleSpecial", ThisKey:="idArtSpe", OtherKey:="id", IsForeignKey:=true)>  _
	Public Property ArticleSpecial() As ArticleSpecial
		Get
            Return Me._ArticleSpecial.Entity
		End Get
		Set
			Dim previousValue As ArticleSpecial = Me._ArticleSpecial.Entity
			If ((Object.Equals(previousValue, value) = false)  _
						OrElse (Me._ArticleSpecial.HasLoadedOrAssignedValue = false)) Then
				Me.SendPropertyChanging
				If (Not (previousValue) Is Nothing) Then
                    Me._ArticleSpecial.Entity = Nothing
					previousValue.Services.Remove(Me)
				End If
                Me._ArticleSpecial.Entity = value
				If (Not (value) Is Nothing) Then
					value.Services.Add(Me)
					Me._idArtSpe = value.id
                Else
                    Me._idArtSpe = Nothing
                End If
				Me.SendPropertyChanged("ArticleSpecial")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="TicketLigne_Service", Storage:="_TicketLigne", ThisKey:="idTicketLigne", OtherKey:="id", IsForeignKey:=true, DeleteOnNull:=true, DeleteRule:="CASCADE")>  _
	Public Property TicketLigne() As TicketLigne
		Get
            Return Me._TicketLigne.Entity
		End Get
		Set
			Dim previousValue As TicketLigne = Me._TicketLigne.Entity
			If ((Equals(previousValue, value) = false)  _
						OrElse (Me._TicketLigne.HasLoadedOrAssignedValue = false)) Then
				Me.SendPropertyChanging
				If (Not (previousValue) Is Nothing) Then
                    Me._TicketLigne.Entity = Nothing
					previousValue.Services.Remove(Me)
				End If
                Me._TicketLigne.Entity = value
				If (Not (value) Is Nothing) Then
					value.Services.Add(Me)
					Me._idTicketLigne = value.id
                Else
                    Me._idTicketLigne = Nothing
                End If
				Me.SendPropertyChanged("TicketLigne")
			End If
		End Set
	End Property
	
	Public Event PropertyChanging As System.ComponentModel.PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging
	
	Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
	
	Protected Overridable Sub SendPropertyChanging()
		If (Not (Me.PropertyChangingEvent) Is Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
	End Sub
	
	Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If (Me.PropertyChangedEvent Is Nothing) Then Return
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class
#End Region

#Region "StatVendeur"
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.StatVendeur")>  _
Public Class StatVendeur
	Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
	
	Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)
	
	Private _id As Integer
	
	Private _idMag As Integer
	
	Private _date As Date
	
	Private _idVendeur As Integer
	
	Private _totVente As Decimal
	
	Private _remise As Decimal
	
	Private _nbrVente As Integer
	
	Private _nbrArticle As Decimal
	
	Private _reelTotVente As Decimal
	
	Private _reelNbrVente As Integer
	
	Private _reelNbrArticle As Decimal
	
	Private _Vendeur As System.Data.Linq.EntityRef(Of Vendeur)
	
	Public Sub New()
		MyBase.New
		Me._Vendeur = CType(Nothing,System.Data.Linq.EntityRef(Of Vendeur))
	End Sub
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_id", AutoSync:=Global.System.Data.Linq.Mapping.AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)>  _
	Public Property id() As Integer
		Get
			Return Me._id
		End Get
		Set
			If ((Me._id = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._id = value
				Me.SendPropertyChanged("id")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idMag", DbType:="Int NOT NULL")>  _
	Public Property idMag() As Integer
		Get
            Return Me._idMag
		End Get
		Set
			If ((Me._idMag = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._idMag = value
				Me.SendPropertyChanged("idMag")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_date", Name:="date", DbType:="DateTime NOT NULL")>  _
	Public Property [date]() As Date
		Get
            Return Me._date
		End Get
		Set
            If ((Me._date = value) = False) Then
                Me.SendPropertyChanging()
                Me._date = value
                Me.SendPropertyChanged("date")
            End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idVendeur", DbType:="Int NOT NULL")>  _
	Public Property idVendeur() As Integer
		Get
			Return Me._idVendeur
		End Get
		Set
			If ((Me._idVendeur = value)  _
						= false) Then
				If Me._Vendeur.HasLoadedOrAssignedValue Then
					Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
				End If
				Me.SendPropertyChanging
				Me._idVendeur = value
				Me.SendPropertyChanged("idVendeur")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_totVente", DbType:="Decimal(19,2) NOT NULL")>  _
	Public Property totVente() As Decimal
		Get
			Return Me._totVente
		End Get
		Set
            If ((Me._totVente = value) = False) Then
                Me.SendPropertyChanging()
                Me._totVente = value
                Me.SendPropertyChanged("totVente")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_remise", DbType:="Decimal(19,2) NOT NULL")>
    Public Property remise() As Decimal
        Get
            Return Me._remise
        End Get
        Set
            If ((Me._remise = value) = False) Then
                Me.SendPropertyChanging()
                Me._remise = value
                Me.SendPropertyChanged("remise")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_nbrVente", DbType:="Int NOT NULL")>
    Public Property nbrVente() As Integer
        Get
            Return Me._nbrVente
        End Get
        Set
            If ((Me._nbrVente = value) = False) Then
                Me.SendPropertyChanging()
                Me._nbrVente = value
                Me.SendPropertyChanged("nbrVente")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_reelTotVente", DbType:="Decimal(19,2) NOT NULL")>
    Public Property reelTotVente() As Decimal
        Get
            Return Me._reelTotVente
        End Get
        Set
            If ((Me._reelTotVente = value) = False) Then
                Me.SendPropertyChanging()
                Me._reelTotVente = value
                Me.SendPropertyChanged("reelTotVente")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_reelNbrVente", DbType:="Int NOT NULL")>
    Public Property reelNbrVente() As Integer
        Get
            Return Me._reelNbrVente
        End Get
        Set
            If ((Me._reelNbrVente = value) = False) Then
                Me.SendPropertyChanging()
                Me._reelNbrVente = value
                Me.SendPropertyChanged("reelNbrVente")
            End If
        End Set
    End Property


    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_nbrArticle", DbType:="Decimal(9,2) NOT NULL")>
    Public Property nbrArticle() As Decimal
        Get
            Return Me._nbrArticle
        End Get
        Set
            If ((Me._nbrArticle = value) = False) Then
                Me.SendPropertyChanging()
                Me._nbrArticle = value
                Me.SendPropertyChanged("nbrArticle")
            End If
        End Set
    End Property
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_reelNbrArticle", DbType:="Decimal(9,2) NOT NULL")>
    Public Property reelNbrArticle() As Decimal
        Get
            Return Me._reelNbrArticle
        End Get
        Set
            If ((Me._reelNbrArticle = value) = False) Then
                Me.SendPropertyChanging()
                Me._reelNbrArticle = value
                Me.SendPropertyChanged("reelNbrArticle")
            End If
        End Set
    End Property
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Vendeur_StatVendeur", Storage:="_Vendeur", ThisKey:="idVendeur", OtherKey:="id", IsForeignKey:=true)>  _
	Public Property Vendeur() As Vendeur
		Get
            Return Me._Vendeur.Entity
		End Get
		Set
			Dim previousValue As Vendeur = Me._Vendeur.Entity
			If ((Equals(previousValue, value) = false)  _
						OrElse (Me._Vendeur.HasLoadedOrAssignedValue = false)) Then
				Me.SendPropertyChanging
				If (Not (previousValue) Is Nothing) Then
                    Me._Vendeur.Entity = Nothing
					previousValue.StatVendeurs.Remove(Me)
				End If
                Me._Vendeur.Entity = value
				If (Not (value) Is Nothing) Then
					value.StatVendeurs.Add(Me)
					Me._idVendeur = value.id
                Else
                    Me._idVendeur = Nothing
                End If
				Me.SendPropertyChanged("Vendeur")
			End If
		End Set
	End Property
	
	Public Event PropertyChanging As System.ComponentModel.PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging
	
	Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
	
	Protected Overridable Sub SendPropertyChanging()
		If (Not (Me.PropertyChangingEvent) Is Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
	End Sub
	
	Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If (Me.PropertyChangedEvent Is Nothing) Then Return
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class
#End Region

#Region "StatVente"
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.StatVente")>  _
Public Class StatVente
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged

    Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)

    Private _id As Long

    Private _idMag As Integer

    Private _idArt As Long

    Private _idMod As Integer

    Private _idCoul As Integer

    Private _idTail As Integer

    Private _idLong As System.Nullable(Of Integer)

    Private _date As Date

    Private _prixAchat As Decimal

    Private _prixVente As Decimal

    Private _remise As Decimal

    Private _quantite As Decimal

    Private _idVendeur As System.Nullable(Of Integer)

    Private _heure As String

    Private _idLigneBL As System.Nullable(Of Long)

    Private _Vendeur As System.Data.Linq.EntityRef(Of Vendeur)

    Public Sub New()
        MyBase.New()
        Me._Vendeur = CType(Nothing, System.Data.Linq.EntityRef(Of Vendeur))
    End Sub

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_id", AutoSync:=Global.System.Data.Linq.Mapping.AutoSync.OnInsert, DbType:="BigInt NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)>
    Public Property id() As Long
        Get
            Return Me._id
        End Get
        Set
            If ((Me._id = value) <> true) Then
                Me.SendPropertyChanging()
                Me._id = value
                Me.SendPropertyChanged("id")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idMag", DbType:="Int NOT NULL")>
    Public Property idMag() As Integer
        Get
            Return Me._idMag
        End Get
        Set
            If ((Me._idMag = value) = False) Then
                Me.SendPropertyChanging()
                Me._idMag = value
                Me.SendPropertyChanged("idMag")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idArt", DbType:="BigInt NOT NULL")>
    Public Property idArt() As Long
        Get
            Return Me._idArt
        End Get
        Set
            If ((Me._idArt = value) = False) Then
                Me.SendPropertyChanging()
                Me._idArt = value
                Me.SendPropertyChanged("idArt")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idMod", DbType:="Int NOT NULL")>
    Public Property idMod() As Integer
        Get
            Return Me._idMod
        End Get
        Set
            If ((Me._idMod = value) = False) Then
                Me.SendPropertyChanging()
                Me._idMod = value
                Me.SendPropertyChanged("idMod")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idCoul", DbType:="Int NOT NULL")>
    Public Property idCoul() As Integer
        Get
            Return Me._idCoul
        End Get
        Set
            If ((Me._idCoul = value) = False) Then
                Me.SendPropertyChanging()
                Me._idCoul = value
                Me.SendPropertyChanged("idCoul")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idTail", DbType:="Int NOT NULL")>
    Public Property idTail() As Integer
        Get
            Return Me._idTail
        End Get
        Set
            If ((Me._idTail = value) = False) Then
                Me.SendPropertyChanging()
                Me._idTail = value
                Me.SendPropertyChanged("idTail")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idLong", DbType:="Int")>
    Public Property idLong() As System.Nullable(Of Integer)
        Get
            Return Me._idLong
        End Get
        Set
            If (Me._idLong.Equals(value) = false) Then
                Me.SendPropertyChanging()
                Me._idLong = value
                Me.SendPropertyChanged("idLong")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_date", Name:="date", DbType:="DateTime NOT NULL")>
    Public Property [date]() As Date
        Get
            Return Me._date
        End Get
        Set
            If ((Me._date = value) = False) Then
                Me.SendPropertyChanging()
                Me._date = value
                Me.SendPropertyChanged("date")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_prixAchat", DbType:="Decimal(19,2) NOT NULL")>
    Public Property prixAchat() As Decimal
        Get
            Return Me._prixAchat
        End Get
        Set
            If ((Me._prixAchat = value) = False) Then
                Me.SendPropertyChanging()
                Me._prixAchat = value
                Me.SendPropertyChanged("prixAchat")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_prixVente", DbType:="Decimal(19,2) NOT NULL")>
    Public Property prixVente() As Decimal
        Get
            Return Me._prixVente
        End Get
        Set
            If ((Me._prixVente = value) = False) Then
                Me.SendPropertyChanging()
                Me._prixVente = value
                Me.SendPropertyChanged("prixVente")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_remise", DbType:="Decimal(19,2) NOT NULL")>
    Public Property remise() As Decimal
        Get
            Return Me._remise
        End Get
        Set
            If ((Me._remise = value) = False) Then
                Me.SendPropertyChanging()
                Me._remise = value
                Me.SendPropertyChanged("remise")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_quantite", DbType:="Decimal(9,2) NOT NULL")>
    Public Property quantite() As Decimal
        Get
            Return Me._quantite
        End Get
        Set
            If ((Me._quantite = value) = False) Then
                Me.SendPropertyChanging()
                Me._quantite = value
                Me.SendPropertyChanged("quantite")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idVendeur", DbType:="Int")>
    Public Property idVendeur() As System.Nullable(Of Integer)
        Get
            Return Me._idVendeur
        End Get
        Set
            If (Me._idVendeur.Equals(value) = false) Then
                If Me._Vendeur.HasLoadedOrAssignedValue Then
                    Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._idVendeur = value
                Me.SendPropertyChanged("idVendeur")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_heure", DbType:="VarChar(4)")>
    Public Property heure() As String
        Get
            Return Me._heure
        End Get
        Set
            If (String.Equals(Me._heure, value) = false) Then
                Me.SendPropertyChanging()
                Me._heure = value
                Me.SendPropertyChanged("heure")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idLigneBL", DbType:="BigInt")>
    Public Property idLigneBL() As System.Nullable(Of Long)
        Get
            Return Me._idLigneBL
        End Get
        Set
            If (Me._idLigneBL.Equals(value) = false) Then
                Me.SendPropertyChanging()
                Me._idLigneBL = value
                Me.SendPropertyChanged("idLigneBL")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Vendeur_StatVente", Storage:="_Vendeur", ThisKey:="idVendeur", OtherKey:="id", IsForeignKey:=true)>
    Public Property Vendeur() As Vendeur
        Get
            Return Me._Vendeur.Entity
        End Get
        Set
            Dim previousValue As Vendeur = Me._Vendeur.Entity
            If ((Equals(previousValue, value) = false) OrElse (Me._Vendeur.HasLoadedOrAssignedValue = false)) Then
                Me.SendPropertyChanging()
                If (Not (previousValue) Is Nothing) Then
                    Me._Vendeur.Entity = Nothing
                    previousValue.StatVentes.Remove(Me)
                End If
                Me._Vendeur.Entity = value
                If (Not (value) Is Nothing) Then
                    value.StatVentes.Add(Me)
                    Me._idVendeur = value.id
                Else
                    Me._idVendeur = Nothing
                End If
                Me.SendPropertyChanged("Vendeur")
            End If
        End Set
    End Property

    Public Event PropertyChanging As System.ComponentModel.PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Overridable Sub SendPropertyChanging()
        If (Not (Me.PropertyChangingEvent) Is Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If (Me.PropertyChangedEvent Is Nothing) Then Return
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class
#End Region
End Namespace
