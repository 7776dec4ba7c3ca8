-- Schema of the store behind stubs/DAEIOBoard (SQLite). Applied once to a new data file.
CREATE TABLE Organizations (OrganizationSys INTEGER PRIMARY KEY, OrganizationName TEXT NOT NULL, LicenseKey TEXT NULL, Healthcare BIT NOT NULL DEFAULT 0);
CREATE TABLE Anomalies (AnomalySys INTEGER PRIMARY KEY, SQLString TEXT, ErrorMessage TEXT, DateCreated DATETIME);
INSERT INTO Organizations (OrganizationSys, OrganizationName) VALUES (1, 'Organization');
