-- The tables and columns that the blood bank's patient search reads.
CREATE TABLE IF NOT EXISTS Patient (
    PtNo VARCHAR(20) NOT NULL PRIMARY KEY,
    PtFullName VARCHAR(100) NOT NULL,
    PtGender CHAR(1),
    PtDOB DATE,
    PtMobile VARCHAR(25),
    PtEmail VARCHAR(70),
    PtNationality VARCHAR(40),
    PtDead CHAR(1) NOT NULL DEFAULT 'N'
);

CREATE TABLE IF NOT EXISTS Admission (
    Ipno VARCHAR(20) NOT NULL PRIMARY KEY,
    PtNo VARCHAR(20) NOT NULL,
    DO_CODE VARCHAR(20),
    AdmitDate DATETIME NOT NULL,
    DischargeDate DATETIME NULL
);

CREATE TABLE IF NOT EXISTS Visit (
    VSC_SLNO VARCHAR(20) NOT NULL PRIMARY KEY,
    PtNo VARCHAR(20) NOT NULL,
    DO_CODE VARCHAR(20),
    VisitDate DATETIME NOT NULL
);

-- A block on record for a patient: PTC_STOP 'Y' stops the search, PTC_REMARKS is shown.
CREATE TABLE IF NOT EXISTS PatientCaution (
    PtNo VARCHAR(20) NOT NULL PRIMARY KEY,
    PTC_STOP CHAR(1) NOT NULL,
    PTC_REMARKS VARCHAR(200)
);
