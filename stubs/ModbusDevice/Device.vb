' Stands in for the Modbus RTU data loggers the service polls (clsDataLog, clsModBus): a temperature
' logger (ILOG, up to 4 channels) or an autoclave controller (AC). It makes its own readings from a
' simulated process, keeps them as 20-register records in the layout clsDataLog.UpdateDataLog
' decodes, adds an alarm record (type 65) when a reading rises above its limit, and keeps a clock
' that function 16 sets. The settings are the key=value pairs of one line of a settings file.
Public Class SimulatedDevice
    Public Const CountRegister As Integer = 89
    Public ReadOnly SlaveId As Byte
    Public ReadOnly Kind As String
    Public ReadOnly Name As String
    Public ReadOnly Channels As Integer
    Public Log As Action(Of String) = Sub(s) Console.WriteLine(s)
    Private ReadOnly Settings As Dictionary(Of String, String)
    Private ReadOnly Records As New List(Of Short())
    Private ReadOnly Faults As New Dictionary(Of Integer, Short)
    Private ReadOnly InAlarm(4) As Boolean
    Private Live(19) As Short
    Private ClockOffset As TimeSpan
    Private NextSampleAt As DateTime
    Private Sample As Integer

    Private Shared ReadOnly Sentinels As New Dictionary(Of String, Short) From {
        {"NC", -32768}, {"Open", 32766}, {"Over", 32764}, {"Under", 32762}, {"DO", 32760}, {"LWL", 32752}}

    Public Sub New(ByVal dicSettings As Dictionary(Of String, String), ByVal dtNow As DateTime, Optional ByVal objLog As Action(Of String) = Nothing)
        If objLog IsNot Nothing Then Log = objLog
        Settings = dicSettings
        SlaveId = CByte(dicSettings("slave"))
        Kind = dicSettings("kind").ToUpperInvariant
        Name = Text("name", Kind & "-" & SlaveId)
        Channels = Math.Min(4, CInt(Number("channels", 4)))
        For Each strFault In Text("faults", "").Split(","c).Where(Function(f) f.Contains(":"))
            Faults(CInt(strFault.Split(":"c)(0))) = Sentinels(strFault.Split(":"c)(1))
        Next
        NextSampleAt = dtNow
        Tick(dtNow)
    End Sub

    Public Function Text(ByVal strKey As String, ByVal strDefault As String) As String
        Return If(Settings.ContainsKey(strKey), Settings(strKey), strDefault)
    End Function

    Public Function Number(ByVal strKey As String, ByVal dblDefault As Double) As Double
        Return Double.Parse(Text(strKey, dblDefault.ToString(Globalization.CultureInfo.InvariantCulture)), Globalization.CultureInfo.InvariantCulture)
    End Function

    Public ReadOnly Property RecordCount As Integer
        Get
            SyncLock Records
                Return Records.Count
            End SyncLock
        End Get
    End Property

    Public Function Clock(ByVal dtNow As DateTime) As DateTime
        Return dtNow + ClockOffset
    End Function

    ''' <summary>Takes every sample that has come due; each one is a data record, plus an alarm
    ''' record when a reading has just risen above the limit.</summary>
    Public Sub Tick(ByVal dtNow As DateTime)
        SyncLock Records
            Do While NextSampleAt <= dtNow
                Dim dtStamp As DateTime = Clock(NextSampleAt)
                Dim dblReadings() As Double = Nothing
                Live = If(Kind = "AC", AutoclaveRecord(dblReadings), LoggerRecord(dblReadings))
                Stamp(Live, dtStamp, 66)
                Records.Add(Live.Clone)
                Dim shtAlarm(19) As Short
                Dim blnAlarm As Boolean = False
                For intChannel = 1 To dblReadings.Length
                    Dim blnAbove As Boolean = Settings.ContainsKey("limit") AndAlso dblReadings(intChannel - 1) > Number("limit", 0) AndAlso Not Faults.ContainsKey(intChannel)
                    If blnAbove And Not InAlarm(intChannel) Then
                        shtAlarm(4 * intChannel) = CShort(Number("alarmcode", 1)) << 8
                        blnAlarm = True
                    End If
                    InAlarm(intChannel) = blnAbove
                Next
                If blnAlarm Then
                    Stamp(shtAlarm, dtStamp, 65)
                    Records.Add(shtAlarm)
                End If
                Log(String.Format("slave {0}: {1} at {2:yyyy-MM-dd HH:mm:ss}, {3} stored", SlaveId, If(blnAlarm, "data and alarm record", "data record"), dtStamp, Records.Count))
                Sample += 1
                NextSampleAt = NextSampleAt.AddSeconds(Number("interval", 5))
            Loop
        End SyncLock
    End Sub

    Private Shared Sub Stamp(ByVal shtRecord() As Short, ByVal dtStamp As DateTime, ByVal intType As Integer)
        shtRecord(0) = dtStamp.Month << 8 Or dtStamp.Day
        shtRecord(1) = dtStamp.Hour << 8 Or (dtStamp.Year - 2000)
        shtRecord(2) = dtStamp.Second << 8 Or dtStamp.Minute
        shtRecord(3) = intType
    End Sub

    Private Function Wave(ByVal intOffset As Integer) As Double
        Return Math.Sin(2 * Math.PI * (Sample + intOffset) / Number("steps", 12))
    End Function

    ''' <summary>Channel n: reading at register 6+4(n-1), set value at 7+4(n-1), in tenths.</summary>
    Private Function LoggerRecord(ByRef dblReadings() As Double) As Short()
        Dim shtRecord(19) As Short
        ReDim dblReadings(Channels - 1)
        For intChannel = 1 To Channels
            dblReadings(intChannel - 1) = Number("base", 25) + Number("swing", 5) * Wave(intChannel - 1)
            shtRecord(2 + 4 * intChannel) = If(Faults.ContainsKey(intChannel), Faults(intChannel), CShort(Math.Round(dblReadings(intChannel - 1) * 10)))
            shtRecord(3 + 4 * intChannel) = CShort(Math.Round(Number("setpoint", 25) * 10))
        Next
        Return shtRecord
    End Function

    ''' <summary>One cycle of "cycle" samples: heat-up, sterilisation hold, cool-down, each cycle a
    ''' new batch number (register 12) and its events in register 5.</summary>
    Private Function AutoclaveRecord(ByRef dblReadings() As Double) As Short()
        Dim shtRecord(19) As Short
        Dim intCycle As Integer = Number("cycle", 12)
        Dim intPhase As Integer = Sample Mod intCycle
        Dim dblPart As Double = intPhase / intCycle
        Dim dblSet As Double = Number("setpoint", 121)
        Dim dblTemp As Double
        If dblPart < 0.3 Then
            dblTemp = 30 + (dblSet - 30) * dblPart / 0.3
        ElseIf dblPart < 0.8 Then
            dblTemp = dblSet + Number("swing", 1) * Wave(0)
        Else
            dblTemp = dblSet - (dblSet - 60) * (dblPart - 0.8) / 0.2
        End If
        dblReadings = {dblTemp}
        ' Events: 1 process start, 2 air valve open, 4 air valve close, 8 sterilisation start,
        ' 16 sterilisation end, 32 F0 value; the first to claim a step keeps it.
        Dim intSteps() As Integer = {0, intCycle \ 10, intCycle * 2 \ 10, intCycle * 3 \ 10, intCycle * 8 \ 10, intCycle - 1}
        Dim intEvents As New Dictionary(Of Integer, Short)
        For i = 0 To 5
            If Not intEvents.ContainsKey(intSteps(i)) Then intEvents(intSteps(i)) = 1 << i
        Next
        shtRecord(5) = If(intEvents.ContainsKey(intPhase), intEvents(intPhase), 0)
        shtRecord(6) = Math.Round(dblTemp * 10)                                    ' T1
        shtRecord(7) = Math.Round(dblSet * 10)                                     ' TST1
        shtRecord(10) = Math.Round((1 + Math.Max(0, dblTemp - 100) * 0.07) * 100)  ' PR, bar
        shtRecord(11) = 1                                                          ' BRP1 program
        shtRecord(12) = Number("batch", 1) + Sample \ intCycle                     ' BRP2 batch
        shtRecord(13) = intPhase                                                   ' BRP3 step
        shtRecord(17) = intCycle                                                   ' BRP5
        For Each intProbe In {14, 15, 18, 19}                                      ' MP1-MP4
            shtRecord(intProbe) = Math.Round(dblTemp * 10) - 3 + intProbe Mod 7
        Next
        Return shtRecord
    End Function

    ''' <summary>Function 3: the live readings in record layout at 0-19, the record count at 89,
    ''' the clock (seconds, minutes, hours, day, month, year) from clsDataLog.intRTCRegister.</summary>
    Public Function ReadHolding(ByVal intAddress As Integer, ByVal intCount As Integer, ByVal dtNow As DateTime) As Short()
        Tick(dtNow)
        Dim dtClock As DateTime = Clock(dtNow)
        Dim shtClock() As Short = {dtClock.Second, dtClock.Minute, dtClock.Hour, dtClock.Day, dtClock.Month, dtClock.Year}
        Dim shtValues(intCount - 1) As Short
        For i = 0 To intCount - 1
            Dim intRegister As Integer = intAddress + i
            If intRegister < 20 Then
                shtValues(i) = Live(intRegister)
            ElseIf intRegister = CountRegister Then
                shtValues(i) = RecordCount
            ElseIf intRegister >= selneNorService.clsDataLog.intRTCRegister AndAlso intRegister < selneNorService.clsDataLog.intRTCRegister + 6 Then
                shtValues(i) = shtClock(intRegister - selneNorService.clsDataLog.intRTCRegister)
            End If
        Next
        Return shtValues
    End Function

    ''' <summary>Function 4: the stored records back to back from register 0, oldest first.</summary>
    Public Function ReadRecords(ByVal intAddress As Integer, ByVal intCount As Integer, ByVal dtNow As DateTime) As Short()
        Tick(dtNow)
        Dim shtValues(intCount - 1) As Short
        SyncLock Records
            For i = 0 To intCount - 1
                Dim intRecord As Integer = (intAddress + i) \ 20
                If intRecord < Records.Count Then shtValues(i) = Records(intRecord)((intAddress + i) Mod 20)
            Next
        End SyncLock
        Return shtValues
    End Function

    ''' <summary>Function 6: only 0 written to the count register, which removes the oldest record.</summary>
    Public Function WriteSingle(ByVal intAddress As Integer, ByVal intValue As Integer) As Boolean
        If intAddress <> CountRegister OrElse intValue <> 0 Then Return False
        SyncLock Records
            If Records.Count > 0 Then Records.RemoveAt(0)
            Log(String.Format("slave {0}: oldest record cleared, {1} left", SlaveId, Records.Count))
        End SyncLock
        Return True
    End Function

    ''' <summary>Function 16: only the six clock registers, all at once.</summary>
    Public Function WriteMultiple(ByVal intAddress As Integer, ByVal shtValues() As Short, ByVal dtNow As DateTime) As Boolean
        If intAddress <> selneNorService.clsDataLog.intRTCRegister OrElse shtValues.Length <> 6 Then Return False
        Try
            Dim dtClock As New DateTime(shtValues(5), shtValues(4), shtValues(3), shtValues(2), shtValues(1), shtValues(0))
            Tick(dtNow)
            ClockOffset = dtClock - dtNow
            Log(String.Format("slave {0}: clock set to {1:yyyy-MM-dd HH:mm:ss}", SlaveId, dtClock))
            Return True
        Catch ex As ArgumentOutOfRangeException
            Return False
        End Try
    End Function
