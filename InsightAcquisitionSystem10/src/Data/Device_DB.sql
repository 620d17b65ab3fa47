-- Device_DB.db: device types, their Modbus parameters and alarm texts ("master configuration").
-- Build: cat Device_DB.sql DeviceTypes.sql | sqlite3 Device_DB.db   (on an empty database)

-- RestoreDatabase.vb uses "Select * from DeviceType" to recognise this database.
CREATE TABLE DeviceType (
    DeviceTypeId    INTEGER PRIMARY KEY,
    DeviceTypeName  TEXT,
    DeviceTypeGroup TEXT,    -- matches Equipments.DeviceTypeGroup
    DeviceCode      TEXT     -- default Equipments.DeviceCode for this type
);

-- Alarm texts. DeviceTypeGroup is a comma list of the groups the code applies to
-- (matched with LIKE against Equipments.DeviceTypeGroup).
CREATE TABLE DeviceAlarmLookUp (
    AlarmLookupId    INTEGER PRIMARY KEY,
    AlarmCode        INTEGER,   -- code reported by the device
    DeviceTypeGroup  TEXT,
    AlarmDescription TEXT
);

-- =============================================================================================
-- Seed rows
-- =============================================================================================
INSERT INTO DeviceType (DeviceTypeId, DeviceTypeName, DeviceTypeGroup, DeviceCode) VALUES
    (1, 'ILOG', 'ILOG', 'ILOG4'),
    (2, 'AC',   'AC',   'AC');

INSERT INTO DeviceAlarmLookUp (AlarmLookupId, AlarmCode, DeviceTypeGroup, AlarmDescription) VALUES
    (1, 1, 'ILOG,AC', 'HIGH TEMPERATURE'),
    (2, 2, 'ILOG,AC', 'LOW TEMPERATURE'),
    (3, 3, 'ILOG',    'SENSOR FAULT'),
    (4, 4, 'AC',      'DOOR OPEN'),
    (5, 5, 'AC',      'CYCLE ABORTED');
