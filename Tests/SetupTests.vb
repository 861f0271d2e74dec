Imports InterfaceNet
Imports IxreNix
Imports JALRADOR

''' <summary>The Setup window, opened from File > Setup, against both stand-ins.</summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class SetupTests

    <TearDown>
    Public Sub CloseWindows()
        CloseAll()
    End Sub

    Private Shared Function OpenSetup() As frmSetup
        ' The first item of the first menu opens Setup. DoEvents lets the window appear before
        ' Opened looks for it.
        StartMain().Menu.MenuItems(0).MenuItems(0).PerformClick()
        Application.DoEvents()
        Return Opened(Of frmSetup)()
    End Function

    <Test>
    Public Sub ZensaLioConnectSavesOnlyAGoodSignOn()
        ClearSettings()
        ' With settings cleared, StartMain alone leaves frmSetup open, and no menu click is
        ' needed.
        StartMain()
        Dim objSetup As frmSetup = Opened(Of frmSetup)()
        ' Fills the sign-on and password boxes, clicks connect, and returns the message label's
        ' text.
        Dim Connect = Function(strUser As String, strPassword As String) As String
                          Find(Of TextBox)(objSetup, "txtSignOn").Text = strUser
                          Find(Of TextBox)(objSetup, "txtPassword").Text = strPassword
                          Click(objSetup, "cmdSPConnect")
                          Return Find(Of Label)(objSetup, "lblMessage1").Text
                      End Function

        Assert.That(Connect("demo", "wrong"), Does.StartWith("Could not connect with ZensaLio"))
        Assert.That(Connect("", ""), Does.StartWith("Could not connect with ZensaLio"))
        ' Neither failed attempt stores a sign-on.
        Assert.That(New dbo_AppSettings().SignOn, [Is].Empty)
        Assert.That(Connect("demo", "demo123"), [Is].EqualTo("Successfully Connected with ZensaLio"))
        Dim objSaved As New dbo_AppSettings
        Assert.That({objSaved.SignOn, objSaved.Password}, [Is].EqualTo({"demo", "demo123"}))
        ' Logoff succeeds on the saved WebUserID, which shows the good connect left a live
        ' session, and it also ends that session.
        Assert.That(New jalrador_Web_User().Logoff(objSaved.WebUserID), [Is].True)
    End Sub

    <Test>
    Public Sub SqlServerConnectListsDatabasesAndSaveSignOnKeepsTheConnection()
        ClearSettings()
        StartMain()
        Dim objSetup As frmSetup = Opened(Of frmSetup)()
        Find(Of TextBox)(objSetup, "txtMachineName").Text = DataAccessTests.Server
        Find(Of TextBox)(objSetup, "txtELDELIXSignOn").Text = "sa"
        Find(Of TextBox)(objSetup, "txtELDELIXPassword").Text = "wrong"
        ' Answering clicks OK on any message box and returns the texts shown, and a wrong sa
        ' password shows "Login failed".
        Assert.That(Answering(DialogResult.OK, Sub() Click(objSetup, "cmdELDELIXConnect")), Has.Some.Contains("Login failed"))

        Find(Of TextBox)(objSetup, "txtELDELIXPassword").Text = "Stand-in#1"
        Click(objSetup, "cmdELDELIXConnect")
        Dim objDatabases As ComboBox = Find(Of ComboBox)(objSetup, "cmbDatabases")
        Assert.That(Find(Of Label)(objSetup, "lblMessage2").Text, [Is].EqualTo("Successfully Connect with SQL"))
        ' The database list comes from the server and includes master as well as ELDELIX.
        Assert.That(objDatabases.Items, Has.Member("ELDELIX").And.Member("master"))
        objDatabases.SelectedItem = "ELDELIX"
        Click(objSetup, "cmdSaveSignOn")

        Dim objSaved As New dbo_AppSettings
        Assert.That({objSaved.MachineName, objSaved.ELDELIXSignOn, objSaved.ELDELIXDatabase}, [Is].EqualTo({DataAccessTests.Server, "sa", "ELDELIX"}))
        ' The stored connection string must open straight onto ELDELIX.
        Using objConnection As New SqlClient.SqlConnection(objSaved.ELDELIXConnectionString)
            objConnection.Open()
            Assert.That(objConnection.Database, [Is].EqualTo("ELDELIX"))
        End Using
    End Sub

    <Test>
    Public Sub ExecuteSqlScriptsNeedsAConnectionAndRunsTheThreeScripts()
        SaveSettings()
        ' Dropping spGetDisp means its presence afterwards proves the scripts ran.
        Eldelix("DROP PROCEDURE spGetDisp")
        Dim objSetup As frmSetup = OpenSetup()
        ' Before any connect in this window, the scripts are refused with a message.
        Assert.That(Answering(DialogResult.OK, Sub() Click(objSetup, "cmdExecuteSQLScript")), Has.Some.Contains("You need to establish a SQL Connection first"))

        ' Connecting uses the settings already saved by SaveSettings.
        Click(objSetup, "cmdELDELIXConnect")
        Click(objSetup, "cmdExecuteSQLScript")
        Assert.That(Find(Of Label)(objSetup, "lblMessage3").Text, [Is].EqualTo("Successfully Executed SQL Scripts"))
        Assert.That(Eldelix("SELECT OBJECT_ID('spGetDisp')").Rows(0)(0), [Is].Not.EqualTo(DBNull.Value))
    End Sub

    <Test>
    Public Sub SyncSetupSaveKeepsWhichSideControlsAndTheSyncWindow()
        SaveSettings()
        Dim objSetup As frmSetup = OpenSetup()
        ' Option 0 selects ZensaLio control and option 1 does not: the choices 0, 1, 0, 0 save as
        ' True, False, True, True.
        For Each strOption As String In {"optContactInfo0", "optLicenseRatings1", "optDates0", "optSchedule0"}
            Find(Of RadioButton)(objSetup, strOption).Checked = True
        Next
        Find(Of TextBox)(objSetup, "txtScheduleDate").Text = "12/01/2026"
        Find(Of ComboBox)(objSetup, "cmbSyncStartTime").SelectedItem = "6:00 am"
        Find(Of ComboBox)(objSetup, "cmbSyncEndTime").SelectedItem = "10:00 pm"
        Click(objSetup, "cmdSaveSycnDir")

        Assert.That(SyncTests.Status(), [Is].EqualTo("Successfull Saved Record..."))
        Dim objSaved As New dbo_AppSettings
        Assert.That({objSaved.SPControlsContactInfo, objSaved.SPControlsLicenseRatings, objSaved.SPControlsMedicalBFRDates, objSaved.SPControlsSchedule}, [Is].EqualTo({True, False, True, True}))
        ' The one schedule date is stored as both the schedule and the dispatch last sync time.
        Assert.That({objSaved.LastScheduleSyncTime, objSaved.LastDispatchSyncTime, objSaved.SyncStartTime, objSaved.SyncEndTime}, [Is].EqualTo({"12/01/2026", "12/01/2026", "6:00 am", "10:00 pm"}))
    End Sub

    <Test>
    Public Sub DefaultsSaveKeepsTheStepsDayCountsAndInterval()
        SaveSettings()
        Dim objSetup As frmSetup = OpenSetup()
        ' Even-numbered boxes are checked, so steps 0 to 6 save as True, False, True, False, True,
        ' False, True.
        For intStep As Integer = 0 To 6
            Find(Of CheckBox)(objSetup, "chkDefault" & intStep).Checked = (intStep Mod 2 = 0)
        Next
        Find(Of NumericUpDown)(objSetup, "txtScheduleDays").Value = 14
        Find(Of NumericUpDown)(objSetup, "txtDispatchDays").Value = 3
        Find(Of NumericUpDown)(objSetup, "txtSyncInterval").Value = 10
        Click(objSetup, "cmdSaveDefaults")

        Assert.That(SyncTests.Status(), [Is].EqualTo("Successfully Saved Record..."))
        Dim objSaved As New dbo_AppSettings
        Assert.That({objSaved.SyncPilots, objSaved.SyncAircraft, objSaved.SyncPilotAircraftCheckOuts, objSaved.SyncSchedule, objSaved.SyncDispatch, objSaved.SyncDispatchWithZensaLio, objSaved.SyncAircraftMaintTimes},
                    [Is].EqualTo({True, False, True, False, True, False, True}))
        Assert.That({objSaved.ScheduleSyncDays, objSaved.DispatchSyncDays, objSaved.SyncInterval}, [Is].EqualTo({14, 3, 10}))
    End Sub

    <Test>
    Public Sub InitialSyncImportsForOneLocationOrAllAndRefusesANonNumber()
        ' The counts are taken before the import, so the checks below compare differences and do
        ' not depend on earlier tests.
        Dim strWebUserID As String = SaveSettings().WebUserID
        Dim Count = Function(strForeignKey As String) New jalrador_Pilot().Get_By_ForeignKey_ELDELIX(strForeignKey, strWebUserID).Tables(0).Rows.Count
        Dim Planes = Function(strForeignKey As String) New jalrador_Plane().Get_By_ForeignKey_ELDELIX(strForeignKey, strWebUserID).Tables(0).Rows.Count
        Dim intBaker As Integer = Count("1")
        Dim intNorth As Integer = Count("4")
        Dim intN101 As Integer = Planes("1")
        Dim intN303 As Integer = Planes("3")
        Dim objSetup As frmSetup = OpenSetup()
        ' Sets the location, ticks the three sync boxes, runs the full sync, and answers Yes to
        ' its prompts.
        Dim Import = Function(strLocation As String) As List(Of String)
                         Find(Of TextBox)(objSetup, "txtLocationID").Text = strLocation
                         For Each strBox As String In {"chkSync0", "chkSync1", "chkSync2"}
                             Find(Of CheckBox)(objSetup, strBox).Checked = True
                         Next
                         Return Answering(DialogResult.Yes, Sub() Click(objSetup, "cmdExecuteFullSync"))
                     End Function

        Assert.That(Import("2"), Has.None.Contains("error"))
        Assert.That(SyncTests.Status(), [Is].EqualTo("Sync Successfull..."))
        ' Location 2 adds one ZensaLio row for pilot 4 and plane 3 and none for pilot 1 or plane
        ' 1.
        Assert.That({Count("1"), Count("4"), Planes("1"), Planes("3")}, [Is].EqualTo({intBaker, intNorth + 1, intN101, intN303 + 1}))

        Assert.That(Import("0"), Has.None.Contains("error"))
        ' Location 0 imports all locations, so pilot 1 and plane 1 gain a row, and pilot 4 has now
        ' gained two.
        Assert.That({Count("1"), Count("4"), Planes("1")}, [Is].EqualTo({intBaker + 1, intNorth + 2, intN101 + 1}))
        Dim objZensaLio As New DataSet
        objZensaLio.ReadXml(Environment.GetEnvironmentVariable("ZENSALIO_DATA"))
        ' The checkout of pilot 2 on plane 2 appears exactly once in the ZensaLio data.
        Assert.That(objZensaLio.Tables("CheckOut").Select("PilotID = 2 AND PlaneID = 2").Length, [Is].EqualTo(1))

        ' A location that is not a number shows the error text.
        Assert.That(Import("North"), Has.Some.Contains("The following error has occured"))
        ' After the error, no status window is left visible still showing an "Importing" step.
        Assert.That(Application.OpenForms.OfType(Of frmStatus).Any(Function(f) f.Visible AndAlso Find(Of Label)(f, "lblFunction").Text.StartsWith("Importing")), [Is].False)
    End Sub

    <Test>
    Public Sub MaintenanceClearsTheChosenLinkTables()
        SaveSettings()
        ' Each statement below feeds one link table, in the same order as the Links list.
        Eldelix("UPDATE Pilots SET CertificateNumber = CertificateNumber WHERE PilotID = 1")
        Eldelix("UPDATE Aircraft SET Tach2 = 1 WHERE AircraftID = 1")
        Eldelix("INSERT INTO PilotAircraftCheckOuts (PilotID, AircraftID) VALUES (3, 3)")
        Eldelix("UPDATE RsvResv SET Notes = 'Moved' WHERE RsvResvID IN (SELECT MAX(RsvResvID) FROM RsvResv)")
        ' The dispatch is inserted and then updated, so it reaches ZensaLioDispLink.
        Eldelix("INSERT INTO Disp (Pending) VALUES (1)")
        Eldelix("UPDATE Disp SET Pending = 0 WHERE DispID IN (SELECT MAX(DispID) FROM Disp)")
        ' True for each link table that holds at least one row.
        Dim Links = Function() {"ZensaLioLink", "ZensaLioAircraftLink", "ZensaLioPilotAAFLink", "ZensaLioRsvResvLink", "ZensaLioDispLink"}.Select(Function(t) CInt(Eldelix("SELECT COUNT(*) FROM " & t).Rows(0)(0)) > 0).ToArray()
        Assert.That(Links(), [Is].All.True)

        Dim objSetup As frmSetup = OpenSetup()
        Find(Of CheckBox)(objSetup, "chkClearPilotTable").Checked = True
        Find(Of CheckBox)(objSetup, "chkClearAircraftTable").Checked = True
        Click(objSetup, "cmdExecuteClearTables")
        ' The two boxes clear only the pilot and aircraft link tables.
        Assert.That(Links(), [Is].EqualTo({False, False, True, True, True}))
        Assert.That(Find(Of Label)(objSetup, "lblStatus").Text, [Is].EqualTo("Successfully Executed Scripts"))

        For Each strBox As String In {"chkClearPilotACTable", "chkClearDispatchTable", "chkClearScheduleTable"}
            Find(Of CheckBox)(objSetup, strBox).Checked = True
        Next
        Click(objSetup, "cmdExecuteClearTables")
        Assert.That(Links(), [Is].All.False)
        ' After running, the dispatch box reads unchecked.
        Assert.That(Find(Of CheckBox)(objSetup, "chkClearDispatchTable").Checked, [Is].False)
    End Sub

End Class
