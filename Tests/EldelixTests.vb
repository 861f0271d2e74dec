Imports IxreNix

''' <summary>The dbo_ classes against ELDELIX in the SQL Server stand-in, after the setup scripts ran through SMO.</summary>
<TestFixture>
Public Class EldelixTests

    ''' <summary>
    ''' Runs before every test in this fixture, so each test starts from the settings SaveSettings
    ''' writes.
    ''' </summary>
    <SetUp>
    Public Sub Settings()
        SaveSettings()
    End Sub

    <Test>
    Public Sub PilotLoadsWithPhonesSavesNewAndUpdates()
        Dim objPilot As New dbo_Pilot
        ' Loads pilot 1. The test always selects a row through CurrentRecord before it reads
        ' fields, because the fields are read from the selected row.
        objPilot.Get_By_ID(1, EldelixConnection)
        objPilot.CurrentRecord = 0
        ' The four phone fields come back on the pilot together with the customer's last name, so
        ' one load brings each phone type into its own property.
        Assert.That({objPilot.LastName, objPilot.HomeNumber, objPilot.WorkNumber, objPilot.CellPagerNumber, objPilot.EmergencyContactPhoneNumber},
                    [Is].EqualTo({"Baker", "555-0101", "555-0111", "555-0121", "555-0131"}))

        ' AddNew appends after the loaded pilot, which is row 0, so the new pilot is row 1.
        objPilot.AddNew()
        objPilot.CurrentRecord = 1
        objPilot.PilotID = 0
        objPilot.FirstName = "Nina"
        objPilot.LastName = "New"
        objPilot.HomeNumber = "555-0999"
        objPilot.RatingSolo = 1
        Assert.That(objPilot.Save(), [Is].True)
        ' After Save, the key of the inserted pilot is read from PilotLnkID, not from PilotID,
        ' which the test set to 0.
        Dim intNewID As Integer = CInt(objPilot.PilotLnkID)
        ' The last name must land on the Customers row that the new Pilots row points to, not on
        ' the pilot itself.
        Assert.That(Eldelix("SELECT c.LastName FROM Pilots p JOIN Customers c ON c.CustomerID = p.CustomerID WHERE p.PilotID = " & intNewID).Rows(0)(0), [Is].EqualTo("New"))

        Dim objNew As New dbo_Pilot
        ' A fresh object reloads the new pilot, so the home number is proven to come from the
        ' database rather than the in-memory row.
        objNew.Get_By_ID(intNewID, EldelixConnection)
        objNew.CurrentRecord = 0
        Assert.That({objNew.LastName, objNew.HomeNumber}, [Is].EqualTo({"New", "555-0999"}))

        objNew.LastName = "Newer"
        objNew.WorkNumber = "555-0888"
        objNew.Save()
        ' The join keeps only the phone row with PhoneTypeID 7, so "555-0888" is read back here
        ' only if Save stored WorkNumber as type 7.
        Dim objRead As DataRow = Eldelix("SELECT c.LastName, n.PhoneNumber FROM Pilots p JOIN Customers c ON c.CustomerID = p.CustomerID JOIN PhoneNumbers n ON n.CustomerID = c.CustomerID AND n.PhoneTypeID = 7 WHERE p.PilotID = " & intNewID).Rows(0)
        Assert.That(objRead.ItemArray, [Is].EqualTo({"Newer", "555-0888"}))
    End Sub

    <Test>
    Public Sub PhoneNumbersGoToThePilotOfTheirCustomerByType()
        ' Clearing the link table first means only the three pilots touched on the next line are
        ' returned.
        Eldelix("DELETE FROM ZensaLioLink")
        ' Setting CertificateNumber to its own value changes no data but counts as a change for
        ' pilots 1, 2 and 4, so they enter ZensaLioLink.
        Eldelix("UPDATE Pilots SET CertificateNumber = CertificateNumber WHERE PilotID IN (1, 2, 4)")
        Dim objPilot As New dbo_Pilot
        objPilot.Get_By_ZensaLioLink(EldelixConnection)

        Dim colPhones As New List(Of String)
        ' RecordCount is the number of linked pilots loaded; each one is selected in turn before
        ' its fields are read.
        For intRow As Integer = 0 To objPilot.RecordCount - 1
            objPilot.CurrentRecord = intRow
            colPhones.Add(objPilot.LastName & ":" & objPilot.HomeNumber & "/" & objPilot.WorkNumber)
        Next
        ' Each pilot shows only its own customer's numbers: Dunn has a home number but no work
        ' number, North has neither, and a missing number reads as an empty string rather than
        ' failing.
        Assert.That(colPhones, [Is].EqualTo({"Baker:555-0101/555-0111", "Dunn:555-0102/", "North:/"}))
    End Sub

    <Test>
    Public Sub PlaneSavesNewUpdatesAndItsTimes()
        Dim objPlane As New dbo_Plane
        ' No load comes first here, so the added plane is row 0.
        objPlane.AddNew()
        objPlane.CurrentRecord = 0
        objPlane.AircraftNumber = "N404ZL"
        objPlane.AircraftMake = "Mooney"
        objPlane.AircraftTypeID = 1
        objPlane.RentalListPrice = 99
        objPlane.RentalPrice1 = 120
        objPlane.EmptyWeight = 1700
        objPlane.LongMoment = 80
        objPlane.UseFulLoad = 900
        ' Save returns True on the insert and leaves the new key in AircraftID, which the query
        ' below uses.
        Assert.That(objPlane.Save(), [Is].True)
        Dim strID As String = objPlane.AircraftID
        Assert.That(Eldelix("SELECT AircraftNumber FROM Aircraft WHERE AircraftID = " & strID).Rows(0)(0), [Is].EqualTo("N404ZL"))

        objPlane.AircraftModel = "M20J"
        objPlane.HobbsTime = 12.5
        objPlane.Tach1 = 10
        objPlane.Tach2 = 0
        ' Save and SaveMaintTimes both run on the same row before it is read back, so the model
        ' and the hobbs and tach times are all stored for the existing key.
        objPlane.Save()
        objPlane.SaveMaintTimes()

        Dim objRead As New dbo_Plane
        objRead.Get_By_ID(CInt(strID), EldelixConnection)
        objRead.CurrentRecord = 0
        ' RentalPrice1 goes through Double so that 120 compares as "120" whatever numeric type the
        ' field hands back.
        Assert.That({objRead.AircraftNumber, objRead.AircraftModel, CStr(objRead.HobbsTime), CStr(CDbl(objRead.RentalPrice1))}, [Is].EqualTo({"N404ZL", "M20J", "12.5", "120"}))
        ' A plane ELDELIX does not have adds no row to those already held.
        objRead.Get_By_ID(9999, EldelixConnection)
        Assert.That(objRead.RecordCount, [Is].EqualTo(1))
        ' Get_By_LocationID returns its DataSet directly, and the seed data holds one plane at
        ' location 2.
        Assert.That(New dbo_Plane().Get_By_LocationID(2, EldelixConnection).Tables(0).Rows.Count, [Is].EqualTo(1))
    End Sub

    <Test>
    Public Sub ReservationAndDispatchSaveNewAndUpdate()
        Dim objReservation As New dbo_RsvResv
        objReservation.AddNew()
        objReservation.CurrentRecord = 0
        objReservation.RsvResvID = 0
        ' PilotID takes a string while ReservedObjectID takes a number, and the times are given as
        ' yyyy-MM-dd text.
        objReservation.PilotID = "2"
        objReservation.ReservedObjectID = 2
        objReservation.ReservedObjectIsAircraft = 1
        objReservation.StartDateTime = "2027-01-05 10:00:00"
        objReservation.EndDateTime = "2027-01-05 12:00:00"
        Assert.That(objReservation.Save(), [Is].True)
        ' After the insert, RsvResvID holds the new key as a string.
        Dim strReservation As String = objReservation.RsvResvID
        ' The note is set on row 0 after that row was first saved, so the next Save must update
        ' row 0 as well as deal with the added row 1.
        objReservation.Notes = "Checkride"
        ' A row with no pilot is passed over.
        objReservation.AddNew()
        objReservation.CurrentRecord = 1
        objReservation.RsvResvID = 0
        objReservation.ReservedObjectID = 2
        ' Save still returns True although row 1 has no pilot.
        Assert.That(objReservation.Save(), [Is].True)
        Assert.That(Eldelix("SELECT Notes FROM RsvResv WHERE RsvResvID = " & strReservation).Rows(0)(0), [Is].EqualTo("Checkride"))
        ' Row 1's key stays "0", so no RsvResv row was inserted for it.
        Assert.That(objReservation.RsvResvID, [Is].EqualTo("0"))
        ' State gives back the rows it was read from.
        Dim objCopy As New dbo_RsvResv
        ' Handing State to a fresh object carries both rows, including the passed-over one, and
        ' row 0's note.
        objCopy.State = objReservation.State
        objCopy.CurrentRecord = 0
        Assert.That({objCopy.RecordCount.ToString(), objCopy.Notes}, [Is].EqualTo({"2", "Checkride"}))

        Dim objDispatch As New dbo_Disp
        objDispatch.AddNew()
        objDispatch.CurrentRecord = 0
        objDispatch.DispID = 0
        objDispatch.AircraftID = 2
        objDispatch.PilotID = 2
        objDispatch.Pending = 1
        ' The dispatch is tied to the reservation saved above through ReservationID.
        objDispatch.ReservationID = CLng(strReservation)
        Assert.That(objDispatch.Save(), [Is].True)
        Dim strDispatch As String = objDispatch.DispID
        objDispatch.Notes = "Fuel to tabs"
        objDispatch.Save()
        ' ReservationID comes back from the table as an Integer, so the expected value is
        ' converted with CInt.
        Assert.That(Eldelix("SELECT Notes, ReservationID FROM Disp WHERE DispID = " & strDispatch).Rows(0).ItemArray, [Is].EqualTo({"Fuel to tabs", CInt(strReservation)}))
        Dim objDispCopy As New dbo_Disp
        objDispCopy.State = objDispatch.State
        objDispCopy.CurrentRecord = 0
        Assert.That(objDispCopy.Notes, [Is].EqualTo("Fuel to tabs"))

        ' An aircraft ID the INT column holds, past what a Short holds.
        Eldelix("UPDATE Disp SET AircraftID = 40000 WHERE DispID = " & strDispatch)
        Dim objRead As New dbo_Disp
        objRead.Get_By_ID(CInt(strDispatch), EldelixConnection)
        objRead.CurrentRecord = 0
        ' The 40000 written straight into the table must come back unchanged through Get_By_ID.
        Assert.That(objRead.AircraftID, [Is].EqualTo(40000))
    End Sub

    <Test>
    Public Sub ChangesInEldelixShowInTheLinkTablesUntilCleared()
        Dim objPilot As New dbo_Pilot
        Dim objPlane As New dbo_Plane
        Dim objReservation As New dbo_RsvResv
        Dim objDispatch As New dbo_Disp
        ' All five link tables are emptied first, so the reads below see only the changes made in
        ' this test.
        objPilot.DeleteZensaLioLink(EldelixConnection)
        objPlane.DeleteZensaLioAircraftLink(EldelixConnection)
        objPlane.DeleteZensaLioPilotAAFLink(EldelixConnection)
        objReservation.DeleteZensaLioRsvResvLink(EldelixConnection)
        objDispatch.DeleteZensaLioDispLink(EldelixConnection)

        ' Each statement below feeds one link table: customers feed ZensaLioLink, aircraft feed
        ' ZensaLioAircraftLink, checkouts feed ZensaLioPilotAAFLink, reservations feed
        ' ZensaLioRsvResvLink and dispatches feed ZensaLioDispLink.
        Eldelix("UPDATE Customers SET MailCity = 'Decatur' WHERE CustomerID = 2")
        Eldelix("UPDATE Aircraft SET HobbsTime = 2311.5 WHERE AircraftID = 2")
        Eldelix("INSERT INTO PilotAircraftCheckOuts (PilotID, AircraftID) VALUES (2, 1)")
        Eldelix("DELETE FROM PilotAircraftCheckOuts WHERE PilotID = 1 AND AircraftID = 1")
        Eldelix("INSERT INTO RsvResv (ReservedObjectID, ReservedObjectIsAircraft, PilotID, StartDateTime, EndDateTime) VALUES (2, 1, 2, '2027-02-01 08:00', '2027-02-01 09:00')")
        ' MAX(RsvResvID) picks up the reservation just inserted, which the link read must return.
        Dim intReservation As Integer = Eldelix("SELECT MAX(RsvResvID) FROM RsvResv").Rows(0)(0)
        Eldelix("DELETE FROM RsvResv WHERE RsvResvID = 1")
        Eldelix("UPDATE Disp SET Pending = 0 WHERE DispID = 1")

        ' The linked pilot rows carry customer columns such as MailCity, and the first row shows
        ' the new city.
        Assert.That(objPilot.Get_By_ZensaLioLink(EldelixConnection).Tables(0).Rows(0)("MailCity"), [Is].EqualTo("Decatur"))
        Assert.That(objPlane.Get_By_ZensaLioAircraftLink(EldelixConnection).Tables(0).Rows(0)("HobbsTime"), [Is].EqualTo(2311.5))
        ' A removed checkout is still listed, flagged Deleted True, after the inserted one.
        Assert.That(objPlane.Get_PilotCheckOuts_By_ZensaLioPilotAAFLink(EldelixConnection).Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r("PilotID") & "/" & r("AircraftID") & "/" & r("Deleted")), [Is].EqualTo({"2/1/False", "1/1/True"}))
        objReservation.Get_By_ZensaLioLink(EldelixConnection)
        objReservation.CurrentRecord = 0
        ' PlaneID comes from the reservation's aircraft, 2, and the inserted reservation reads
        ' with ActionID 1.
        Assert.That({objReservation.RsvResvID, objReservation.PlaneID, CStr(objReservation.ActionID)}, [Is].EqualTo({CStr(intReservation), "2", "1"}))
        ' The deleted reservation is read through its own query, not through Get_By_ZensaLioLink.
        objReservation.Get_By_ZensaLioLink_For_Delete(EldelixConnection)
        objReservation.CurrentRecord = 0
        Assert.That(objReservation.RsvResvID, [Is].EqualTo("1"))
        Assert.That(objDispatch.Get_By_ZensaLioDispLink(EldelixConnection).Tables(0).Rows(0)("DispID"), [Is].EqualTo(1))

        ' Calling the same delete methods a second time must leave every link table with no rows,
        ' as the loop below checks.
        objPilot.DeleteZensaLioLink(EldelixConnection)
        objPlane.DeleteZensaLioAircraftLink(EldelixConnection)
        objPlane.DeleteZensaLioPilotAAFLink(EldelixConnection)
        objReservation.DeleteZensaLioRsvResvLink(EldelixConnection)
        objDispatch.DeleteZensaLioDispLink(EldelixConnection)
        For Each strLink As String In {"ZensaLioLink", "ZensaLioAircraftLink", "ZensaLioPilotAAFLink", "ZensaLioRsvResvLink", "ZensaLioDispLink"}
            Assert.That(Eldelix("SELECT COUNT(*) FROM " & strLink).Rows(0)(0), [Is].EqualTo(0), strLink)
        Next
    End Sub

End Class
