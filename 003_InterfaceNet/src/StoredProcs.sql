-- ZensaLio Connect: the views and stored procedures that the ELDELIX data objects call.
-- Every procedure that writes sets @ReturnValue to 0 on success; a new key comes back in its
-- OUTPUT parameter.

-- One row a pilot, with the customer's contact fields. The phone columns are filled by the
-- caller from the phone number procedures (2 emergency contact, 4 home, 7 work, 10 cell/pager).
CREATE OR ALTER VIEW vwZensaLioPilot AS
    SELECT p.PilotID AS PilotLnkID, p.PilotID, p.CustomerID, p.EmployeeID, c.CompanyOrIndividual, c.CompanyName,
           c.CPFirstName, c.CPInitial, c.CPLastNameName, c.FirstName, c.LastName, c.MiddleInitial, c.EmailAddress,
           c.MailAddress1, c.MailAddress2, c.MailCity, c.MailState, c.MailZip,
           CAST(NULL AS varchar(20)) AS HomeNumber, CAST(NULL AS varchar(20)) AS WorkNumber,
           CAST(NULL AS varchar(20)) AS CellPagerNumber, c.EmergencyContactName,
           CAST(NULL AS varchar(20)) AS EmergencyContactPhoneNumber, p.DateOfBirth, p.CertificateNumber,
           p.MedicalCertificateClass, p.MedicalCertificateDate, p.FlightReviewDate, p.RatingSolo, p.RatingPrivate,
           p.RatingCommercial, p.RatingATP, p.RatingInstrument, p.RatingMultiEngine, p.RatingCFI, p.RatingCFII,
           p.RatingCFIME, p.RatingHelicopter, p.PilotCertDate, p.HomeLocationID
    FROM Pilots p LEFT JOIN Customers c ON c.CustomerID = p.CustomerID
GO
-- AircraftID comes as text: dboPlane treats an empty AircraftID as a plane not yet saved.
CREATE OR ALTER VIEW vwZensaLioPlane AS
    SELECT CAST(a.AircraftID AS varchar(10)) AS AircraftID, a.AircraftNumber, a.AircraftTypeID, t.AircraftType,
           a.AircraftMake, a.AircraftModel, a.LocationID, a.RentalAircraft, a.RentalListPrice, a.RentalListPrice1,
           a.EmptyWeight, a.LongMoment, a.UsefulLoad, a.HobbsTime, a.Tach1, a.Tach2,
           a.Hour100InspectHobbs, a.LastAnnualDate, a.TransponderDate, a.PitotStaticDate, a.ELTBatteryDate
    FROM Aircraft a LEFT JOIN AircraftTypes t ON t.AircraftTypeID = a.AircraftTypeID
GO
CREATE OR ALTER VIEW vwZensaLioRsvResv AS
    SELECT r.RsvResvID, r.ReservedObjectID, r.ReservedObjectIsAircraft, r.StartDateTime, r.EndDateTime, r.CustomerID,
           r.PilotID, r.DualReservationOtherID, r.RsvStatus, r.Notes,
           CASE WHEN r.ReservedObjectIsAircraft = 1 THEN r.ReservedObjectID END AS PlaneID,
           CASE WHEN r.ReservedObjectIsAircraft = 1 THEN 0 ELSE r.ReservedObjectID END AS InstructorID,
           0 AS MechanicID, a.LocationID AS PlaneLocationID, e.LocationID AS InstructorLocationID,
           CAST(NULL AS int) AS MechanicLocationID
    FROM RsvResv r
    LEFT JOIN Aircraft a ON r.ReservedObjectIsAircraft = 1 AND a.AircraftID = r.ReservedObjectID
    LEFT JOIN Employees e ON r.ReservedObjectIsAircraft = 0 AND e.EmployeeID = r.ReservedObjectID
GO
CREATE OR ALTER VIEW vwZensaLioDisp AS
    SELECT DispID, DispatchType, AircraftID, DepartDate, DepartTime, ExpectedReturnDate, ExpectedReturnTime,
           ExpectedFlightHours, PilotID, CustomerID, InstructorID, Pending, ReservationID, LocationID, Notes
    FROM Disp
