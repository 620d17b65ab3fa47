-- Config_DB.db: settings, equipment, users and menus.
-- Build: cat Config_DB.sql DeviceTypes.sql | sqlite3 Config_DB.db   (on an empty database)
--
-- Conventions used in all the .sql files here:
--   * Date/time columns are TEXT holding 'yyyy-MM-dd HH:mm:ss'. The code reads them as strings,
--     and System.Data.SQLite would turn a DATETIME/DATE/TIMESTAMP column into System.DateTime.
--   * Ids that the code takes from LastInsertRowId are INTEGER PRIMARY KEY (the rowid alias).
--   * Yes/no flags that the code compares with '0'/'1' or 'Y'/'N' strings are TEXT.

-- ---------------------------------------------------------------------------------------------
-- Application settings (exactly one row; every reader uses Rows(0))
-- ---------------------------------------------------------------------------------------------
CREATE TABLE ApplicationSetup (
    ApplicationSetupId    INTEGER PRIMARY KEY,
    CompanyName           TEXT,
    DepartmentName        TEXT,
    CompanyCode           TEXT,
    HeaderNote            TEXT,
    FooterNote            TEXT,
    VisibleLogo           TEXT NOT NULL DEFAULT '0',   -- '0' / '1'
    BackupLocalPath       TEXT NOT NULL DEFAULT '',
    BackupTime            TEXT,                        -- only the time of day is used
    LastBackupDateTime    TEXT,
    ReportDisplayDateTime TEXT,                        -- 'YES' / 'NO'
    PasswordLockCount     INTEGER NOT NULL DEFAULT 3,
    LogOutTime            INTEGER NOT NULL DEFAULT 60,
    SystemAutoLogoutTime  INTEGER NOT NULL DEFAULT 60, -- minutes
    EmailSMSTimeDelay     INTEGER NOT NULL DEFAULT 0,  -- minutes
    HeaderCellBgColor     TEXT NOT NULL DEFAULT 'LightGray',
    LogDateTimeFormat     TEXT,                        -- .NET format, e.g. dd/MM/yyyy HH:mm:ss
    AuditDateTimeFormat   TEXT,
    -- Report fonts: 'name,size,style,#rrggbb'; style 'Bold' is bold, anything else regular.
    CompanyFont           TEXT,
    DeparmentFont         TEXT,                        -- [sic], the spelling the code uses
    ReportNameFont        TEXT,
    FooterFont            TEXT,
    HeaderFont            TEXT,
    HeaderSectionFont     TEXT,
    HeaderCellFont        TEXT,
    ContentFont           TEXT,
    EmailOption           TEXT NOT NULL DEFAULT 'N',   -- 'Y' / 'N'
    SMSOption             TEXT NOT NULL DEFAULT 'N',   -- 'Y' / 'N'
    SMSNo                 TEXT DEFAULT '',             -- comma-separated mobile numbers
    EmailAddress          TEXT DEFAULT '',             -- comma-separated addresses
    ActivationKey         TEXT                         -- NULL = not activated
);

-- Columns exactly as the CREATE in AboutUs.vb (no key).
CREATE TABLE Company_Info (
    CompanyName TEXT,
    Address     TEXT,
    Telephone   TEXT,
    Email1      TEXT,
    Email2      TEXT,
    Web         TEXT,
    DB_Version  TEXT
);

-- Report page set-up, looked up by ReportGroup + ReportType (Batch_Alarm_Report.vb).
CREATE TABLE Reports (
    ReportId    INTEGER PRIMARY KEY,
    ReportGroup TEXT,
    ReportType  TEXT,
    ReportName  TEXT,
    PageMargin  TEXT      -- four comma-separated numbers, split on ','
);

-- Only ever touched by AboutUs.vb's version upgrade (ALTER TABLE ... ADD COLUMN
-- WhereOpenBracket1..5 / WhereCloseBracket1..5). Its other columns are not in the code; it is
-- created without the bracket columns so that those ALTERs can still run.
CREATE TABLE Reports_Query (
    ReportsQueryId INTEGER PRIMARY KEY,
    ReportGroup    TEXT,
    ReportType     TEXT
);

-- Grid layouts: SearchColumns is 'field@header@type@width,...' (Data_Log.vb InitializeGrid).
CREATE TABLE ProjectSearch (
    ProjectSearchId INTEGER PRIMARY KEY,
    SearchCode      TEXT,
    SearchColumns   TEXT
);

