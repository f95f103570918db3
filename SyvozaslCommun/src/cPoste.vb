' Loads the settings of the workstation whose id is given at construction, either from the
' database or from the stored configuration. With shouldConnect, Initialize logs in as Admin and
' reads GetPosteInfo into posteInfo and gPosteName. It assigns the poste if it is not yet
' assigned, compares the option flags with the stored PosteInfo, saves, then disconnects. Without
' shouldConnect it only reads the stored data. Id 0 means no poste and skips all of it.
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports Syvoza.slTools
Imports Syvoza.slBase
Imports Syvoza.slConnect
Imports Syvoza.slConfigMgr

Public Class cPoste
    Inherits cBasePoste

    Public Sub New(ByVal idPoste As Integer)
        PosteId = idPoste
    End Sub

    Public Function Initialize(ByVal shouldConnect As Boolean) As Boolean
        ' A zero id returns True without touching the database or the configuration, so the result
        ' does not separate "no poste" from success.
        If PosteId = 0 Then Return True

        If shouldConnect Then
            ' Application.Exit only asks the message loops to close, so the method still returns
            ' False to its caller.
            If Not gTxMgr.Login("Admin") Then
                SyvozaMessage.Show(My.Resources.ErreurFataleDeConnexionUtilisateurAdminNonTrouve, My.Resources.TxtConnexion, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
                Application.Exit()
                Return False
            End If

            Using proc As New cProcExec("GetPosteInfo")
                With proc
                    .AddParam("id", PosteId)
                    .AddParam("name", "", 36, ParameterDirection.Output)
                    .AddParam("assigned", 0, ParameterDirection.Output)
                    .AddParam("distant", 0, ParameterDirection.Output)
                    .AddParam("options", 0, ParameterDirection.Output)
                    .AddParam("idMag", 0, ParameterDirection.Output)
                    .AddParam("nomMag", "", 32, ParameterDirection.Output)
                    .AddParam("formuleFidel", "", 100, ParameterDirection.Output)
                    .AddParam("nbrCaisses", 0, ParameterDirection.Output)
                    .Exec()

                    ' An empty name means the id no longer exists. PosteId is reset to 0 and the
                    ' jump skips the field copy and AssignPoste. The options comparison, SaveData
                    ' and Disconnect below still run.
                    If .StrParamValue("name") = "" Then
                        PosteId = 0
                        SyvozaMessage.Show(My.Resources.LePosteDeTravailEstIntrouvableIlAProbablementEteEffaceParLAdministrateurSelectionnezUnNouveauPoste, My.Resources.TxtAttention, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo done
                    End If
                    posteInfo.m_posteName = .StrParamValue("name")
                    gPosteName = posteInfo.m_posteName
                    posteInfo.m_distant = .BoolParamValue("distant")
                    posteInfo.m_options = .IntParamValue("options")
                    posteInfo.m_idMag = .IntParamValue("idMag")
                    posteInfo.m_MagName = .StrParamValue("nomMag", False)
                    posteInfo.m_FormuleFidelLocal = .StrParamValue("formuleFidel", False)
                    posteInfo.m_nbrCaisses = .IntParamValue("nbrCaisses")

                    ' AssignPoste runs only when the database reports the poste as not yet
                    ' assigned.
                    If Not .BoolParamValue("assigned") Then SqlUtils.ExecSimpleProc("AssignPoste", "id", PosteId)
                End With
            End Using
done:
            Dim oldPosteInfo As cBasePoste.gPosteInfo

            oldPosteInfo = CType(ConfigurationManager.Read("PosteInfo"), Global.Syvoza.slBase.cBasePoste.gPosteInfo)

            ' PassageSolde is set only when bit 1 goes from clear in the stored configuration to
            ' set in the fresh data. Stored 0 and new 1 gives True; a stored value with the bit
            ' already set leaves it unchanged.
            If (oldPosteInfo.m_options And 1) = 0 AndAlso (posteInfo.m_options And 1) <> 0 Then PassageSolde = True

            gPosteMailSender = MailSender
            SaveData()

            gTxMgr.Disconnect()
        Else
            ' Offline path: no login or procedure call, only the previously saved values.
            ReadData()
        End If

        Return True
    End Function
End Class
