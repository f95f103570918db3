Imports System.Drawing
Imports System.Windows.Forms
Imports Syvoza.slBase

' frmBaseDlg, the base of most screens, and the dialog memory it keeps in gDialogOptMgr (cCopyMgr.vb).
<Collection("slBase globals")>
Public Class SlBaseDialogTests

    ''' <summary>
    ''' Assigned to defs.MyPoste before the dialog memory is used, since the base reads the current
    ''' poste from there.
    ''' </summary>
    Private Class Poste
        Inherits cBasePoste
    End Class

    ''' <summary>
    ''' A sizable, manually placed screen with a single text box, used to check the style, first
    ''' focus and saved bounds the base applies. HasRights exposes the protected CheckRights.
    ''' </summary>
    Private Class frmSaisie
        Inherits frmBaseDlg
        Public Sub New()
            Name = "frmSaisieTest"
            FormBorderStyle = FormBorderStyle.Sizable
            StartPosition = FormStartPosition.Manual
            Controls.Add(New TextBox With {.Name = "tbCode"})
        End Sub
        ''' <summary>
        ''' The test using this drives no dialogs, so CheckRights(True) is expected to return True
        ''' or False without showing a prompt.
        ''' </summary>
        Public Function HasRights(ByVal access As UserAccess) As Boolean
            RequiredAccess = access
            Return CheckRights(True)
        End Function
    End Class

    ''' <summary>
    ''' Because RequiredAccess is set in the constructor, the base checks rights when the screen is
    ''' shown, before it becomes visible.
    ''' </summary>
    Private Class frmCaisseGestion
        Inherits frmBaseDlg
        Public Sub New()
            RequiredAccess = UserAccess.GestionCaisse
        End Sub
    End Class

    <Fact>
    Public Sub DerivedScreen_OpensInTheVisualStyle_AndReopensWhereItWasClosed()
        ' The style is set before the form is built, and with Office2007Silver the test expects a
        ' WhiteSmoke background.
        defs.gVisualStyle = C1.Win.C1Ribbon.VisualStyle.Office2007Silver
        Using f As New frmSaisie
            AddHandler f.Shown, Sub()
                                    ' The bounds change inside Shown and the form closes right
                                    ' away, so the base records these bounds on closing, and a new
                                    ' form with the same Name reopens at them.
                                    f.Bounds = New Rectangle(60, 40, 320, 220)
                                    f.Close()
                                End Sub
            f.ShowDialog()
            Assert.Equal(Color.WhiteSmoke, f.BackColor)
            ' Focus is expected on the first input control, tbCode, once the screen has opened.
            Assert.Equal("tbCode", f.ActiveControl.Name)
        End Using
        Using f2 As New frmSaisie
            f2.Show()
            Assert.Equal(New Rectangle(60, 40, 320, 220), f2.Bounds)
            f2.Close()
        End Using
    End Sub

    <Fact>
    Public Sub SilentRightsCheck_RefusesARightTheLevelLacks()
        Dim saved As cAccessRightsMgr = defs.gAccessRights
        Try
            defs.gAccessRights = New cAccessRightsMgr
            defs.gAccessRights.ChangePassword(AccessLevel.L3, "vendeur")
            defs.gAccessRights.SetAccess(AccessLevel.L3, UserAccess.VentesDiff, True)
            ' Logging in at L3 leaves VentesDiff as the only right granted, so GestionCaisse must
            ' be refused.
            defs.gAccessRights.ChangeLevel("vendeur")
            Using f As New frmSaisie
                Assert.True(f.HasRights(UserAccess.VentesDiff))
                Assert.False(f.HasRights(UserAccess.GestionCaisse))
            End Using
        Finally
            defs.gAccessRights = saved
        End Try
    End Sub

    <Fact>
    Public Sub RefusedRights_AreAskedForAgain_WhenTheSameScreenIsOpenedOnceMore()
        Dim saved As cAccessRightsMgr = defs.gAccessRights
        Try
            defs.gAccessRights = New cAccessRightsMgr
            defs.gAccessRights.ChangePassword(AccessLevel.L3, "vendeur")
            defs.gAccessRights.ChangeLevel("vendeur")
            ' prompts keeps each distinct frmEnterName instance that became visible, and opened
            ' records whether the guarded screen itself ever appeared.
            Dim prompts As New HashSet(Of Form), opened As Boolean
            Using f As New frmCaisseGestion
                ' The password prompt is cancelled, the "insufficient rights" box answered.
                Using driver As New SyvozaslConnect.DialogDriver(), t As New Timer With {.Interval = 100}
                    ' Every 100 ms the timer cancels any visible password prompt and closes the
                    ' screen if it did open. The DialogDriver answers the refusal message.
                    AddHandler t.Tick, Sub()
                                           For Each entry In Application.OpenForms.OfType(Of slTools.frmEnterName)().Where(Function(x) x.Visible).ToArray()
                                               prompts.Add(entry)
                                               entry.DialogResult = DialogResult.Cancel
                                           Next
                                           If f.Visible Then
                                               opened = True
                                               f.Close()
                                           End If
                                       End Sub
                    t.Start()
                    ' Both opens return Abort without the form showing, and two distinct prompts
                    ' prove the refusal is not remembered between opens.
                    Assert.Equal(DialogResult.Abort, f.ShowDialog())
                    Assert.Equal(DialogResult.Abort, f.ShowDialog())
                End Using
            End Using
            Assert.False(opened)
            Assert.Equal(2, prompts.Count)
        Finally
            defs.gAccessRights = saved
        End Try
    End Sub

    <Fact>
    Public Sub SavedStateAndOptions_ComeBackAfterARestart_OnlyWhereTheyFitTheScreen()
        defs.MyPoste = New Poste
        ' The form is never shown: SaveDlgState reads its Name and Bounds directly, and renaming
        ' it gives a second screen entry.
        Using f As New Form With {.Name = "frmStock", .FormBorderStyle = FormBorderStyle.Sizable, .StartPosition = FormStartPosition.Manual, .Bounds = New Rectangle(40, 30, 300, 200)}
            Dim mgr As New cDialogOptMgr
            mgr.SaveDlgState(f)
            mgr.SetOption(f, "chkAuto", "True")
            f.Name = "frmAilleurs"
            ' Moving frmAilleurs to the right edge of the primary screen puts it entirely off
            ' screen, so its stored position must not be restored.
            f.Left = Screen.PrimaryScreen.Bounds.Right
            mgr.SaveDlgState(f)
            mgr.SaveOptions()
        End Using

        Dim restarted As New cDialogOptMgr
        ' A new manager that calls LoadOptions after SaveOptions reproduces a restart, so only
        ' persisted state can come back.
        restarted.LoadOptions()
        Using f2 As New Form With {.Name = "frmStock", .FormBorderStyle = FormBorderStyle.Sizable, .StartPosition = FormStartPosition.Manual}
            restarted.LoadDlgState(f2)
            Assert.Equal(New Rectangle(40, 30, 300, 200), f2.Bounds)
            Assert.Equal("True", restarted.GetOption(f2, "chkAuto", "False"))
            ' An option that was never saved returns the default passed in.
            Assert.Equal("x", restarted.GetOption(f2, "chkAutre", "x"))
            f2.Name = "frmAilleurs"
            f2.Location = New Point(5, 6)
            restarted.LoadDlgState(f2)
            ' The location stays (5,6) because the position saved for frmAilleurs lies outside the
            ' screen.
            Assert.Equal(New Point(5, 6), f2.Location)
        End Using
    End Sub

End Class