-- ---------------------------------------------------------------------------------------------
-- Communication, SMS and e-mail
-- ---------------------------------------------------------------------------------------------
-- One row; CommPara.vb updates it without a WHERE clause.
CREATE TABLE CommunicationParameter (
    CommunicationParameterId INTEGER PRIMARY KEY,
    CommunicationPort        INTEGER,   -- bare COM number: 7 means COM7
    Parity                   TEXT,      -- 'None' / 'Even' / 'Odd'
    BaudRate                 INTEGER,
    DataBits                 INTEGER,
    StopBits                 INTEGER,
    EquipmentIds             TEXT
);

-- One row; SMS_Comm_Config.vb updates it without a WHERE clause.
CREATE TABLE SMS_Settings (
    SMSSettingsId INTEGER PRIMARY KEY,
    SMSType       TEXT,     -- 'G' = GSM modem on CommPort, 'U' = HTTP gateway SMSURL
    CommPort      TEXT,     -- 'COMn'
    BaudRate      TEXT,
    Parity        TEXT,
    DataBits      TEXT,
    StopBits      TEXT,
    SMSURL        TEXT,     -- {MobileNo} and {Message} are replaced
    SMSResponse   TEXT      -- text in the gateway reply that means success
);

-- One row, read by the service when EmailOption = 'Y'.
CREATE TABLE SMTP_Config (
    SMTPConfigId       INTEGER PRIMARY KEY,
    SMTPAddress        TEXT,
    SMTPPort           INTEGER,
    SMTPEmail          TEXT,
    SMTPUserName       TEXT,
    SMTPPassword       TEXT,
    SMTPAuthentication TEXT,   -- '1' = use SMTPUserName/SMTPPassword
    SMTPSSL            TEXT,   -- '1' = SSL
    SMTPSignature      TEXT
);

-- ---------------------------------------------------------------------------------------------
-- Equipment (no rows shipped; equipment is added on site)
-- ---------------------------------------------------------------------------------------------
CREATE TABLE Equipments (
    EquipmentId     INTEGER PRIMARY KEY,
    EquipmentName   TEXT,
    EquipmentStatus INTEGER NOT NULL DEFAULT 0,   -- 0 active, 1 not active
    CommunicationId INTEGER,                      -- Modbus slave id
    DeviceTypeId    INTEGER,
    DeviceTypeGroup TEXT,                         -- 'ILOG', 'AC', ...
    DeviceCode      TEXT,                         -- 'ILOG4', 'AC', ...
    OnlineStatus    INTEGER NOT NULL DEFAULT 1    -- 0 online; read with CDbl, so never NULL
);

-- Some forms read the same table under this name.
CREATE VIEW EquipmentMaster AS SELECT * FROM Equipments;

CREATE TABLE Equipments_Parameter (
    EquipmentParameterId INTEGER PRIMARY KEY,     -- row order = channel order
    EquipmentId          INTEGER,
    ParameterId          INTEGER,
    ParameterName        TEXT,
    ParameterCode        TEXT,                    -- TSTn, Tn, PR, MPn, BRPn, ...
    ParameterResolution  INTEGER,                 -- decimal places 0-4, 5 = NA
    ParameterUnit        TEXT,
    ParameterColor       TEXT DEFAULT 'NA',       -- colour name, '#rrggbb' or 'NA' (a random colour)
    ParameterAxis        TEXT,                    -- 'P' / 'S' / 'NA'
    ParameterDisplay     TEXT DEFAULT 'Y',        -- 'Y' / 'N'
    ParameterRealValue   TEXT
);

-- Filled by modFunctions.InsertEquipmentParameter from DeviceTypeParameter; read by DataPolling.
CREATE TABLE EquipmentsDeviceParameter (
    EquipmentsDeviceParameterId INTEGER PRIMARY KEY,
    EquipmentDeviceId     INTEGER,
    ParameterId           INTEGER,
    ParameterName         TEXT,
    ParameterCode         TEXT,
    ParameterResolution   INTEGER,
    ParameterUnit         TEXT,
    ParameterColor        TEXT,
    ParameterColorCode    TEXT,
    ParameterLowerLimit   TEXT,
    ParameterRealValue    TEXT,
    ParameterAxis         TEXT,
    ParameterLimitType    TEXT,
    ParameterDataLog      TEXT,
    ParameterDisplay      TEXT,
    ParameterLabelDisplay TEXT,
    SMSAlert              TEXT,
    EmailAlert            TEXT,
    Xvalue                INTEGER,
    Yvalue                INTEGER,
    Font_Bold             TEXT,
    Font_Size             INTEGER,
    Font_Name             TEXT,
    Font_Effect           TEXT,
    Font_Color            TEXT,
    CWidth                INTEGER,
    CHeight               INTEGER,
    Status                INTEGER
);

