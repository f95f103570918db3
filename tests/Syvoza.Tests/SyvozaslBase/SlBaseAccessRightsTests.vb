Imports Syvoza.slBase

' Access levels and rights held by cAccessRightsMgr (gAccessRights).
<Collection("slBase globals")>
Public Class SlBaseAccessRightsTests

    ''' <summary>
    ''' The test builds its own manager instead of using the global one, so the shared global state
    ''' stays untouched.
    ''' </summary>
    <Fact>
    Public Sub PasswordGivesItsLevel_RightsAreHeldPerLevel_WrongPasswordChangesNothing()
        Dim mgr As New cAccessRightsMgr
        Dim seen As Integer = -1
        ' seen starts at -1, so it can only hold L2 afterwards if the manager called the callback
        ' with the new level.
        mgr.LevelChangesCallback = Sub(l) seen = l
        mgr.ChangePassword(AccessLevel.L2, "resp")
        mgr.SetAccess(AccessLevel.L2, UserAccess.VisuMarges, True)
        mgr.SetAccess(AccessLevel.L2, UserAccess.GestionCaisse, True)
        ' Clearing VisuMarges after granting it checks that SetAccess with False removes a right,
        ' which leaves L2 with GestionCaisse only.
        mgr.SetAccess(AccessLevel.L2, UserAccess.VisuMarges, False)

        Assert.False(mgr.ChangeLevel("faux"))
        Assert.Equal(AccessLevel.None, mgr.GetLevel)
        Assert.False(mgr.HasLevel(AccessLevel.L4))

        ' "RESP" unlocks the password set as "resp", so the password check is expected to ignore
        ' case.
        Assert.True(mgr.ChangeLevel("RESP"))
        Assert.Equal(AccessLevel.L2, seen)
        ' At L2, HasLevel is true for L3 but false for L1, so the expected order puts L1 above L2
        ' and L3 below it.
        Assert.True(mgr.HasLevel(AccessLevel.L3))
        Assert.False(mgr.HasLevel(AccessLevel.L1))
        Assert.True(mgr.HasAccess(UserAccess.GestionCaisse))
        Assert.False(mgr.HasAccess(UserAccess.VisuMarges))
        ' The text has one line for each right granted, and each line ends with a newline, so
        ' GestionCaisse alone gives a single line.
        Assert.Equal("Droits de gestion complète des caisses" & Environment.NewLine, mgr.BuildLevelAccessString())
    End Sub

    <Fact>
    Public Sub OfflineTill_AcceptsOnlyThePasswordsOfLevelsThatManageTills()
        ' The global manager is put back in Finally, so later tests in the collection find it
        ' unchanged.
        Dim saved As cAccessRightsMgr = defs.gAccessRights
        Try
            ' The connected till saves the list from the global manager.
            defs.gAccessRights = New cAccessRightsMgr
            defs.gAccessRights.ChangePassword(AccessLevel.L2, "caisse")
            defs.gAccessRights.SetAccess(AccessLevel.L2, UserAccess.VisuCaissesNonCloturees, True)
            defs.gAccessRights.ChangePassword(AccessLevel.L3, "vendeur")
            defs.gAccessRights.SetAccess(AccessLevel.L3, UserAccess.VentesDiff, True)
            defs.gAccessRights.SaveCaisseRecapAccessRights()

            Dim offline As New cAccessRightsMgr
            ' The offline manager knows only what SaveCaisseRecapAccessRights wrote, and the level
            ' holding only VentesDiff is expected to be left out.
            offline.LoadCaisseRecapAccessRights()
            Assert.False(offline.ChangeLevel("vendeur"))
            Assert.True(offline.ChangeLevel("caisse"))
            ' The accepted till password is expected to give L1 on the offline till, not the L2 it
            ' had on the connected one.
            Assert.Equal(AccessLevel.L1, offline.GetLevel)
        Finally
            defs.gAccessRights = saved
        End Try
    End Sub

End Class
