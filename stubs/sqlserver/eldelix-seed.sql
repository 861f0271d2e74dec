-- Seed for the SQL Server stand-in: the host's ELDELIX database with its base tables (locations,
-- customers, employees, pilots, phone numbers, aircraft, pilot aircraft check-outs, reservations,
-- dispatches) and a few rows. Phone types: 2 emergency contact, 4 home, 7 work, 10 cell/pager.
CREATE DATABASE ELDELIX
GO
USE ELDELIX
GO
CREATE TABLE Locations (
    LocationID int IDENTITY(1,1) NOT NULL,
    LocationName varchar(40) NULL)
CREATE TABLE Customers (
    CustomerID int IDENTITY(1,1) NOT NULL,
    CompanyOrIndividual smallint NULL,
    CompanyName varchar(40) NULL,
    CPFirstName varchar(20) NULL,
    CPInitial varchar(1) NULL,
    CPLastNameName varchar(20) NULL,
    FirstName varchar(20) NULL,
    LastName varchar(20) NULL,
    MiddleInitial varchar(1) NULL,
    EmailAddress varchar(60) NULL,
    MailAddress1 varchar(40) NULL,
    MailAddress2 varchar(40) NULL,
    MailCity varchar(30) NULL,
    MailState varchar(3) NULL,
    MailZip varchar(10) NULL,
    EmergencyContactName varchar(40) NULL)
CREATE TABLE Employees (
    EmployeeID int IDENTITY(1,1) NOT NULL,
    FirstName varchar(20) NULL,
    LastName varchar(20) NULL,
    LocationID int NULL)
CREATE TABLE Pilots (
    PilotID int IDENTITY(1,1) NOT NULL,
    CustomerID int NULL,
    EmployeeID int NULL,
    HomeLocationID int NULL,
    DateOfBirth datetime NULL,
    CertificateNumber varchar(20) NULL,
    MedicalCertificateClass smallint NULL,
    MedicalCertificateDate datetime NULL,
    FlightReviewDate datetime NULL,
    RatingSolo smallint NULL,
    RatingPrivate smallint NULL,
    RatingCommercial smallint NULL,
    RatingATP smallint NULL,
    RatingInstrument smallint NULL,
    RatingMultiEngine smallint NULL,
    RatingCFI smallint NULL,
    RatingCFII smallint NULL,
    RatingCFIME smallint NULL,
    RatingHelicopter smallint NULL,
    PilotCertDate datetime NULL)
CREATE TABLE PhoneNumbers (
    PhoneNumberID int IDENTITY(1,1) NOT NULL,
    CustomerID int NULL,
    PhoneTypeID smallint NOT NULL,
    PhoneNumber varchar(20) NULL)
CREATE TABLE AircraftTypes (
    AircraftTypeID int IDENTITY(1,1) NOT NULL,
    AircraftType varchar(20) NULL)
CREATE TABLE Aircraft (
    AircraftID int IDENTITY(1,1) NOT NULL,
    AircraftNumber varchar(10) NULL,
    AircraftTypeID int NULL,
    AircraftMake varchar(20) NULL,
    AircraftModel varchar(20) NULL,
    LocationID int NULL,
    RentalAircraft smallint NULL,
    RentalListPrice money NULL,
    RentalListPrice1 money NULL,
    RentalPrice1 money NULL DEFAULT 0,
    EmptyWeight float NULL,
    LongMoment float NULL,
    UsefulLoad float NULL,
    HobbsTime float NULL DEFAULT 0,
    Tach1 float NULL DEFAULT 0,
    Tach2 float NULL DEFAULT 0,
    Hour100InspectHobbs float NULL DEFAULT 0,
    LastAnnualDate datetime NULL,
    TransponderDate datetime NULL,
    PitotStaticDate datetime NULL,
    ELTBatteryDate datetime NULL)
CREATE TABLE PilotAircraftCheckOuts (
    CheckOutID int IDENTITY(1,1) NOT NULL,
    PilotID int NOT NULL,
    AircraftID int NOT NULL,
    CheckOutDate datetime NULL)