GO

-- Pilots ------------------------------------------------------------------------------------
CREATE OR ALTER PROCEDURE spGetPilots AS
    SELECT * FROM vwZensaLioPilot ORDER BY PilotID
GO
-- A page of 100 pilots from position @BeginRecord (1 is the first), for one location or, with
-- @LocationID 0, for all.
CREATE OR ALTER PROCEDURE spGetPilots2 @BeginRecord int, @LocationID int AS
    SELECT * FROM vwZensaLioPilot
    WHERE @LocationID = 0 OR HomeLocationID = @LocationID
    ORDER BY PilotID OFFSET @BeginRecord - 1 ROWS FETCH NEXT 100 ROWS ONLY
GO
CREATE OR ALTER PROCEDURE spGetPilot @PilotID int AS
    SELECT * FROM vwZensaLioPilot WHERE PilotID = @PilotID
GO
CREATE OR ALTER PROCEDURE spGetPilotPhoneNumbersByPilotID @PilotID int AS
    SELECT n.CustomerID, n.PhoneTypeID, n.PhoneNumber
    FROM PhoneNumbers n JOIN Pilots p ON p.CustomerID = n.CustomerID
    WHERE p.PilotID = @PilotID
GO
CREATE OR ALTER PROCEDURE spGetPilotsByZensaLioLink AS
    SELECT * FROM vwZensaLioPilot WHERE PilotID IN (SELECT PilotID FROM ZensaLioLink) ORDER BY PilotID
GO
CREATE OR ALTER PROCEDURE spGetPilotPhoneNumbersByZensaLioLink AS
    SELECT n.CustomerID, n.PhoneTypeID, n.PhoneNumber
    FROM PhoneNumbers n JOIN Pilots p ON p.CustomerID = n.CustomerID
    WHERE p.PilotID IN (SELECT PilotID FROM ZensaLioLink)
GO
CREATE OR ALTER PROCEDURE spDeleteZensaLioLink AS
    DELETE FROM ZensaLioLink
GO
CREATE OR ALTER PROCEDURE spUpdateCustEmpPilot
    @ReturnValue int OUTPUT, @PilotLnkID int, @CustomerID int, @EmailAddress varchar(60), @MailAddress1 varchar(40),
    @MailAddress2 varchar(40), @MailCity varchar(30), @MailState varchar(3), @MailZip varchar(10),
    @EmergencyContactName varchar(40), @EmergencyContactPhone varchar(20), @PilotID int, @FirstName varchar(20),
    @LastName varchar(20), @DateOfBirth datetime, @CertificateNumber varchar(20), @MedicalCertificateClass smallint,
    @MedicalCertificateDate datetime, @FlightReviewDate datetime, @RatingSolo smallint, @RatingPrivate smallint,
    @RatingCommercial smallint, @RatingATP smallint, @RatingInstrument smallint, @RatingMultiEngine smallint,
    @RatingCFI smallint, @RatingCFII smallint, @RatingCFIME smallint, @RatingHelicopter smallint,
    @PilotCertDate datetime, @HomeNumber varchar(20), @WorkNumber varchar(20), @CellPagerNumber varchar(20),
    @EmergencyContactNumber varchar(20), @EmployeeID int
