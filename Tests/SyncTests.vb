Imports InterfaceNet
Imports JALRADOR

''' <summary>Daily Processing > Sync against both stand-ins.</summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class SyncTests

    ''' <summary>
    ''' Holds the WebUserID that SetUp signed on with; every JALRADOR call in a test passes it.
    ''' </summary>
    Private m_strWebUserID As String
    ''' <summary>
    ''' Computed once per fixture instance, so the reservation, the added event and the Dispatched
    ''' window all agree on the same day.
    ''' </summary>
    Private ReadOnly m_strTomorrow As String = Now.AddDays(1).ToString("MM/dd/yyyy")

    <TearDown>
    Public Sub CloseWindows()
        CloseAll()
    End Sub

    ''' <summary>
    ''' Before each test, settings are saved afresh and all five ...Link tables in ELDELIX are
    ''' emptied, so each sync starts with no rows in them.
    ''' </summary>
    <SetUp>
    Public Sub Settings()
        m_strWebUserID = SaveSettings().WebUserID
        For Each strLink As String In {"ZensaLioLink", "ZensaLioAircraftLink", "ZensaLioPilotAAFLink", "ZensaLioRsvResvLink", "ZensaLioDispLink"}
            Eldelix("DELETE FROM " & strLink)
        Next
    End Sub

    ''' <summary>
    ''' Opens Daily Processing > Sync, checks the given steps and clicks Sync. Returns what message
    ''' boxes said.
    ''' </summary>
    Friend Shared Function Sync(ByVal ParamArray intSteps() As Integer) As List(Of String)
        ' Each call opens a new main window, and Opened returns the last frmSync, so Sync can run
        ' more than once in a test.
        StartMain().Menu.MenuItems(1).MenuItems(0).PerformClick()
        Dim objSync As frmSync = Opened(Of frmSync)()
        ' Every box from chkSync0 to chkSync6 is set, checked only if its number was passed;
        ' Sync(5) leaves only chkSync5 checked.
        For intStep As Integer = 0 To 6
            Find(Of CheckBox)(objSync, "chkSync" & intStep).Checked = intSteps.Contains(intStep)
        Next
        ' OK answers every message box; an empty result means the sync showed none.
        Dim colSaid As List(Of String) = Answering(DialogResult.OK, Sub() objSync.cmdExecuteFullSync.PerformClick())
        Application.DoEvents()
        Return colSaid
    End Function

    Friend Shared Function Status() As String
        ' Reads lblFunction on the most recently opened frmStatus, where the sync reports its
        ' outcome.
        Return Find(Of Label)(Opened(Of frmStatus)(), "lblFunction").Text
    End Function

    ''' <summary>The event added for tomorrow 06:15 in ZensaLio.</summary>
    Private Function Dispatched() As DataRow
        ' The 06:00–06:30 window brackets the 06:15 event, and the first row returned is taken as
        ' that event.
        Return New jalrador_Schedule().Get_ForTotalFBOSchedule(m_strTomorrow & " 06:00:00", m_strTomorrow & " 06:30:00", m_strWebUserID).Tables(0).Rows(0)
    End Function

    <Test>
    Public Sub EveryStepMovesItsRecords()
        ' Each change here gives one step something to move. The ELDELIX customer, aircraft,
        ' checkout and reservation change first, then the ZensaLio plane and event.
        Eldelix("UPDATE Customers SET MailCity = 'Decatur' WHERE CustomerID = 2")
        Eldelix("UPDATE Aircraft SET AircraftModel = '172SP' WHERE AircraftID = 1")
        Eldelix("INSERT INTO PilotAircraftCheckOuts (PilotID, AircraftID) VALUES (2, 1)")
        Eldelix("INSERT INTO RsvResv (ReservedObjectID, ReservedObjectIsAircraft, PilotID, CustomerID, StartDateTime, EndDateTime, RsvStatus) VALUES (2, 1, 1, 1, '" & m_strTomorrow & " 14:00', '" & m_strTomorrow & " 15:00', 1)")
        Dim intReservation As Integer = Eldelix("SELECT MAX(RsvResvID) FROM RsvResv").Rows(0)(0)
        Dim objPlane As New jalrador_Plane
        objPlane.Get_By_ForeignKey_ELDELIX("2", m_strWebUserID)
        objPlane.CurrentRecord = 0
        objPlane.CurrentHobbs = 2400.5D
        ' An empty EditSequence marks the edited plane (ForeignKey 2) for the trip back. Its Hobbs
        ' is later found in HobbsTime for Aircraft 2.
        objPlane.EditSequence = ""
        objPlane.SaveList(m_strWebUserID)
        ZensaLioTests.AddEvents(m_strWebUserID, m_strTomorrow, {New Object() {1, 101, 103, "06:15:00", "07:45:00", 0}})

        ' All seven steps run at once, and no message box may appear.
        Assert.That(Sync(0, 1, 2, 3, 4, 5, 6), [Is].Empty)
        Dim objSync As frmSync = Opened(Of frmSync)()

        Assert.That(Status(), [Is].EqualTo("Sync Successfull..."))
        Assert.That({objSync.lblSync0, objSync.lblSync1, objSync.lblSync6, objSync.lblSync4, objSync.lblSync2, objSync.lblSync3}.Select(Function(l) IsDate(l.Text)), [Is].All.True)
        Assert.That(New jalrador_Pilot().Get_By_ForeignKey_ELDELIX("2", m_strWebUserID).Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r("City")), Has.Member("Decatur"))
        Assert.That(New jalrador_Plane().Get_By_ForeignKey_ELDELIX("1", m_strWebUserID).Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r("Model")), Has.Member("172SP"))
        Dim objZensaLio As New DataSet
        ' ZENSALIO_DATA names the XML file holding ZensaLio's data, which is read directly to find
        ' the new checkout.
        objZensaLio.ReadXml(Environment.GetEnvironmentVariable("ZENSALIO_DATA"))
        Assert.That(objZensaLio.Tables("CheckOut").Select("PilotID = 2 AND PlaneID = 1").Length, [Is].EqualTo(1))
        Assert.That(Eldelix("SELECT HobbsTime FROM Aircraft WHERE AircraftID = 2").Rows(0)(0), [Is].EqualTo(2400.5))
        ' The ELDELIX reservation went to ZensaLio as an event, which came back as a dispatch.
        Assert.That(Eldelix("SELECT COUNT(*) FROM Disp WHERE ReservationID = " & intReservation).Rows(0)(0), [Is].EqualTo(1))
        ' The dispatched event's ForeignKey holds the DispID of the ELDELIX dispatch it became.
        Dim strDispID As String = Dispatched()("ForeignKey")
        ' Every event AddEvents writes has pilot "1" and plane "1", so the dispatch carries pilot
        ' 1 and aircraft 1 and is still pending.
        Assert.That(Eldelix("SELECT PilotID, AircraftID, Pending FROM Disp WHERE DispID = " & strDispID).Rows(0).ItemArray, [Is].EqualTo({1, 1, 1}))

        ' Confirmed in ELDELIX, the dispatch confirms its ZensaLio event.
        Eldelix("UPDATE Disp SET Pending = 0 WHERE DispID = " & strDispID)
        ' Running step 5 alone carries the confirmation back to the event.
        Assert.That(Sync(5), [Is].Empty)
        Assert.That(Status(), [Is].EqualTo("Sync Successfull..."))
        Assert.That(Dispatched()("Confirmed"), [Is].EqualTo(1))
    End Sub

End Class