-- Filled by modFunctions.InsertEquipmentIO from IOStatus.
CREATE TABLE Equipments_IO (
    EquipmentIOId INTEGER PRIMARY KEY,
    EquipmentId   INTEGER,
    IOStatusId    INTEGER,
    IOType        TEXT,
    IOSrNo        INTEGER,
    IOName        TEXT
);

-- Write commands for the devices (Equipments_RTC.vb). The INSERT leaves WriteStatus out:
-- 'P' pending, 'D' done, 'F' failed.
CREATE TABLE Equipments_Write (
    EquipmentWriteId INTEGER PRIMARY KEY AUTOINCREMENT,
    ActionType       TEXT,
    EquipmentId      INTEGER,
    UserId           INTEGER,
    WriteStatus      TEXT DEFAULT 'P'
);

-- Which alarms of which equipment go out by SMS / e-mail (Email_SMS_Config.vb writes it).
CREATE TABLE Equipment_SMS_Email (
    EquipmentSMSEmailId INTEGER PRIMARY KEY,
    EquipmentId         INTEGER,
    AlarmLookupId       INTEGER,
    AlarmCode           INTEGER,
    SMSStatus           INTEGER DEFAULT 0,   -- 1 = send
    EmailStatus         INTEGER DEFAULT 0    -- 1 = send
);

-- ---------------------------------------------------------------------------------------------
-- Users and rights
-- ---------------------------------------------------------------------------------------------
CREATE TABLE UserGroup (
    UserGroupId   INTEGER PRIMARY KEY,
    UserGroupName TEXT,
    Description   TEXT
);

-- UserMaster.vb reads the groups under this name, with the name column called GroupName.
CREATE VIEW Users_Group AS
    SELECT UserGroupId, UserGroupName AS GroupName FROM UserGroup;

CREATE TABLE Users (
    UserId              INTEGER PRIMARY KEY AUTOINCREMENT,
    UserName            TEXT,
    LoginName           TEXT,
    UserPassword        TEXT,                 -- clsCryptography.Encrypt(password)
    UserGroupId         INTEGER,
    PasswordFrequency   INTEGER,              -- 1-99
    UserStatus          INTEGER DEFAULT 0,    -- 0 active, 1 not active, 2 locked
    CompanyId           INTEGER,
    AccessibleCompanyId TEXT,
    -- No default on purpose: UserMaster sets it to '' when an administrator sets a password,
    -- meaning "not yet changed by the user"; a newly added user is in the same state.
    LastPasswordChange  TEXT
);

-- Rights of a group on one menu entry: 1 = allowed, 0 = not.
CREATE TABLE Users_Access (
    AccessId    INTEGER PRIMARY KEY,
    UserGroupId INTEGER,
    MenuCode    TEXT,                 -- Project_Menu.MenuCode
    ViewRight   INTEGER DEFAULT 0,    -- shows the entry (MenuShowRight)
    AddRight    INTEGER DEFAULT 0,
    EditRight   INTEGER DEFAULT 0,
    DeleteRight INTEGER DEFAULT 0,
    PrintRight  INTEGER DEFAULT 0
);

-- Top-level menu groups.
CREATE TABLE Project_Module (
    ModuleCode TEXT PRIMARY KEY,      -- 6-digit text
    ModuleName TEXT,
    ModuleSno  INTEGER,
    ImageName  TEXT,
    ModuleLock TEXT DEFAULT 'N'       -- 'N' = shown
);

-- Menu entries. MenuCommand = the form class to open; MenuType = the mode the form reads from
-- strAuditTrailhdnType ('' when the form has none).
CREATE TABLE Project_Menu (
    MenuCode    TEXT PRIMARY KEY,     -- 6-digit text, unique across modules
    ModuleCode  TEXT,
    MenuLevel   INTEGER,              -- 1-3
    MenuName    TEXT,
    MenuSno     INTEGER,
    ImageName   TEXT,
    MenuCommand TEXT,
    MenuType    TEXT,
    MenuLock    TEXT DEFAULT 'N'      -- 'N' = shown
);