AS
BEGIN
    SET NOCOUNT ON
    UPDATE Customers SET FirstName = @FirstName, LastName = @LastName, EmailAddress = @EmailAddress,
        MailAddress1 = @MailAddress1, MailAddress2 = @MailAddress2, MailCity = @MailCity, MailState = @MailState,
        MailZip = @MailZip, EmergencyContactName = @EmergencyContactName
    WHERE CustomerID = @CustomerID
    UPDATE Pilots SET EmployeeID = @EmployeeID, DateOfBirth = @DateOfBirth, CertificateNumber = @CertificateNumber,
        MedicalCertificateClass = @MedicalCertificateClass, MedicalCertificateDate = @MedicalCertificateDate,
        FlightReviewDate = @FlightReviewDate, RatingSolo = @RatingSolo, RatingPrivate = @RatingPrivate,
        RatingCommercial = @RatingCommercial, RatingATP = @RatingATP, RatingInstrument = @RatingInstrument,
        RatingMultiEngine = @RatingMultiEngine, RatingCFI = @RatingCFI, RatingCFII = @RatingCFII,
        RatingCFIME = @RatingCFIME, RatingHelicopter = @RatingHelicopter, PilotCertDate = @PilotCertDate
    WHERE PilotID = @PilotLnkID
    DELETE FROM PhoneNumbers WHERE CustomerID = @CustomerID AND PhoneTypeID IN (2, 4, 7, 10)
    IF ISNULL(@HomeNumber, '') <> ''
        INSERT INTO PhoneNumbers (CustomerID, PhoneTypeID, PhoneNumber) VALUES (@CustomerID, 4, @HomeNumber)
    IF ISNULL(@WorkNumber, '') <> ''
        INSERT INTO PhoneNumbers (CustomerID, PhoneTypeID, PhoneNumber) VALUES (@CustomerID, 7, @WorkNumber)
    IF ISNULL(@CellPagerNumber, '') <> ''
        INSERT INTO PhoneNumbers (CustomerID, PhoneTypeID, PhoneNumber) VALUES (@CustomerID, 10, @CellPagerNumber)
    IF ISNULL(@EmergencyContactNumber, '') <> ''
        INSERT INTO PhoneNumbers (CustomerID, PhoneTypeID, PhoneNumber) VALUES (@CustomerID, 2, @EmergencyContactNumber)
    SET @ReturnValue = 0
END
GO
-- A new customer and pilot; the new PilotID comes back in @PilotLnkID.
CREATE OR ALTER PROCEDURE spInsertCustEmpPilot
    @ReturnValue int OUTPUT, @PilotLnkID int OUTPUT, @CustomerID int, @EmailAddress varchar(60), @MailAddress1 varchar(40),
    @MailAddress2 varchar(40), @MailCity varchar(30), @MailState varchar(3), @MailZip varchar(10),
    @EmergencyContactName varchar(40), @EmergencyContactPhone varchar(20), @PilotID int, @FirstName varchar(20),
    @LastName varchar(20), @DateOfBirth datetime, @CertificateNumber varchar(20), @MedicalCertificateClass smallint,
    @MedicalCertificateDate datetime, @FlightReviewDate datetime, @RatingSolo smallint, @RatingPrivate smallint,
    @RatingCommercial smallint, @RatingATP smallint, @RatingInstrument smallint, @RatingMultiEngine smallint,
    @RatingCFI smallint, @RatingCFII smallint, @RatingCFIME smallint, @RatingHelicopter smallint,
    @PilotCertDate datetime, @HomeNumber varchar(20), @WorkNumber varchar(20), @CellPagerNumber varchar(20),
    @EmergencyContactNumber varchar(20), @EmployeeID int
AS
BEGIN
    SET NOCOUNT ON
    INSERT INTO Customers (CompanyOrIndividual, FirstName, LastName, EmailAddress, MailAddress1, MailAddress2, MailCity,
        MailState, MailZip, EmergencyContactName)
    VALUES (0, @FirstName, @LastName, @EmailAddress, @MailAddress1, @MailAddress2, @MailCity, @MailState, @MailZip,
        @EmergencyContactName)
    SET @CustomerID = SCOPE_IDENTITY()
    INSERT INTO Pilots (CustomerID, EmployeeID, DateOfBirth, CertificateNumber, MedicalCertificateClass,
        MedicalCertificateDate, FlightReviewDate, RatingSolo, RatingPrivate, RatingCommercial, RatingATP,
        RatingInstrument, RatingMultiEngine, RatingCFI, RatingCFII, RatingCFIME, RatingHelicopter, PilotCertDate)
    VALUES (@CustomerID, @EmployeeID, @DateOfBirth, @CertificateNumber, @MedicalCertificateClass,
        @MedicalCertificateDate, @FlightReviewDate, @RatingSolo, @RatingPrivate, @RatingCommercial, @RatingATP,
        @RatingInstrument, @RatingMultiEngine, @RatingCFI, @RatingCFII, @RatingCFIME, @RatingHelicopter, @PilotCertDate)
    SET @PilotLnkID = SCOPE_IDENTITY()
    IF ISNULL(@HomeNumber, '') <> ''
        INSERT INTO PhoneNumbers (CustomerID, PhoneTypeID, PhoneNumber) VALUES (@CustomerID, 4, @HomeNumber)
    IF ISNULL(@WorkNumber, '') <> ''
        INSERT INTO PhoneNumbers (CustomerID, PhoneTypeID, PhoneNumber) VALUES (@CustomerID, 7, @WorkNumber)
    IF ISNULL(@CellPagerNumber, '') <> ''
        INSERT INTO PhoneNumbers (CustomerID, PhoneTypeID, PhoneNumber) VALUES (@CustomerID, 10, @CellPagerNumber)
    IF ISNULL(@EmergencyContactNumber, '') <> ''
        INSERT INTO PhoneNumbers (CustomerID, PhoneTypeID, PhoneNumber) VALUES (@CustomerID, 2, @EmergencyContactNumber)
    SET @ReturnValue = 0
