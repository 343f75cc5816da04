-- Stand-in for Basestation.sqb, the database that the BaseStation receiver program writes.
-- Only the tables and columns that this program reads. Make the database with:
--   sqlite3 Basestation.sqb < stubs/Basestation.sql
CREATE TABLE Aircraft (AircraftID INTEGER PRIMARY KEY, ModeS VARCHAR(6));
CREATE TABLE Flights (AircraftID INTEGER, StartTime DATETIME, Callsign VARCHAR(20));
INSERT INTO Aircraft VALUES (1, '484C5A'), (2, '3C6586'), (3, '406F1A');
INSERT INTO Flights VALUES (1, '2014-12-31 23:55:10', 'KLM1234');
INSERT INTO Flights VALUES (2, '2015-01-01 00:10:00', 'DLH9X');
INSERT INTO Flights VALUES (3, '2015-03-15 08:30:45', '');
INSERT INTO Flights VALUES (1, '2015-06-20 14:02:03', 'KLM56''7');
INSERT INTO Flights VALUES (2, '2015-07-01 10:00:00', NULL);