-- =============================================================================================
-- Seed rows
-- =============================================================================================
INSERT INTO ApplicationSetup (
    ApplicationSetupId, CompanyName, DepartmentName, CompanyCode, HeaderNote, FooterNote,
    VisibleLogo, BackupLocalPath, BackupTime, LastBackupDateTime, ReportDisplayDateTime,
    PasswordLockCount, LogOutTime, SystemAutoLogoutTime, EmailSMSTimeDelay, HeaderCellBgColor,
    LogDateTimeFormat, AuditDateTimeFormat,
    CompanyFont, DeparmentFont, ReportNameFont, FooterFont, HeaderFont, HeaderSectionFont,
    HeaderCellFont, ContentFont,
    EmailOption, SMSOption, SMSNo, EmailAddress, ActivationKey)
VALUES (
    1, 'Demo Company', 'Quality Assurance', 'DEMO', 'Data Acquisition System', 'Controlled document',
    '0', 'Backup', '2024-01-01 23:00:00', '2024-01-01 00:00:00', 'YES',
    3, 60, 60, 0, 'LightGray',
    'dd/MM/yyyy HH:mm:ss', 'dd/MM/yyyy HH:mm:ss',
    'Helvetica,14,Bold,#000000', 'Helvetica,12,Bold,#000000', 'Helvetica,12,Bold,#000000',
    'Helvetica,8,Regular,#000000', 'Helvetica,9,Regular,#000000', 'Helvetica,9,Bold,#000000',
    'Helvetica,9,Bold,#000000', 'Helvetica,8,Regular,#000000',
    'N', 'N', '', '', NULL);

INSERT INTO Company_Info (CompanyName, Address, Telephone, Email1, Email2, Web, DB_Version)
VALUES ('Sample Vendor Pvt. Ltd.', '1 Example Road, Example Park, Example City 000000',
        '+00 0000000000', 'sales@vendor.example', '', 'www.vendor.example', '1.0.0.1');

INSERT INTO Reports (ReportId, ReportGroup, ReportType, ReportName, PageMargin) VALUES
    (1,  'ALU', 'ALUD',  'Alarm Audit Trail',                  '40,40,150,60'),
    (2,  'ALU', 'ALUE',  'Alarm Audit Trail - All Equipment',  '40,40,150,60'),
    (3,  'ALU', 'ALUBW', 'Alarm Audit Trail - Batch Wise',     '40,40,150,60'),
    (4,  'UA',  'UAD',   'User Audit Trail',                   '40,40,150,60'),
    (5,  'UA',  'UAU',   'User Audit Trail - All Users',       '40,40,150,60'),
    (6,  'EQU', 'EQUD',  'Equipment Audit Trail',              '40,40,150,60'),
    (7,  'EQU', 'EQUE',  'Equipment Audit Trail - All',        '40,40,150,60'),
    (8,  'SA',  'SAD',   'SMS Audit Trail',                    '40,40,150,60'),
    (9,  'SA',  'SAM',   'SMS Audit Trail - By Mobile No',     '40,40,150,60'),
    (10, 'SA',  'SAE',   'SMS Audit Trail - By Equipment',     '40,40,150,60'),
    (11, 'EMA', 'EMAD',  'Email Audit Trail',                  '40,40,150,60'),
    (12, 'EMA', 'EMAE',  'Email Audit Trail - By Address',     '40,40,150,60'),
    (13, 'EMA', 'EMAEQ', 'Email Audit Trail - By Equipment',   '40,40,150,60'),
    (14, 'BDL', 'MBDL',  'Batch Data Log',                     '40,40,150,60'),
    (15, 'BDL', 'IBDL',  'Batch Data Log',                     '40,40,150,60');

-- BatchId (width 0 = hidden) must be present: Data_Log reads it from the grid.
INSERT INTO ProjectSearch (ProjectSearchId, SearchCode, SearchColumns) VALUES
    (1, 'ReviewMasterSearch',
     'BatchId@Batch Id@T@0,BatchDate@Batch Date@T@10,BatchNo@Batch No@T@15,BatchStartTime@Start Time@T@17,BatchEndTime@End Time@T@17,BatchDuration@Duration@T@15');

INSERT INTO CommunicationParameter
    (CommunicationParameterId, CommunicationPort, Parity, BaudRate, DataBits, StopBits, EquipmentIds)
VALUES (1, 7, 'None', 9600, 8, 1, NULL);

INSERT INTO SMS_Settings
    (SMSSettingsId, SMSType, CommPort, BaudRate, Parity, DataBits, StopBits, SMSURL, SMSResponse)