END
GO

-- Aircraft and pilot check-outs --------------------------------------------------------------
CREATE OR ALTER PROCEDURE spGetPlanes AS
    SELECT * FROM vwZensaLioPlane ORDER BY AircraftNumber
GO
CREATE OR ALTER PROCEDURE spGetPlane @AircraftID int AS
    SELECT * FROM vwZensaLioPlane WHERE AircraftID = @AircraftID
GO
CREATE OR ALTER PROCEDURE spGetPlanesByLocationID @LocationID int AS
    SELECT * FROM vwZensaLioPlane WHERE LocationID = @LocationID ORDER BY AircraftNumber
GO
CREATE OR ALTER PROCEDURE spGetPlanesByZensaLioAircraftLink AS
    SELECT * FROM vwZensaLioPlane WHERE AircraftID IN (SELECT AircraftID FROM ZensaLioAircraftLink)
GO
CREATE OR ALTER PROCEDURE spInsertAirc
    @ReturnValue int OUTPUT, @AircraftID int OUTPUT, @AircraftNumber varchar(10), @AircraftTypeID int,
    @RentalAircraft smallint, @RentalListPrice money, @RentalListPrice1 money, @EmptyWeight float,
    @LongMoment float, @UsefulLoad float, @AircraftModel varchar(20), @AircraftMake varchar(20)
AS
BEGIN
    SET NOCOUNT ON
    INSERT INTO Aircraft (AircraftNumber, AircraftTypeID, RentalAircraft, RentalListPrice, RentalListPrice1, EmptyWeight,
        LongMoment, UsefulLoad, AircraftModel, AircraftMake)
    VALUES (@AircraftNumber, @AircraftTypeID, @RentalAircraft, @RentalListPrice, @RentalListPrice1, @EmptyWeight,
        @LongMoment, @UsefulLoad, @AircraftModel, @AircraftMake)
    SET @AircraftID = SCOPE_IDENTITY()
    SET @ReturnValue = 0
END
GO
CREATE OR ALTER PROCEDURE spUpdateAirc
    @ReturnValue int OUTPUT, @AircraftID int, @AircraftNumber varchar(10), @AircraftTypeID int,
    @RentalAircraft smallint, @RentalListPrice money, @RentalListPrice1 money, @EmptyWeight float,
    @LongMoment float, @UsefulLoad float, @AircraftModel varchar(20), @AircraftMake varchar(20)
AS
BEGIN
    SET NOCOUNT ON
    UPDATE Aircraft SET AircraftNumber = @AircraftNumber, AircraftTypeID = @AircraftTypeID,
        RentalAircraft = @RentalAircraft, RentalListPrice = @RentalListPrice, RentalListPrice1 = @RentalListPrice1,
        EmptyWeight = @EmptyWeight, LongMoment = @LongMoment, UsefulLoad = @UsefulLoad,
        AircraftModel = @AircraftModel, AircraftMake = @AircraftMake
    WHERE AircraftID = @AircraftID
    SET @ReturnValue = 0