CREATE TABLE RsvResv (
    RsvResvID int IDENTITY(1,1) NOT NULL,
    ReservedObjectID int NULL,
    ReservedObjectIsAircraft int NULL,
    StartDateTime datetime NULL,
    EndDateTime datetime NULL,
    CustomerID int NULL,
    PilotID int NULL,
    DualReservationOtherID int NULL,
    RsvStatus smallint NULL,
    Notes varchar(1000) NULL)
CREATE TABLE Disp (
    DispID int IDENTITY(1,1) NOT NULL,
    DispatchType smallint NULL,
    AircraftID int NULL,
    DepartDate datetime NULL,
    DepartTime datetime NULL,
    ExpectedReturnDate datetime NULL,
    ExpectedReturnTime datetime NULL,
    ExpectedFlightHours float NULL,
    PilotID int NULL,
    CustomerID int NULL,
    InstructorID int NULL,
    Pending int NULL,
    ReservationID int NULL,
    LocationID int NULL,
    Notes varchar(5000) NULL)
GO
INSERT INTO Locations (LocationName) VALUES ('Main Field')
INSERT INTO Locations (LocationName) VALUES ('North Field')
INSERT INTO Employees (FirstName, LastName, LocationID) VALUES ('Grace', 'Hill', 1)
INSERT INTO Customers (CompanyOrIndividual, FirstName, LastName, MiddleInitial, EmailAddress, MailAddress1, MailCity, MailState, MailZip, EmergencyContactName)
    VALUES (0, 'Amelia', 'Baker', 'J', 'amelia@example.com', '1 Runway Rd', 'Springfield', 'IL', '62701', 'Tom Baker')
INSERT INTO Customers (CompanyOrIndividual, FirstName, LastName, EmailAddress, MailAddress1, MailCity, MailState, MailZip)
    VALUES (0, 'Charles', 'Dunn', 'charles@example.com', '22 Hangar Ln', 'Springfield', 'IL', '62702')
INSERT INTO Customers (CompanyOrIndividual, FirstName, LastName, MailCity, MailState)
    VALUES (0, 'Grace', 'Hill', 'Springfield', 'IL')
INSERT INTO Customers (CompanyOrIndividual, CompanyName, FirstName, LastName, MailCity, MailState)
    VALUES (1, 'North Air', 'Nora', 'North', 'Peoria', 'IL')
INSERT INTO Pilots (CustomerID, HomeLocationID, DateOfBirth, CertificateNumber, MedicalCertificateClass, MedicalCertificateDate, FlightReviewDate, RatingSolo, RatingPrivate, RatingCommercial, RatingATP, RatingInstrument, RatingMultiEngine, RatingCFI, RatingCFII, RatingCFIME, RatingHelicopter, PilotCertDate)
    VALUES (1, 1, '1980-04-12', 'P1001', 3, '2026-02-01', '2025-06-15', 1, 1, 0, 0, 0, 0, 0, 0, 0, 0, '2001-05-20')
INSERT INTO Pilots (CustomerID, HomeLocationID, DateOfBirth, CertificateNumber, MedicalCertificateClass, MedicalCertificateDate, FlightReviewDate, RatingSolo, RatingPrivate, RatingCommercial, RatingATP, RatingInstrument, RatingMultiEngine, RatingCFI, RatingCFII, RatingCFIME, RatingHelicopter, PilotCertDate)
    VALUES (2, 1, '1975-09-30', 'C2002', 2, '2026-03-10', '2025-11-01', 1, 1, 1, 0, 1, 1, 0, 0, 0, 0, '1999-08-02')
INSERT INTO Pilots (CustomerID, EmployeeID, HomeLocationID, CertificateNumber, MedicalCertificateClass, RatingSolo, RatingPrivate, RatingCommercial, RatingATP, RatingInstrument, RatingMultiEngine, RatingCFI, RatingCFII, RatingCFIME, RatingHelicopter)
    VALUES (3, 1, 1, 'I3003', 1, 1, 1, 1, 0, 1, 0, 1, 1, 0, 0)
