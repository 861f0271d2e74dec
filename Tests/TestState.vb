Imports System.IO
Imports IxreNix
Imports Microsoft.SqlServer.Management.Common
Imports Microsoft.SqlServer.Management.Smo

''' <summary>The shared state file and the ELDELIX database that the tests start from.</summary>
Module TestState

    ''' <summary>
    ''' Module-level, so the three scripts run at most once per test process, on the first
    ''' SaveSettings call.
    ''' </summary>
    Private m_blnScriptsRun As Boolean

    Friend ReadOnly Property EldelixConnection As String
        Get
            Return DataAccessTests.ConnectionString("ELDELIX")
        End Get
    End Property

    ''' <summary>No saved settings.</summary>
    Friend Sub ClearSettings()
        ' StateFile is where dbo_AppSettings keeps its saved state; if the file is missing,
        ' nothing happens.
        Dim strFile As String = Configuration.ConfigurationManager.AppSettings("StateFile")
        If File.Exists(strFile) Then File.Delete(strFile)
    End Sub

    ''' <summary>Complete settings for the stand-ins, with the ELDELIX scripts run once.</summary>
    Friend Function SaveSettings() As dbo_AppSettings
        If Not m_blnScriptsRun Then
            Dim objConnection As New ServerConnection With {.LoginSecure = False, .ServerInstance = DataAccessTests.Server, .Login = "sa", .Password = "Stand-in#1"}
            objConnection.Connect()
            ' The scripts run in this order so the triggers and procedures are created after the
            ' tables they use. Each is read from the program's base folder.
            For Each strScript As String In {"Tables.sql", "Triggers.sql", "StoredProcs.sql"}
                Call New Server(objConnection).Databases("ELDELIX").ExecuteNonQuery(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, strScript)))
            Next
            m_blnScriptsRun = True
        End If
        ' The file is cleared first so nothing from an earlier test survives in it.
        ClearSettings()
        ' WebUserID comes from a fresh ZensaLio sign-on on each call.
        Dim objSettings As New dbo_AppSettings With {
            .SignOn = "demo", .Password = "demo123", .WebUserID = ZensaLioTests.SignOn(),
            .MachineName = DataAccessTests.Server, .ELDELIXSignOn = "sa", .ELDELIXPassword = "Stand-in#1",
            .ELDELIXDatabase = "ELDELIX", .ELDELIXConnectionString = EldelixConnection}
        objSettings.SaveState()
        Return objSettings
    End Function

    ''' <summary>Runs SQL in ELDELIX as its own users would change it.</summary>
    Friend Function Eldelix(ByVal strSql As String) As DataTable
        ' A new connection is opened per call and closed by Using. Statements that return no rows
        ' give an empty table, and scalar results are read through Rows(0)(0).
        Using objConnection As New SqlClient.SqlConnection(EldelixConnection)
            objConnection.Open()
            Dim objTable As New DataTable
            objTable.Load(New SqlClient.SqlCommand(strSql, objConnection).ExecuteReader())
            Return objTable
        End Using
    End Function

End Module
