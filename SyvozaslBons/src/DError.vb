Imports Syvoza.slConnect
Imports Syvoza.slBase
Imports Syvoza.slBaseGrid
Imports Syvoza.slBase.defs

''' <summary>
'''   Gestion de la structure möntant les informations congernant le retro
''' </summary>
Public Class cRetroInfo

    ''' <summary>
    '''   Mode de retro
    ''' </summary>
    Public Property ModeRetro As TypeRetro

    ''' <summary>
    '''   Montant de la remise via le module retro V7
    ''' </summary>
    Public ReadOnly Property Remise As Double
    ''' <summary>
    '''   Montant de l'encours via le module retro V7
    ''' </summary>
    Public ReadOnly Property Encours As Double
    ''' <summary>
    '''   Montant de l'escompte via le module retro V7
    ''' </summary>
    Public ReadOnly Property Escompte As Double
    ''' <summary>
    '''   Retourne le code du mode de réglement via le module Retro V7
    ''' </summary>
    Public ReadOnly Property ModeRegl As String

    ''' <summary>
    '''   Création de l'objet en fonction du mode retro
    ''' </summary>
    ''' <param name="modeRetro"> Mode retro</param>
    Public Sub New(ByVal modeRetro As TypeRetro)
        ' Escompte and ModeRegl keep their defaults here (0 and Nothing).
        _modeRetro = modeRetro
        _remise = 0
        _encours = 0
    End Sub

    ''' <summary>
    '''   Création de l'objet en fonction du mode retro et des informations
    ''' du module retro V7
    ''' </summary>
    ''' <param name="idDest">Keyvt du plan de facture</param>
    Public Sub New(ByVal idDest As Integer, ByVal ClientMode As Boolean)
        ' énorme mise à jour !!!!
        ' Aucune gestion retro la Version dégratée et plus de RetroV7
        '   mais juste un filtre pour la version magasin : client magasin
        '   Surtout il n'est plus basé sur les FtClients

        If ClientMode Then
            ' Si c'est le mag on ne teste pas le client magasin
            ' YC25006
            Using proc = New cProcExec("GetRetroInfoClient")
                proc.AddParam("idDest", idDest)

                ' Paramètres de sortie
                proc.AddParam("modeRetro", 0, ParameterDirection.Output)
                ' The 0D literals make these Decimal parameters, but they are read back as Double.
                proc.AddParam("remise", 0D, ParameterDirection.Output)
                proc.AddParam("encours", 0D, ParameterDirection.Output)
                proc.AddParam("escompte", 0D, ParameterDirection.Output)
                ' A string output parameter needs an explicit size, so 25 is the room given to the
                ' payment code.
                proc.AddParam("modeRegl", "", 25, ParameterDirection.Output)

                proc.Exec()

                ' CType does not check that the integer is a defined TypeRetro member.
                _modeRetro = CType(proc.IntParamValue("modeRetro"), TypeRetro)

                _remise = proc.DblParamValue("remise")
                _encours = proc.DblParamValue("encours")
                _escompte = proc.DblParamValue("escompte")
                _modeRegl = proc.StrParamValue("modeRegl")
            End Using
        Else
            ' SP Version Mag:
            '	- recupère l'info sur le magasin
            '	- gère le cas mag client : aucune limitation
            Using proc = New cProcExec("GetRetroInfoMag")
                proc.AddParam("idDest", idDest)

                ' Paramètres de sortie
                proc.AddParam("modeRetro", 0, ParameterDirection.Output)

                proc.Exec()

                _modeRetro = CType(proc.IntParamValue("modeRetro"), TypeRetro)
                ' The store procedure returns only the mode, so the amounts are zero and Escompte
                ' and ModeRegl keep their defaults.
                _remise = 0
                _encours = 0
            End Using
        End If
    End Sub
End Class

Public Class frmBCIGInfo
    Inherits frmBaseDlg

    Private idBon As Integer


    Public Overloads Function ShowDialog(idBon As Integer) As DialogResult
        ' idBon must be set before the dialog opens, because saving on OK uses it.
        Me.idBon = idBon

        Me.Text = My.Resources.BCIGroupéN + CStr(idBon)
        Return MyBase.ShowDialog()
    End Function

    Private Sub SaveOptions()
        Using proc = New cProcExec("UpdateBCIG")
            proc.AddParam("idBon", idBon)
            proc.AddParam("numero", tbRef.Text)
            proc.AddParam("comment", tbObs.Text)
            proc.Exec()
        End Using

        ' Printing runs only after UpdateBCIG, so the printed grouped order shows the reference
        ' and remarks just saved.
        If chkImpressionDuBonGroupe.Checked Then
            Using f = New frmDetailBCIG
                f.PrintMode = AutoPrintMode.OneDocument
                f.ShowDialog(idBon)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' btValider has DialogResult OK, so the form closes after this handler returns, including
    ''' after any print dialog.
    ''' </summary>
    Private Sub btValider_Click(sender As Object, e As EventArgs) Handles btValider.Click
        SaveOptions()
    End Sub


    Protected Overrides Sub LoadDialogOptions()
        MyBase.LoadDialogOptions()
        ' If no option is stored yet, the print box starts checked.
        gDialogOptMgr.GetOption(Me, chkImpressionDuBonGroupe, True)
    End Sub
    Protected Overrides Sub SaveDialogOptions()
        MyBase.SaveDialogOptions()
        gDialogOptMgr.SetOption(Me, chkImpressionDuBonGroupe)
    End Sub
End Class
