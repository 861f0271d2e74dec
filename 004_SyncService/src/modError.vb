Option Strict Off
Option Explicit On

Friend Module modError

    'PURPOSE: This module is used to consolidate all error handling in the application

    Private Const DEFAULT_LOG_FILE As String = "ZensaLioErr.log" 'the log fule name

    'temp values for simulating an err object in VB 5
    Private m_strDescription As String
    Private m_lngLastDllError As Long
    Private m_lngNumber As Long
    Private m_strSource As String

    ''' <summary>
    ''' Writes under the source name ZensaLioSync, which is the same name the installer gives
    ''' the service.
    ''' </summary>
    Public Sub WriteToEventLog(ByVal objException As System.Exception)
        ' Each entry holds the time, the full message chain and the source, separated by five
        ' spaces.
        EventLog.WriteEntry("ZensaLioSync", Now & "     " & ExceptionMessage(objException) & "     " & objException.Source)

    End Sub
    ''' <summary>
    ''' Walks the InnerException chain with one message per line, so outer "A" with inner "B" gives
    ''' "A" &amp; vbCrLf &amp; "B".
    ''' </summary>
    Private Function ExceptionMessage(ByRef objException As System.Exception) As String
        Dim strMessage As String

        If objException.InnerException Is Nothing Then
            strMessage = objException.Message
        Else
            strMessage = objException.Message & vbCrLf & ExceptionMessage(objException.InnerException)
        End If

        ExceptionMessage = strMessage

    End Function
End Module
