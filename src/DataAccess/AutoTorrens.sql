-- AutoTorrens module schema: the host's documents, the lookup tables, the options and the event log.

-- Documents recorded by the host program, read by TorrensDocumentTESTProvider.
CREATE TABLE Documents (
    DocID INTEGER PRIMARY KEY,
    DocNumber VARCHAR(50),
    RecordDateTime DATETIME,
    DocumentDate DATETIME,
    Consideration DECIMAL(18, 2),
    VolCert VARCHAR(50)
);

CREATE TABLE DocInstruments (
    DocID INTEGER NOT NULL,
    InstrumentID INTEGER NOT NULL,
    Book VARCHAR(20),
    Page VARCHAR(20)
);

CREATE TABLE Instruments (
    InstrumentID INTEGER PRIMARY KEY,
    Name VARCHAR(100)
);

-- Lookup tables.
CREATE TABLE CertificateTypes (
    CertificateTypeID INTEGER PRIMARY KEY,
    Name VARCHAR(100) NOT NULL,
    IsActive BIT NOT NULL DEFAULT 1,
    IsDefault BIT NOT NULL DEFAULT 0,
    ReportDefinitionID INTEGER NOT NULL DEFAULT 0
);

CREATE TABLE ConsiderationTypes (
    ConsiderationTypeID INTEGER PRIMARY KEY,
    Name VARCHAR(100) NOT NULL,
    IsActive BIT NOT NULL DEFAULT 1
);

CREATE TABLE Reports (
    ReportID INTEGER PRIMARY KEY,
    Name VARCHAR(100) NOT NULL,
    IsActive BIT NOT NULL DEFAULT 1
);

CREATE TABLE Fees (
    ID INTEGER PRIMARY KEY,
    Name VARCHAR(100) NOT NULL,
    IsActive BIT NOT NULL DEFAULT 1
);

CREATE TABLE States (
    StateID INTEGER PRIMARY KEY,
    Abbreviation VARCHAR(2) NOT NULL,
    Name VARCHAR(50),
    Entry VARCHAR(50),
    Code INTEGER
);

CREATE TABLE ZipCodes (
    Zip VARCHAR(10) PRIMARY KEY,
    City VARCHAR(50),
    State VARCHAR(2),
    County VARCHAR(50)
);

-- Options: DepartmentID and UserID 0 mark a value for the whole application.
CREATE TABLE Options (
    OptionID INTEGER PRIMARY KEY,
    DepartmentID INTEGER NOT NULL DEFAULT 0,
    OptionKey VARCHAR(50) NOT NULL,
    UserID INTEGER NOT NULL DEFAULT 0,
    OptionValue TEXT,
    Workstation VARCHAR(50)
);

CREATE TABLE EventLog (
    EventLogID INTEGER PRIMARY KEY,
    Title VARCHAR(100),
    Details TEXT,
    ItemID INTEGER,
    ItemType INTEGER,
    UserID INTEGER,
    Workstation VARCHAR(50),
    EntryDateTime DATETIME,
    EventDateTime DATETIME
);

-- Default options.
INSERT INTO Options (DepartmentID, OptionKey, UserID, OptionValue, Workstation) VALUES (0, 'TorrensControlType', 0, '0', '');
INSERT INTO Options (DepartmentID, OptionKey, UserID, OptionValue, Workstation) VALUES (0, 'NotesColumnName', 0, 'Related', '');
INSERT INTO Options (DepartmentID, OptionKey, UserID, OptionValue, Workstation) VALUES (0, 'NextTorrensNumber', 0, '1', '');
INSERT INTO Options (DepartmentID, OptionKey, UserID, OptionValue, Workstation) VALUES (0, 'TorrensNumberFormatting', 0, '[inc]', '');
INSERT INTO Options (DepartmentID, OptionKey, UserID, OptionValue, Workstation) VALUES (0, 'TorrensNumberFromDocument', 0, 'False', '');

-- A few lookup values to start with.
INSERT INTO Reports (ReportID, Name, IsActive) VALUES (1, 'Certificate of Title', 1);
INSERT INTO CertificateTypes (CertificateTypeID, Name, IsActive, IsDefault, ReportDefinitionID) VALUES (1, 'Certificate of Title', 1, 1, 1);
INSERT INTO CertificateTypes (CertificateTypeID, Name, IsActive, IsDefault, ReportDefinitionID) VALUES (2, 'Condominium', 1, 0, 1);
INSERT INTO ConsiderationTypes (ConsiderationTypeID, Name, IsActive) VALUES (1, 'Value', 1);
INSERT INTO ConsiderationTypes (ConsiderationTypeID, Name, IsActive) VALUES (2, 'Nominal', 1);
