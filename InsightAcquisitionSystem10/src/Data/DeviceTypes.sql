-- DeviceTypeParameter and IOStatus, built into both Config_DB.db and Device_DB.db after each
-- one's own file: the service reads DeviceTypeId, ParameterGroupNo, ParameterSrNo and
-- CommunicationAddress from Device_DB; the program copies the parameter columns
-- (InsertEquipmentParameter) and IOStatus (InsertEquipmentIO) from Config_DB.
CREATE TABLE DeviceTypeParameter (
    DeviceTypeParameterId INTEGER PRIMARY KEY,
    DeviceTypeId          INTEGER,
    ParameterGroupNo      INTEGER,
    ParameterSrNo         INTEGER,
    CommunicationAddress  INTEGER,   -- Modbus input register
    ParameterId           INTEGER,
    ParameterName         TEXT,
    ParameterCode         TEXT,
    ParameterResolution   INTEGER,
    ParameterUnit         TEXT,
    BGColor               TEXT,
    ParameterLowLimit     TEXT,
    ParameterDefaultValue TEXT,
    ParameterAxis         TEXT,
    DataLog               TEXT,
    ParameterDisplay      TEXT,
    ParameterLabelDisplay TEXT,
    SMSAlert              TEXT,
    EmailAlert            TEXT
);

CREATE TABLE IOStatus (
    IOStatusId INTEGER PRIMARY KEY,
    IOType     TEXT,
    IOSrNo     INTEGER,
    IOName     TEXT
);

-- DeviceTypeId 1 = ILOG (4 channels: set value TSTn then reading Tn per channel).
INSERT INTO DeviceTypeParameter
    (DeviceTypeParameterId, DeviceTypeId, ParameterGroupNo, ParameterSrNo, CommunicationAddress,
     ParameterId, ParameterName, ParameterCode, ParameterResolution, ParameterUnit, BGColor,
     ParameterLowLimit, ParameterDefaultValue, ParameterAxis, DataLog, ParameterDisplay,
     ParameterLabelDisplay, SMSAlert, EmailAlert)
VALUES
    (1,  1, 1, 1,  7, 1, 'Set Temperature 1', 'TST1', 1, '°C', 'Red',    '0', '0', 'P', 'Y', 'Y', 'Y', 'N', 'N'),
    (2,  1, 1, 2,  6, 2, 'Temperature 1',     'T1',   1, '°C', 'Blue',   '0', '0', 'P', 'Y', 'Y', 'Y', 'N', 'N'),
    (3,  1, 1, 3, 11, 3, 'Set Temperature 2', 'TST2', 1, '°C', 'Orange', '0', '0', 'P', 'Y', 'Y', 'Y', 'N', 'N'),
    (4,  1, 1, 4, 10, 4, 'Temperature 2',     'T2',   1, '°C', 'Green',  '0', '0', 'P', 'Y', 'Y', 'Y', 'N', 'N'),
    (5,  1, 1, 5, 15, 5, 'Set Temperature 3', 'TST3', 1, '°C', 'Purple', '0', '0', 'P', 'Y', 'Y', 'Y', 'N', 'N'),
    (6,  1, 1, 6, 14, 6, 'Temperature 3',     'T3',   1, '°C', 'Brown',  '0', '0', 'P', 'Y', 'Y', 'Y', 'N', 'N'),
    (7,  1, 1, 7, 19, 7, 'Set Temperature 4', 'TST4', 1, '°C', 'Magenta','0', '0', 'P', 'Y', 'Y', 'Y', 'N', 'N'),
    (8,  1, 1, 8, 18, 8, 'Temperature 4',     'T4',   1, '°C', 'Black',  '0', '0', 'P', 'Y', 'Y', 'Y', 'N', 'N'),
-- DeviceTypeId 2 = AC (autoclave).
    (9,  2, 1, 1,  7, 1, 'Set Temperature',   'TST1', 1, '°C',  'Red',   '0', '0', 'P', 'Y', 'Y', 'Y', 'N', 'N'),
    (10, 2, 1, 2,  6, 2, 'Temperature',       'T1',   1, '°C',  'Blue',  '0', '0', 'P', 'Y', 'Y', 'Y', 'N', 'N'),
    (11, 2, 1, 3, 10, 3, 'Pressure',          'PR',   2, 'bar', 'Green', '0', '0', 'S', 'Y', 'Y', 'Y', 'N', 'N');

INSERT INTO IOStatus (IOStatusId, IOType, IOSrNo, IOName) VALUES (1, 'DI', 1, 'DOOR');
