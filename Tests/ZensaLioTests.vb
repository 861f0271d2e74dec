Imports JALRADOR

''' <summary>The JALRADOR wrappers against the ZensaLio stand-in, as dboSync uses them.</summary>
<TestFixture>
Public Class ZensaLioTests

    Friend Shared Function SignOn() As String
        Return New jalrador_Web_User().Login("demo", "demo123")
    End Function

    <Test>
    Public Sub LoginChecksTheSignOn()
        Dim objUser As New jalrador_Web_User

        Assert.That(objUser.Login("demo", "demo123"), [Is].Not.Empty)
        Assert.That(objUser.Login("demo", "wrong"), [Is].Empty)
        Assert.That(objUser.Login("", "demo123"), [Is].Null)
        Assert.That(objUser.Login("demo", Nothing), [Is].Null)
    End Sub

    <Test>
    Public Sub LoggedOffUserIsRefused()
        Dim strWebUserID As String = SignOn()
        Dim objPilot As New jalrador_Pilot

        Assert.That(New jalrador_Web_User().Logoff(strWebUserID), [Is].True)
        Assert.Throws(Of Web.Services.Protocols.SoapException)(Sub() objPilot.Get_By_EmptyEditSequence(strWebUserID))
    End Sub

    <Test>
    Public Sub SavedPilotsAreFoundByForeignKeyAndEmptyEditSequence()
        Dim strWebUserID As String = SignOn()
        Dim objPilot As New jalrador_Pilot

        objPilot.Get_By_ForeignKey_ELDELIX("-1", strWebUserID)
        Assert.That(objPilot.RecordCount, [Is].EqualTo(0))
        For Each strEditSequence As String In {"9001", ""}
            objPilot.AddNew()
            objPilot.CurrentRecord = objPilot.RecordCount - 1
            objPilot.LastName = "Saved" & strEditSequence
            objPilot.FirstName = "Pilot"
            objPilot.ForeignKey = "9001" & strEditSequence.Length
            objPilot.EditSequence = strEditSequence
        Next
        Assert.That(objPilot.SaveListELDELIX(strWebUserID), [Is].True)

        Dim objFound As New jalrador_Pilot
        Assert.That(objFound.Get_By_ForeignKey_ELDELIX("90014", strWebUserID).Tables(0).Rows.Count, [Is].EqualTo(1))
        objFound.CurrentRecord = 0
        Assert.That(objFound.LastName, [Is].EqualTo("Saved9001"))

        objFound.Get_By_EmptyEditSequence_ELDELIX(strWebUserID)
        Dim colNames As New List(Of String)
        For intRow As Integer = 0 To objFound.RecordCount - 1
            objFound.CurrentRecord = intRow
            colNames.Add(objFound.LastName)
        Next
        Assert.That(colNames, Does.Contain("Saved").And.Not.Contain("Saved9001"))
    End Sub

    ''' <summary>Adds events on one day through SaveForTotalFBO, the way dboSync adds them.</summary>
    Friend Shared Sub AddEvents(ByVal strWebUserID As String, ByVal strDay As String, ByVal objRows As Object()())
        Dim objSchedule As New jalrador_Schedule
        objSchedule.Get_ForTotalFBOSchedule("01/02/2030 00:00:00", "01/01/2030 00:00:00", strWebUserID)
        For Each objRow As Object() In objRows
            objSchedule.AddNew()
            objSchedule.CurrentRecord = objSchedule.RecordCount - 1
            objSchedule.ScheduleTypeID = objRow(0)
            objSchedule.ScheduledPartyID = objRow(1)
            objSchedule.SchedulerPartyID = objRow(2)
            objSchedule.StartDateTime = strDay & " " & objRow(3)
            objSchedule.EndDateTime = strDay & " " & objRow(4)
            objSchedule.InstructorID = objRow(5)
            objSchedule.PilotID = "1"
            objSchedule.PlaneID = "1"
        Next
        Assert.That(objSchedule.SaveForTotalFBO(strWebUserID), [Is].True)
    End Sub

    <Test>
    Public Sub ScheduleDropsTypesSixAndSevenAndSelfScheduledEvents()
        Dim strWebUserID As String = SignOn()
        AddEvents(strWebUserID, "03/04/2031", {
            New Object() {1, 101, 103, "09:00:00", "10:00:00", 0},
            New Object() {6, 101, 103, "10:00:00", "11:00:00", 0},
            New Object() {7, 101, 103, "11:00:00", "12:00:00", 0},
            New Object() {3, 102, 102, "12:00:00", "13:00:00", 0},
            New Object() {2, 102, 103, "13:00:00", "14:00:00", 0}})

        Dim objSchedule As New jalrador_Schedule
        Dim objDS As DataSet = objSchedule.Get_ForTotalFBOSchedule("03/04/2031 00:01:00", "03/04/2031 23:59:00", strWebUserID)

        Assert.That(objDS.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) CInt(r("ScheduleTypeID"))), [Is].EquivalentTo({1, 2}))
    End Sub

    <Test>
    Public Sub DispatchTakesTheInstructorOfAnOverlappingEvent()
        Dim strWebUserID As String = SignOn()
        AddEvents(strWebUserID, "03/05/2031", {
            New Object() {1, 101, 103, "09:00:00", "11:00:00", 0},
            New Object() {2, 104, 103, "08:30:00", "11:30:00", 3},
            New Object() {2, 105, 103, "12:00:00", "13:00:00", 4},
            New Object() {3, 102, 102, "15:00:00", "16:00:00", 0}})

        Dim objSchedule As New jalrador_Schedule
        objSchedule.Get_ForTotalFBODispatch("03/05/2031 00:01:00", "03/05/2031 23:59:00", strWebUserID)

        Assert.That(objSchedule.RecordCount, [Is].EqualTo(2))
        objSchedule.CurrentRecord = 0
        Assert.That(objSchedule.InstructorID, [Is].EqualTo("3"))
        objSchedule.CurrentRecord = 1
        Assert.That(objSchedule.InstructorID, [Is].EqualTo("0"))
    End Sub

    <Test>
    Public Sub SaveForTotalFBOSendsEveryRowInBatches()
        Dim strWebUserID As String = SignOn()
        Dim colRows As New List(Of Object())
        For intRow As Integer = 0 To 249
            colRows.Add(New Object() {1, 101, 103, TimeSpan.FromMinutes(intRow * 5).ToString(), TimeSpan.FromMinutes(intRow * 5 + 4).ToString(), 0})
        Next
        AddEvents(strWebUserID, "03/06/2031", colRows.ToArray())

        Dim objSchedule As New jalrador_Schedule
        Assert.That(objSchedule.Get_ForTotalFBOSchedule("03/06/2031 00:00:00", "03/06/2031 23:59:59", strWebUserID).Tables(0).Rows.Count, [Is].EqualTo(250))
    End Sub

End Class
