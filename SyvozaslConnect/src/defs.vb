' Holds shared globals: transaction and database-option managers, the expected database version,
' and server and client paths for update and backup transfers.
Imports Syvoza.slTools, System.Windows.Forms

Public Module defs
    Public gTxMgr As New TransactionMgr
    Public gDBConfigMgr As New cDBOptMgr

    Public Const COMPATIBLE_DATABASE_VERSION As Integer = 99

    Friend ServerUpdateDirectory As String = "/Updates/"
    Public ClientUpdateDirectory As String = Application.StartupPath + "\Updates"
    Friend ServerTransferBackupDirectory As String = "/Backup/"

    Public Const DB_ADMIN_USER As String = "Admin"

    Public gUserLevel As Integer

End Module
