-- ZensaLio Connect: the link tables that record what changed in ELDELIX since the last sync.
-- The triggers in Triggers.sql fill them; each sync reads its table and then clears it.
IF OBJECT_ID('ZensaLioLink') IS NULL
    CREATE TABLE ZensaLioLink (
        LinkID int IDENTITY(1,1) NOT NULL,
        PilotID int NOT NULL)
GO
IF OBJECT_ID('ZensaLioAircraftLink') IS NULL
    CREATE TABLE ZensaLioAircraftLink (
        LinkID int IDENTITY(1,1) NOT NULL,
        AircraftID int NOT NULL)
GO
-- A check-out added (Deleted 0) or removed (Deleted 1).
IF OBJECT_ID('ZensaLioPilotAAFLink') IS NULL
    CREATE TABLE ZensaLioPilotAAFLink (
        LinkID int IDENTITY(1,1) NOT NULL,
        PilotID int NOT NULL,
        AircraftID int NOT NULL,
        Deleted bit NOT NULL)
GO
-- ActionID: 1 added, 2 changed, 3 deleted.
IF OBJECT_ID('ZensaLioRsvResvLink') IS NULL
    CREATE TABLE ZensaLioRsvResvLink (
        LinkID int IDENTITY(1,1) NOT NULL,
        RsvResvID int NOT NULL,
        ActionID smallint NOT NULL)
GO
-- Dispatches confirmed in ELDELIX (Pending cleared).
IF OBJECT_ID('ZensaLioDispLink') IS NULL
    CREATE TABLE ZensaLioDispLink (
        LinkID int IDENTITY(1,1) NOT NULL,
        DispID int NOT NULL)
GO
