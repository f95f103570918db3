' Holds the database connection options for the program. Server, database name and last user sit
' in a DBOpt structure that LoadOptions reads and SaveOptions writes through ConfigurationManager
' under the key "DBConfig". SaveOptions also copies the server and database name into VB registry
' settings. User name and password stay in memory only and are combined with the server and
' database into a connection string, with a masked copy for traces. The database name also decides
' which customer-specific flags are true.
Imports Syvoza.slTools
Imports Syvoza.slConfigMgr
Imports System.Data.Common


Public Class cDBOptMgr
    ''' <summary>
    ''' Only LoadOptions traces its entry and exit.
    ''' </summary>
    Private tr As CBaseTrace = CBaseTrace.GetTracePtr

    ''' <summary>
    ''' Only these three fields are persisted, so UserName and Password are never written by
    ''' SaveOptions.
    ''' </summary>
    Public Structure DBOpt
        Public serverName As String
        Public dbName As String
        Public lastUser As String
    End Structure
    ''' <summary>
    ''' The server, database and LastUser properties read and write this structure's fields
    ''' directly, so edits reach storage only when SaveOptions runs.
    ''' </summary>
    Private dbOptions As DBOpt

    Private _userName As String
    Private _Password As String
    Public userId As Integer

    ''' <summary>
    ''' When False, LoadOptions and SaveOptions do nothing, and the options keep whatever the
    ''' properties last set.
    ''' </summary>
    Public saveOptionsToFile As Boolean = True

    Public Sub LoadOptions()
        tr.TraceFunctionEntry()
        If Me.saveOptionsToFile Then
            ' Read returns an Object, and CType unboxes it; a stored value of any other type
            ' raises InvalidCastException here.
            dbOptions = CType(ConfigurationManager.Read("DBConfig"), DBOpt)
        End If
        tr.TraceFunctionExit()
    End Sub

    Public Sub SaveOptions()
        If Me.saveOptionsToFile Then
            ' Writes the whole structure under the same key LoadOptions reads.
            ConfigurationManager.Write("DBConfig", dbOptions)

            ' Only an empty DefaultDBName is replaced, so the first database ever saved stays the
            ' default.
            If GetSetting("Syvoza", "Default", "DefaultDBName", "").Length = 0 Then
                SaveSetting("Syvoza", "Default", "DefaultDBName", dbOptions.dbName)
            End If

            ' Each database gets its own section, named "DB" plus its name, so database "Sales"
            ' writes into section "DBSales".
            SaveSetting("Syvoza", "DB" & dbOptions.dbName, "ServerName", dbOptions.serverName)
            SaveSetting("Syvoza", "DB" & dbOptions.dbName, "DBName", dbOptions.dbName)
        End If
    End Sub

    Public ReadOnly Property cxString() As String
        Get
            ' Server and database are joined as they are, while user id and password go through
            ' AppendKeyValuePair, which quotes values containing characters such as ';' so they
            ' stay a single value.
            Dim sb As New System.Text.StringBuilder("Server=" & Me.server & ";Database=" & Me.database)
            DbConnectionStringBuilder.AppendKeyValuePair(sb, "User id", _userName)
            DbConnectionStringBuilder.AppendKeyValuePair(sb, "Password", _Password)
            Return sb.ToString()
        End Get
    End Property

    Public ReadOnly Property tracecxString() As String
        Get
            ' Same shape as cxString, but the password is always replaced by ****, so this one can
            ' go to logs.
            Dim tmpString As String = "Server=" & Me.server & ";Database=" & Me.database
            Return tmpString & ";User id=" & _userName & ";Password=****"
        End Get
    End Property

    Public Property server() As String
        Get
            Return dbOptions.serverName
        End Get
        Set(ByVal Value As String)
            dbOptions.serverName = Value
        End Set
    End Property

    Public Property database() As String
        Get
            Return dbOptions.dbName
        End Get
        Set(ByVal Value As String)
            dbOptions.dbName = Value
        End Set
    End Property

    Public Property UserName() As String
        Get
            Return _userName
        End Get
        Set(ByVal Value As String)
            _userName = Value
        End Set
    End Property

    Public Property Password() As String
        Get
            Return _Password
        End Get
        Set(ByVal Value As String)
            _Password = Value
        End Set
    End Property

    Public Property LastUser() As String
        Get
            Return dbOptions.lastUser
        End Get
        Set(ByVal Value As String)
            dbOptions.lastUser = Value
        End Set
    End Property

#Region "Clients"
    ''' <summary>
    ''' Customer-specific behaviour follows the database in use: each customer's database bears
    ''' its name, whatever the case (e.g. database "toto" gives IsToto).
    ''' </summary>
    Private Function IsDatabase(ByVal customer As String) As Boolean
        ' String.Compare with ignoreCase True returns 0 only on a case-insensitive match. An unset
        ' (Nothing) database compares unequal, so every Is* flag is False.
        Return String.Compare(Me.database, customer, True) = 0
    End Function

    Public ReadOnly Property IsToto() As Boolean
        Get
            Return IsDatabase("Toto")
        End Get
    End Property

    Public ReadOnly Property IsTelbeRo() As Boolean
        Get
            Return IsDatabase("TelbeRo")
        End Get
    End Property

    Public ReadOnly Property IsDorsatec() As Boolean
        Get
            Return IsDatabase("Dorsatec")
        End Get
    End Property

    Public ReadOnly Property IsObberex() As Boolean
        Get
            Return IsDatabase("Obberex")
        End Get
    End Property

    Public ReadOnly Property IsLPS() As Boolean
        Get
            Return IsDatabase("LPS")
        End Get
    End Property

    Public ReadOnly Property IsPriviRio() As Boolean
        Get
            Return IsDatabase("PriviRio")
        End Get
    End Property

    Public ReadOnly Property IsDorleNex() As Boolean
        Get
            Return IsDatabase("DorleNex")
        End Get
    End Property
#End Region
End Class
