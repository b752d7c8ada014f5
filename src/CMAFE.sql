-- Schema of CMAFE.sdf, the database beside the program, and the events that no screen adds.
CREATE TABLE tblVehicle (
    intVehicleID INTEGER PRIMARY KEY AUTOINCREMENT,
    intYear INT NOT NULL,
    vchBrand NVARCHAR(50) NOT NULL,
    vchModel NVARCHAR(50) NOT NULL
);

CREATE TABLE tblEvent (
    intEventID INTEGER PRIMARY KEY AUTOINCREMENT,
    vchName NVARCHAR(50) NOT NULL,
    vchRecommended NVARCHAR(100)
);

CREATE TABLE tblEventData (
    intEventDataID INTEGER PRIMARY KEY AUTOINCREMENT,
    intVehicleID INT NOT NULL REFERENCES tblVehicle (intVehicleID),
    intEventID INT NOT NULL REFERENCES tblEvent (intEventID),
    dtmTimeStamp DATETIME NOT NULL,
    fltMiles FLOAT,
    fltGallons FLOAT,
    mnyPaid MONEY
);

-- The Fuel Economy report counts only '[Gas Top Off]', brackets included.
INSERT INTO tblEvent (vchName, vchRecommended) VALUES ('[Gas Top Off]', 'Every fill-up');
INSERT INTO tblEvent (vchName, vchRecommended) VALUES ('Oil Change', 'Every 5,000 miles or 6 months');
INSERT INTO tblEvent (vchName, vchRecommended) VALUES ('Tire Rotation', 'Every 6,000 miles');
INSERT INTO tblEvent (vchName, vchRecommended) VALUES ('Air Filter', 'Every 15,000 miles');
INSERT INTO tblEvent (vchName, vchRecommended) VALUES ('Brake Inspection', 'Every 12,000 miles');
INSERT INTO tblEvent (vchName, vchRecommended) VALUES ('Coolant Flush', 'Every 30,000 miles');
INSERT INTO tblEvent (vchName, vchRecommended) VALUES ('Transmission Fluid', 'Every 30,000 miles');
INSERT INTO tblEvent (vchName, vchRecommended) VALUES ('Spark Plugs', 'Every 30,000 miles');
INSERT INTO tblEvent (vchName, vchRecommended) VALUES ('Wiper Blades', 'Every 12 months');
