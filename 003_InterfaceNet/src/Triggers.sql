-- ZensaLio Connect: triggers on the ELDELIX tables that fill the link tables of Tables.sql.
CREATE OR ALTER TRIGGER trZensaLioPilots ON Pilots FOR INSERT, UPDATE AS
    INSERT INTO ZensaLioLink (PilotID)
    SELECT i.PilotID FROM inserted i
    WHERE NOT EXISTS (SELECT * FROM ZensaLioLink l WHERE l.PilotID = i.PilotID)
GO
CREATE OR ALTER TRIGGER trZensaLioCustomers ON Customers FOR UPDATE AS
    INSERT INTO ZensaLioLink (PilotID)
    SELECT p.PilotID FROM Pilots p
    WHERE p.CustomerID IN (SELECT CustomerID FROM inserted)
      AND NOT EXISTS (SELECT * FROM ZensaLioLink l WHERE l.PilotID = p.PilotID)
GO
CREATE OR ALTER TRIGGER trZensaLioPhoneNumbers ON PhoneNumbers FOR INSERT, UPDATE, DELETE AS
    INSERT INTO ZensaLioLink (PilotID)
    SELECT p.PilotID FROM Pilots p
    WHERE (p.CustomerID IN (SELECT CustomerID FROM inserted) OR p.CustomerID IN (SELECT CustomerID FROM deleted))
      AND NOT EXISTS (SELECT * FROM ZensaLioLink l WHERE l.PilotID = p.PilotID)
GO
CREATE OR ALTER TRIGGER trZensaLioAircraft ON Aircraft FOR INSERT, UPDATE AS
    INSERT INTO ZensaLioAircraftLink (AircraftID)
    SELECT i.AircraftID FROM inserted i
    WHERE NOT EXISTS (SELECT * FROM ZensaLioAircraftLink l WHERE l.AircraftID = i.AircraftID)
GO
CREATE OR ALTER TRIGGER trZensaLioCheckOuts ON PilotAircraftCheckOuts FOR INSERT, UPDATE, DELETE AS
BEGIN
    INSERT INTO ZensaLioPilotAAFLink (PilotID, AircraftID, Deleted) SELECT PilotID, AircraftID, 1 FROM deleted
    INSERT INTO ZensaLioPilotAAFLink (PilotID, AircraftID, Deleted) SELECT PilotID, AircraftID, 0 FROM inserted
END
GO
CREATE OR ALTER TRIGGER trZensaLioRsvResv ON RsvResv FOR INSERT, UPDATE, DELETE AS
BEGIN
    INSERT INTO ZensaLioRsvResvLink (RsvResvID, ActionID)
    SELECT i.RsvResvID, CASE WHEN EXISTS (SELECT * FROM deleted) THEN 2 ELSE 1 END FROM inserted i
    INSERT INTO ZensaLioRsvResvLink (RsvResvID, ActionID)
    SELECT d.RsvResvID, 3 FROM deleted d WHERE NOT EXISTS (SELECT * FROM inserted)
END
GO
CREATE OR ALTER TRIGGER trZensaLioDisp ON Disp FOR UPDATE AS
    INSERT INTO ZensaLioDispLink (DispID)
    SELECT i.DispID FROM inserted i JOIN deleted d ON d.DispID = i.DispID
    WHERE i.Pending = 0 AND d.Pending <> 0
GO
