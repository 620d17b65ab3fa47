-- Transaction_DB.db: logged data, alarms and audit trails. No seed rows.
-- Build: sqlite3 Transaction_DB.db < Transaction_DB.sql   (on an empty database)
-- TansactionDB_Archive.db is built from this same file; the archive reports read BatchMaster
-- and EquipmentAlarmLog from it, and RestoreDatabase.vb recognises it by Users_AuditTrail.
--
-- The per-equipment tables Equipment_Log_<EquipmentId> (LogDateTime TEXT first, then
-- SensorSetValueN, SensorLowerValueN, SensorValueN, SensorUpperValueN TEXT for N = 1..20) are
-- not created here; they are made together with the equipment.
--
-- Every date/time column is TEXT 'yyyy-MM-dd HH:mm:ss'. Value columns are TEXT because they
-- can hold NC/Open/Over/Under/DO/LWL or event texts.

-- One row per autoclave batch. The service inserts EquipmentId, BatchDate, BatchNo,
-- BatchStartTime and BatchStatus 0 and moves BatchEndTime; review/approve are UPDATEs.
CREATE TABLE BatchMaster (
    BatchId            INTEGER PRIMARY KEY AUTOINCREMENT,
    EquipmentId        INTEGER,
    BatchDate          TEXT,
    BatchNo            TEXT,
    BatchNoParameter   TEXT,
    BatchStartTime     TEXT,
    BatchEndTime       TEXT,
    BatchDuration      INTEGER,             -- minutes
    BatchStatus        INTEGER DEFAULT 0,
    BatchComments      TEXT,
    BatchLastLogTime   TEXT,
    LogRate            INTEGER,             -- print interval, minutes
    ReviewBy           TEXT DEFAULT NULL,
    ReviewDateTime     TEXT DEFAULT NULL,
    ReviewComments     TEXT,
    ApproveBy          TEXT DEFAULT NULL,
    ApproveDateTime    TEXT DEFAULT NULL,
    ApproveComments    TEXT,
    -- Autoclave cycle details shown on the MEA batch report.
    ProgramNo          TEXT,
    ProgramName        TEXT,
    FOValue            TEXT,
    SterilizationTime  TEXT,
    SterilizationTemp  TEXT,
    NoOfPulse          TEXT,
    DryingTime         TEXT,
    BatchAbortTemp     TEXT,
    BatchAbortPressure TEXT,
    BatchEndPressure   TEXT
);

-- One row per autoclave record (or event: its text in ParameterValue1).
CREATE TABLE BatchMasterDetail (
    BatchMasterDetailId INTEGER PRIMARY KEY AUTOINCREMENT,
    BatchId         INTEGER,
    LogDateTime     TEXT,
    Parameter1  TEXT, ParameterCode1  TEXT, ParameterUnit1  TEXT, ParameterValue1  TEXT,
    Parameter2  TEXT, ParameterCode2  TEXT, ParameterUnit2  TEXT, ParameterValue2  TEXT,
    Parameter3  TEXT, ParameterCode3  TEXT, ParameterUnit3  TEXT, ParameterValue3  TEXT,
    Parameter4  TEXT, ParameterCode4  TEXT, ParameterUnit4  TEXT, ParameterValue4  TEXT,
    Parameter5  TEXT, ParameterCode5  TEXT, ParameterUnit5  TEXT, ParameterValue5  TEXT,
    Parameter6  TEXT, ParameterCode6  TEXT, ParameterUnit6  TEXT, ParameterValue6  TEXT,
    Parameter7  TEXT, ParameterCode7  TEXT, ParameterUnit7  TEXT, ParameterValue7  TEXT,
    Parameter8  TEXT, ParameterCode8  TEXT, ParameterUnit8  TEXT, ParameterValue8  TEXT,
    Parameter9  TEXT, ParameterCode9  TEXT, ParameterUnit9  TEXT, ParameterValue9  TEXT,
    Parameter10 TEXT, ParameterCode10 TEXT, ParameterUnit10 TEXT, ParameterValue10 TEXT,
    Parameter11 TEXT, ParameterCode11 TEXT, ParameterUnit11 TEXT, ParameterValue11 TEXT,
    Parameter12 TEXT, ParameterCode12 TEXT, ParameterUnit12 TEXT, ParameterValue12 TEXT,
    Parameter13 TEXT, ParameterCode13 TEXT, ParameterUnit13 TEXT, ParameterValue13 TEXT,
    Parameter14 TEXT, ParameterCode14 TEXT, ParameterUnit14 TEXT, ParameterValue14 TEXT,
    Parameter15 TEXT, ParameterCode15 TEXT, ParameterUnit15 TEXT, ParameterValue15 TEXT,
    Parameter16 TEXT, ParameterCode16 TEXT, ParameterUnit16 TEXT, ParameterValue16 TEXT,
    Parameter17 TEXT, ParameterCode17 TEXT, ParameterUnit17 TEXT, ParameterValue17 TEXT,
    Parameter18 TEXT, ParameterCode18 TEXT, ParameterUnit18 TEXT, ParameterValue18 TEXT,
    Parameter19 TEXT, ParameterCode19 TEXT, ParameterUnit19 TEXT, ParameterValue19 TEXT,
    Parameter20 TEXT, ParameterCode20 TEXT, ParameterUnit20 TEXT, ParameterValue20 TEXT
);

