''' <summary>
''' Records exceptions by appending a single timestamped line to a text log in the application's
''' startup folder. HandleError writes to the file only. WriteToEventLog uses the same line format
''' but writes to the system event log instead.
''' </summary>
Module modError
    Private Const DEFAULT_LOG_FILE As String = "ZensaLioErr.log"

    Private m_strDescription As String
    Private m_lngLastDllError As Long
    Private m_lngNumber As Long
    Private m_strSource As String

    Public Sub HandleError(ByVal objException As System.Exception)
        'write errors to text file
        WriteToFile(objException)
    End Sub

    Private Sub WriteToFile(ByVal objException As System.Exception)

        ' Append mode creates the log file if it is missing and writes at its end. If opening the
        ' file fails, the exception propagates out of HandleError.
        Dim SWLogFile As New System.IO.StreamWriter(System.IO.File.Open(Application.StartupPath & "\" & DEFAULT_LOG_FILE, System.IO.FileMode.Append))

        ' For an outer message "A" with an inner message "B", the text becomes "A", CRLF, "B", so
        ' one entry can span several lines.
        SWLogFile.WriteLine(Now & Space(5) & ExceptionMessage(objException) & Space(5) & objException.Source)

        SWLogFile.Close()
    End Sub

    Private Sub WriteToEventLog(ByVal objException As System.Exception)

        System.Diagnostics.EventLog.WriteEntry("ZensaLio", Now & Space(5) & ExceptionMessage(objException) & Space(5) & objException.Source)

    End Sub

    Private Function ExceptionMessage(ByRef objException As System.Exception) As String
        'recursive routine that builds the error message string
        'by adding all the messages from each inner exception

        If objException.InnerException Is Nothing Then
            'get last message
            ExceptionMessage = objException.Message
        Else
            ' Recursion stops at the innermost exception, whose message ends the string.
            ExceptionMessage = objException.Message & vbCrLf & ExceptionMessage(objException.InnerException)
        End If

    End Function
End Module
