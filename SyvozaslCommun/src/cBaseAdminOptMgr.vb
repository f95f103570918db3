' Base for describing a station's access rights: subclasses take an integer of options through
' SetOptions and answer HasRight, and AppAccessString builds a readable list from those answers.
Option Explicit On
Option Strict On


Public MustInherit Class cBaseAdminOptMgr

	Public MustOverride Sub SetOptions(ByVal opt As Integer)
	Public MustOverride Function HasRight(ByVal right As Syvoza.slBase.PosteAccess) As Boolean

	Public ReadOnly Property AppAccessString() As String
		Get
			' Each granted right appends its resource label and a newline, so the text is empty
			' when nothing is granted and otherwise ends with a newline.
			Dim s As String = ""

			If Me.HasRight(slBase.PosteAccess.PeriodeDeSolde) Then _
				s &= My.Resources.TxtPeriodeDeSolde & ControlChars.NewLine

			If Me.HasRight(slBase.PosteAccess.AutorisationStocks0) Then _
				s &= My.Resources.TxtQuantitesNegativesEnStockAutorisees & ControlChars.NewLine

			If Me.HasRight(slBase.PosteAccess.AutorisationStocks0PourLesCommandesInternes) Then _
				s &= My.Resources.TxtAutorisationDUtilisationDeLArticleDIVERSCode0 & ControlChars.NewLine

			If Me.HasRight(slBase.PosteAccess.UtilisationDUnePointeuse) Then _
				s &= My.Resources.TxtUtilisationDUnePointeuse & ControlChars.NewLine

			' Purchase-price visibility is decided by Utils.CanViewPA, not by HasRight.
			If Utils.CanViewPA Then _
				s &= My.Resources.TxtAutorisationDeVisualisationDesPrixDAchat & ControlChars.NewLine

			If Me.HasRight(slBase.PosteAccess.ModificationDesPrixDeVente) Then _
			 s &= My.Resources.TxtAutorisationDeModificationDesPrixDeVente & ControlChars.NewLine

			Return s
		End Get
	End Property
End Class
