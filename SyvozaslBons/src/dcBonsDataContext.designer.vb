<Global.System.Data.Linq.Mapping.DatabaseAttribute(Name:="Detail")>  _
Public Class dcBonsDataContext
	Inherits System.Data.Linq.DataContext
	
	Private Shared mappingSource As System.Data.Linq.Mapping.MappingSource = New System.Data.Linq.Mapping.AttributeMappingSource()
	
	Public Sub New()
		MyBase.New(My.MySettings.Default.DetailConnectionString, mappingSource)
	End Sub
	
	Public Sub New(ByVal connection As String)
		MyBase.New(connection, mappingSource)
	End Sub
	
	Public Sub New(ByVal connection As System.Data.IDbConnection)
		MyBase.New(connection, mappingSource)
	End Sub
	
	Public Sub New(ByVal connection As String, ByVal mappingSource As System.Data.Linq.Mapping.MappingSource)
		MyBase.New(connection, mappingSource)
	End Sub
	
	Public Sub New(ByVal connection As System.Data.IDbConnection, ByVal mappingSource As System.Data.Linq.Mapping.MappingSource)
		MyBase.New(connection, mappingSource)
	End Sub
	
	Public ReadOnly Property Commandes() As System.Data.Linq.Table(Of EBons.Commande)
		Get
			Return Me.GetTable(Of EBons.Commande)
		End Get
	End Property
	
	Public ReadOnly Property StockMags() As System.Data.Linq.Table(Of Invent.StockMag)
		Get
			Return Me.GetTable(Of Invent.StockMag)
		End Get
	End Property
	
	Public ReadOnly Property Articles() As System.Data.Linq.Table(Of Article)
		Get
			Return Me.GetTable(Of Article)
		End Get
	End Property
	
	Public ReadOnly Property FilterMags() As System.Data.Linq.Table(Of EBons.FilterMag)
		Get
			Return Me.GetTable(Of EBons.FilterMag)
		End Get
	End Property
	
	Public ReadOnly Property FournMags() As System.Data.Linq.Table(Of FournMag)
		Get
			Return Me.GetTable(Of FournMag)
		End Get
	End Property
	
	Public ReadOnly Property LigneLivrColis() As System.Data.Linq.Table(Of EColis.LigneLivrColi)
		Get
			Return Me.GetTable(Of EColis.LigneLivrColi)
		End Get
	End Property
	
	Public ReadOnly Property LigneComColis() As System.Data.Linq.Table(Of EColis.LigneComColi)
		Get
			Return Me.GetTable(Of EColis.LigneComColi)
		End Get
	End Property
	
	Public ReadOnly Property LivraisonRetours() As System.Data.Linq.Table(Of EBons.LivraisonRetour)
		Get
			Return Me.GetTable(Of EBons.LivraisonRetour)
		End Get
	End Property
	
	Public ReadOnly Property SousCategories() As System.Data.Linq.Table(Of SousCategorie)
		Get
			Return Me.GetTable(Of SousCategorie)
		End Get
	End Property
	
	Public ReadOnly Property Categories() As System.Data.Linq.Table(Of Categorie)
		Get
			Return Me.GetTable(Of Categorie)
		End Get
	End Property
	
	Public ReadOnly Property couleurs() As System.Data.Linq.Table(Of EBons.couleur)
		Get
			Return Me.GetTable(Of EBons.couleur)
		End Get
	End Property
	
	Public ReadOnly Property Tailles() As System.Data.Linq.Table(Of EColis.Taille)
		Get
			Return Me.GetTable(Of EColis.Taille)
		End Get
	End Property
	
	Public ReadOnly Property Models() As System.Data.Linq.Table(Of Model)
		Get
			Return Me.GetTable(Of Model)
		End Get
	End Property
	
	Public ReadOnly Property LigneLivrs() As System.Data.Linq.Table(Of EBons.LigneLivr)
		Get
			Return Me.GetTable(Of EBons.LigneLivr)
		End Get
	End Property
	
	Public ReadOnly Property Logs() As System.Data.Linq.Table(Of EBons.Log)
		Get
			Return Me.GetTable(Of EBons.Log)
		End Get
	End Property
	
	Public ReadOnly Property LigneComs() As System.Data.Linq.Table(Of EBons.LigneCom)
		Get
			Return Me.GetTable(Of EBons.LigneCom)
		End Get
	End Property
	
	Public ReadOnly Property ColisDetails() As System.Data.Linq.Table(Of EColis.ColisDetail)
		Get
			Return Me.GetTable(Of EColis.ColisDetail)
		End Get
	End Property
	
	Public ReadOnly Property LigneLivrDispatches() As System.Data.Linq.Table(Of EBons.LigneLivrDispatch)
		Get
			Return Me.GetTable(Of EBons.LigneLivrDispatch)
		End Get
	End Property
	
	Public ReadOnly Property LivrChange() As System.Data.Linq.Table(Of EBons.LivrChange)
		Get
			Return Me.GetTable(Of EBons.LivrChange)
		End Get
	End Property
	
	<Global.System.Data.Linq.Mapping.FunctionAttribute(Name:="dbo.DeleteStatFromBL")>  _
	Public Function DeleteStatFromBL(<Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="Int")> ByVal idBL As Global.System.Nullable(Of Integer)) As Integer
		Dim result As Global.System.Data.Linq.IExecuteResult = Me.ExecuteMethodCall(Me, CType(Global.System.Reflection.MethodInfo.GetCurrentMethod,Global.System.Reflection.MethodInfo), idBL)
		Return CType(result.ReturnValue,Integer)
	End Function
	
	<Global.System.Data.Linq.Mapping.FunctionAttribute(Name:="dbo.AddStatVFromBL")>  _
	Public Function AddStatVFromBL(<Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="Int")> ByVal idBL As Global.System.Nullable(Of Integer), <Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="Bit")> ByVal sortieStock As Global.System.Nullable(Of Boolean)) As Integer
		Dim result As Global.System.Data.Linq.IExecuteResult = Me.ExecuteMethodCall(Me, CType(Global.System.Reflection.MethodInfo.GetCurrentMethod,Global.System.Reflection.MethodInfo), idBL, sortieStock)
		Return CType(result.ReturnValue,Integer)
	End Function
	
	<Global.System.Data.Linq.Mapping.FunctionAttribute(Name:="dbo.UpdatePACoul")>  _
	Public Function UpdatePACoul(<Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="BigInt")> ByVal idArt As Global.System.Nullable(Of Long), <Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="Int")> ByVal idMod As Global.System.Nullable(Of Integer), <Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="Int")> ByVal idCoul As Global.System.Nullable(Of Integer), <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="PA", DbType:="Decimal(19,2)")> ByVal pA As Global.System.Nullable(Of Decimal)) As Integer
		Dim result As Global.System.Data.Linq.IExecuteResult = Me.ExecuteMethodCall(Me, CType(Global.System.Reflection.MethodInfo.GetCurrentMethod,Global.System.Reflection.MethodInfo), idArt, idMod, idCoul, pA)
		Return CType(result.ReturnValue,Integer)
	End Function
	
	<Global.System.Data.Linq.Mapping.FunctionAttribute(Name:="dbo.AddStatAFromBL")>  _
	Public Function AddStatAFromBL(<Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="Int")> ByVal idBL As Global.System.Nullable(Of Integer), <Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="Bit")> ByVal sortieStock As Global.System.Nullable(Of Boolean), <Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="Bit")> ByVal applyMagDest As Global.System.Nullable(Of Boolean)) As Integer
		Dim result As Global.System.Data.Linq.IExecuteResult = Me.ExecuteMethodCall(Me, CType(Global.System.Reflection.MethodInfo.GetCurrentMethod,Global.System.Reflection.MethodInfo), idBL, sortieStock, applyMagDest)
		Return CType(result.ReturnValue,Integer)
	End Function
	
	<Global.System.Data.Linq.Mapping.FunctionAttribute(Name:="dbo.CleanBC")>  _
	Public Function CleanBC(<Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="Int")> ByVal idBon As Global.System.Nullable(Of Integer)) As Integer
		Dim result As Global.System.Data.Linq.IExecuteResult = Me.ExecuteMethodCall(Me, CType(Global.System.Reflection.MethodInfo.GetCurrentMethod,Global.System.Reflection.MethodInfo), idBon)
		Return CType(result.ReturnValue,Integer)
	End Function
	
	<Global.System.Data.Linq.Mapping.FunctionAttribute(Name:="dbo.GetArtGeneralInfo")>  _
	Public Function GetArtGeneralInfo(<Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="BigInt")> ByRef idArt As Global.System.Nullable(Of Long), <Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="VarChar(15)")> ByRef codeEAN As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="VarChar(32)")> ByRef nomFourn As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="VarChar(50)")> ByRef nomMod As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="VarChar(50)")> ByRef nomSCat As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="VarChar(50)")> ByRef nomCat As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="VarChar(25)")> ByRef couleur As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="VarChar(10)")> ByRef taille As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="VarChar(10)")> ByRef longueur As String) As Integer
		Dim result As Global.System.Data.Linq.IExecuteResult = Me.ExecuteMethodCall(Me, CType(Global.System.Reflection.MethodInfo.GetCurrentMethod,Global.System.Reflection.MethodInfo), idArt, codeEAN, nomFourn, nomMod, nomSCat, nomCat, couleur, taille, longueur)
		idArt = CType(result.GetParameterValue(0),Global.System.Nullable(Of Long))
		codeEAN = CType(result.GetParameterValue(1),String)
		nomFourn = CType(result.GetParameterValue(2),String)
		nomMod = CType(result.GetParameterValue(3),String)
		nomSCat = CType(result.GetParameterValue(4),String)
		nomCat = CType(result.GetParameterValue(5),String)
		couleur = CType(result.GetParameterValue(6),String)
		taille = CType(result.GetParameterValue(7),String)
		longueur = CType(result.GetParameterValue(8),String)
		Return CType(result.ReturnValue,Integer)
	End Function
	
	<Global.System.Data.Linq.Mapping.FunctionAttribute(Name:="dbo.UpdateBCDateLivr")>  _
	Public Function UpdateBCDateLivr(<Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="Int")> ByVal idBC As Global.System.Nullable(Of Integer), <Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="SmallDateTime")> ByVal dateLivr As Global.System.Nullable(Of Date)) As Integer
		Dim result As Global.System.Data.Linq.IExecuteResult = Me.ExecuteMethodCall(Me, CType(Global.System.Reflection.MethodInfo.GetCurrentMethod,Global.System.Reflection.MethodInfo), idBC, dateLivr)
		Return CType(result.ReturnValue,Integer)
	End Function
	
	<Global.System.Data.Linq.Mapping.FunctionAttribute(Name:="dbo.UpdateBCResetQttCom")>  _
	Public Function UpdateBCResetQttCom(<Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="Int")> ByVal idBC As Global.System.Nullable(Of Integer)) As Integer
		Dim result As Global.System.Data.Linq.IExecuteResult = Me.ExecuteMethodCall(Me, CType(Global.System.Reflection.MethodInfo.GetCurrentMethod,Global.System.Reflection.MethodInfo), idBC)
		Return CType(result.ReturnValue,Integer)
	End Function
	
	<Global.System.Data.Linq.Mapping.FunctionAttribute(Name:="dbo.AddLigneCom")>  _
	Public Function AddLigneCom(<Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="Int")> ByVal idCom As Global.System.Nullable(Of Integer), <Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="BigInt")> ByVal idArt As Global.System.Nullable(Of Long), <Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="Decimal(9,2)")> ByVal qte As Global.System.Nullable(Of Decimal), <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="PA", DbType:="Decimal(19,2)")> ByVal pA As Global.System.Nullable(Of Decimal), <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="PV", DbType:="Decimal(19,2)")> ByVal pV As Global.System.Nullable(Of Decimal), <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="PAExp", DbType:="Decimal(19,2)")> ByVal pAExp As Global.System.Nullable(Of Decimal)) As Integer
		Dim result As Global.System.Data.Linq.IExecuteResult = Me.ExecuteMethodCall(Me, CType(Global.System.Reflection.MethodInfo.GetCurrentMethod,Global.System.Reflection.MethodInfo), idCom, idArt, qte, pA, pV, pAExp)
		Return CType(result.ReturnValue,Integer)
	End Function
	
	<Global.System.Data.Linq.Mapping.FunctionAttribute(Name:="dbo.AddLigneLivr")>  _
	Public Function AddLigneLivr(<Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="Int")> ByVal idLivr As Global.System.Nullable(Of Integer), <Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="BigInt")> ByVal idArt As Global.System.Nullable(Of Long), <Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="Decimal(9,2)")> ByVal qte As Global.System.Nullable(Of Decimal), <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="PA", DbType:="Decimal(19,2)")> ByVal pA As Global.System.Nullable(Of Decimal), <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="PV", DbType:="Decimal(19,2)")> ByVal pV As Global.System.Nullable(Of Decimal), <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="PAExp", DbType:="Decimal(19,2)")> ByVal pAExp As Global.System.Nullable(Of Decimal), <Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="VarChar(50)")> ByVal lot As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="Char(10)")> ByVal dateLimite As String) As Integer
		Dim result As Global.System.Data.Linq.IExecuteResult = Me.ExecuteMethodCall(Me, CType(Global.System.Reflection.MethodInfo.GetCurrentMethod,Global.System.Reflection.MethodInfo), idLivr, idArt, qte, pA, pV, pAExp, lot, dateLimite)
		Return CType(result.ReturnValue,Integer)
	End Function
	
	<Global.System.Data.Linq.Mapping.FunctionAttribute(Name:="dbo.UpdateLigneBL")>  _
	Public Function UpdateLigneBL(<Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="BigInt")> ByVal id As Global.System.Nullable(Of Long), <Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="Decimal(9,2)")> ByVal quantite As Global.System.Nullable(Of Decimal), <Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="Decimal(19,2)")> ByVal prixAchat As Global.System.Nullable(Of Decimal), <Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="Decimal(19,2)")> ByVal prixVente As Global.System.Nullable(Of Decimal)) As Integer
		Dim result As Global.System.Data.Linq.IExecuteResult = Me.ExecuteMethodCall(Me, CType(Global.System.Reflection.MethodInfo.GetCurrentMethod,Global.System.Reflection.MethodInfo), id, quantite, prixAchat, prixVente)
		Return CType(result.ReturnValue,Integer)
	End Function
	
	<Global.System.Data.Linq.Mapping.FunctionAttribute(Name:="dbo.UpdateStatAFromLigneBL")>  _
	Public Function UpdateStatAFromLigneBL(<Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="BigInt")> ByVal idLigneBL As Global.System.Nullable(Of Long), <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="Qte", DbType:="Decimal(9,2)")> ByVal qte As Global.System.Nullable(Of Decimal), <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="PA", DbType:="Decimal(19,2)")> ByVal pA As Global.System.Nullable(Of Decimal), <Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="Bit")> ByVal bonRetour As Global.System.Nullable(Of Boolean), <Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="Bit")> ByVal applyMagDest As Global.System.Nullable(Of Boolean)) As Integer
		Dim result As Global.System.Data.Linq.IExecuteResult = Me.ExecuteMethodCall(Me, CType(Global.System.Reflection.MethodInfo.GetCurrentMethod,Global.System.Reflection.MethodInfo), idLigneBL, qte, pA, bonRetour, applyMagDest)
		Return CType(result.ReturnValue,Integer)
	End Function
	
	<Global.System.Data.Linq.Mapping.FunctionAttribute(Name:="dbo.UpdateStatVFromLigneBL")>  _
	Public Function UpdateStatVFromLigneBL(<Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="BigInt")> ByVal idLigneBL As Global.System.Nullable(Of Long), <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="Qte", DbType:="Decimal(9,2)")> ByVal qte As Global.System.Nullable(Of Decimal), <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="PV", DbType:="Decimal(19,2)")> ByVal pV As Global.System.Nullable(Of Decimal)) As Integer
		Dim result As Global.System.Data.Linq.IExecuteResult = Me.ExecuteMethodCall(Me, CType(Global.System.Reflection.MethodInfo.GetCurrentMethod,Global.System.Reflection.MethodInfo), idLigneBL, qte, pV)
		Return CType(result.ReturnValue,Integer)
	End Function
	
	<Global.System.Data.Linq.Mapping.FunctionAttribute(Name:="dbo.UpdateStockFromLigneBon")>  _
	Public Function UpdateStockFromLigneBon(<Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="BigInt")> ByVal idArt As Global.System.Nullable(Of Long), <Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="Int")> ByVal idMag As Global.System.Nullable(Of Integer), <Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="Decimal(9,2)")> ByVal ancienneQte As Global.System.Nullable(Of Decimal), <Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="Decimal(19,2)")> ByVal ancienPA As Global.System.Nullable(Of Decimal), <Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="Decimal(9,2)")> ByVal qte As Global.System.Nullable(Of Decimal), <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="PA", DbType:="Decimal(19,2)")> ByVal pA As Global.System.Nullable(Of Decimal)) As Integer
		Dim result As Global.System.Data.Linq.IExecuteResult = Me.ExecuteMethodCall(Me, CType(Global.System.Reflection.MethodInfo.GetCurrentMethod,Global.System.Reflection.MethodInfo), idArt, idMag, ancienneQte, ancienPA, qte, pA)
		Return CType(result.ReturnValue,Integer)
	End Function
	
	<Global.System.Data.Linq.Mapping.FunctionAttribute(Name:="dbo.UpdateLigneBC")>  _
	Public Function UpdateLigneBC(<Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="BigInt")> ByVal id As Global.System.Nullable(Of Long), <Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="Decimal(9,2)")> ByVal quantite As Global.System.Nullable(Of Decimal), <Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="Decimal(19,2)")> ByVal prixAchat As Global.System.Nullable(Of Decimal), <Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="Decimal(19,2)")> ByVal prixVente As Global.System.Nullable(Of Decimal), <Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="Decimal(9,2)")> ByVal quantiteRest As Global.System.Nullable(Of Decimal)) As Integer
		Dim result As Global.System.Data.Linq.IExecuteResult = Me.ExecuteMethodCall(Me, CType(Global.System.Reflection.MethodInfo.GetCurrentMethod,Global.System.Reflection.MethodInfo), id, quantite, prixAchat, prixVente, quantiteRest)
		Return CType(result.ReturnValue,Integer)
	End Function
	
	<Global.System.Data.Linq.Mapping.FunctionAttribute(Name:="dbo.EntrepotGetEmplacements")>  _
	Public Function EntrepotGetEmplacements(<Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="BigInt")> ByVal idArt As Global.System.Nullable(Of Long), <Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="VarChar(MAX)")> ByRef result As String) As Integer
		Dim execResult As Global.System.Data.Linq.IExecuteResult = Me.ExecuteMethodCall(Me, CType(Global.System.Reflection.MethodInfo.GetCurrentMethod,Global.System.Reflection.MethodInfo), idArt, result)
		result = CType(execResult.GetParameterValue(1),String)
		Return CType(execResult.ReturnValue,Integer)
	End Function
End Class
