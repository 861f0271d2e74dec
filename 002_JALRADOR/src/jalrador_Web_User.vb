' Exposes a thin wrapper over the remote WebUser service under a COM ProgId. Login forwards the
' credentials and returns the service's string. Logoff passes an ID string on and returns True.
' Service exceptions are rethrown with this class's method name appended to Source.
Imports JALRADOR.com.zensalio.www.WebUser
Imports JALRADOR.com.zensalio.www.Schedule
Imports JALRADOR.com.zensalio.www.CallReport


<System.Runtime.InteropServices.ProgId("jalrador_Web_User_NET.jalrador_Web_User")> Public Class jalrador_Web_User

    Private m_strXML As String
    Private m_strOrigXML As String


    '========================================================================
    Public Function Login(ByVal strUserName As String, ByVal strPassword As String) As String
        '========================================================================

        Dim objJALRADOR_WebUser As New com.zensalio.www.WebUser.WebUser

        Try

            ' Exit Function returns Nothing without calling the service. Len of Nothing is 0, so a
            ' missing name or password also stops here, as an empty one does.
            If Len(strUserName) < 1 Then Exit Function
            If Len(strPassword) < 1 Then Exit Function


            Return objJALRADOR_WebUser.Login(strUserName, strPassword)


        Catch ex As Exception

            ex.Source = ex.Source & " : jalradorWebUser.Login"

            Throw ex

        End Try


    End Function

    Public Function Logoff(ByRef strWebUserID As String) As Boolean

        Dim objJALRADOR_WebUser As New com.zensalio.www.WebUser.WebUser

        Try

            objJALRADOR_WebUser.Logoff(strWebUserID)

            Return True

        Catch ex As Exception

            ex.Source = ex.Source & " : jalradorWebUser.Logoff"
            Throw ex

        End Try

    End Function


End Class