END
GO
CREATE OR ALTER PROCEDURE spUpdateAircTime @ReturnValue int OUTPUT, @AircraftID int, @HobbsTime float, @Tach1 float, @Tach2 float AS
BEGIN
    SET NOCOUNT ON
    UPDATE Aircraft SET HobbsTime = @HobbsTime, Tach1 = @Tach1, Tach2 = @Tach2 WHERE AircraftID = @AircraftID
    SET @ReturnValue = 0
END
GO
CREATE OR ALTER PROCEDURE spDeleteZensaLioAircraftLink AS
    DELETE FROM ZensaLioAircraftLink
GO
-- Every check-out of the aircraft at a location (0: all locations).
CREATE OR ALTER PROCEDURE spGetPilotCheckOuts @LocationID int AS
    SELECT c.PilotID, c.AircraftID, CAST(0 AS bit) AS Deleted
    FROM PilotAircraftCheckOuts c JOIN Aircraft a ON a.AircraftID = c.AircraftID
    WHERE @LocationID = 0 OR a.LocationID = @LocationID
GO
CREATE OR ALTER PROCEDURE spGetPilotCheckOutByZensaLioPilotAAFLink AS
    SELECT PilotID, AircraftID, Deleted FROM ZensaLioPilotAAFLink ORDER BY LinkID
GO
CREATE OR ALTER PROCEDURE spDeleteZensaLioPilotAAFLink AS
    DELETE FROM ZensaLioPilotAAFLink
GO

-- Reservations ------------------------------------------------------------------------------
CREATE OR ALTER PROCEDURE spGetRsvResv @RsvResvID int AS
    SELECT *, CAST(0 AS smallint) AS ActionID FROM vwZensaLioRsvResv WHERE RsvResvID = @RsvResvID
GO
CREATE OR ALTER PROCEDURE spGetRsvResvByZensaLioLink AS
    SELECT v.*, (SELECT MIN(l.ActionID) FROM ZensaLioRsvResvLink l WHERE l.RsvResvID = v.RsvResvID) AS ActionID
    FROM vwZensaLioRsvResv v
    WHERE v.RsvResvID IN (SELECT RsvResvID FROM ZensaLioRsvResvLink WHERE ActionID < 3)
GO
CREATE OR ALTER PROCEDURE spGetRsvResvDeletedByZensaLioLink AS
    SELECT DISTINCT RsvResvID, ActionID, 0 AS PlaneLocationID, 0 AS InstructorLocationID, 0 AS MechanicLocationID
    FROM ZensaLioRsvResvLink WHERE ActionID = 3
GO
CREATE OR ALTER PROCEDURE spInsertRsvResv
    @ReturnValue int OUTPUT, @RsvResvID int OUTPUT, @Notes varchar(1000), @ReservedObjectID int,
    @StartDateTime datetime, @EndDateTime datetime, @CustomerID int, @PilotID int, @DualReservationOtherID int,
    @RsvStatus smallint, @ReservedObjectIsAircraft int
AS
BEGIN
    SET NOCOUNT ON
    INSERT INTO RsvResv (Notes, ReservedObjectID, StartDateTime, EndDateTime, CustomerID, PilotID,
        DualReservationOtherID, RsvStatus, ReservedObjectIsAircraft)
    VALUES (@Notes, @ReservedObjectID, @StartDateTime, @EndDateTime, @CustomerID, @PilotID,
        @DualReservationOtherID, @RsvStatus, @ReservedObjectIsAircraft)
    SET @RsvResvID = SCOPE_IDENTITY()
    SET @ReturnValue = 0
END
GO
CREATE OR ALTER PROCEDURE spUpdateRsvResv
    @ReturnValue int OUTPUT, @RsvResvID int, @Notes varchar(1000), @ReservedObjectID int,
    @StartDateTime datetime, @EndDateTime datetime, @CustomerID int, @PilotID int, @DualReservationOtherID int,
    @RsvStatus smallint, @ReservedObjectIsAircraft int