INSERT INTO Pilots (CustomerID, HomeLocationID, RatingSolo, RatingPrivate, RatingCommercial, RatingATP, RatingInstrument, RatingMultiEngine, RatingCFI, RatingCFII, RatingCFIME, RatingHelicopter)
    VALUES (4, 2, 1, 0, 0, 0, 0, 0, 0, 0, 0, 0)
INSERT INTO PhoneNumbers (CustomerID, PhoneTypeID, PhoneNumber) VALUES (1, 4, '555-0101')
INSERT INTO PhoneNumbers (CustomerID, PhoneTypeID, PhoneNumber) VALUES (1, 7, '555-0111')
INSERT INTO PhoneNumbers (CustomerID, PhoneTypeID, PhoneNumber) VALUES (1, 10, '555-0121')
INSERT INTO PhoneNumbers (CustomerID, PhoneTypeID, PhoneNumber) VALUES (1, 2, '555-0131')
INSERT INTO PhoneNumbers (CustomerID, PhoneTypeID, PhoneNumber) VALUES (2, 4, '555-0102')
INSERT INTO PhoneNumbers (CustomerID, PhoneTypeID, PhoneNumber) VALUES (3, 10, '555-0123')
INSERT INTO AircraftTypes (AircraftType) VALUES ('SEL')
INSERT INTO AircraftTypes (AircraftType) VALUES ('MEL')
INSERT INTO Aircraft (AircraftNumber, AircraftTypeID, AircraftMake, AircraftModel, LocationID, RentalAircraft, RentalListPrice, RentalListPrice1, RentalPrice1, EmptyWeight, LongMoment, UsefulLoad, HobbsTime, Tach1, Tach2)
    VALUES ('N101ZL', 1, 'Cessna', '172S', 1, 1, 145, 140, 135, 1680, 69.4, 870, 1520.4, 1210.2, 0)
INSERT INTO Aircraft (AircraftNumber, AircraftTypeID, AircraftMake, AircraftModel, LocationID, RentalAircraft, RentalListPrice, RentalListPrice1, RentalPrice1, EmptyWeight, LongMoment, UsefulLoad, HobbsTime, Tach1, Tach2)
    VALUES ('N202ZL', 1, 'Piper', 'PA-28', 1, 1, 125, 120, 115, 1450, 85.1, 1100, 2310.7, 1980.5, 0)
INSERT INTO Aircraft (AircraftNumber, AircraftTypeID, AircraftMake, AircraftModel, LocationID, RentalAircraft, RentalListPrice, RentalListPrice1, RentalPrice1, EmptyWeight, LongMoment, UsefulLoad, HobbsTime, Tach1, Tach2)
    VALUES ('N303ZL', 2, 'Beech', 'Baron', 2, 1, 395, 380, 370, 3500, 83.2, 1900, 980.1, 0, 0)
INSERT INTO PilotAircraftCheckOuts (PilotID, AircraftID, CheckOutDate) VALUES (1, 1, '2025-07-01')
INSERT INTO PilotAircraftCheckOuts (PilotID, AircraftID, CheckOutDate) VALUES (2, 2, '2025-08-01')
INSERT INTO RsvResv (ReservedObjectID, ReservedObjectIsAircraft, StartDateTime, EndDateTime, CustomerID, PilotID, RsvStatus, Notes)
    VALUES (1, 1, '2026-12-18 09:00', '2026-12-18 11:00', 1, 1, 1, 'Cross country')
INSERT INTO Disp (DispatchType, AircraftID, DepartDate, DepartTime, ExpectedReturnDate, ExpectedReturnTime, ExpectedFlightHours, PilotID, CustomerID, InstructorID, Pending, ReservationID, LocationID, Notes)
    VALUES (0, 1, '2026-12-18', '2026-12-18 09:00', '2026-12-18', '2026-12-18 11:00', 2, 1, 1, 0, 1, 1, 1, 'Cross country')
GO