VALUES (1, 'U', 'COM8', '9600', 'None', '8', '1',
        'http://localhost:8025/send?to={MobileNo}&text={Message}', 'OK');

INSERT INTO SMTP_Config
    (SMTPConfigId, SMTPAddress, SMTPPort, SMTPEmail, SMTPUserName, SMTPPassword,
     SMTPAuthentication, SMTPSSL, SMTPSignature)
VALUES (1, 'localhost', 2525, 'das@localhost', '', '', '0', '0', 'DAS');

INSERT INTO UserGroup (UserGroupId, UserGroupName, Description)
VALUES (1, 'Administrator', 'All rights');

-- Password 'Admin@123' as clsCryptography.Encrypt gives it. LastPasswordChange is the moment
-- the database is built.
INSERT INTO Users (UserId, UserName, LoginName, UserPassword, UserGroupId, PasswordFrequency,
                   UserStatus, CompanyId, AccessibleCompanyId, LastPasswordChange)
VALUES (1, 'Administrator', 'admin', 'v1kRVKWuT02rofNUcVNp3A==', 1, 90,
        0, 1, '1', datetime('now', 'localtime'));

-- Menus. Module codes 000001-000006; menu codes are 0MMNN (module MM, entry NN), so none equals
-- a module code and none is '000036' (the code MenuControl unlocks in module '000004').
INSERT INTO Project_Module (ModuleCode, ModuleName, ModuleSno, ImageName, ModuleLock) VALUES
    ('000001', 'Settings',      1, '', 'N'),
    ('000002', 'Communication', 2, '', 'N'),
    ('000003', 'Users',         3, '', 'N'),
    ('000004', 'Database',      4, '', 'N'),
    ('000005', 'Reports',       5, '', 'N'),
    ('000006', 'Help',          6, '', 'N');

INSERT INTO Project_Menu
    (MenuCode, ModuleCode, MenuLevel, MenuName, MenuSno, ImageName, MenuCommand, MenuType, MenuLock)
VALUES
    ('000101', '000001', 1, 'Application Settings',        1, '', 'ApplicationSettings',  '',  'N'),
    ('000102', '000001', 1, 'Email / SMS Users',           2, '', 'Email_SMS_User',       '',  'N'),
    ('000103', '000001', 1, 'SMS Settings',                3, '', 'SMS_Comm_Config',      '',  'N'),
    ('000104', '000001', 1, 'Alarm Email / SMS',           4, '', 'Email_SMS_Config',     '',  'N'),
    ('000105', '000001', 1, 'Equipment Parameters',        5, '', 'Equipments_Parameter', '',  'N'),
    ('000201', '000002', 1, 'Communication Parameters',    1, '', 'CommPara',             '',  'N'),
    ('000202', '000002', 1, 'Equipment RTC Sync',          2, '', 'Equipments_RTC',       '',  'N'),
    ('000301', '000003', 1, 'User Master',                 1, '', 'UserMaster',           '',  'N'),
    ('000401', '000004', 1, 'Database Backup',             1, '', 'DatabaseBackup',       '',  'N'),
    ('000402', '000004', 1, 'Restore Database',            2, '', 'RestoreDatabase',      'R', 'N'),
    ('000403', '000004', 1, 'Restore Archive Database',    3, '', 'RestoreDatabase',      'A', 'N'),
    ('000501', '000005', 1, 'Review Batch Data',           1, '', 'Data_Log',             'R', 'N'),
    ('000502', '000005', 1, 'Approve Batch Data',          2, '', 'Data_Log',             'A', 'N'),
    ('000503', '000005', 1, 'Batch Alarm Report',          3, '', 'Batch_Alarm_Report',   'C', 'N'),
    ('000504', '000005', 1, 'Batch Alarm Report (Archive)',4, '', 'Batch_Alarm_Report',   'A', 'N'),
    ('000505', '000005', 1, 'Batch Analysis',              5, '', 'BatchAnalysis',        '',  'N'),
    ('000601', '000006', 1, 'About',                       1, '', 'AboutUs',              '',  'N');

-- Group 1 (Administrator) has every right on every menu entry.
INSERT INTO Users_Access (UserGroupId, MenuCode, ViewRight, AddRight, EditRight, DeleteRight, PrintRight)
SELECT 1, MenuCode, 1, 1, 1, 1, 1 FROM Project_Menu ORDER BY MenuCode;
