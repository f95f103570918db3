Namespace Global.Syvoza.slTools

    ''' <summary>
    ''' Keys of the display-mode choice lists in defs ("table grille"). The forms hand the chosen
    ''' key to ChangeDisplayMode, so each key is the CTLDisplayMode it shows.
    ''' </summary>
    Public Enum TBG
        qtt = slStVt.CTLDisplayMode.Qte
        pa = slStVt.CTLDisplayMode.PA
        paStock = slStVt.CTLDisplayMode.PAMoyen
        pv = slStVt.CTLDisplayMode.PV
        pvSoldeStock = slStVt.CTLDisplayMode.PVSoldes
        qttRest = slStVt.CTLDisplayMode.QteRestant
        qttLivree = slStVt.CTLDisplayMode.QteRecue
    End Enum

End Namespace
