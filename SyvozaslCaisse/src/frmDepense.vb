' Records one expense (date, reason, amount) for the store id handed to ShowDialog. On validation
' the AddDepense procedure runs at once when gTxMgr is connected; otherwise its parameter values
' are appended to a per-day file under Data, which is kept encrypted between writes.
' SaveLocaDataToDB later replays such a file inside one transaction. The file is deleted on
' success and re-encrypted on failure. The Enter key walks the fields and then validates.
Imports Syvoza.slTools, Syvoza.slConnect
Imports System.IO

Public Class frmDepense

    ''' <summary>
    ''' Set only by the ShowDialog overload and sent as the idMag parameter, so opening the form
    ''' through the base ShowDialog leaves it at 0.
    ''' </summary>
    Private idMag As Integer

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub frmDepense_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dtpDate.Value = Now
    End Sub

    Public Overloads Function ShowDialog(ByVal idMag As Integer) As DialogResult
        Me.idMag = idMag

        SetIcon(My.Resources.SortieCaisse_16)

        Return MyBase.ShowDialog()
    End Function


    ''' <summary>
    ''' Setting DialogResult to None keeps the modal form open for correction, while OK closes it.
    ''' The reason is checked before the amount, so only the first error is reported.
    ''' </summary>
    Private Sub ValidateForm()
        If tbMotif.Text.Trim().Length = 0 Then
            SyvozaMessage.Show(My.Resources.TxtVousDevezEntrerUnMotifPourChaqueDepense, My.Resources.TitleErreurDeSaisie)
            tbMotif.Select()
            DialogResult = Windows.Forms.DialogResult.None

        ElseIf CDbl(tbMontant.Value) = 0 Then
            SyvozaMessage.Show(My.Resources.TxtVousDevezEntrerLeMontantDeLaDepense, My.Resources.TitleErreurDeSaisie)
            tbMontant.Select()
            DialogResult = Windows.Forms.DialogResult.None

        Else
            Dim cmd As New cProcExec("AddDepense")
            cmd.AddParam("idMag", idMag)
            cmd.AddParam("date", CDate(dtpDate.Value).ToShortDateString)
            cmd.AddParam("motif", tbMotif.Text)
            cmd.AddParam("montant", CDbl(tbMontant.Value))

            If gTxMgr.isConnected Then
                cmd.Exec()
            Else
                ' The yyMMdd stamp gives one file per calendar day, so every offline expense of a
                ' day lands in the same file.
                Dim nomFichier As String = String.Format("{0}\Data\Dep{1:yyMMdd}.dat", System.Windows.Forms.Application.StartupPath, Now)

                ' The file is decrypted before the append-mode writer opens it and re-encrypted
                ' after closing, so new lines join readable text rather than encrypted bytes.
                If File.Exists(nomFichier) Then slBase.Utils.DecryptFile(nomFichier)

                Dim sw As New StreamWriter(nomFichier, True, System.Text.Encoding.Default)
                cmd.WriteProcValues(sw)
                sw.Close()

                slBase.Utils.EncryptFile(nomFichier)
            End If
            cmd.Dispose()
            cmd = Nothing

            DialogResult = Windows.Forms.DialogResult.OK

        End If

    End Sub

    ''' <summary>
    ''' Returns True on success; any failure is thrown instead of returning False, and leaves the
    ''' file encrypted for a later attempt.
    ''' </summary>
    Public Shared Function SaveLocaDataToDB(ByVal fileName As String) As Boolean
        Dim sr As StreamReader
        Dim s As String

        slBase.Utils.DecryptFile(fileName)
        sr = New StreamReader(fileName, System.Text.Encoding.Default)

        ' If no transaction can start, the reader is closed and the file re-encrypted before
        ' rethrowing, restoring its earlier state.
        Try
            gTxMgr.StartTransaction()
        Catch
            sr.Close()
            slBase.Utils.EncryptFile(fileName)
            Throw
        End Try

        ' Parameters are declared with placeholder values and sizes (10 for date, 25 for reason);
        ' ReadProcValues overwrites them from each line written by WriteProcValues before each
        ' Exec.
        Using cmd As New cProcExec("AddDepense")
            cmd.AddParam("idMag", 0)
            cmd.AddParam("date", "", 10, ParameterDirection.Input)
            cmd.AddParam("motif", "", 25, ParameterDirection.Input)
            cmd.AddParam("montant", Decimal.Zero)
            Try
                While sr.Peek >= 0
                    s = sr.ReadLine()
                    cmd.ReadProcValues(s)
                    cmd.Exec()
                End While

                ' Commit happens only after every line ran, and deletion only after commit. A bad
                ' line therefore rolls back all lines and keeps the file.
                gTxMgr.CommitTransaction()
                sr.Close()
                File.Delete(fileName)

                SaveLocaDataToDB = True

            Catch ex As Exception
                gTxMgr.RollbackTransaction()
                sr.Close()
                slBase.Utils.EncryptFile(fileName)
                Throw New cTools.SyvozaException(String.Format(My.Resources.ErrorErreurDeSynchronisationDesDepensesFichier0, fileName), ex)
            End Try
        End Using
    End Function

    Private Sub frmCompCC_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Enter moves date to amount to reason, and on reason validates; Handled stops further
        ' processing of the key.
        If e.KeyChar = vbCr Then
            If Me.ActiveControl Is dtpDate Then
                tbMontant.Select()
                e.Handled = True

            ElseIf Me.ActiveControl Is tbMontant Then
                tbMotif.Select()
                e.Handled = True

            ElseIf Me.ActiveControl Is tbMotif Then
                ValidateForm()
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub btOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btOK.Click
        ValidateForm()
    End Sub

End Class