AS
BEGIN
    SET NOCOUNT ON
    UPDATE RsvResv SET Notes = @Notes, ReservedObjectID = @ReservedObjectID, StartDateTime = @StartDateTime,
        EndDateTime = @EndDateTime, CustomerID = @CustomerID, PilotID = @PilotID,
        DualReservationOtherID = @DualReservationOtherID, RsvStatus = @RsvStatus,
        ReservedObjectIsAircraft = @ReservedObjectIsAircraft
    WHERE RsvResvID = @RsvResvID
    SET @ReturnValue = 0
END
GO
CREATE OR ALTER PROCEDURE spDeleteRsvResv @ReturnValue int OUTPUT, @RsvResvID int AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM RsvResv WHERE RsvResvID = @RsvResvID
    SET @ReturnValue = 0
END
GO
CREATE OR ALTER PROCEDURE spDeleteZensaLioRsvResvLink AS
    DELETE FROM ZensaLioRsvResvLink
GO

-- Dispatches --------------------------------------------------------------------------------
CREATE OR ALTER PROCEDURE spGetDisp @DispID int AS
    SELECT * FROM vwZensaLioDisp WHERE DispID = @DispID
GO
CREATE OR ALTER PROCEDURE spGetDispByZensaLioDispLink AS
    SELECT * FROM vwZensaLioDisp WHERE DispID IN (SELECT DispID FROM ZensaLioDispLink)
GO
CREATE OR ALTER PROCEDURE spInsertDisp
    @ReturnValue int OUTPUT, @DispID int OUTPUT, @Notes varchar(5000), @DispatchType smallint, @AircraftID int,
    @DepartDate datetime, @DepartTime datetime, @ExpectedReturnDate datetime, @ExpectedReturnTime datetime,
    @ExpectedFlightHours float, @PilotID int, @CustomerID int, @InstructorID int, @Pending int,
    @ReservationID int, @LocationID int
AS
BEGIN
    SET NOCOUNT ON
    INSERT INTO Disp (Notes, DispatchType, AircraftID, DepartDate, DepartTime, ExpectedReturnDate, ExpectedReturnTime,
        ExpectedFlightHours, PilotID, CustomerID, InstructorID, Pending, ReservationID, LocationID)
    VALUES (@Notes, @DispatchType, @AircraftID, @DepartDate, @DepartTime, @ExpectedReturnDate, @ExpectedReturnTime,
        @ExpectedFlightHours, @PilotID, @CustomerID, @InstructorID, @Pending, @ReservationID, @LocationID)
    SET @DispID = SCOPE_IDENTITY()
    SET @ReturnValue = 0
END
GO
CREATE OR ALTER PROCEDURE spUpdateDisp
    @ReturnValue int OUTPUT, @DispID int, @Notes varchar(5000), @DispatchType smallint, @AircraftID int,
    @DepartDate datetime, @DepartTime datetime, @ExpectedReturnDate datetime, @ExpectedReturnTime datetime,
    @ExpectedFlightHours float, @PilotID int, @CustomerID int, @InstructorID int, @Pending int,
    @ReservationID int, @LocationID int
AS
BEGIN
    SET NOCOUNT ON
    UPDATE Disp SET Notes = @Notes, DispatchType = @DispatchType, AircraftID = @AircraftID, DepartDate = @DepartDate,
        DepartTime = @DepartTime, ExpectedReturnDate = @ExpectedReturnDate, ExpectedReturnTime = @ExpectedReturnTime,
        ExpectedFlightHours = @ExpectedFlightHours, PilotID = @PilotID, CustomerID = @CustomerID,
        InstructorID = @InstructorID, Pending = @Pending, ReservationID = @ReservationID, LocationID = @LocationID
    WHERE DispID = @DispID
    SET @ReturnValue = 0
END
GO
CREATE OR ALTER PROCEDURE spDeleteDisp @ReturnValue int OUTPUT, @DispID int AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM Disp WHERE DispID = @DispID
    SET @ReturnValue = 0
END
GO
CREATE OR ALTER PROCEDURE spDeleteZensaLioDispLink AS
    DELETE FROM ZensaLioDispLink
GO
