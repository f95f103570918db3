''' <summary>
''' Shows, centred on its parent, a grid of the articles that two stored queries return for a
''' category, tagging mono-articles "M" and mono-lots "L". It merges the two results with Union, so
''' identical rows appear once. showForm stores the category and the optional OK callback before
''' binding the grid. The OK button hands that callback to SLMsg.DoOK. Each query gets its own
''' context from createDS.
''' </summary>
Public Class frmAddBordReper
    Inherits System.Windows.Forms.Form

    Private mOnOK As SLMsg.onOK = Nothing
    Private mIdCat As Integer = 0

    Private Sub frmAddBordReper_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.CenterToParent()
    End Sub

    Sub showForm(idCat As Integer, Optional ByVal onOK As SLMsg.onOK = Nothing)
        mIdCat = idCat
        mOnOK = onOK
        Dim l = (From a In createDS.pb_MonoArticleForCateg(mIdCat)
                 Select a.Article, TypeM = "M").Union(From b In createDS.pb_MonoLotForCateg(mIdCat)
                                                      Select b.Article, TypeM = "L")

        cFlex.bindData(Me.grdMarch, l)
        Me.Show()
    End Sub



    ''' <summary>
    ''' A data context on the database, for one query.
    ''' </summary>
    Private Shared Function createDS() As dcModelDataContext
        Return New dcModelDataContext(slConnect.defs.gDBConfigMgr.cxString)
    End Function

    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles OK_Button.Click
        SLMsg.DoOK(mOnOK)
    End Sub


End Class
