Imports JALRADOR

''' <summary>The JALRADOR wrappers against the ZensaLio stand-in, as dboSync uses them.</summary>
<TestFixture>
Public Class ZensaLioTests

    ''' <summary>
    ''' Signs on with the demo account and returns the web user ID that the other calls here need.
    ''' </summary>
    Friend Shared Function SignOn() As String
        Return New jalrador_Web_User().Login("demo", "demo123")
    End Function

    <Test>
    Public Sub LoginChecksTheSignOn()
        Dim objUser As New jalrador_Web_User

        ' Login's result tells the cases apart. Right credentials give a non-empty ID, a wrong
        ' password gives an empty string, and an empty name or a Nothing password gives Nothing.
        Assert.That(objUser.Login("demo", "demo123"), [Is].Not.Empty)
        Assert.That(objUser.Login("demo", "wrong"), [Is].Empty)
        Assert.That(objUser.Login("", "demo123"), [Is].Null)
        Assert.That(objUser.Login("demo", Nothing), [Is].Null)
    End Sub

    <Test>
    Public Sub LoggedOffUserIsRefused()
        Dim strWebUserID As String = SignOn()
        Dim objPilot As New jalrador_Pilot

        ' Once logged off, the ID is refused: the next service call throws a SoapException instead
        ' of returning rows.
        Assert.That(New jalrador_Web_User().Logoff(strWebUserID), [Is].True)
        Assert.Throws(Of Web.Services.Protocols.SoapException)(Sub() objPilot.Get_By_EmptyEditSequence(strWebUserID))
    End Sub

    <Test>
    Public Sub SavedPilotsAreFoundByForeignKeyAndEmptyEditSequence()
        Dim strWebUserID As String = SignOn()
        Dim objPilot As New jalrador_Pilot

        ' No pilot has ForeignKey "-1", so the load leaves an empty list whose table AddNew then
        ' appends to.
        objPilot.Get_By_ForeignKey_ELDELIX("-1", strWebUserID)
        Assert.That(objPilot.RecordCount, [Is].EqualTo(0))
        ' Two pilots are added. EditSequence "9001" gives LastName "Saved9001" and ForeignKey
        ' "90014"; the empty one gives "Saved" and "90010".
        For Each strEditSequence As String In {"9001", ""}
            objPilot.AddNew()
            objPilot.CurrentRecord = objPilot.RecordCount - 1
            objPilot.LastName = "Saved" & strEditSequence
            objPilot.FirstName = "Pilot"
            objPilot.ForeignKey = "9001" & strEditSequence.Length
            objPilot.EditSequence = strEditSequence
        Next
        ' Both new rows are saved in one call.
        Assert.That(objPilot.SaveListELDELIX(strWebUserID), [Is].True)

        Dim objFound As New jalrador_Pilot
        ' ForeignKey "90014" matches exactly one row, the pilot saved with EditSequence "9001".
        Assert.That(objFound.Get_By_ForeignKey_ELDELIX("90014", strWebUserID).Tables(0).Rows.Count, [Is].EqualTo(1))
        objFound.CurrentRecord = 0
        Assert.That(objFound.LastName, [Is].EqualTo("Saved9001"))

        ' Only rows whose EditSequence is empty come back, so "Saved" is listed and "Saved9001" is
        ' not.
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
        ' The range ends before it starts. The load is there so AddNew has a table to append the
        ' new rows to.
        Dim objSchedule As New jalrador_Schedule
        objSchedule.Get_ForTotalFBOSchedule("01/02/2030 00:00:00", "01/01/2030 00:00:00", strWebUserID)
        For Each objRow As Object() In objRows
            objSchedule.AddNew()
            objSchedule.CurrentRecord = objSchedule.RecordCount - 1
            ' Each row holds, in order, the schedule type, scheduled party, scheduler party, start
            ' time, end time and instructor. Both times are joined to strDay.
            objSchedule.ScheduleTypeID = objRow(0)
            objSchedule.ScheduledPartyID = objRow(1)
            objSchedule.SchedulerPartyID = objRow(2)
            objSchedule.StartDateTime = strDay & " " & objRow(3)
            objSchedule.EndDateTime = strDay & " " & objRow(4)
            objSchedule.InstructorID = objRow(5)
            ' Every event gets pilot "1" and plane "1", whatever the row says.
            objSchedule.PilotID = "1"
            objSchedule.PlaneID = "1"
        Next
        ' All rows go in one SaveForTotalFBO call, which must report success.
        Assert.That(objSchedule.SaveForTotalFBO(strWebUserID), [Is].True)
    End Sub

    <Test>
    Public Sub ScheduleDropsTypesSixAndSevenAndSelfScheduledEvents()
        Dim strWebUserID As String = SignOn()
        ' Five events of types 1, 6, 7, 3 and 2 are added. The type 3 event has party 102 as both
        ' scheduler and scheduled. Only types 1 and 2 come back, so types 6 and 7 and the
        ' self-scheduled event are dropped.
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
        ' The 09:00–11:00 event has instructor 0. A type 2 event from 08:30 to 11:30 with
        ' instructor 3 covers it, while the 12:00 event with instructor 4 overlaps nothing. The
        ' four events yield two dispatch records.
        AddEvents(strWebUserID, "03/05/2031", {
            New Object() {1, 101, 103, "09:00:00", "11:00:00", 0},
            New Object() {2, 104, 103, "08:30:00", "11:30:00", 3},
            New Object() {2, 105, 103, "12:00:00", "13:00:00", 4},
            New Object() {3, 102, 102, "15:00:00", "16:00:00", 0}})

        Dim objSchedule As New jalrador_Schedule
        objSchedule.Get_ForTotalFBODispatch("03/05/2031 00:01:00", "03/05/2031 23:59:00", strWebUserID)

        Assert.That(objSchedule.RecordCount, [Is].EqualTo(2))
        objSchedule.CurrentRecord = 0
        ' The first record takes instructor "3" from the covering event but keeps its own
        ' 09:00–11:00 times, split into separate date and time fields.
        Assert.That(objSchedule.InstructorID, [Is].EqualTo("3"))
        Assert.That({CDate(objSchedule.StartDate), CDate(objSchedule.StartTime), CDate(objSchedule.EndDate), CDate(objSchedule.EndTime)}, [Is].EqualTo({#3/5/2031#, #9:00:00 AM#, #3/5/2031#, #11:00:00 AM#}))
        objSchedule.CurrentRecord = 1
        ' The second record keeps instructor "0".
        Assert.That(objSchedule.InstructorID, [Is].EqualTo("0"))
    End Sub

    <Test>
    Public Sub SaveForTotalFBOSendsEveryRowInBatches()
        Dim strWebUserID As String = SignOn()
        Dim colRows As New List(Of Object())
        ' Adds 250 events five minutes apart, each four minutes long. Row 0 runs 00:00:00–00:04:00
        ' and row 249 runs 20:45:00–20:49:00, all on one day. TimeSpan.ToString gives the hh:mm:ss
        ' form.
        For intRow As Integer = 0 To 249
            colRows.Add(New Object() {1, 101, 103, TimeSpan.FromMinutes(intRow * 5).ToString(), TimeSpan.FromMinutes(intRow * 5 + 4).ToString(), 0})
        Next
        AddEvents(strWebUserID, "03/06/2031", colRows.ToArray())

        Dim objSchedule As New jalrador_Schedule
        ' Reading back all 250 shows no row was lost, however the save splits them.
        Assert.That(objSchedule.Get_ForTotalFBOSchedule("03/06/2031 00:00:00", "03/06/2031 23:59:59", strWebUserID).Tables(0).Rows.Count, [Is].EqualTo(250))
    End Sub

    <Test>
    Public Sub LoadersTheSyncDoesNotUseReadTheCompanysRecords()
        Dim strWebUserID As String = SignOn()
        Dim objPilot As New jalrador_Pilot
        ' The loaders without the _ELDELIX suffix are checked against records already held by the
        ' service: pilot 2, plane 1 and schedule 1.
        objPilot.Get_By_ForeignKey("2", strWebUserID)
        objPilot.CurrentRecord = 0
        Assert.That(objPilot.LastName, [Is].EqualTo("Dunn"))
        objPilot.Get_By_EmptyEditSequence(strWebUserID)
        Assert.That(objPilot.RecordCount, [Is].GreaterThan(0))
        Dim objPlane As New jalrador_Plane
        objPlane.Get_By_ForeignKey("1", strWebUserID)
        objPlane.CurrentRecord = 0
        Assert.That(objPlane.TailNumber, [Is].EqualTo("N101ZL"))
        ' A ModelYear change saved through SaveList reads back after the plane is reloaded.
        objPlane.ModelYear = "1978"
        objPlane.SaveList(strWebUserID)
        objPlane.Get_By_ForeignKey("1", strWebUserID)
        Assert.That(objPlane.ModelYear, [Is].EqualTo("1978"))
        Assert.That(New jalrador_Schedule().Get_By_ID(1, strWebUserID).Tables(0).Rows(0)("Notes"), [Is].EqualTo("Pattern work"))
    End Sub

    <Test>
    Public Sub ParserReadsAndWritesTheRowsOfANamedDataset()
        ' Dataset rs holds three rows: row 1 has a doubly escaped apostrophe, and row 2 has no
        ' name attribute. Datasets other and more each hold one row.
        Dim strXML As String = "<xml><s:Schema id='RowsetSchema'></s:Schema><rs id='9'><z:row id='1' name='A &amp;apos; B'/><z:row id='2'/><z:row id='3' name='C'/></rs>" &
                               "<other><z:row id='7'/></other><more><z:row id='8'/></more></xml>"
        Dim strName As String = "other"

        ' GetDataSetChild returns the named dataset's element text exactly as written.
        Assert.That(modParser.GetDataSetChild(strXML, strName), [Is].EqualTo("<other><z:row id='7'/></other>"))
        ' Rows are numbered from 1, and other has only one row, so asking for row 2 throws.
        Assert.Catch(Sub() modParser.GetDatarowFieldByDSname(strXML, strName, "id", 2))
        ' A missing attribute reads as an empty string.
        Assert.That({modParser.GetDatarowFieldByDSname(strXML, "rs", "id", 1), modParser.GetDatarowFieldByDSname(strXML, "rs", "name", 2)}, [Is].EqualTo({"1", ""}))
        ' Without a dataset name, row 1 is the first row in rs. "&amp;apos;" reads back one level
        ' unescaped as "&apos;".
        Assert.That({modParser.GetDatarowField(strXML, "name", 1), modParser.GetDatarowFieldByDSname(strXML, "rs", "name", 1)}, [Is].EqualTo({"A &apos; B", "A &apos; B"}))

        Dim strChanged As String = strXML
        ' SetDatarowField changes strChanged in place. Only row 1's id becomes "5"; rs's own id
        ' attribute stays "9".
        modParser.SetDatarowField(strChanged, "id", "5", 1)
        Assert.That({modParser.GetDatarowField(strChanged, "id", 1), modParser.GetDatasetAttribute(strChanged, "rs", "id")}, [Is].EqualTo({"5", "9"}))
        ' Each change starts again from the unchanged strXML.
        strChanged = strXML
        ' The child goes inside row 2, turning its self-closing tag into an open and close pair.
        modParser.AppendRowLevelChild(strChanged, "rs", "<c id='x'/>", 2)
        Assert.That(strChanged, Does.Contain("<z:row id='2'><c id='x'/></z:row><z:row id='3'"))
        strChanged = strXML
        ' The xml wrapper and the schema are stripped, leaving the datasets from rs through more.
        Assert.That(modParser.RemoveSchema(strChanged), Does.StartWith("<rs id='9'>").And.EndWith("<more><z:row id='8'/></more>"))
    End Sub

    <Test>
    Public Sub PartyWorksOnTheCallersTable()
        Dim objTable As New DataTable
        For Each strColumn As String In {"ID", "TypeID", "CompanyID"}
            objTable.Columns.Add(strColumn, GetType(Long))
        Next
        ' Party works on the table passed in, so AddNew and its setters show up directly in
        ' objTable's rows; ePlane is stored as 2.
        Dim objParty As New Party(objTable)
        objParty.AddNew()
        objParty.AddNew()
        objParty.CurrentRecord = 1
        objParty.ID = 42
        objParty.TypeID = Party.enumPartyType.ePlane

        Assert.That(objParty.RecordCount, [Is].EqualTo(2))
        Assert.That(objTable.Rows(1).ItemArray.Take(2), [Is].EqualTo({42L, 2L}))
    End Sub

    <Test>
    Public Sub AccountTransactionIsSavedFoundByUpdateTimeAndReset()
        Dim strWebUserID As String = SignOn()
        ' Set one second before now, in the format the service reads, so the save below falls
        ' after it.
        Dim strBefore As String = Now.AddSeconds(-1).ToString("MM/dd/yyyy HH:mm:ss")
        Dim objAccount As New jalrador_Account
        ' Loads transactions with an empty EditSequence since 2000, and the first one gets a new
        ' description.
        objAccount.Get_By_EmptyEditSequence("01/01/2000", strWebUserID)
        objAccount.CurrentRecord = 0
        objAccount.TransDescription = "Block time refund"
        Assert.That(objAccount.Save(strWebUserID), [Is].True)

        Dim objFound As New jalrador_Account
        objFound.Get_By_UpdateDateTime(strBefore, strWebUserID)
        objFound.CurrentRecord = 0
        ' RecordCount is turned into a string so it and the description compare as one array.
        Assert.That({objFound.RecordCount.ToString(), objFound.TransDescription}, [Is].EqualTo({"1", "Block time refund"}))

        ' Once the edit sequence is reset, no transaction changed since strBefore still has an
        ' empty EditSequence.
        Assert.That(objFound.ResetEditSequence(strBefore, strWebUserID), [Is].True)
        objFound.Get_By_EmptyEditSequence(strBefore, strWebUserID)
        Assert.That(objFound.RecordCount, [Is].EqualTo(0))
        ' Three payment types come back, the third being "Credit Card".
        objFound.Get_PaymentTypes()
        objFound.CurrentRecord = 2
        Assert.That({objFound.RecordCount.ToString(), objFound.PaymentTypeDescription}, [Is].EqualTo({"3", "Credit Card"}))
    End Sub

    <Test>
    Public Sub OrderIsAddedFoundByUpdateTimeAndReset()
        Dim strWebUserID As String = SignOn()
        Dim strBefore As String = Now.AddSeconds(-1).ToString("MM/dd/yyyy HH:mm:ss")
        Dim objOrder As New jalrador_Order
        ' The load gives the order list its table before AddNew appends a row.
        objOrder.Get_By_UpdateDateTime("01/01/2000", strWebUserID)
        objOrder.AddNew()
        objOrder.CurrentRecord = objOrder.RecordCount - 1
        objOrder.InvoiceNumber = "INV-77"
        objOrder.ItemTypeID = 2
        objOrder.ItemTotal = 145D
        Assert.That(objOrder.Save(strWebUserID), [Is].True)

        Dim objFound As New jalrador_Order
        objFound.Get_By_UpdateDateTime(strBefore, strWebUserID)
        objFound.CurrentRecord = 0
        Assert.That({objFound.RecordCount.ToString(), objFound.InvoiceNumber, objFound.ItemTotal.ToString()}, [Is].EqualTo({"1", "INV-77", "145"}))
        ' The new order still has an empty EditSequence, so this lookup finds it too.
        objFound.Get_By_EmptyEditSequence(strBefore, strWebUserID)
        Assert.That(objFound.RecordCount, [Is].EqualTo(1))

        ' After the reset, the same lookup finds nothing.
        Assert.That(objFound.ResetEditSequence(strBefore, strWebUserID), [Is].True)
        objFound.Get_By_EmptyEditSequence(strBefore, strWebUserID)
        Assert.That(objFound.RecordCount, [Is].EqualTo(0))
        ' In the item types list, the row at index 1 is type 2, "Rental".
        objFound.Get_Order_Item_Types(strWebUserID)
        objFound.CurrentRecord = 1
        Assert.That({objFound.ItemTypeID.ToString(), objFound.Description}, [Is].EqualTo({"2", "Rental"}))
    End Sub

End Class
