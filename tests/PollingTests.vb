Imports System.Threading
Imports selneNorService
Imports ModbusDevice

''' <summary>
''' Fresh databases with the given stand-in devices registered by their setup step, a socat
''' pseudo-terminal pair whose near end is COM9 in the current folder, and the stand-in answering
''' on the far end; the service's port settings, diagnosis files and polling worker as it starts them.
''' </summary>
Friend Class DeviceRig
    Implements IDisposable
    ''' <summary>
    ''' The link the service's Serve loop answers through. Its Devices table maps a slave number to
    ''' a simulated device. Tests set its Fault and IsStopped hooks to alter or withhold replies,
    ''' and read device state such as RecordCount and Clock through it.
    ''' </summary>
    Public ReadOnly Link As New ModbusLink
    ''' <summary>
    ''' The socat process that owns both pseudo-terminals; Dispose kills it.
    ''' </summary>
    Private ReadOnly objSocat As Process
    ''' <summary>
    ''' The field initializer captures this before the constructor body changes the working
    ''' directory, so Dispose can put it back.
    ''' </summary>
    Private ReadOnly strFolder As String = Environment.CurrentDirectory

    Public Sub New(ByVal strApplicationSetup As String, ParamArray strDevices() As String)
        ' strDBPath is shared state that the service code and the tests below both read. Every
        ' path here is built by plain concatenation, so the folder returned must end with a
        ' separator.
        strDBPath = TestDatabases.CreateDatabases()
        ' The text is pasted after SET unchanged, so callers pass an SQL assignment list such as
        ' SMSOption='Y'. An empty string leaves ApplicationSetup as created.
        If strApplicationSetup <> "" Then TestDatabases.RunScript(strDBPath & strConfigDBName, "UPDATE ApplicationSetup SET " & strApplicationSetup)
        ' The port line must come first, because the loop below skips exactly one settings entry.
        ' Port 9 matches the COM9 link that socat makes.
        File.WriteAllLines(strDBPath & "devices.conf", {"port=9"}.Concat(strDevices))
        Dim lstSettings = Program.ReadSettings(strDBPath & "devices.conf")
        ' Setup registers the equipment from the same parsed lines before any simulated device
        ' exists, so the database equipment and the simulated slaves come from one list.
        Program.Setup(lstSettings, strDBPath)
        For Each dicLine In lstSettings.Skip(1)
            Dim objDevice As New SimulatedDevice(dicLine, Now, Sub(s) Debug.WriteLine(s))
            Link.Devices(objDevice.SlaveId) = objDevice
        Next
        ' socat makes its links relative to the working directory, so the directory is switched to
        ' the database folder. The service still gets an absolute path below.
        Environment.CurrentDirectory = strDBPath
        objSocat = Process.Start(New ProcessStartInfo("socat", "pty,raw,echo=0,link=COM9 pty,raw,echo=0,link=COM9.dev") With {.UseShellExecute = False})
        ' Both links appear only once socat is up; the check repeats every 50 ms until both exist.
        Do Until File.Exists("COM9") And File.Exists("COM9.dev")
            Thread.Sleep(50)
        Loop
        ' A background thread does not keep the process alive once the tests end. The empty Catch
        ' stops an exception from Serve escaping this thread, which would otherwise end the
        ' process.
        Dim objThread As New Thread(Sub()
                                        Try
                                            Program.Serve(strDBPath & "COM9.dev", Link, "")
                                        Catch ex As Exception
                                        End Try
                                    End Sub) With {.IsBackground = True}
        objThread.Start()
        ' Follows the service's start sequence: communication settings first, then the service and
        ' equipment diagnosis files that Diagnosis reads back.
        GetCommunicationDetails()
        CreateServiceDiagnosis()
        CreateEquipmentDiagnosis(GetEquipmentDetails())
    End Sub

    ''' <summary>The polling worker, made as Service1.StartWorkers makes it.</summary>
    Public Function NewPoller() As clsDataLog
        ' Every call reads the equipment, I/O setup, alarm look-up, application setup and
        ' parameter list afresh. The parameter list is ordered by device type, group and serial
        ' number.
        Return New clsDataLog(GetEquipmentDetails(), GetIOSetup(), GetDataSet("SELECT * FROM DeviceAlarmLookUp", strDeviceDBName), GetApplicationSetUp(),
                              GetDataSet("SELECT * FROM DeviceTypeParameter Order By DeviceTypeId,ParameterGroupNo,ParameterSrNo", strDeviceDBName))
    End Function

    ''' <summary>
    ''' Returns Nothing when the query yields no value, through the null-conditional ToString.
    ''' </summary>
    Public Function Value(ByVal strDatabase As String, ByVal strSql As String) As String
        Return TestDatabases.Scalar(strDBPath & strDatabase, strSql)?.ToString
    End Function

    ''' <summary>
    ''' Reads the file from SYSTEM_DIAGNOSIS under the application's startup folder, not the
    ''' database folder. It returns the named column of the first row matching the filter; if no row
    ''' matches, the index throws.
    ''' </summary>
    Public Function Diagnosis(ByVal strFile As String, ByVal strFilter As String, ByVal strColumn As String) As String
        Dim MyDataSet As New DataSet
        MyDataSet.ReadXml(Path.Combine(System.Windows.Forms.Application.StartupPath, "SYSTEM_DIAGNOSIS", strFile))
        Return MyDataSet.Tables(0).Select(strFilter)(0)(strColumn).ToString
    End Function

    ''' <summary>
    ''' Kills socat and waits for it to exit before restoring the working directory, so the next rig
    ''' does not start while this socat is still running.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        objSocat.Kill()
        objSocat.WaitForExit()
        Environment.CurrentDirectory = strFolder
    End Sub
End Class

''' <summary>
''' Tests in one xUnit collection run one after another. These tests share strDBPath, the working
''' directory and the COM9 link names, so they must not overlap.
''' </summary>
<Collection("Service")>
Public Class PollingTests
    ''' <summary>
    ''' The base ILOG line; tests append keys such as faults to it or write a full line of their
    ''' own.
    ''' </summary>
    Const ILOG As String = "slave=1 kind=ILOG name=ILOG-01 base=26 swing=6 interval=3600"

    <Fact>
    Public Sub LoggerRecordsLandScaledWithSentinelsAndAreClearedOnTheDevice()
        ' Channels 3 and 4 are set to report the fault texts NC and Open.
        Using objRig As New DeviceRig("", ILOG & " faults=3:NC,4:Open")
            objRig.NewPoller().PollPass()

            ' Exactly one row must carry the set values and readings with one decimal place, the
            ' fault texts for channels 3 and 4, and 0 in channel 5. The same filter is reused
            ' below to fetch that row's LogDateTime.
            Dim strLog As String = "FROM Equipment_Log_1 WHERE SensorSetValue1='25.0' AND SensorValue1='26.0' AND SensorSetValue2='25.0' AND SensorValue2='29.0' AND SensorValue3='NC' AND SensorValue4='Open' AND SensorValue5='0'"
            Assert.Equal("1", objRig.Value(strTransDBName, "SELECT COUNT(*) " & strLog))
            ' A record count of zero means the device's stored records were cleared after they
            ' were stored.
            Assert.Equal(0, objRig.Link.Devices(1).RecordCount)
            ' 0 marks a device that answered; the silent-device test reads 1 for one that did not.
            Assert.Equal("0", objRig.Value(strConfigDBName, "SELECT OnlineStatus FROM Equipments WHERE EquipmentId=1"))
            Assert.Equal("ONLINE", objRig.Diagnosis("EquipmentDiagnosis.xml", "EquipmentId='1'", "Status"))
            ' The diagnosis file's last data log time must equal the LogDateTime of the stored
            ' row.
            Assert.Equal(objRig.Value(strTransDBName, "SELECT LogDateTime " & strLog), objRig.Diagnosis("EquipmentDiagnosis.xml", "EquipmentId='1'", "LastDataLog"))
            Assert.NotEqual("-", objRig.Diagnosis("EquipmentDiagnosis.xml", "EquipmentId='1'", "LastPolled"))
        End Using
    End Sub

    <Fact>
    Public Sub RecordThatFailsToStoreEndsThePassAndStaysOnTheDeviceSoNoneIsLost()
        Using objRig As New DeviceRig("", ILOG)
            ' With interval=3600, moving the device one hour ahead gives it a second record, so
            ' the pass meets two.
            objRig.Link.Devices(1).Tick(Now.AddSeconds(3600))
            ' The trigger aborts only the insert whose SensorValue1 is 26.0, which is the first
            ' record. It raises the message SQLite gives for a locked database.
            TestDatabases.RunScript(strDBPath & strTransDBName, "CREATE TRIGGER Busy BEFORE INSERT ON Equipment_Log_1 WHEN NEW.SensorValue1 = '26.0' BEGIN SELECT RAISE(ABORT, 'database is locked'); END")
            Dim objPoller As clsDataLog = objRig.NewPoller()
            objPoller.PollPass()
            ' Both records stay on the device: nothing was cleared after the failed store, not
            ' even the record behind it.
            Assert.Equal(2, objRig.Link.Devices(1).RecordCount)
            TestDatabases.RunScript(strDBPath & strTransDBName, "DROP TRIGGER Busy")
            objPoller.PollPass()
            ' Once the trigger is gone, the next pass stores both records, 26.0 before 29.0, and
            ' clears the device.
            Assert.Equal("26.0,29.0", objRig.Value(strTransDBName, "SELECT group_concat(SensorValue1) FROM Equipment_Log_1"))
            Assert.Equal(0, objRig.Link.Devices(1).RecordCount)
        End Using
    End Sub

    <Fact>
    Public Sub AutoclaveRecordsMakeOneBatchWithDetailsAndEventsNotRepeatedByTheNextEquipment()
        ' Equipment ids follow the order of the lines, not the slave number. The autoclave, listed
        ' first, is equipment 1, and the ILOG is equipment 2 with table Equipment_Log_2.
        Using objRig As New DeviceRig("", "slave=2 kind=AC name=AC-01 interval=60 batch=7", ILOG)
            ' The batch number is built from batch=7 and the date read from the device clock, not
            ' from the test machine.
            Dim dtStart As DateTime = objRig.Link.Devices(2).Clock(Now)
            objRig.Link.Devices(2).Tick(Now.AddSeconds(60))
            objRig.NewPoller().PollPass()

            Assert.Equal("1", objRig.Value(strTransDBName, "SELECT COUNT(*) FROM BatchMaster WHERE EquipmentId=1 AND BatchNo='7:" & dtStart.ToString("dd-MM-yyyy") & "' AND BatchEndTime > BatchStartTime"))
            Assert.Equal("1", objRig.Value(strTransDBName, "SELECT COUNT(*) FROM BatchMasterDetail WHERE ParameterCode1='TST1' AND ParameterValue1='121.0' AND ParameterCode2='T1' AND ParameterValue2='30.0' AND ParameterCode3='PR' AND ParameterValue3='1.00'"))
            ' Event rows leave ParameterCode1 empty and carry the event text in ParameterValue1,
            ' in log order.
            Assert.Equal("PROCESS START,AIR VALVE OPEN", objRig.Value(strTransDBName, "SELECT group_concat(ParameterValue1) FROM BatchMasterDetail WHERE ParameterCode1=''"))
            ' There are four detail rows in all, so the events are stored once and the ILOG's pass
            ' adds nothing to the batch.
            Assert.Equal("4", objRig.Value(strTransDBName, "SELECT COUNT(*) FROM BatchMasterDetail"))
            Assert.Equal("1", objRig.Value(strTransDBName, "SELECT COUNT(*) FROM Equipment_Log_2"))
        End Using
    End Sub

    <Fact>
    Public Sub AlarmRecordsLandWithTheirDescriptionAndAlertQueueStatus()
        ' SMSOption='Y' is set in ApplicationSetup. Slave 1 raises alarm code 1 with alerts; slave
        ' 2 raises code 9, which has no look-up entry.
        Using objRig As New DeviceRig("SMSOption='Y'", "slave=1 kind=ILOG name=ILOG-01 base=20 swing=6 limit=22 alarmcode=1 alerts=1 interval=3600 faults=3:NC,4:NC",
                                      "slave=2 kind=ILOG name=ILOG-02 base=20 swing=6 limit=22 alarmcode=9 interval=3600 faults=3:NC,4:NC")
            objRig.NewPoller().PollPass()

            ' The configured code lands with its look-up text and 0 in both queue statuses. Code 9
            ' lands with a NOT CONFIGURED text and 4 in both. The inner ORDER BY fixes the order
            ' that group_concat sees.
            Assert.Equal("ILOG-01|DEVICE 2 HIGH TEMPERATURE|0|0;ILOG-02|ALARM CODE 9 NOT CONFIGURED|4|4",
                         objRig.Value(strTransDBName, "SELECT group_concat(EquipmentName || '|' || AlarmEvent || '|' || SMSStatus || '|' || EmailStatus, ';') FROM (SELECT * FROM EquipmentAlarmLog ORDER BY EquipmentId)"))
            ' Alarm records are cleared from both devices once stored.
            Assert.Equal(0, objRig.Link.Devices(1).RecordCount + objRig.Link.Devices(2).RecordCount)
        End Using
    End Sub

    <Fact>
    Public Sub SilentDeviceAndDamagedRecordFrameAreTriedAgainOnTheNextPassASilentOneReadsOfflineAndAnEmptyCountReadsNothing()
        Using objRig As New DeviceRig("", ILOG, "slave=2 kind=ILOG name=ILOG-02 interval=3600")
            Dim blnFaults As Boolean = True
            Dim intReads As Integer = 0
            ' Both hooks read blnFaults when they are called, not when assigned, so clearing it
            ' later changes their behaviour without replacing them.
            objRig.Link.IsStopped = Function(id) id = 2 And blnFaults
            ' Byte 1 of a Modbus RTU request is the function code. Every function-4 reply is
            ' counted and, while faults are on, cut three bytes short so the frame and its CRC no
            ' longer match.
            objRig.Link.Fault = Function(bytRequest, bytReply)
                                    If bytRequest(1) <> 4 Then Return bytReply
                                    intReads += 1
                                    Return If(blnFaults, bytReply.Take(bytReply.Length - 3).ToArray, bytReply)
                                End Function
            Dim strRows As String = "SELECT (SELECT COUNT(*) FROM Equipment_Log_1) || '|' || (SELECT COUNT(*) FROM Equipment_Log_2)"
            Dim objPoller As clsDataLog = objRig.NewPoller()
            objPoller.PollPass()
            Assert.Equal("0|0", objRig.Value(strTransDBName, strRows))
            ' Each device keeps its one record after the failed pass.
            Assert.Equal(2, objRig.Link.Devices(1).RecordCount + objRig.Link.Devices(2).RecordCount)
            ' 1 marks the silent slave 2 as offline.
            Assert.Equal("1", objRig.Value(strConfigDBName, "SELECT OnlineStatus FROM Equipments WHERE EquipmentId=2"))

            blnFaults = False
            ' With faults off, the same poller retries, stores both records and marks slave 2
            ' online again.
            objPoller.PollPass()
            Assert.Equal("1|1", objRig.Value(strTransDBName, strRows))
            Assert.Equal(0, objRig.Link.Devices(1).RecordCount + objRig.Link.Devices(2).RecordCount)
            Assert.Equal("0", objRig.Value(strConfigDBName, "SELECT OnlineStatus FROM Equipments WHERE EquipmentId=2"))

            ' Slave 2 goes silent again while slave 1 has no records left.
            intReads = 0
            objRig.Link.IsStopped = Function(id) id = 2
            objPoller.PollPass()
            ' No function-4 request is made at all: slave 1 had an empty count, so no record frame
            ' was read, and silent slave 2 was not read either.
            Assert.Equal(0, intReads)
            Assert.Equal("1|1", objRig.Value(strTransDBName, strRows))
            Assert.Equal("1", objRig.Value(strConfigDBName, "SELECT OnlineStatus FROM Equipments WHERE EquipmentId=2"))
            ' The diagnosis file shows the silent device as OFFLINE.
            Assert.Equal("OFFLINE", objRig.Diagnosis("EquipmentDiagnosis.xml", "EquipmentId='2'", "Status"))
        End Using
    End Sub

    <Fact>
    Public Sub RealTimeValuesFollowTheDeviceEvenAfterAReplyWithABadCrc()
        Using objRig As New DeviceRig("", ILOG)
            Dim intSpoiled As Integer = 0
            objRig.Link.Fault = Function(bytRequest, bytReply)
                                    ' Byte 3 is the low byte of the start register. Only the first
                                    ' function-3 read whose start register has low byte 6 is
                                    ' spoiled; later reads pass through unchanged.
                                    If bytRequest(1) <> 3 OrElse bytRequest(3) <> 6 OrElse intSpoiled > 0 Then Return bytReply
                                    intSpoiled += 1
                                    ' XOR with FF flips every bit of the reply's last byte, the
                                    ' high CRC byte, so the frame fails its CRC check.
                                    bytReply(bytReply.Length - 1) = bytReply(bytReply.Length - 1) Xor &HFF
                                    Return bytReply
                                End Function
            Dim objPoller As clsDataLog = objRig.NewPoller()
            objPoller.PollPass()
            Dim strValues As String = "SELECT group_concat(ParameterCode || '=' || ParameterRealValue) FROM Equipments_Parameter WHERE EquipmentId=1 AND ParameterCode IN ('TST1','T1','T2')"
            ' Exactly one reply was spoiled, yet the values below were still taken from a later
            ' read.
            Assert.Equal(1, intSpoiled)
            Assert.Equal("TST1=25.0,T1=26.0,T2=29.0", objRig.Value(strConfigDBName, strValues))
            ' ServiceId 2 is the real-time polling row of the service diagnosis.
            Assert.Equal("Polling Real Time", objRig.Diagnosis("ServiceDiagnosis.xml", "ServiceId='2'", "Status"))

            ' One hour on, the device's readings change, and the same poller must show the new
            ' ones.
            objRig.Link.Devices(1).Tick(Now.AddSeconds(3600))
            objPoller.PollPass()
            Assert.Equal("TST1=25.0,T1=29.0,T2=31.2", objRig.Value(strConfigDBName, strValues))
        End Using
    End Sub

    <Fact>
    Public Sub EquipmentAddedWhileTheServiceRunsIsPolled()
        Using objRig As New DeviceRig("", ILOG)
            Dim objPoller As clsDataLog = objRig.NewPoller()
            ' There is no port line here, so every entry is a device and none is skipped below.
            File.WriteAllLines(strDBPath & "more.conf", {"slave=2 kind=ILOG name=ILOG-02 interval=3600", "slave=3 kind=ILOG name=ILOG-03 interval=3600"})
            ' The new equipment is set up after the poller was made, as if it were added while the
            ' service runs.
            Program.Setup(Program.ReadSettings(strDBPath & "more.conf"), strDBPath)
            For Each dicLine In Program.ReadSettings(strDBPath & "more.conf")
                ' The slave field arrives as text and is converted to the byte key the link uses.
                objRig.Link.Devices(CByte(dicLine("slave"))) = New SimulatedDevice(dicLine, Now, Sub(s) Debug.WriteLine(s))
            Next
            objPoller.PollPass()
            ' The poller made before the addition still stores a record for equipment 3.
            Assert.Equal("1", objRig.Value(strTransDBName, "SELECT COUNT(*) FROM Equipment_Log_3"))
        End Using
    End Sub

    <Fact>
    Public Sub ProbeAndClockWriteTakeTheStandardRepliesWithoutWaitingOutTheTimeout()
        Using objRig As New DeviceRig("", ILOG)
            Dim objModBus As New clsModBus
            Dim objWatch As Stopwatch = Stopwatch.StartNew
            ' The open probes slave 1 with the port settings read when the rig started, and must
            ' return within 900 ms. That means the probe's standard reply is taken as soon as it
            ' arrives.
            Assert.True(objModBus.OpenConnection(1, intComPort(0), intBaudRate(0), strParity(0), intDataBit(0), intStopBit(0)))
            Assert.InRange(objWatch.ElapsedMilliseconds, 0, 900)
            objWatch.Restart()
            ' Six values are written at the RTC register; the date check below reads the last
            ' three as day 1, month 2 and year 2024.
            Assert.True(objModBus.WriteInputRegister(1, clsDataLog.intRTCRegister, 6, {0, 0, 12, 1, 2, 2024}))
            Assert.InRange(objWatch.ElapsedMilliseconds, 0, 900)
            objModBus.CloseConection()
            Assert.Equal(New DateTime(2024, 2, 1), objRig.Link.Devices(1).Clock(Now).Date)
        End Using
    End Sub

    <Fact>
    Public Sub RegistersAreReadIntoArraysOfTheirCount()
        Using objRig As New DeviceRig("", ILOG)
            Dim objModBus As New clsModBus
            objModBus.OpenConnection(1, intComPort(0), intBaudRate(0), strParity(0), intDataBit(0), intStopBit(0))
            ' VB array bounds are upper indexes, so shtValues(1) holds two registers and
            ' shtRecord(19) holds twenty, matching the counts requested.
            Dim shtValues(1) As Short
            objModBus.ReadInputRegister(1, 6, 2, shtValues)
            Assert.Equal({260S, 250S}, shtValues)
            Dim shtRecord(19) As Short
            objModBus.ReadInputRegister04(1, 0, 20, shtRecord)
            ' Record positions 6 and 7 repeat the 260 and 250 read from registers 6 and 7 above.
            Assert.Equal({66S, 0S, 0S, 260S, 250S}, shtRecord.Skip(3).Take(5))
            objModBus.CloseConection()
        End Using
    End Sub

    <Fact>
    Public Sub CoilWriteSendsItsByteCountAndAFailedCoilReadIsReported()
        Using objRig As New DeviceRig("", ILOG)
            Dim bytCoilRequest() As Byte = Nothing
            ' A device with coils: function 15 echoes start and quantity; function 1 does not answer.
            objRig.Link.Fault = Function(bytRequest, bytReply)
                                    ' A Nothing reply means the request goes unanswered.
                                    If bytRequest(1) = 1 Then Return Nothing
                                    If bytRequest(1) <> 15 Then Return bytReply
                                    bytCoilRequest = bytRequest
                                    ' The function-15 answer is the request's first six bytes
                                    ' (slave, function, start and quantity) with a fresh CRC.
                                    Return ModbusLink.WithCrc(bytRequest.Take(6).ToList)
                                End Function
            Dim objModBus As New clsModBus
            objModBus.OpenConnection(1, intComPort(0), intBaudRate(0), strParity(0), intDataBit(0), intStopBit(0))
            Assert.True(objModBus.WriteCoils(1, 1, 3, {5S}))
            ' Slave 1, function 15, start 1 and quantity 3 as two bytes each, then a byte count of
            ' 1 and the data byte 5.
            Assert.Equal({1, 15, 0, 1, 0, 3, 1, 5}, bytCoilRequest.Take(8).Select(Function(b) CInt(b)))

            Dim shtCount(0) As Short
            objModBus.ReadInputRegister(1, SimulatedDevice.CountRegister, 1, shtCount)
            ' After an answered read the shared status flag is False; after the unanswered coil
            ' read below it is True, with a READ RESPONSE ERROR message.
            Assert.False(blnCommunicationStatus)
            objModBus.ReadCoil(1, 1, 3, {0S, 0S, 0S})
            Assert.True(blnCommunicationStatus)
            Assert.Equal("READ RESPONSE ERROR", strModBusMessage)
            objModBus.CloseConection()
        End Using
    End Sub

    <Fact>
    Public Sub PendingRtcIsWrittenToTheDeviceClockOrMarkedFailed()
        Using objRig As New DeviceRig("", ILOG, "slave=2 kind=ILOG name=ILOG-02 interval=3600")
            ' Slave 1's clock is first set to a date in 2020, so the check below shows that the
            ' pass rewrote it.
            objRig.Link.Devices(1).WriteMultiple(clsDataLog.intRTCRegister, {0, 0, 0, 1, 1, 2020}, Now)
            ' Two pending RTC writes, one per equipment.
            TestDatabases.RunScript(strDBPath & strConfigDBName, "INSERT INTO Equipments_Write (ActionType, EquipmentId, UserId) VALUES ('RTC', '1', 1), ('RTC', '2', 1)")
            ' Byte 0 is the slave address, so only slave 2's function-16 writes go unanswered.
            objRig.Link.Fault = Function(bytRequest, bytReply) If(bytRequest(0) = 2 And bytRequest(1) = 16, Nothing, bytReply)
            objRig.NewPoller().PollPass()

            ' D marks the clock that was written and F the one that failed.
            Assert.Equal("1=D,2=F", objRig.Value(strConfigDBName, "SELECT group_concat(EquipmentId || '=' || WriteStatus) FROM Equipments_Write"))
            ' The written time is the current time, give or take a few seconds.
            Assert.InRange((Now - objRig.Link.Devices(1).Clock(Now)).TotalSeconds, -2, 5)
            Assert.StartsWith("RTC WRITE FAILED FOR EQUIPMENT 2", objRig.Diagnosis("ServiceDiagnosis.xml", "ServiceId='1'", "Status"))
        End Using
    End Sub
End Class