End Class

''' <summary>
''' The Modbus RTU side of the stand-in: one serial line shared by several slaves. It cuts frames
''' from the bytes received (a pause of more than 50 ms starts a new frame), answers only frames
''' with a good CRC addressed to one of its running slaves, and answers functions 3, 4, 6 and 16.
''' </summary>
Public Class ModbusLink
    Public ReadOnly Devices As New Dictionary(Of Byte, SimulatedDevice)
    Public IsStopped As Func(Of Byte, Boolean) = Function(id) False
    ''' <summary>Given the request and the reply, gives the bytes to send (Nothing: none); a test
    ''' sets it to spoil replies.</summary>
    Public Fault As Func(Of Byte(), Byte(), Byte()) = Function(bytRequest, bytReply) bytReply
    Private ReadOnly Pending As New List(Of Byte)
    Private LastReceived As DateTime

    Public Shared Function Crc(ByVal bytFrame As IList(Of Byte), ByVal intLength As Integer) As Integer
        Dim intCrc As Integer = &HFFFF
        For i = 0 To intLength - 1
            intCrc = intCrc Xor bytFrame(i)
            For intBit = 1 To 8
                intCrc = If((intCrc And 1) = 1, (intCrc >> 1) Xor &HA001, intCrc >> 1)
            Next
        Next
        Return intCrc
    End Function

    Public Shared Function WithCrc(ByVal bytFrame As List(Of Byte)) As Byte()
        Dim intCrc As Integer = Crc(bytFrame, bytFrame.Count)
        bytFrame.Add(intCrc And &HFF)
        bytFrame.Add(intCrc >> 8)
        Return bytFrame.ToArray
    End Function

    ''' <summary>Takes received bytes; returns the reply to send, or Nothing.</summary>
    Public Function Receive(ByVal bytData() As Byte, ByVal intCount As Integer, ByVal dtNow As DateTime) As Byte()
        If (dtNow - LastReceived).TotalMilliseconds > 50 Then Pending.Clear()
        LastReceived = dtNow
        Pending.AddRange(bytData.Take(intCount))
        If Pending.Count < 8 Then Return Nothing
        Dim intLength As Integer = If(Pending(1) = 15 OrElse Pending(1) = 16, 9 + Pending(6), 8)
        If Pending.Count < intLength Then Return Nothing
        Dim bytFrame() As Byte = Pending.Take(intLength).ToArray
        Pending.Clear()
        If Crc(bytFrame, intLength - 2) <> (bytFrame(intLength - 2) Or CInt(bytFrame(intLength - 1)) << 8) Then Return Nothing
        If Not Devices.ContainsKey(bytFrame(0)) OrElse IsStopped(bytFrame(0)) Then Return Nothing
        Return Fault(bytFrame, Answer(Devices(bytFrame(0)), bytFrame, dtNow))
    End Function

    Private Function Answer(ByVal objDevice As SimulatedDevice, ByVal bytFrame() As Byte, ByVal dtNow As DateTime) As Byte()
        Dim intFunction As Integer = bytFrame(1)
        Dim intAddress As Integer = CInt(bytFrame(2)) << 8 Or bytFrame(3)
        Dim intValue As Integer = CInt(bytFrame(4)) << 8 Or bytFrame(5)
        Dim bytReply As New List(Of Byte) From {bytFrame(0), bytFrame(1)}
        Dim shtValues() As Short = Nothing
        Select Case intFunction
            Case 3, 4
                If intValue < 1 OrElse intValue > 125 Then Return ExceptionReply(bytReply, 3)
                shtValues = If(intFunction = 3, objDevice.ReadHolding(intAddress, intValue, dtNow), objDevice.ReadRecords(intAddress, intValue, dtNow))
                bytReply.Add(2 * intValue)
                For Each shtValue In shtValues
                    bytReply.Add((shtValue >> 8) And &HFF)
                    bytReply.Add(shtValue And &HFF)
                Next
            Case 6
                If Not objDevice.WriteSingle(intAddress, intValue) Then Return ExceptionReply(bytReply, 2)
                bytReply.AddRange(bytFrame.Skip(2).Take(4))
            Case 16
                ReDim shtValues(intValue - 1)
                For i = 0 To intValue - 1
                    shtValues(i) = CShort(bytFrame(7 + 2 * i)) << 8 Or bytFrame(8 + 2 * i)
                Next
                If bytFrame(6) <> 2 * intValue OrElse Not objDevice.WriteMultiple(intAddress, shtValues, dtNow) Then Return ExceptionReply(bytReply, 2)
                bytReply.AddRange(bytFrame.Skip(2).Take(4))
            Case Else
                Return ExceptionReply(bytReply, 1)
        End Select
        Return WithCrc(bytReply)
    End Function

    Private Shared Function ExceptionReply(ByVal bytReply As List(Of Byte), ByVal intCode As Byte) As Byte()
        bytReply(1) = bytReply(1) Or &H80
        bytReply.Add(intCode)
        Return WithCrc(bytReply)
    End Function
End Class