-- Alarms read from the devices. SMSStatus/EmailStatus: 0 queued, 1 failed once, 2 sent,
-- 3 failed, 4 not to be sent. The SMS/e-mail sender only takes rows with AckUserId NULL.
CREATE TABLE EquipmentAlarmLog (
    AlarmLogId    INTEGER PRIMARY KEY AUTOINCREMENT,
    EquipmentId   INTEGER,
    EquipmentName TEXT,
    BatchNo       TEXT,
    LogDateTime   TEXT,
    AlarmEvent    TEXT,
    SMSStatus     INTEGER,
    EmailStatus   INTEGER,
    AckUserId     INTEGER DEFAULT NULL,
    AckLoginName  TEXT,
    AckDateTime   TEXT,
    AckComments   TEXT
);

-- The INSERT leaves LogDateTime out, so it is stamped here in local time.
CREATE TABLE Users_AuditTrail (
    UserAuditTrailId INTEGER PRIMARY KEY AUTOINCREMENT,
    LogDateTime      TEXT DEFAULT (datetime('now', 'localtime')),
    UserId           INTEGER,
    UserName         TEXT,
    LoginName        TEXT,
    LogEvent         TEXT
);

CREATE TABLE Email_AuditTrail (
    EmailAuditTrailId INTEGER PRIMARY KEY AUTOINCREMENT,
    LogDateTime       TEXT,
    EquipmentId       INTEGER,
    EquipmentName     TEXT,
    EmailFromAddress  TEXT,
    EmailToAddress    TEXT,
    EmailSubject      TEXT,
    EmailMessage      TEXT,
    EmailStatus       INTEGER,
    ErrorDetails      TEXT
);

CREATE TABLE SMS_AuditTrail (
    SMSAuditTrailId INTEGER PRIMARY KEY AUTOINCREMENT,
    LogDateTime     TEXT,
    EquipmentId     INTEGER,
    EquipmentName   TEXT,
    MobileUserName  TEXT,
    MobileNo        TEXT,
    SMSMessage      TEXT,
    SMSStatus       INTEGER,
    ErrorDetails    TEXT
);

-- Equipment changes (parameter edits, RTC sync, alarm SMS/e-mail switches). The writer,
-- InsertEquipmentAuditTrails(id, name, parameter, old, new, comments), is not in the code yet;
-- the columns follow its arguments and the Equipment Audit Trail report (Log Date Time,
-- Equipment Name, Login Name, Parameter, Old Value, New Value, Comments).
CREATE TABLE Equipments_AuditTrail (
    EquipmentAuditTrailId INTEGER PRIMARY KEY AUTOINCREMENT,
    LogDateTime           TEXT DEFAULT (datetime('now', 'localtime')),
    EquipmentId           INTEGER,
    EquipmentName         TEXT,
    UserId                INTEGER,
    LoginName             TEXT,
    Parameter             TEXT,
    OldValue              TEXT,
    NewValue              TEXT,
    Comments              TEXT
);
