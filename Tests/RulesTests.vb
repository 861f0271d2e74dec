Imports IxreNix
Imports JALRADOR

''' <summary>The sync rules that the Daily Processing steps rest on.</summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class RulesTests

    ''' <summary>
    ''' Filled by Settings and passed to every ZensaLio call in the test.
    ''' </summary>
    Private m_strWebUserID As String
    ''' <summary>
    ''' Fixed when the fixture object is created, so the dates a test builds and the dates it checks
    ''' come from the same day.
    ''' </summary>
    Private ReadOnly m_datToday As Date = Today

    <TearDown>
    Public Sub CloseWindows()
        ' After each test, CloseAll shuts any windows that were opened, such as the frmSync one
        ' that a sync run leaves.
        CloseAll()
    End Sub

    ''' <summary>
    ''' Sets the three contact, rating and date flags to one value, so a single call chooses which
    ''' side controls all three.
    ''' </summary>
    Private Function Settings(ByVal blnZensaLioControls As Boolean) As dbo_AppSettings
        Dim objSettings As dbo_AppSettings = SaveSettings()
        m_strWebUserID = objSettings.WebUserID
        objSettings.SPControlsContactInfo = blnZensaLioControls
        objSettings.SPControlsLicenseRatings = blnZensaLioControls
        objSettings.SPControlsMedicalBFRDates = blnZensaLioControls
        objSettings.SaveState()
        ' Both link tables are emptied so that link rows left by earlier tests do not carry over
        ' into this test's sync.
        Eldelix("DELETE FROM ZensaLioLink")
        Eldelix("DELETE FROM ZensaLioRsvResvLink")
        Return objSettings
    End Function

    ''' <summary>A pilot added in ELDELIX, Private and Commercial rated, and its twin in ZensaLio.</summary>
    Private Function Pilots(ByVal strName As String, ByVal strEditSequence As String) As Integer
        Eldelix("INSERT INTO Customers (CompanyOrIndividual, FirstName, LastName, MailCity) VALUES (0, 'Rule', '" & strName & "', 'Eldelixville')")
        ' The pilot row takes the customer just inserted through MAX(CustomerID), with Solo,
        ' Private, Commercial and Instrument set, a 2026-05-01 medical date and a 2010-03-04
        ' certificate date.
        Eldelix("INSERT INTO Pilots (CustomerID, MedicalCertificateClass, MedicalCertificateDate, RatingSolo, RatingPrivate, RatingCommercial, RatingATP, PilotCertDate, RatingInstrument, RatingMultiEngine, RatingCFI, RatingCFII, RatingCFIME, RatingHelicopter)" &
                " SELECT MAX(CustomerID), 2, '2026-05-01', 1, 1, 1, 0, '2010-03-04', 1, 0, 0, 0, 0, 0 FROM Customers")
        Dim intPilotID As Integer = Eldelix("SELECT MAX(PilotID) FROM Pilots").Rows(0)(0)
        Dim objPilot As New jalrador_Pilot
        ' Loads by a key no pilot has, so the object holds the table's columns but no rows, and
        ' the added pilot is row 0.
        objPilot.Get_By_ForeignKey_ELDELIX("-1", m_strWebUserID)
        objPilot.AddNew()
        objPilot.CurrentRecord = 0
        objPilot.FirstName = "Rule"
        objPilot.LastName = strName & " in ZensaLio"
        objPilot.City = "Zensaville"
        ' The twin differs from ELDELIX on purpose, in city, last name, rating 2 and its dates, so
        ' the assertions can tell which side won.
        objPilot.PilotRatingID = 2
        objPilot.PrivateDate = "06/07/2015"
        objPilot.LastMedicalDate = "07/08/2026"
        ' ForeignKey ties the twin to the ELDELIX pilot. An empty strEditSequence marks the twin
        ' as changed in ZensaLio, while "1" does not.
        objPilot.ForeignKey = intPilotID
        objPilot.EditSequence = strEditSequence
        objPilot.SaveListELDELIX(m_strWebUserID)
        Return intPilotID
    End Function

    Private Function ZensaLioPilot(ByVal intPilotID As Integer) As DataRow
        ' Reads the ZensaLio twin back by its ELDELIX PilotID.
        Return New jalrador_Pilot().Get_By_ForeignKey_ELDELIX(intPilotID, m_strWebUserID).Tables(0).Rows(0)
    End Function

    <Test>
    Public Sub EldelixChangesWinUnlessZensaLioControlsThem()
        ' With ELDELIX in control, the partial import is expected to overwrite the twin's contact,
        ' rating and date fields.
        Settings(False)
        Dim intPilotID As Integer = Pilots("Eldelix side", "1")
        Assert.That(New dboSync().ImportCustomersFromELDELIXToZensaLioPartial(), [Is].True)
        Dim objRow As DataRow = ZensaLioPilot(intPilotID)
        ' ELDELIX's Private and Commercial flags make rating 3, dated from PilotCertDate.
        Assert.That({objRow("City"), objRow("PilotRatingID"), objRow("LastName")}, [Is].EqualTo({"Eldelixville", 3, "Eldelix side"}))
        ' The wrapper keeps these dates at a fixed 1:00 time of day.
        Assert.That({CDate(objRow("CommercialDate")).Date, CDate(objRow("LastMedicalDate")).Date}, [Is].EqualTo({#3/4/2010#, #5/1/2026#}))
        ' PrivateDate, which the twin had set, is emptied once the rating becomes 3.
        Assert.That(objRow("PrivateDate"), [Is].EqualTo(DBNull.Value))

        Settings(True)
        intPilotID = Pilots("ZensaLio side", "1")
        Assert.That(New dboSync().ImportCustomersFromELDELIXToZensaLioPartial(), [Is].True)
        objRow = ZensaLioPilot(intPilotID)
        ' With ZensaLio in control, all four fields keep the twin's values, and the medical date
        ' reads back as text with its 1:00 time.
        Assert.That({objRow("City"), objRow("PilotRatingID"), objRow("LastName"), objRow("LastMedicalDate")}, [Is].EqualTo({"Zensaville", 2, "ZensaLio side in ZensaLio", "07/08/2026 1:00:00"}))
    End Sub

    <Test>
    Public Sub ZensaLioChangesGoToEldelixOnlyWhenZensaLioControlsThem()
        Settings(True)
        ' The empty EditSequence marks this twin as changed in ZensaLio, so the import is expected
        ' to send it.
        Dim intPilotID As Integer = Pilots("Rated", "")
        ' A ZensaLio pilot whose ELDELIX pilot is gone is passed over, and those before it still go.
        Eldelix("DELETE FROM Pilots WHERE PilotID = " & Pilots("Gone", ""))
        Assert.That(New dboSync().ImportCustomersFromZensaLioToELDELIXPartial(), [Is].True)
        ' ZensaLio's rating 2 is Solo and Private, dated from PrivateDate.
        Dim objRow As DataRow = Eldelix("SELECT c.MailCity, p.RatingSolo, p.RatingPrivate, p.RatingCommercial, p.RatingATP, p.PilotCertDate, p.MedicalCertificateDate FROM Pilots p JOIN Customers c ON c.CustomerID = p.CustomerID WHERE p.PilotID = " & intPilotID).Rows(0)
        ' The rating columns come back as Short, so the expected values are typed 1S and 0S.
        ' Rating 2 becomes Solo and Private only, and both dates carry a 1:00 AM time.
        Assert.That(objRow.ItemArray, [Is].EqualTo(New Object() {"Zensaville", 1S, 1S, 0S, 0S, #6/7/2015 1:00:00 AM#, #7/8/2026 1:00:00 AM#}))

        ' With ELDELIX in control, the changed twin's city and ratings must not reach ELDELIX.
        Dim objSettings As dbo_AppSettings = Settings(False)
        intPilotID = Pilots("Not sent", "")
        Assert.That(New dboSync().ImportCustomersFromZensaLioToELDELIXPartial(), [Is].True)
        Assert.That(Eldelix("SELECT c.MailCity, p.RatingCommercial FROM Pilots p JOIN Customers c ON c.CustomerID = p.CustomerID WHERE p.PilotID = " & intPilotID).Rows(0).ItemArray, [Is].EqualTo(New Object() {"Eldelixville", 1S}))
    End Sub

    <Test>
    Public Sub AZensaLioOnlyPilotLeavesEldelixAsItIs()
        Dim objSettings As dbo_AppSettings = Settings(True)
        ' The other company holds only a pilot entered in ZensaLio: no ForeignKey, empty EditSequence.
        objSettings.WebUserID = New jalrador_Web_User().Login("other", "other123")
        objSettings.SaveState()
        ' Joins every column of every Pilots row into one string, so the before and after
        ' snapshots compare the whole table.
        Dim EldelixPilots = Function() String.Join(";", Eldelix("SELECT * FROM Pilots").Select().Select(Function(r) String.Join("|", r.ItemArray)))
        Dim strPilots As String = EldelixPilots()
        Assert.That(New dboSync().ImportCustomersFromZensaLioToELDELIXPartial(), [Is].True)
        Assert.That(EldelixPilots(), [Is].EqualTo(strPilots))
    End Sub

    Private Function ZensaLioEvents() As DataRow()
        Dim objData As New DataSet
        ' The file named by ZENSALIO_DATA is read again on each call, so each read sees the latest
        ' write.
        objData.ReadXml(Environment.GetEnvironmentVariable("ZENSALIO_DATA"))
        Return objData.Tables("Schedule").Select()
    End Function

    Private Function EventAt(ByVal datStart As Date) As DataRow
        ' Matches on the start time as yyyy-MM-dd HH:mm:ss text. It returns Nothing when no event
        ' starts then, and throws if two do.
        Return ZensaLioEvents().SingleOrDefault(Function(r) r("StartDateTime").ToString() = datStart.ToString("yyyy-MM-dd HH:mm:ss"))
    End Function

    <Test>
    Public Sub SyncWindowsComeFromTheLastSyncTimeAndTheDayCounts()
        Dim objSettings As dbo_AppSettings = Settings(False)
        ' The last dispatch sync is ten days back with a three-day count, and the last schedule
        ' sync is five days ahead with a two-day count.
        objSettings.LastDispatchSyncTime = m_datToday.AddDays(-10).ToString("MM/dd/yyyy")
        objSettings.DispatchSyncDays = 3
        objSettings.LastScheduleSyncTime = m_datToday.AddDays(5).ToString("MM/dd/yyyy")
        objSettings.ScheduleSyncDays = 2
        objSettings.SaveState()
        For Each intDay As Integer In {-9, 1, 3}
            ' One event on each of days -9, 1 and 3, running from 05:05 to 05:55.
            ZensaLioTests.AddEvents(m_strWebUserID, m_datToday.AddDays(intDay).ToString("MM/dd/yyyy"), {New Object() {1, 101, 103, "05:05:00", "05:55:00", 0}})
        Next

        ' Ten days since the last dispatch sync is more than the three-day count: the window runs
        ' from the last sync to today.
        Assert.That(New dboSync().ImportDispatchFromZensaLioToTotalFBO(), [Is].True)
        ' AddMinutes(305) is 05:05. Only the day -9 event gets a dispatch key, because days 1 and
        ' 3 fall after today.
        Assert.That({-9, 1, 3}.Select(Function(d) EventAt(m_datToday.AddDays(d).AddMinutes(305))("ForeignKey").ToString() <> ""), [Is].EqualTo({True, False, False}))
        ' The window end is stamped as the new last sync: today at 23:59:00.
        Assert.That(New dbo_AppSettings().LastDispatchSyncTime, [Is].EqualTo(m_datToday.ToString("MM/dd/yyyy") & " 23:59:00"))

        ' A last schedule sync in the future starts the window today, for the two-day count.
        Assert.That(New dboSync().ImportScheduleFromZensaLioToTotalFBO(), [Is].True)
        ' The two-day window from today holds the day 1 event but not the day 3 event.
        Assert.That({1, 3}.Select(Function(d) EventAt(m_datToday.AddDays(d).AddMinutes(305))("ForeignKey2").ToString() <> ""), [Is].EqualTo({True, False}))
        ' The stamp is the end of the two-day window, tomorrow at 23:59:00.
        Assert.That(New dbo_AppSettings().LastScheduleSyncTime, [Is].EqualTo(m_datToday.AddDays(1).ToString("MM/dd/yyyy") & " 23:59:00"))

        ' A last sync late in an earlier year is before today, and both windows run from it to today.
        objSettings = New dbo_AppSettings
        objSettings.WebUserID = New jalrador_Web_User().Login("other", "other123")
        objSettings.LastDispatchSyncTime = "12/31/" & (m_datToday.Year - 2)
        objSettings.LastScheduleSyncTime = objSettings.LastDispatchSyncTime
        objSettings.SaveState()
        Assert.That(New dboSync().ImportDispatchFromZensaLioToTotalFBO(), [Is].True)
        Assert.That(New dboSync().ImportScheduleFromZensaLioToTotalFBO(), [Is].True)
        objSettings = New dbo_AppSettings
        ' Both stamps end at today, not at the earlier year plus the day counts.
        Assert.That({objSettings.LastDispatchSyncTime, objSettings.LastScheduleSyncTime}, [Is].All.EqualTo(m_datToday.ToString("MM/dd/yyyy") & " 23:59:00"))
    End Sub

    <Test>
    Public Sub EventsDeletedOrWithoutTheirEldelixRecordGetTheirOwnDispatchAndReservation()
        Dim objSettings As dbo_AppSettings = Settings(False)
        ' Both windows start today and run two days, so events tomorrow fall inside them.
        objSettings.LastDispatchSyncTime = m_datToday.ToString("MM/dd/yyyy")
        objSettings.LastScheduleSyncTime = objSettings.LastDispatchSyncTime
        objSettings.DispatchSyncDays = 2
        objSettings.ScheduleSyncDays = 2
        objSettings.SaveState()
        Dim strDay As String = m_datToday.AddDays(1).ToString("MM/dd/yyyy")
        ' Three ten-minute events tomorrow, at 04:10, 04:20 and 04:30.
        ZensaLioTests.AddEvents(m_strWebUserID, strDay, {New Object() {1, 101, 103, "04:10:00", "04:20:00", 0}, New Object() {1, 101, 103, "04:20:00", "04:30:00", 0}, New Object() {1, 101, 103, "04:30:00", "04:40:00", 0}})
        ' The second event is deleted before it reached ELDELIX; the third names a dispatch and a
        ' reservation that ELDELIX no longer has.
        Dim objSchedule As New jalrador_Schedule
        ' The 04:05 to 04:35 range loads all three events as rows 0 to 2.
        objSchedule.Get_ForTotalFBOSchedule(strDay & " 04:05:00", strDay & " 04:35:00", m_strWebUserID)
        For intRow As Integer = 0 To 2
            objSchedule.CurrentRecord = intRow
            ' The notes mark each event, so the ELDELIX rows it produces can be found by note.
            objSchedule.Notes = "Event " & intRow
        Next
        objSchedule.CurrentRecord = 1
        objSchedule.Deleted = 1
        objSchedule.CurrentRecord = 2
        objSchedule.ForeignKey = "99999"
        objSchedule.ForeignKey2 = "99999"
        ' One SaveForTotalFBO writes all three rows, including the deletion and the keys ELDELIX
        ' does not have.
        objSchedule.SaveForTotalFBO(m_strWebUserID)

        Assert.That(New dboSync().ImportDispatchFromZensaLioToTotalFBO(), [Is].True)
        Assert.That(New dboSync().ImportScheduleFromZensaLioToTotalFBO(), [Is].True)
        For Each intRow As Integer In {0, 2}
            ' 250 + row × 10 minutes gives 04:10 for row 0 and 04:30 for row 2.
            Dim objEvent As DataRow = EventAt(CDate(strDay).AddMinutes(250 + intRow * 10))
            ' Row 2 ends up with a new dispatch and a new reservation that hold its note, instead
            ' of the 99999 keys it was given.
            Assert.That(Eldelix("SELECT Notes FROM Disp WHERE DispID = " & objEvent("ForeignKey").ToString()).Rows(0)(0), [Is].EqualTo("Event " & intRow))
            Assert.That(Eldelix("SELECT Notes FROM RsvResv WHERE RsvResvID = " & objEvent("ForeignKey2").ToString()).Rows(0)(0), [Is].EqualTo("Event " & intRow))
        Next
        ' The deleted event produced no reservation.
        Assert.That(Eldelix("SELECT COUNT(*) FROM RsvResv WHERE Notes = 'Event 1'").Rows(0)(0), [Is].EqualTo(0))
    End Sub

    <Test>
    Public Sub AnExpiredSignOnReachesTheCallerOfTheScheduleStep()
        Dim objSettings As dbo_AppSettings = Settings(False)
        objSettings.WebUserID = "expired"
        objSettings.SaveState()
        ' Assert.Catch hands back the exception, so the step is shown to throw to its caller
        ' rather than return False.
        Assert.That(Assert.Catch(Sub() Call New dboSync().ImportScheduleFromTotalFBOToZensaLio()).Message, Does.Contain("not signed on"))
    End Sub

    <Test>
    Public Sub DeletedReservationsAndEventsAreDeletedOnTheOtherSide()
        Dim objSettings As dbo_AppSettings = Settings(False)
        ' yyyy-MM-dd is used here because the date goes into SQL literals.
        Dim strDay As String = m_datToday.AddDays(2).ToString("yyyy-MM-dd")
        For Each strTime As String In {"05:10", "05:20"}
            ' Two reservations, starting at 05:10 and 05:20 and both ending at 06:00.
            Eldelix("INSERT INTO RsvResv (ReservedObjectID, ReservedObjectIsAircraft, PilotID, CustomerID, RsvStatus, StartDateTime, EndDateTime) VALUES (1, 1, 1, 1, 1, '" & strDay & " " & strTime & "', '" & strDay & " 06:00')")
        Next
        ' The test relies on the two keys being consecutive, so the first reservation is intSecond
        ' - 1.
        Dim intSecond As Integer = Eldelix("SELECT MAX(RsvResvID) FROM RsvResv").Rows(0)(0)
        Assert.That(New dboSync().ImportScheduleFromTotalFBOToZensaLio(), [Is].True)
        ' Each reservation gets an event carrying its key in ForeignKey2.
        Assert.That(ZensaLioEvents().Count(Function(r) r("ForeignKey2").ToString() = CStr(intSecond - 1) OrElse r("ForeignKey2").ToString() = CStr(intSecond)), [Is].EqualTo(2))

        ' Deleted in ELDELIX: the event goes.
        Eldelix("DELETE FROM RsvResv WHERE RsvResvID = " & intSecond - 1)
        Assert.That(New dboSync().ImportScheduleFromTotalFBOToZensaLio(), [Is].True)
        Assert.That(ZensaLioEvents().Any(Function(r) r("ForeignKey2").ToString() = CStr(intSecond - 1)), [Is].False)

        ' Deleted in ZensaLio: the reservation goes.
        Dim objSchedule As New jalrador_Schedule
        ' The 05:15 to 05:25 range loads only the 05:20 event, which belongs to intSecond.
        objSchedule.Get_ForTotalFBODispatch(strDay & " 05:15:00", strDay & " 05:25:00", m_strWebUserID)
        objSchedule.CurrentRecord = 0
        objSchedule.Deleted = 1
        ' EditSequence2 is emptied along with the deletion flag before the save.
        objSchedule.EditSequence2 = ""
        objSchedule.SaveForTotalFBO(m_strWebUserID)
        objSettings = New dbo_AppSettings
        objSettings.LastScheduleSyncTime = m_datToday.AddDays(2).ToString("MM/dd/yyyy")
        objSettings.SaveState()
        Assert.That(New dboSync().ImportScheduleFromZensaLioToTotalFBO(), [Is].True)
        ' The reservation behind the deleted event is gone from ELDELIX.
        Assert.That(Eldelix("SELECT COUNT(*) FROM RsvResv WHERE RsvResvID = " & intSecond).Rows(0)(0), [Is].EqualTo(0))
    End Sub

    <Test>
    Public Sub AFailingStepStopsTheStepsAfterIt()
        Settings(False)
        Eldelix("UPDATE Aircraft SET Tach2 = 2 WHERE AircraftID = 3")
        ' A plane changed in ZensaLio whose ForeignKey is no ELDELIX key fails the maintenance step.
        Dim objPlane As New jalrador_Plane
        objPlane.Get_By_ForeignKey_ELDELIX("-1", m_strWebUserID)
        objPlane.AddNew()
        objPlane.CurrentRecord = 0
        objPlane.TailNumber = "N999ZL"
        ' ForeignKey holds a tail number, not a numeric ELDELIX key.
        objPlane.ForeignKey = "N999ZL"
        objPlane.EditSequence = ""
        objPlane.SaveList(m_strWebUserID)
        Try
            ' Sync returns the messages shown during the run, and at least one must be the error
            ' text.
            Assert.That(SyncTests.Sync(1, 6, 4), Has.Some.StartsWith("The following error has occured:"))
            Dim objSync As InterfaceNet.frmSync = Opened(Of InterfaceNet.frmSync)()
            ' Only the first listed step's label holds a date, and the labels of the failing step
            ' and the one after it stay blank.
            Assert.That({IsDate(objSync.lblSync1.Text), objSync.lblSync6.Text, objSync.lblSync4.Text}, [Is].EqualTo({True, "", ""}))
            Assert.That(New dbo_AppSettings().LastAircraftCheckOut, [Is].Empty)
        Finally
            ' Marks the plane "synced" even when an assertion fails, so later tests do not sync it
            ' as changed.
            objPlane = New jalrador_Plane
            objPlane.Get_By_ForeignKey_ELDELIX("N999ZL", m_strWebUserID)
            objPlane.CurrentRecord = 0
            objPlane.EditSequence = "synced"
            objPlane.SaveList(m_strWebUserID)
        End Try
    End Sub

End Class
