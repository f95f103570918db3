' Shows a model's details and one article's variant details in labels, with each value copied into
' a tooltip. SetModelData fills the model labels from the shared gModInfo object. The RefreshInfo
' overloads fill size, colour, length and barcode, either from a data row or from loose strings.
' CleanInfo blanks the variant fields, and FixeCoulLong and FixeCoul mark colour and length in
' brown.
Imports Syvoza.slCommun
Imports Syvoza.slCommun.defs

Public Class ucDetArt
    Inherits System.Windows.Forms.UserControl
    Protected idMod As Integer

    Private Sub ucDetArt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The DesignMode check keeps the supplier labels visible in the designer, so the
        ' CanShowFourn test applies only at runtime.
        If Not Me.DesignMode AndAlso Not slCommun.Utils.CanShowFourn Then
            lblFourn.Visible = False
            lblFournText.Visible = False
        End If
    End Sub
    Overridable Function SetModelData(ByVal idMod As Integer) As String
        Me.idMod = idMod
        ' Model is assigned before any gModInfo property is read below, so those reads come after
        ' this idMod is set.
        gModInfo.Model = idMod

        lblFourn.Text = gModInfo.ModelFourn
        lblMod.Text = gModInfo.ModelName

        lblCateg.Text = gModInfo.ModelCat
        lblSCat.Text = gModInfo.ModelSCat

        lblObs.Text = gModInfo.ModelObs

        tt.SetToolTip(lblFourn, lblFourn.Text)
        tt.SetToolTip(lblMod, lblMod.Text)
        tt.SetToolTip(lblCateg, lblCateg.Text)
        tt.SetToolTip(lblSCat, lblSCat.Text)
        tt.SetToolTip(lblObs, lblObs.Text)

        'Caractéristiques techniques
        lblCrit.Text = slCommun.Utils.GetModCrit(idMod)
        tt.SetToolTip(lblCrit, lblCrit.Text)

        Return lblMod.Text
    End Function
    Overridable Sub RefreshInfo(ByVal row As C1.Data.C1DataRow)

        lblTaille.Text = row("taille")
        lblCoul.Text = row("couleur")
        If row("CodeB_EAN") Is DBNull.Value Then
            lblEAN.Text = ""
        Else
            lblEAN.Text = row("CodeB_EAN")
        End If
        ' A null length hides both the value and its caption, and a non-null one shows both again,
        ' so the labels follow each row.
        If row("longueur") Is DBNull.Value Then
            lblLongText.Visible = False
            lblLong.Visible = False
        Else
            lblLong.Text = row("longueur")

            lblLong.Visible = True
            lblLongText.Visible = True
        End If

        Dim num As Long = row("idArt")
        ' A negative idArt is shown as its absolute value in red (for example, -1234 shows 1234)
        ' with a resource tooltip. A non-negative id resets the colour to black and clears the
        ' tooltip.
        If num < 0 Then
            lblCodeB.ForeColor = Color.Red
            lblCodeB.Text = -num
            tt.SetToolTip(lblCodeB, My.Resources.TxtReferenceSuprimee)
        Else
            lblCodeB.ForeColor = Color.Black
            lblCodeB.Text = num
            tt.SetToolTip(lblCodeB, vbNullString)

        End If
    End Sub

    Sub RefreshInfo(ByVal coul As String, ByVal tail As String, ByVal longu As String)
        lblCodeB.Text = ""
        lblEAN.Text = ""
        lblTaille.Text = tail
        ' A Nothing colour keeps the current colour text. An empty longu leaves the length labels'
        ' visibility as it was.
        If coul IsNot Nothing Then lblCoul.Text = coul
        lblLong.Text = longu
        If Not String.IsNullOrEmpty(longu) Then
            lblLong.Visible = True
            lblLongText.Visible = True
        End If
    End Sub

    Sub CleanInfo()
        ' Only the texts are blanked. Visibility and colours stay as they were set.
        lblCodeB.Text = ""
        lblTaille.Text = ""
        lblCoul.Text = ""
        lblLong.Text = ""
        lblEAN.Text = ""
    End Sub
    Sub CleanInfo(ByVal type As CTLDataType)
        ' The barcode is always cleared. Only the label that matches type is also blanked, and any
        ' other type value clears nothing more.
        lblCodeB.Text = ""
        Select Case type
            Case CTLDataType.Couleur
                lblCoul.Text = ""
            Case CTLDataType.Longueur
                lblLong.Text = ""
            Case CTLDataType.Taille
                lblTaille.Text = ""
        End Select
    End Sub

    Public Sub FixeCoulLong(ByVal fix As Boolean)
        If fix Then
            lblCoul.ForeColor = Color.Brown
            lblLong.ForeColor = Color.Brown
        Else
            lblCoul.ForeColor = System.Windows.Forms.Control.DefaultForeColor
            lblLong.ForeColor = System.Windows.Forms.Control.DefaultForeColor
        End If
    End Sub

    Public Sub FixeCoul()
        ' Only the colour label changes here. FixeCoulLong(False) restores the default colour.
        lblCoul.ForeColor = Color.Brown
    End Sub
End Class
