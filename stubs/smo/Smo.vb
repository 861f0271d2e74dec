' Stand-in for SQL Server Management Objects (SMO): only the members frmSetup calls, doing their
' work over System.Data.SqlClient, since the served SMO package cannot run under Mono.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Namespace Microsoft.SqlServer.Management.Common

    Public Class ServerConnection
        Public Property LoginSecure As Boolean = True
        Public Property ServerInstance As String = ""
        Public Property Login As String = ""
        Public Property Password As String = ""
        Private m_objConnection As SqlConnection

        Public Sub Connect()
            Disconnect()
            m_objConnection = New SqlConnection(ConnectionString("master"))
            m_objConnection.Open()
        End Sub

        Public Sub Disconnect()
            If m_objConnection IsNot Nothing Then m_objConnection.Close()
            m_objConnection = Nothing
        End Sub

        Friend Function ConnectionString(ByVal strDatabase As String) As String
            Dim objBuilder As New SqlConnectionStringBuilder
            objBuilder.DataSource = ServerInstance
            objBuilder.InitialCatalog = strDatabase
            objBuilder.IntegratedSecurity = LoginSecure
            If Not LoginSecure Then
                objBuilder.UserID = Login
                objBuilder.Password = Password
            End If
            Return objBuilder.ConnectionString
        End Function

        Friend Function Execute(ByVal strSql As String) As SqlDataReader
            Return New SqlCommand(strSql, m_objConnection).ExecuteReader()
        End Function
    End Class

End Namespace

Namespace Microsoft.SqlServer.Management.Smo

    Public Class Server
        Public ReadOnly Property ConnectionContext As Management.Common.ServerConnection
        Public ReadOnly Property Databases As New DatabaseCollection

        ''' <summary>
        ''' This parameterless Server leaves Databases empty, unlike SMO, where it targets the local
        ''' default instance and lists that instance's databases on first use.
        ''' </summary>
        Public Sub New()
            ConnectionContext = New Management.Common.ServerConnection
        End Sub

        ''' <summary>Lists the server's databases through a connection already made.</summary>
        Public Sub New(ByVal objConnection As Management.Common.ServerConnection)
            ConnectionContext = objConnection
            ' The database list is read only once, here. Connect must already have been called,
            ' because Execute runs on the connection Connect opened. SMO, by contrast, connects on
            ' demand and fills Databases lazily.
            Using objReader As SqlDataReader = objConnection.Execute("SELECT name FROM sys.databases")
                While objReader.Read()
                    Databases.Add(New Database(Me, objReader.GetString(0)))
                End While
            End Using
        End Sub
    End Class

    Public Class DatabaseCollection
        Inherits System.Collections.ObjectModel.KeyedCollection(Of String, Database)

        Public Sub New()
            MyBase.New(StringComparer.OrdinalIgnoreCase)
        End Sub

        Protected Overrides Function GetKeyForItem(ByVal objItem As Database) As String
            Return objItem.Name
        End Function
    End Class

    Public Class Database
        Private ReadOnly m_objServer As Server
        Public ReadOnly Property Name As String

        Friend Sub New(ByVal objServer As Server, ByVal strName As String)
            m_objServer = objServer
            Name = strName
        End Sub

        ''' <summary>Runs a script in this database, one batch for each part between GO lines.</summary>
        Public Sub ExecuteNonQuery(ByVal strScript As String)
            Using objConnection As New SqlConnection(m_objServer.ConnectionContext.ConnectionString(Name))
                objConnection.Open()
                For Each strBatch As String In Regex.Split(strScript, "^\s*GO\s*$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
                    If strBatch.Trim() <> "" Then
                        Dim objCommand As New SqlCommand(strBatch, objConnection)
                        objCommand.ExecuteNonQuery()
                    End If
                Next
            End Using
        End Sub
    End Class

End Namespace
