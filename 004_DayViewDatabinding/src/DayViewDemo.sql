-- DayViewDemo.mdb of 003 and 004 and CTdotNetDemoData.mdb of 005, as the SQLite file the Jet
-- stand-in (stubs/JetOleDb) opens.
-- Dates are text 'yyyy-MM-dd HH:mm:ss', so text order is date order. DataBaseDate is the Monday
-- of the seeded week; MakeAppointmentsCurrent shifts the appointments by the days since then.
CREATE TABLE System (DataBaseDate DATETIME);
CREATE TABLE Contacts (ContactID INTEGER PRIMARY KEY AUTOINCREMENT, LastName TEXT, FirstName TEXT);
CREATE TABLE Locations (LocationID INTEGER PRIMARY KEY AUTOINCREMENT, LocationTitle TEXT);
CREATE TABLE Appointments (AppointmentID INTEGER PRIMARY KEY AUTOINCREMENT,
	StartDateTime DATETIME, EndDateTime DATETIME, LocationID INTEGER DEFAULT 0,
	ContactID INTEGER DEFAULT 0, AppointmentText TEXT, AllDayEvent BOOLEAN DEFAULT FALSE);
INSERT INTO System VALUES ('2004-10-25 00:00:00');
INSERT INTO Contacts (LastName, FirstName) VALUES ('Baker', 'Susan'), ('Hughes', 'Tom'),
	('Morales', 'Ana'), ('Price', 'David');
INSERT INTO Locations (LocationTitle) VALUES ('Board Room'), ('Conference Room A'),
	('Main Office'), ('Client Site');
INSERT INTO Appointments (StartDateTime, EndDateTime, LocationID, ContactID, AppointmentText, AllDayEvent) VALUES
	('2004-10-25 09:00:00', '2004-10-25 10:00:00', 1, 1, 'Weekly staff meeting', FALSE),
	('2004-10-25 13:30:00', '2004-10-25 15:00:00', 2, 2, 'Budget review', FALSE),
	('2004-10-26 08:00:00', '2004-10-26 09:30:00', 3, 3, 'Interview new sales hire', FALSE),
	('2004-10-26 11:00:00', '2004-10-26 12:30:00', 4, 4, 'Lunch with client', FALSE),
	('2004-10-27 00:00:00', '2004-10-28 00:00:00', 4, 2, 'Trade show', TRUE),
	('2004-10-27 10:00:00', '2004-10-27 11:00:00', 2, 1, 'Product demo', FALSE),
	('2004-10-28 09:30:00', '2004-10-28 10:30:00', 1, 4, 'Quarterly planning', FALSE),
	('2004-10-28 14:00:00', '2004-10-28 16:00:00', 3, 3, 'Training session', FALSE),
	('2004-10-29 10:00:00', '2004-10-29 11:30:00', 2, 2, 'Project status', FALSE),
	('2004-10-29 15:00:00', '2004-10-29 16:00:00', 3, 1, 'Review expense reports', FALSE);
