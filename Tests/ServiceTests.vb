Imports IxreNix
Imports JALRADOR

''' <summary>
''' SyncService's timer against both stand-ins: the service object starts its timer as
''' mono-service makes it, and the first tick comes three seconds later.
''' </summary>
<TestFixture>
Public Class ServiceTests

    ''' <summary>
    ''' Pilots and aircraft are synced every 15 minutes within the given start and end times, and
    ''' both of their link tables are emptied first.
    ''' </summary>
    Private Function Settings(ByVal strStart As String, ByVal strEnd As String) As dbo_AppSettings
        Dim objSettings As dbo_AppSettings = SaveSettings()
        objSettings.SyncPilots = True
        objSettings.SyncAircraft = True
        objSettings.SyncInterval = 15
        objSettings.SyncStartTime = strStart
        objSettings.SyncEndTime = strEnd
        objSettings.SaveState()
        Eldelix("DELETE FROM ZensaLioLink")
        Eldelix("DELETE FROM ZensaLioAircraftLink")
        Return objSettings
    End Function

    ''' <summary>Starts the service and waits for its first tick to finish.</summary>
    Private Shared Sub Tick(ByVal objDone As Func(Of Boolean))
        ' Creating the service object starts its timer, and the loop below waits while that timer
        ' runs.
        Dim objService As New SyncService.ZensaLioSync
        Dim datUntil As Date = Now.AddSeconds(30)
        ' Polls every 250 ms for at most 30 seconds. A condition that never holds, as in the
        ' outside-window test, waits the full time.
        Do Until Now > datUntil
            Threading.Thread.Sleep(250)
            Try
                If objDone() Then Exit Do
            Catch ex As Xml.XmlException
                ' The service is writing the state file.
            End Try
        Loop
        ' The extra half second lets the tick finish writing after the condition first holds.
        Threading.Thread.Sleep(500)
    End Sub

    <Test>
    Public Sub ATickInsideTheWindowSyncsAndStampsTheTimes()
        ' The window runs from midnight to the next whole hour, for example "3:00 PM" at 14:20. In
        ' hour 23 it ends at 11:59 pm, because the next hour would be back near midnight.
        Dim objSettings As dbo_AppSettings = Settings("12:00 am", If(Now.Hour = 23, "11:59 pm", Now.AddHours(1).ToString("h:00 tt")))
        Eldelix("UPDATE Customers SET MailCity = 'Tick Town' WHERE CustomerID = 1")
        Eldelix("UPDATE Aircraft SET AircraftModel = 'Ticked' WHERE AircraftID = 2")

        Tick(Function() New dbo_AppSettings().LastAircraftSyncTime <> "")

        Dim objSaved As New dbo_AppSettings
        ' A fresh sign-on is needed because the service signs off after its steps.
        Dim strWebUserID As String = ZensaLioTests.SignOn()
        Assert.That({IsDate(objSaved.LastCustomerSyncTime), IsDate(objSaved.LastAircraftSyncTime)}, [Is].EqualTo({True, True}))
        Assert.That(New jalrador_Pilot().Get_By_ForeignKey_ELDELIX("1", strWebUserID).Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r("City")), Has.Member("Tick Town"))
        Assert.That(New jalrador_Plane().Get_By_ForeignKey_ELDELIX("2", strWebUserID).Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r("Model")), Has.Member("Ticked"))
        ' Signed off after the steps.
        Assert.Throws(Of Web.Services.Protocols.SoapException)(Sub() Call New jalrador_Pilot().Get_By_EmptyEditSequence(objSaved.WebUserID))
    End Sub

    <Test>
    Public Sub ATickOutsideTheWindowDoesNothing()
        ' The 11 pm to 1 am window holds no time of the test's hour unless it runs in those hours.
        Dim objSettings As dbo_AppSettings = Settings("11:00 pm", "1:00 am")
        Eldelix("UPDATE Customers SET MailCity = 'Not Yet' WHERE CustomerID = 1")

        Tick(Function() False)

        Dim objSaved As New dbo_AppSettings
        Assert.That({objSaved.WebUserID, objSaved.LastCustomerSyncTime}, [Is].EqualTo({objSettings.WebUserID, ""}))
        ' The customer change is left in ZensaLioLink, because the tick did not sync it.
        Assert.That(Eldelix("SELECT COUNT(*) FROM ZensaLioLink").Rows(0)(0), [Is].EqualTo(1))
    End Sub

    <Test>
    Public Sub AFailingSignOnOrStepGoesToTheEventLogAndSignsOff()
        Dim objSettings As dbo_AppSettings = Settings("12:00 am", If(Now.Hour = 23, "11:59 pm", Now.AddHours(1).ToString("h:00 tt")))
        objSettings.Password = "wrong"
        objSettings.SaveState()
        Dim strMessage As String = "not signed on"
        ' Counts the Application log entries from ZensaLioSync whose text holds the current
        ' strMessage. Zero is returned when that log does not exist.
        Dim Logged = Function() If(Not EventLog.Exists("Application"), 0, New EventLog("Application").Entries.Cast(Of EventLogEntry).Count(Function(e) e.Source = "ZensaLioSync" AndAlso e.Message.Contains(strMessage)))
        Dim intLogged As Integer = Logged()

        Tick(Function() Logged() > intLogged)

        ' Exactly one new entry is written per failing tick.
        Assert.That(Logged(), [Is].EqualTo(intLogged + 1))

        ' Signed on, a step that throws still signs off.
        objSettings.Password = "demo123"
        ' The sign-on now succeeds, but the ELDELIX step then fails on a database that does not
        ' exist.
        objSettings.ELDELIXConnectionString = DataAccessTests.ConnectionString("NoSuchDatabase")
        objSettings.SaveState()
        strMessage = "NoSuchDatabase"
        intLogged = Logged()

        Tick(Function() Logged() > intLogged)

        Assert.That(Logged(), [Is].EqualTo(intLogged + 1))
        Assert.Throws(Of Web.Services.Protocols.SoapException)(Sub() Call New jalrador_Pilot().Get_By_EmptyEditSequence(New dbo_AppSettings().WebUserID))
    End Sub

    <Test>
    Public Sub TheInstallerInstallsTheZensaLioSyncService()
        ' As installutil runs it: Mono has no service manager, so nothing is registered.
        Dim objInstaller As New SyncService.ProjectInstaller
        ' Install and Commit share one saved-state table, as the installer protocol expects.
        Dim colState As New Collections.Hashtable
        objInstaller.Install(colState)
        objInstaller.Commit(colState)

        Assert.That(objInstaller.Installers.OfType(Of ServiceProcess.ServiceInstaller).Single().ServiceName, [Is].EqualTo(New SyncService.ZensaLioSync().ServiceName))
        Assert.That(objInstaller.Installers.OfType(Of ServiceProcess.ServiceProcessInstaller).Single().Account, [Is].EqualTo(ServiceProcess.ServiceAccount.LocalSystem))
    End Sub

End Class
