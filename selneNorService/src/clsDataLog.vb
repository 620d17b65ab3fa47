' Runs an endless Modbus polling loop over the configured equipment, keeping each unit's online
' state, clock, live parameter values and stored log records in step with the SQLite configuration
' and transaction databases. For each equipment that answers, PollPass writes any pending clock
' setting, reads one input register per parameter into Equipments_Parameter and, for ILOG and AC
' groups, drains up to three 20-register records from the device per pass. Each record is decoded
' by UpdateDataLog into alarm rows through CreateAlarmLog or into data or batch rows, and then
' cleared on the device by writing 0 to register 89. The methods share class fields such as
' shtRegValue, strQuery, strTempQuery, MyTempDataTable, j and k, so they are written to run one
' after another on one thread.
Imports System
Imports System.Net
Imports System.Text
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Data.DataTableExtensions
Imports System.Math
Imports System.Data.SQLite

Public Class clsDataLog
    Private MyEquipmentDataSet As DataSet
    Private IODataSet As DataSet
    Private MyAlarmCodeDataSet As DataSet
    Private MyApplicationSetupDataSet As DataSet
    ''' <summary>
    ''' Alarm-code to SMS/email flags per equipment; loaded in the constructor only when SMS or
    ''' email is switched on, and read by CreateAlarmLog under the same condition.
    ''' </summary>
    Private MyEqipmentAlarmCode As DataTable
    Private MyDeviceTypeParameter As DataSet
    Dim objModBus As New clsModBus()
    ''' <summary>
    ''' Per-row counter used by PollPass to limit how often a reachable equipment is written as
    ''' online; the index is the row position in the equipment table, not the equipment id.
    ''' </summary>
    Private intEquipmentStatusCount() As Integer
    Private intParamaterCount As Integer
    Private strUpdateQuery As String
    Private strQuery As String, strQuery1 As String
    Private strTempQuery As String
    Private strReturnString As String
    Private MyParameterDataView As DataView
    Private j As Integer
    Private k As Integer
    Dim strData As String = String.Empty
    Dim strValue As String
    Dim strValueColor As String
    Dim dbValue As Byte() = Nothing
    Dim strIOStatus(15) As String
    Dim strHash() As String = Nothing
    Dim strAt() As String = Nothing
    ''' <summary>
    ''' Shared register buffer; a failed ReadInputRegister leaves it Nothing, which is why callers
    ''' ReDim it before each read and test it for Nothing afterwards.
    ''' </summary>
    Dim shtRegValue() As Short
    Const intTemp = 1
    Const intIO = 2
    Const intDataCount = 5
    Const intDataLog = 6
    Const intDeleteDataLog = 7
    Const intAlarmCount = 8
    Const intAlarmLog = 9
    ''' <summary>
    ''' ReadDataLogCount returns this array itself rather than a copy, so intPLCDataLogCount in
    ''' CreateDataLog ends up referring to the same array and both change together on the next count
    ''' read.
    ''' </summary>
    Private intReadDataLogCount(1) As Integer
    Private intReadAlarmLogCount(4) As Integer
    Private intPLCDataLogCount(4) As Integer
    Private intPLCAlarmLogCount(4) As Integer
    Private intDataLogCount As Integer
    Private intAlarmLogCount As Integer = 10
    Private Data() As Long
    Private AlarmData() As Long
    Private shtSingleDataRow() As Int16
    Private intCopyLength As Integer
    Private intCopyLength1 As Integer
    Private intDeleteDataLogStatus As Integer
    Private intDeleteAlarmLogStatus As Integer
    Private lngSensorData() As Long
    Private lngLimitData() As Long
    Dim strDate As String = String.Empty
    Dim strMonth As String = String.Empty
    Dim strHours As String = String.Empty
    Dim strMin As String = String.Empty
    Dim strSec As String = String.Empty
    Dim stryear As String = String.Empty
    Dim strLogDateTime As String = String.Empty
    Dim strLogDateTime1 As String = String.Empty
    Dim strAlarmCode As String = String.Empty
    Dim strLastLogDateTime As String = String.Empty
    Dim strLogType As String = String.Empty
    Dim strAlarm1 As String = String.Empty
    ''' <summary>
    ''' Each entry is "ParameterCode@index", where the index is the register offset inside one
    ''' 20-register data record at which UpdateDataLog reads that autoclave parameter.
    ''' </summary>
    Private StrACParameters As String() = {"TST1@7", "T1@6", "PR@10", "MP1@14", "MP2@15", "MP3@18", "MP4@19", "BRP1@11", "BRP2@12", "BRP3@13", "BRP4@16", "BRP5@17"}
    Private intACPosition As Integer
    Private intBitPosition As Integer
    Dim strEventWrite As String = String.Empty
    Private strEventQuery As String
    Private strEventValue As String
    ''' <summary>
    ''' Status strings written into EquipmentAlarmLog: "0" means the message is queued and "4" means
    ''' it will not be sent; they keep their last value between alarms.
    ''' </summary>
    Private strSMSStatus As String
    Private strEmailStatus As String
    Private MyTempDataTable As DataTable
    Private MyTempDataTable1 As DataTable
    Private MyEquipDataLogDataSet As DataSet
    Private MyBatchDataTable As DataTable
    ''' <summary>
    ''' Batch id found or created for the current AC record and used by the BatchMasterDetail
    ''' inserts; it keeps its previous value when a record does not go through the AC batch lookup.
    ''' </summary>
    Private intBatchId As Integer

    ''' <summary>
    ''' Keeps the datasets passed in, loads the SMS/email alarm mapping only when one of those
    ''' options is on, and presets the status of a switched-off channel to "4" so its alarms are
    ''' stored as not to be sent.
    ''' </summary>
    Public Sub New(MyDataSet As DataSet, MyIODataSet As DataSet, AlarmCodeDataSet As DataSet, ApplicationSetupDataSet As DataSet,
                   DeviceTypeParameter As DataSet)
        MyEquipmentDataSet = MyDataSet
        MyApplicationSetupDataSet = ApplicationSetupDataSet
        IODataSet = MyIODataSet
        MyAlarmCodeDataSet = AlarmCodeDataSet
        MyDeviceTypeParameter = DeviceTypeParameter
        ' One counter per equipment row, indexed by row position. The array is sized here and
        ' again by each pass, which reloads the list.
        ReDim intEquipmentStatusCount(MyEquipmentDataSet.Tables(0).Rows.Count)
        ' Row 0 of the application setup table holds the global options; the mapping table is
        ' needed only if at least one channel is "Y".
        If MyApplicationSetupDataSet.Tables(0).Rows(0)("SMSOption").ToString = "Y" Or
            MyApplicationSetupDataSet.Tables(0).Rows(0)("EmailOption").ToString = "Y" Then
            MyEqipmentAlarmCode = GetDataTable("Select * FROM Equipment_SMS_Email", strConfigDBName)
        End If
        ' When an option is neither "Y" nor "N" its status field stays Nothing until
        ' CreateAlarmLog sets it from a mapping row.
        If MyApplicationSetupDataSet.Tables(0).Rows(0)("SMSOption").ToString = "N" Then
            strSMSStatus = "4"
        End If
        If MyApplicationSetupDataSet.Tables(0).Rows(0)("EmailOption").ToString = "N" Then
            strEmailStatus = "4"
        End If
        Delay(5)
        ' Replaces the instance made by the field initializer, so every Modbus call goes through
        ' this object.
        objModBus = New clsModBus
    End Sub

    ''' <summary>
    ''' Repeats PollPass with a one-unit Delay between passes and has no exit of its own; it ends
    ''' only if an exception escapes PollPass, such as one from GetEquipmentDetails, which sits
    ''' outside PollPass's Try.
    ''' </summary>
    Public Sub PollEquipment()
        While (True)
            PollPass()
            Delay(1)
        End While
    End Sub

    ''' <summary>
    ''' One pass over the equipment list: for each equipment that answers, the pending RTC write,
    ''' the real-time values and the stored logs.
    ''' </summary>
    Friend Sub PollPass()
            ' The equipment list is reloaded on every pass; Tables(0) holds one row per equipment
            ' and Tables(1) its parameter rows, both read later by position and by EquipmentId.
            MyEquipmentDataSet = GetEquipmentDetails()
            Try
                ' Preserve keeps the existing counters when rows are added, so a counter stays
                ' with the row position it was created for.
                ReDim Preserve intEquipmentStatusCount(MyEquipmentDataSet.Tables(0).Rows.Count)
                For intRow = 0 To MyEquipmentDataSet.Tables(0).Rows.Count - 1
                    Try
                        ' Any connection left over from an earlier equipment or a failed pass is
                        ' closed before the next one is opened with the first port's serial
                        ' settings.
                        objModBus.CloseConection()

                        'Make connection
                        If objModBus.OpenConnection(MyEquipmentDataSet.Tables(0).Rows(intRow)("CommunicationId"), intComPort(0), intBaudRate(0), strParity(0), intDataBit(0), intStopBit(0)) Then

                            ' The counter is 0 the first time a row is seen; once it is set to 1,
                            ' this extra write is skipped while the value stays between 1 and 25.
                            If intEquipmentStatusCount(intRow) = 0 Or intEquipmentStatusCount(intRow) > 25 Then
                                UpdateEquipmentOnlineStatus(0, MyEquipmentDataSet.Tables(0).Rows(intRow)("EquipmentId"), "", "Online", "D")
                                intEquipmentStatusCount(intRow) = 1
                            End If
                            UpdateEquipmentWrite("Status", "ONLINE", MyEquipmentDataSet.Tables(0).Rows(intRow)("EquipmentId"), "-")
                        Else
                            ' No answer: the equipment reads OFFLINE until it answers again.
                            UpdateEquipmentOnlineStatus(1, MyEquipmentDataSet.Tables(0).Rows(intRow)("EquipmentId"), "", "Online", "D")
                            UpdateEquipmentWrite("Status", "OFFLINE", MyEquipmentDataSet.Tables(0).Rows(intRow)("EquipmentId"), "-")
                            Continue For
                        End If

                    Catch ex As Exception
                        ' A failure while connecting or writing the status skips this equipment
                        ' for the pass without any log entry.
                        Continue For
                    End Try

                    ' The online state is written again even if the block above already wrote it,
                    ' so every answering equipment is marked online before the slower reads that
                    ' follow.
                    UpdateEquipmentOnlineStatus(0, MyEquipmentDataSet.Tables(0).Rows(intRow)("EquipmentId"), "", "Online", "D")
                    UpdateEquipmentWrite("Status", "ONLINE", MyEquipmentDataSet.Tables(0).Rows(intRow)("EquipmentId"), "-")
                    ' Order per equipment: clock write, then live values, then stored logs, all on
                    ' the connection opened above.
                    WriteEquipmentRTC(MyEquipmentDataSet.Tables(0).Rows(intRow)("CommunicationId"), MyEquipmentDataSet.Tables(0).Rows(intRow)("EquipmentId").ToString)
                    UpdateReatimeValues(MyEquipmentDataSet.Tables(0).Rows(intRow)("CommunicationId"), MyEquipmentDataSet.Tables(0).Rows(intRow)("EquipmentId").ToString, MyEquipmentDataSet.Tables(0).Rows(intRow)("DeviceTypeGroup").ToString, intRow)
                    ' Contains matches substrings, so any group name that includes "ILOG" or "AC"
                    ' has its stored records read.
                    If MyEquipmentDataSet.Tables(0).Rows(intRow)("DeviceTypeGroup").ToString.Contains("ILOG") Or
                        MyEquipmentDataSet.Tables(0).Rows(intRow)("DeviceTypeGroup").ToString.Contains("AC") Then
                        CreateDataLog(MyEquipmentDataSet.Tables(0).Rows(intRow)("CommunicationId").ToString, MyEquipmentDataSet.Tables(0).Rows(intRow)("EquipmentId"), MyEquipmentDataSet.Tables(0).Rows(intRow)("DeviceCode"), intRow)
                    End If
                    objModBus.CloseConection()
                    Delay(1)
                Next
            Catch ex As Exception
                WriteErrorLogFile(ex.Message, "POLL EQUIPMENT")
            End Try
    End Sub

    ''' <summary>
    ''' Reads one register per parameter of the equipment's device type and stores the scaled
    ''' values. Device-type rows are sorted by ParameterGroupNo and ParameterSrNo and paired by
    ''' position with the equipment's own parameter rows, so row j of each list must describe the
    ''' same parameter.
    ''' </summary>
    Private Sub UpdateReatimeValues(ByVal intDeviceId As Integer, ByVal strEquipmentId As String, ByVal strDeviceTypeGrp As String, intEquipmentIndex As Integer)
        Try

            UpdateServiceDiagnosis("Polling Real Time", 2)

            ReDim shtRegValue(1)

            'Instantiate the parameter dataset
            MyTempDataTable = CopyToDataTable(MyDeviceTypeParameter.Tables(0).Select("DeviceTypeId=" & MyEquipmentDataSet.Tables(0).Rows(intEquipmentIndex)("DeviceTypeId"), "ParameterGroupNo,ParameterSrNo"))
            ' This list is not sorted here, so the pairing relies on the order Select returns; a
            ' shorter list makes Rows(j) throw, which ends the whole update through the Catch.
            MyTempDataTable1 = CopyToDataTable(MyEquipmentDataSet.Tables(1).Select("EquipmentId=" & strEquipmentId))
            strUpdateQuery = String.Empty
            For j = 0 To MyTempDataTable.Rows.Count - 1

                ' A short pause before each register read; each parameter gets up to three
                ' attempts.
                Delay(0.08)

                ' TRY UP TO THREE TIMES; a failed read sets the array to Nothing, so each try
                ' gets a new one.
                For k = 1 To 3
                    ReDim shtRegValue(1)
                    objModBus.ReadInputRegister(intDeviceId, MyTempDataTable.Rows(j)("CommunicationAddress"), 1, shtRegValue)
                    If Not shtRegValue Is Nothing Then
                        Exit For
                    End If

                Next

                ' NO COMMUNICATION TILL NOW
                If shtRegValue Is Nothing Then
                    Continue For
                End If
                ' The Short register value becomes text here, and FormatParameterValue scales it
                ' by the parameter's resolution before it is stored.
                strData = shtRegValue(0)

                strData = FormatParameterValue(strData, MyTempDataTable1.Rows(j)("ParameterResolution"))
                ' The updates are joined with ";" and sent as one batch; for two parameters the
                ' text reads " UPDATE ... WHERE EquipmentParameterId=a; UPDATE ... WHERE
                ' EquipmentParameterId=b". A parameter whose reads all fail keeps its old stored
                ' value.
                If strUpdateQuery <> String.Empty Then
                    strUpdateQuery = strUpdateQuery & ";"
                End If
                strUpdateQuery = strUpdateQuery & " UPDATE Equipments_Parameter Set ParameterRealValue='" & strData & "' WHERE EquipmentParameterId=" & MyTempDataTable1.Rows(j)("EquipmentParameterId")
            Next
            If Not MyTempDataTable1 Is Nothing Then
                MyTempDataTable1.Dispose()
            End If
            If Not MyTempDataTable Is Nothing Then
                MyTempDataTable.Dispose()
            End If
            ' Nothing is written when every read failed.
            If strUpdateQuery <> String.Empty Then
                UpdateTabelQuery(strUpdateQuery, strConfigDBName)
            End If

        Catch ex As Exception
            ' Errors go to the diagnostics display instead of the error log, followed by a
            ' two-unit Delay before the caller moves on.
            UpdateServiceDiagnosis(ex.Message, 2)
            Delay(2)
        End Try
    End Sub

    ''' <summary>
    ''' Maps 0 to "OFF" and 1 to "ON" in strValue, then looks up that text in a list shaped
    ''' "text#colour@text#colour" and puts the colour in strValueColor. For example, value 1 with
    ''' "ON#Green@OFF#Red" gives "ON" and "Green"; other values leave both fields empty, and parse
    ''' errors are ignored.
    ''' </summary>
    Private Function GetIOValue(ByVal strIOStatusValue As String, ByVal strDropDown As String) As Array()

        Try
            strValue = String.Empty
            strValueColor = String.Empty
            If Val(strIOStatusValue) = 0 Then
                strValue = "OFF"
            ElseIf Val(strIOStatusValue) = 1 Then
                strValue = "ON"
            End If
            ' An entry without "#" raises an index error when its text matches, which the empty
            ' Catch swallows.
            If strDropDown <> String.Empty Then
                strAt = strDropDown.Split("@")
                For i As Integer = 0 To UBound(strAt)
                    strHash = strAt(i).Split("#")
                    For j As Integer = 0 To UBound(strHash)
                        If strValue = strHash(0) Then
                            strValueColor = strHash(1)
                            Exit For
                        End If
                    Next
                Next
            End If
        Catch ex As Exception

        End Try

    End Function


    ''' <summary>
    ''' Writes OnlineStatus for one equipment; PollPass passes 0 when the unit answers and 1 when it
    ''' does not. The same UPDATE is issued whatever strQueryType holds.
    ''' </summary>
    Private Sub UpdateEquipmentOnlineStatus(ByVal intStatus As Integer, ByVal lngEquipmentMasterId As Long,
                                            Optional ByVal strEquipmentName As String = "", Optional ByVal strQueryType As String = "Online", Optional ByVal strPollType As String = "D")
        If strQueryType = "Online" Then
            UpdateTabelQuery("Update Equipments Set OnlineStatus=" & intStatus & " Where EquipmentId=" & lngEquipmentMasterId, strConfigDBName)
        Else
            UpdateTabelQuery("Update Equipments Set OnlineStatus=" & intStatus & " Where EquipmentId=" & lngEquipmentMasterId, strConfigDBName)
        End If
    End Sub

    Private Sub UpdateOnlineDisplay(ByVal lngEquipmentMasterId As Long)

    End Sub

    ''' <summary>
    ''' Combines each pair of bytes through GetRegisterValue into one value; the input is expected
    ''' to have an even length, for example 8 bytes giving upper bound 3 and four values from pairs
    ''' (0,1), (2,3), (4,5) and (6,7).
    ''' </summary>
    Public Function GetDataValue(values() As Byte) As Int64()
        Dim intreturnValue(values.Length / 2 - 1) As Int64
        Dim intKey As Integer = 0
        For i As Integer = 0 To intreturnValue.Length - 1
            intreturnValue(i) = GetRegisterValue(values(intKey), values(intKey + 1))
            intKey += 2
        Next
        Return intreturnValue
    End Function


    ''' <summary>
    ''' Drains stored records from an ILOG or AC device. It reads the record count from register 89,
    ''' reads up to three 20-register records from address 0 in one block, hands each to
    ''' UpdateDataLog and, when that succeeds, writes 0 to register 89 so the device drops that
    ''' record.
    ''' </summary>
    Private Sub CreateDataLog(ByVal intDeviceId As Integer, ByVal strEquipmentId As String,
                              ByVal strDeviceCode As String, intEquipmentIndex As Integer)

        UpdateEquipmentOnlineStatus(0, strEquipmentId, "", "Online", "D")
        UpdateEquipmentWrite("Status", "ONLINE", strEquipmentId, "-")

        ' Nothing is returned when the count read fails or the count is not positive, which ends
        ' the drain for this pass.
        intPLCDataLogCount = ReadDataLogCount(intDeviceId)
        If intPLCDataLogCount Is Nothing Then
            Exit Sub
        End If

        UpdateServiceDiagnosis("DATA LOG STARTED", 3)
        ' The count shown for the equipment is the one read before any record of this pass is
        ' cleared.
        UpdateEquipmentWrite("DataLogCount", intPLCDataLogCount(0), strEquipmentId, "-")

        If intPLCDataLogCount(0) = 0 Then
            Exit Sub
        End If

        Try
            ' The block holds at most three records: a count of 5 reads 60 registers, while a
            ' count of 2 reads 40, into an array with one spare slot.
            If intPLCDataLogCount(0) > 3 Then
                ReDim shtRegValue(60)
                objModBus.ReadInputRegister04(intDeviceId, 0, 60, shtRegValue)
            Else
                ReDim shtRegValue(20 * intReadDataLogCount(0))
                objModBus.ReadInputRegister04(intDeviceId, 0, 20 * intReadDataLogCount(0), shtRegValue)
            End If

            ' ALL THE REGISTERS WERE NULL
            If shtRegValue Is Nothing Then
                Exit Sub
            End If

            UpdateEquipmentOnlineStatus(0, strEquipmentId, "", "Online", "D")
            UpdateEquipmentWrite("Status", "ONLINE", strEquipmentId, "-")

            ' ReDim without Preserve gives shtRegValue a new array. This name therefore keeps the
            ' block read above, while ReadDataLogCount and the delete write reuse shtRegValue
            ' inside the loop.
            Dim shtDataLogRegValue() As Short = shtRegValue

            ' The bound is computed once when the loop starts, so the count re-read inside the
            ' loop does not change how many records this pass takes; a count of 5 handles three
            ' now and leaves two for later passes.
            For j As Long = 0 To IIf(intReadDataLogCount(0) <= 3, intReadDataLogCount(0), 3) - 1

                Try
                    ' Record j starts at register j*20; the row buffer has 21 slots, and slot 20
                    ' stays 0.
                    intCopyLength = 0 + (j * 20)
                    ReDim shtSingleDataRow(20)
                    Array.Copy(shtDataLogRegValue, intCopyLength, shtSingleDataRow, 0, 20)


                    strReturnString = UpdateDataLog(shtSingleDataRow, intDeviceId, strEquipmentId, strDeviceCode, intEquipmentIndex)

                    ' The device record is cleared only after UpdateDataLog returns without
                    ' "Error"; a record whose time stamp or insert fails ends the pass, so it stays
                    ' on the device for the next poll (a later clear would remove it, the oldest).
                    ' Any other return counts as handled, including records whose log type is
                    ' not 65, 66 or 76.
                    If Not strReturnString.Contains("Error") Then

                        ' The count is read again before each clear, which also overwrites
                        ' shtRegValue; this is why the block was kept under its own name.
                        intPLCDataLogCount = ReadDataLogCount(intDeviceId)
                        ReDim shtRegValue(1)
                        shtRegValue(0) = 0


                        ' Register 89 is written with the value 0 from the one-element buffer; one
                        ' retry follows a one-unit Delay, and a second failure is only logged
                        ' while the loop moves on.
                        If Not objModBus.WriteSingleInputRegister(intDeviceId, 89, 0, shtRegValue) Then

                            Delay(1)

                            'RETRY
                            If Not objModBus.WriteSingleInputRegister(intDeviceId, 89, 0, shtRegValue) Then
                                WriteErrorLogFile("Failed to Delete From PLC for: - " & strReturnString, "PLC DATA LOG DELETION")
                            End If


                        End If

                    Else
                        Exit For
                    End If

                    UpdateEquipmentOnlineStatus(0, strEquipmentId, "", "Online", "D")
                    UpdateEquipmentWrite("Status", "ONLINE", strEquipmentId, "-")

                    UpdateServiceDiagnosis("DATA LOG STARTED COMMENT:- " & strReturnString, 3)
                Catch ex As Exception

                    ' An exception here stops this pass's drain; records not yet cleared remain on
                    ' the device.
                    WriteErrorLogFile("DATA LOG FAILED AT " & Date.Now.ToString("yyyy-MM-dd HH:mm:ss"), "CreateDataLog")
                    UpdateServiceDiagnosis("DATA LOG FAILED AT " & Date.Now.ToString("dd-MM-yyyy HH:mm:ss"), 3)
                    Exit For

                End Try


            Next
            Delay(1)
        Catch ex As Exception
            WriteErrorLogFile(ex.ToString, "CreateDataLog")
        End Try
    End Sub


    ''' <summary>
    ''' Reads register 89 and returns the shared intReadDataLogCount array with the count in slot 0,
    ''' or Nothing when the read fails or the value is 0 or negative.
    ''' </summary>
    Private Function ReadDataLogCount(ByVal intDeviceId As Integer) As Integer()
        ReDim shtRegValue(1)
        Dim intReturnValue As Integer() = Nothing
        Try
            objModBus.ReadInputRegister(intDeviceId, 89, 1, shtRegValue)
            If shtRegValue Is Nothing Then
                Exit Function
            End If

            Dim shtCountValue() As Short = shtRegValue
            ' A Short above 32767 reads as negative here and is treated as no records.
            If Val(shtCountValue(0)) > 0 Then
                intReadDataLogCount(0) = shtCountValue(0)
                intReturnValue = intReadDataLogCount
            End If
        Catch ex As Exception
            WriteErrorLogFile(ex.ToString, "ReadDataLogCount")
        End Try
        Return intReturnValue
    End Function

    ''' <summary>
    ''' Decodes one 20-register record and stores it. Registers 0 to 2 hold the time stamp, 3 the
    ''' log type and 5 an event code; the rest depend on the type. It returns the time stamp text on
    ''' success and a string containing "Error" when the time stamp or the database insert fails.
    ''' </summary>
    Private Function UpdateDataLog(shtRegValue() As Short, ByVal intDeviceId As Integer, ByVal strEquipmentId As String,
                                   ByVal strDeviceCode As String, intEquipmentIndex As Integer) As String

        Dim strReturnValue As String = String.Empty

        strQuery = String.Empty
        strQuery1 = String.Empty

        Dim strHexaValue As String

        Try

            ' Register 0 carries the month in its high byte and the day in its low byte: 0x0C1F,
            ' which is 3103, gives hex "0C1F", month "12" and day "31".
            strHexaValue = MakeString(Hex(shtRegValue(0)), 4)

            strDate = CInt("&H" & strHexaValue.Substring(2, 2))
            strDate = MakeString(strDate, 2)
            strMonth = CInt("&H" & strHexaValue.Substring(0, 2))
            strMonth = MakeString(strMonth, 2)

            ' Register 1 carries the hour in its high byte and the last two year digits in its low
            ' byte; a high byte of 0x0E gives hour "14", and the year is "20" followed by the
            ' decimal low byte.
            strHexaValue = MakeString(Hex(shtRegValue(1)), 4)

            stryear = "20" & CInt("&H" & strHexaValue.Substring(2, 2))
            stryear = MakeString(stryear, 4)
            strHours = CInt("&H" & strHexaValue.Substring(0, 2))
            strHours = MakeString(strHours, 2)

            ' Register 2 is the other way round from register 1: minutes are in the low byte and
            ' seconds in the high byte.
            strHexaValue = MakeString(Hex(shtRegValue(2)), 4)

            strMin = CInt("&H" & strHexaValue.Substring(2, 2))
            strMin = MakeString(strMin, 2)
            strSec = CInt("&H" & strHexaValue.Substring(0, 2))
            strSec = MakeString(strSec, 2)

            ' The time stamp is built as "yyyy-MM-dd HH:mm:ss"; the date-only form is used just in
            ' the error log below.
            strLogDateTime = stryear & "-" & strMonth & "-" & strDate & " " & strHours & ":" & strMin & ":" & strSec
            strLogDateTime1 = stryear & strMonth & strDate

            strReturnValue = strLogDateTime
            ' A time stamp that does not parse as a date is returned as "Error", so the caller
            ' stops and leaves the record on the device.
            If Not IsDate(strLogDateTime) Then
                strReturnValue = "Error"
                Return strReturnValue
            End If

        Catch ex As Exception
            ' An exception before the time stamp is complete returns an empty string, which
            ' CreateDataLog does not treat as an error.
            WriteErrorLogFile(strLogDateTime1 & vbCrLf & ex.ToString, "UpdateDataLog Invalid Date Time")
            Return strReturnValue
        End Try

        ' Only types 65 (alarms), 66 and 76 (data) are handled; any other type writes nothing and
        ' returns the time stamp, so the caller clears the record.
        strLogType = shtRegValue(3)

        ' An alarm record holds four alarm codes, one in the high byte of each of registers 4, 8,
        ' 12 and 16; 0x0700 in register 4 gives code "7" for DEVICE 1, and a code of 0 is skipped
        ' by CreateAlarmLog.
        If strLogType = "65" Then

            strHexaValue = MakeString(Hex(shtRegValue(4)), 4)
            strAlarm1 = CInt("&H" & strHexaValue.Substring(0, 2))
            CreateAlarmLog(intDeviceId, strEquipmentId, intEquipmentIndex, strLogDateTime, strAlarm1, "DEVICE 1 ")

            strHexaValue = MakeString(Hex(shtRegValue(8)), 4)
            strAlarm1 = CInt("&H" & strHexaValue.Substring(0, 2))
            CreateAlarmLog(intDeviceId, strEquipmentId, intEquipmentIndex, strLogDateTime, strAlarm1, "DEVICE 2 ")

            strHexaValue = MakeString(Hex(shtRegValue(12)), 4)
            strAlarm1 = CInt("&H" & strHexaValue.Substring(0, 2))
            CreateAlarmLog(intDeviceId, strEquipmentId, intEquipmentIndex, strLogDateTime, strAlarm1, "DEVICE 3 ")

            strHexaValue = MakeString(Hex(shtRegValue(16)), 4)
            strAlarm1 = CInt("&H" & strHexaValue.Substring(0, 2))
            CreateAlarmLog(intDeviceId, strEquipmentId, intEquipmentIndex, strLogDateTime, strAlarm1, "DEVICE 4 ")

        ElseIf strLogType = "66" Or strLogType = "76" Then

            ' Start of the ILOG sensor values inside the record: each temperature sensor takes
            ' four registers, with the value first and the set value next.
            Dim intQueueIndex As Integer

            intQueueIndex = 6

            If strDeviceCode.Contains("AC") Then

                ' A batch is identified by the record's date, the batch number in register 12
                ' joined to the printed date, and the equipment; the newest match is reused.
                strQuery = "Select * from BatchMaster where BatchDate Like " & "'" & TranslateDate_SQLite(strLogDateTime) & "%' and BatchNo=" & "'" &
                    shtRegValue(12) & ":" & TranslateDateForPrint(strLogDateTime) & "' " & " and EquipmentId=" & strEquipmentId & " order by BatchDate desc LIMIT 1"
                MyBatchDataTable = GetDataTable(strQuery, strTransDBName)

                ' A new batch is opened with the record's time as both date and start time and
                ' status 0; a failed insert returns an "Error" string so the record is kept on the
                ' device.
                If MyBatchDataTable.Rows.Count = 0 Then
                    strQuery = "Insert Into BatchMaster (EquipmentId,BatchDate,BatchNo,BatchStartTime,BatchStatus)
                VALUES " &
                "(" & strEquipmentId & ",'" & TranslateDateTime_SQLite(strLogDateTime) & "','" & shtRegValue(12) & ":" & TranslateDateForPrint(strLogDateTime) &
                    "','" & TranslateDateTime_SQLite(strLogDateTime) & "',0)"
                    intBatchId = InsertRecordQuery(strQuery, strTransDBName)
                    If intBatchId = 0 Then
                        strReturnValue = "Error-" & strLogDateTime
                        Return strReturnValue
                    End If
                Else

                    intBatchId = MyBatchDataTable.Rows(0)("BatchId")
                End If

                ' Equipment parameters sorted by EquipmentParameterId fill columns Parameter1
                ' upward in that order.
                MyTempDataTable = CopyToDataTable(MyEquipmentDataSet.Tables(1).Select("EquipmentId=" & strEquipmentId, "EquipmentParameterId"))

                strTempQuery = String.Empty
                strQuery = String.Empty
                strEventQuery = String.Empty
                strEventValue = String.Empty

                For j = 0 To MyTempDataTable.Rows.Count - 1

                    Try
                        ' Finds the register offset for this parameter code; a code missing from
                        ' StrACParameters leaves intBitPosition at the value set for the previous
                        ' parameter.
                        For intACPosition = 0 To StrACParameters.Length - 1

                            If MyTempDataTable.Rows(j)("ParameterCode").ToString = StrACParameters(intACPosition).Split("@")(0) Then

                                intBitPosition = StrACParameters(intACPosition).Split("@")(1)
                                Exit For
                            Else
                                Continue For
                            End If

                        Next

                        ' Codes containing "MP" use the mapping range conversion and all others
                        ' the ILOG range conversion; only numeric results are scaled by the
                        ' parameter's resolution.
                        If MyTempDataTable.Rows(j)("ParameterCode").ToString.Contains("MP") Then
                            strTSensorValue = GetMappingDataRange("AC", shtRegValue(intBitPosition))
                        Else
                            strTSensorValue = GetILogDataRange("AC", shtRegValue(intBitPosition))
                        End If

                        If IsNumeric(strTSensorValue) Then
                            strTSensorValue = FormatParameterValue(strTSensorValue, MyTempDataTable.Rows(j)("ParameterResolution"))
                        End If

                        If strQuery <> String.Empty Then
                            strQuery = strQuery & ", "
                        End If

                        ' Column number n is j+1; the row stores the code in ParameterCode and the
                        ' value in ParameterValue, and leaves Parameter and ParameterUnit empty.
                        strQuery = strQuery & " Parameter" & j + 1 & ", ParameterCode" & j + 1 &
                            ", ParameterUnit" & j + 1 & ", ParameterValue" & j + 1

                        If strTempQuery <> String.Empty Then
                            strTempQuery = strTempQuery & ", "
                        End If

                        strTempQuery = strTempQuery & "'','" & MyTempDataTable.Rows(j)("ParameterCode").ToString & "','','" & strTSensorValue & "'"

                    Catch ex As Exception
                        WriteErrorLogFile(ex.ToString, " UpdateDataLog-READING AUTOCLAVE DATA")
                    End Try


                Next
                ' After the loop j equals the row count, so the remaining columns up to 20 are
                ' padded with empty strings; 12 parameters fill columns 1 to 12 and leave 13 to 20
                ' empty.
                For k = j + 1 To 20

                    If strQuery <> String.Empty Then
                        strQuery = strQuery & ", "
                    End If

                    strQuery = strQuery & " Parameter" & k & ", ParameterCode" & k &
                        ", ParameterUnit" & k & ", ParameterValue" & k

                    If strTempQuery <> String.Empty Then
                        strTempQuery = strTempQuery & ", "
                    End If

                    strTempQuery = strTempQuery & "'','','',''"

                Next

                If Not MyTempDataTable Is Nothing Then
                    MyTempDataTable.Dispose()
                End If

            Else

                ' The channel count is the device code with its group name removed, kept in a
                ' shared field.
                strEquipmentChannelCount = MyEquipmentDataSet.Tables(0).Rows(intEquipmentIndex)("DeviceCode").ToString.Replace(MyEquipmentDataSet.Tables(0).Rows(intEquipmentIndex)("DeviceTypeGroup"), String.Empty)

                ' Temperature rows are taken in pairs: row j supplies the set-value resolution and
                ' row j+1 the sensor resolution, which is why j is advanced once more inside the
                ' loop.
                MyTempDataTable = CopyToDataTable(MyEquipmentDataSet.Tables(1).Select("ParameterCode Like 'T%' And EquipmentId=" & strEquipmentId, "EquipmentParameterId"))

                strTempQuery = String.Empty
                strQuery = String.Empty

                Dim TSensorNo As Integer = 0

                For j = 0 To MyTempDataTable.Rows.Count - 1

                    Try
                        ' Registers are read at 6 and 7 for the first sensor and at 10 and 11 for
                        ' the second, because the index moves by 1 and then by 3; four T rows
                        ' therefore fill sensor columns 1 and 2.
                        strTSensorValue = GetILogDataRange("ILOG", shtRegValue(intQueueIndex))
                        If IsNumeric(strTSensorValue) Then
                            strTSensorValue = FormatParameterValue(strTSensorValue, MyTempDataTable.Rows(j + 1)("ParameterResolution"))
                        End If
                        intQueueIndex = intQueueIndex + 1
                        strTSetValue = GetILogDataRange("ILOG", shtRegValue(intQueueIndex))
                        If IsNumeric(strTSetValue) Then
                            strTSetValue = FormatParameterValue(shtRegValue(intQueueIndex), MyTempDataTable.Rows(j)("ParameterResolution"))
                        End If

                        ' Skips the two unused registers of this sensor's four-register slot.
                        intQueueIndex = intQueueIndex + 3

                        If strQuery <> String.Empty Then
                            strQuery = strQuery & ", "
                        End If

                        strQuery = strQuery & " SensorSetValue" & TSensorNo + 1 & ", SensorLowerValue" & TSensorNo + 1 &
                        ", SensorValue" & TSensorNo + 1 & ", SensorUpperValue" & TSensorNo + 1

                        If strTempQuery <> String.Empty Then
                            strTempQuery = strTempQuery & ", "
                        End If

                        strTempQuery = strTempQuery & "'" & strTSetValue & "','0','" & strTSensorValue & "','0'"

                        j = j + 1
                        TSensorNo = TSensorNo + 1

                    Catch ex As Exception
                        WriteErrorLogFile(ex.ToString, " UpdateDataLog-READING TEMPERATURE")
                    End Try
                Next

                ' Sensor columns after the last one filled, up to 10, are padded with '0'.
                For k = TSensorNo + 1 To 10

                    If strQuery <> String.Empty Then
                        strQuery = strQuery & ", "
                    End If

                    strQuery = strQuery & " SensorSetValue" & k & ", SensorLowerValue" & k &
                        ", SensorValue" & k & ", SensorUpperValue" & k

                    If strTempQuery <> String.Empty Then
                        strTempQuery = strTempQuery & ", "
                    End If

                    strTempQuery = strTempQuery & "'0','0','0','0'"

                Next
                If Not MyTempDataTable Is Nothing Then
                    MyTempDataTable.Dispose()
                End If
                ' Only the HC group stores humidity in columns 11 to 20; every other group gets
                ' '0' there.
                If MyEquipmentDataSet.Tables(0).Rows(intEquipmentIndex)("DeviceTypeGroup") = "HC" Then
                    intQueueIndex = 14
                    MyTempDataTable = CopyToDataTable(MyEquipmentDataSet.Tables(1).Select("ParameterCode like 'H%' And EquipmentId=" & strEquipmentId, "EquipmentParameterId"))

                    ' The loop stops three rows short of the H row count, so five H rows produce
                    ' two humidity columns.
                    For j = 0 To MyTempDataTable.Rows.Count - 4
                        Try
                            ' Register 14 is the set value and register 15 the first reading; each
                            ' later row reads one more register and reuses the first set value.
                            ' The limits come from strHSensorLL and strHSensorUL by equipment
                            ' position.
                            If j = 0 Then
                                strHSetValue = FormatParameterValue(shtRegValue(intQueueIndex), MyTempDataTable.Rows(j)("ParameterResolution"))
                                intQueueIndex = intQueueIndex + 1
                                strHSensorValue = FormatParameterValue(shtRegValue(intQueueIndex), MyTempDataTable.Rows(j)("ParameterResolution"))

                            Else
                                strHSensorValue = FormatParameterValue(shtRegValue(intQueueIndex), MyTempDataTable.Rows(j)("ParameterResolution"))

                            End If

                            If strQuery <> String.Empty Then
                                strQuery = strQuery & ", "
                            End If

                            strQuery = strQuery & " SensorSetValue" & j + 11 & ", SensorLowerValue" & j + 11 & ", SensorValue" & j + 11 & ", SensorUpperValue" & j + 11

                            If strTempQuery <> String.Empty Then
                                strTempQuery = strTempQuery & ", "
                            End If

                            strTempQuery = strTempQuery & "'" & strHSetValue & "','" & strHSensorLL(intEquipmentIndex) & "','" & strHSensorValue & "','" & strHSensorUL(intEquipmentIndex) & "'"
                            intQueueIndex = intQueueIndex + 1

                        Catch ex As Exception
                            WriteErrorLogFile(ex.ToString, " UpdateDataLog-READING TEMPERATURE")
                        End Try
                    Next
                    ' After the loop j is the H row count minus 3, so padding starts at the column
                    ' after the last one filled; five rows give columns 11 and 12 and pad 13 to
                    ' 20.
                    For k = j + 11 To 20

                        If strQuery <> String.Empty Then
                            strQuery = strQuery & ", "
                        End If

                        strQuery = strQuery & " SensorSetValue" & k & ", SensorLowerValue" & k &
                            ", SensorValue" & k & ", SensorUpperValue" & k

                        If strTempQuery <> String.Empty Then
                            strTempQuery = strTempQuery & ", "
                        End If

                        strTempQuery = strTempQuery & "'0','0','0','0'"

                    Next
                    If Not MyTempDataTable Is Nothing Then
                        MyTempDataTable.Dispose()
                    End If
                Else

                    ' Without humidity, the ten columns 11 to 20 are written as zeros using j as
                    ' the column number.
                    j = 11
                    For k = 1 To 10
                        If strQuery <> String.Empty Then
                            strQuery = strQuery & ", "
                        End If

                        strQuery = strQuery & " SensorSetValue" & j & ", SensorLowerValue" & j &
                        ", SensorValue" & j & ", SensorUpperValue" & j

                        If strTempQuery <> String.Empty Then
                            strTempQuery = strTempQuery & ", "
                        End If

                        strTempQuery = strTempQuery & "'0','0','0','0'"
                        j = j + 1
                    Next

                End If

            End If

            ' Register 5 is the event code; only AC devices turn it into text, so the extra event
            ' row below is added for AC batches only.
            strEventWrite = GetEvent(shtRegValue(5), strDeviceCode)

            ' The event becomes its own BatchMasterDetail row under the same batch and time, with
            ' the text in ParameterValue1 and the other 19 parameter columns empty.
            If strEventWrite <> String.Empty Then
                strEventQuery = "Parameter1, ParameterCode1, ParameterUnit1, ParameterValue1"
                strEventValue = "'','','','" & strEventWrite & "'"
                For j = 2 To 20
                    If strEventQuery <> String.Empty Then
                        strEventQuery = strEventQuery & ", "
                    End If

                    strEventQuery = strEventQuery & " Parameter" & j & ", ParameterCode" & j &
                        ", ParameterUnit" & j & ", ParameterValue" & j

                    If strEventValue <> String.Empty Then
                        strEventValue = strEventValue & ", "
                    End If

                    strEventValue = strEventValue & "'','','',''"
                Next
                If strQuery1 <> String.Empty Then
                    strQuery1 = strQuery1 & ";"
                End If
                strQuery1 = strQuery1 & " INSERT INTO BatchMasterDetail (BatchId,LogDateTime," & strEventQuery & ") VALUES (" & intBatchId & ",'" & strLogDateTime & "'," & strEventValue & ")"
            End If
            ' An AC record adds a detail row and moves the batch end time to this record's time;
            ' the other groups insert into a table named Equipment_Log_ followed by the equipment
            ' id.
            If strDeviceCode.Contains("AC") Then
                strQuery = " INSERT INTO BatchMasterDetail (BatchId,LogDateTime," & strQuery & ") VALUES (" & intBatchId & ",'" & strLogDateTime & "'," &
                        strTempQuery & ");"
                strQuery = strQuery & "Update BatchMaster Set BatchEndTime" & " = '" & TranslateDateTime_SQLite(strLogDateTime) & "' where BatchId=" & intBatchId & ";"
            Else
                strQuery = " INSERT INTO Equipment_Log_" & strEquipmentId & " (LogDateTime," & strQuery & ") VALUES ('" & strLogDateTime & "'," &
                        strTempQuery & ");"
            End If
            If strQuery1 <> String.Empty Then
                strQuery = strQuery & strQuery1
            End If
            ' Every statement of the record goes in one call; a result of 0 is reported as an
            ' error so the caller keeps the record on the device.
            Dim intId As Long = InsertRecordQuery(strQuery, strTransDBName)
            If intId = 0 Then
                strReturnValue = "Error:- " & strLogDateTime
            Else
                UpdateEquipmentWrite("LastDataLog", strLogDateTime, strEquipmentId, "-")
            End If

        End If
        ' For a successful record the time stamp is returned, and CreateDataLog writes it to
        ' diagnostics.
        Return strReturnValue
    End Function

    ''' <summary>
    ''' Stores one alarm from a device record with a description looked up by code and device group
    ''' and the SMS/email status to use. It overwrites the shared strQuery, strTempQuery and
    ''' MyTempDataTable, so it must not run while UpdateDataLog is building a data record.
    ''' </summary>
    Private Sub CreateAlarmLog(ByVal intDeviceId As Integer, ByVal strEquipmentId As String,
                               ByVal intEquipmentIndex As Integer, ByVal strLogDateTime As String,
                               ByVal strAlarmCode As String, ByVal strAlarmMessage As String)

        ' The alarm count shown comes from intPLCAlarmLogCount slot 0, whatever it currently
        ' holds.
        UpdateEquipmentWrite("AlaramLogCount", intPLCAlarmLogCount(0), strEquipmentId, "-")
        ' The code text is compared as a number, so "0" means no alarm and nothing is written.
        If strAlarmCode = 0 Then
            Exit Sub
        End If

        strQuery = String.Empty

        Try

            Try

                ' The group is matched with LIKE '%group%', so a configured alarm whose group text
                ' contains this equipment's group also matches.
                strTempQuery = "AlarmCode='" & strAlarmCode & "' And DeviceTypeGroup like '%" & MyEquipmentDataSet.Tables(0).Rows(intEquipmentIndex)("DeviceTypeGroup") & "%'"

                ' PLC WILL SEND THE ALARM CODE X THIS WILL PASS THE ALARM DESCRIPTION Y 

                Try

                    ' AMCODE - ALARMCODE GIVEN BY PLC
                    ' ALARMDESCRIPTION - OUR OWN ALARMDESCRIPTION CREATED IN THE TABLE
                    MyTempDataTable = CopyToDataTable(MyAlarmCodeDataSet.Tables(0).Select(strTempQuery))
                    If MyTempDataTable Is Nothing Then
                        strTempQuery = "ALARM CODE " & strAlarmCode & " NOT CONFIGURED"

                    Else

                        If MyTempDataTable.Rows.Count = 0 Then
                            strTempQuery = "ALARM CODE " & strAlarmCode & " NOT CONFIGURED"
                        Else
                            ' The device label passed in, such as "DEVICE 2 ", is put in front of
                            ' the configured description; unknown codes are stored as "ALARM CODE
                            ' n NOT CONFIGURED".
                            strTempQuery = strAlarmMessage & MyTempDataTable.Rows(0)("AlarmDescription")
                        End If

                    End If

                Catch ex As Exception
                    strTempQuery = "ALARM CODE " & strAlarmCode & " NOT CONFIGURED"
                End Try

                If Not MyTempDataTable Is Nothing Then
                    MyTempDataTable.Dispose()

                End If
                If strQuery <> String.Empty Then
                    strQuery = strQuery & ";"
                End If

                'STATUS 4 == NOT EXECUTED 
                '0 == IN PROGRESS

                Try
                    ' A mapping flag of "1" queues the message with "0" and anything else gives
                    ' "4"; with no mapping row the two statuses keep the values left by the
                    ' constructor or the previous alarm.
                    If MyApplicationSetupDataSet.Tables(0).Rows(0)("SMSOption").ToString = "Y" Or
                        MyApplicationSetupDataSet.Tables(0).Rows(0)("EmailOption").ToString = "Y" Then
                        MyTempDataTable = CopyToDataTable(MyEqipmentAlarmCode.Select("EquipmentId=" & strEquipmentId & " AND AlarmCode ='" & strAlarmCode & "'"))

                        If MyTempDataTable.Rows.Count > 0 Then
                            If MyTempDataTable.Rows(0)("SMSStatus") = "1" Then
                                strSMSStatus = "0"
                            Else
                                strSMSStatus = "4"
                            End If
                            If MyTempDataTable.Rows(0)("EmailStatus") = "1" Then
                                strEmailStatus = "0"
                            Else
                                strEmailStatus = "4"
                            End If
                        End If

                        If Not MyTempDataTable Is Nothing Then
                            MyTempDataTable.Dispose()
                        End If


                    End If


                Catch ex As Exception
                    ' A failed lookup stores the alarm with both messages marked not to be sent.
                    strSMSStatus = 4
                    strEmailStatus = 4
                    WriteErrorLogFile("EquipmentId: " & strEquipmentId & " AND AlarmCode :" & strAlarmCode, "CHECK SMS & EMAIL STATUS")
                End Try
                ' The equipment name and description go through ReplaceStr before being placed in
                ' quotes; the alarm uses the record's time, not the time it was read.
                strQuery = strQuery & " INSERT INTO EquipmentAlarmLog (EquipmentId, EquipmentName, LogDateTime, AlarmEvent,SMSStatus,EmailStatus) " &
                        " VALUES ('" & strEquipmentId & "','" & ReplaceStr(MyEquipmentDataSet.Tables(0).Rows(intEquipmentIndex)("EquipmentName")) & "'," &
                        " '" & strLogDateTime & "','" & ReplaceStr(strTempQuery) & "','" & strSMSStatus & "','" & strEmailStatus & "')"
            Catch ex As Exception

                WriteErrorLogFile(ex.ToString, "UpdateAlarmLog-Log DateTime")
            End Try

        Catch ex As Exception
            WriteErrorLogFile("ALARM LOG FAILED AT " & Date.Now.ToString("yyyy-MM-dd HH:mm:ss"), "CreateAlarmLog")
            Exit Sub

        End Try
        ' LastAlarmLog is updated only when the insert returns a non-zero id.
        Dim lngAlarmLogId As Long = InsertRecordQuery(strQuery, strTransDBName)

        If lngAlarmLogId = 0 Then
            Exit Sub
        End If
        Try
            ' WE HAVE ALARM CODE HERE . HENCE UPDATE THE ALARM TABLE 
            UpdateEquipmentWrite("LastAlarmLog", strLogDateTime, strEquipmentId, "-")
        Catch ex As Exception
            WriteErrorLogFile(ex.ToString, "CreateAlarmLog")
        End Try

    End Sub

    ''' <summary>
    ''' Turns the event code of an AC record into text; the values 1, 2, 4, 8, 16 and 32 each map to
    ''' one event, for example 8 to "STERILISATION START". Any other value, including a combination
    ''' such as 3, returns an empty string, so no event row is written.
    ''' </summary>
    Private Function GetEvent(intEventValue As Integer, strDeviceCode As String) As String
        Dim StrEvent As String

        Try

            If Not strDeviceCode.Contains("AC") Then

                Return String.Empty
            End If
            StrEvent = String.Empty

            If intEventValue = 0 Then
                Return String.Empty
            ElseIf intEventValue = 1 Then

                StrEvent = "PROCESS START"

            ElseIf intEventValue = 2 Then

                StrEvent = "AIR VALVE OPEN"

            ElseIf intEventValue = 4 Then

                StrEvent = "AIR VALVE CLOSE"

            ElseIf intEventValue = 8 Then

                StrEvent = "STERILISATION START"

            ElseIf intEventValue = 16 Then
                StrEvent = "STERILISATION END"

            ElseIf intEventValue = 32 Then

                StrEvent = "F0 VALUE"

            End If
        Catch ex As Exception
            StrEvent = String.Empty
        End Try
        Return StrEvent
    End Function

    Private Function ReadAlarmLogCount(ByVal strEquipmentId As String) As Integer()

    End Function

    ''' <summary>
    ''' First of the six holding registers of the device clock, written in RTC() order.
    ''' </summary>
    Public Const intRTCRegister As Integer = 100

    ''' <summary>
    ''' Writes RTC() to the clock of an equipment with pending 'RTC' rows in Equipments_Write and
    ''' marks them 'D' (done) or 'F' (failed).
    ''' </summary>
    Private Sub WriteEquipmentRTC(ByVal intDeviceId As Integer, ByVal strEquipmentId As String)
        ' Uses a parameterised command on its own connection; the Using block closes it on every
        ' path, including the early exit when nothing is pending.
        Try
            Using objConnection As New SQLiteConnection("data source =" & strDBPath & strConfigDBName & ";Password =" & strDBPassword)
                objConnection.Open()
                Dim objCommand As New SQLiteCommand("SELECT COUNT(*) FROM Equipments_Write WHERE ActionType='RTC' AND WriteStatus='P' AND EquipmentId=@EquipmentId", objConnection)
                objCommand.Parameters.AddWithValue("@EquipmentId", strEquipmentId)
                ' Runs only when at least one 'RTC' request with status 'P' exists for this
                ' equipment.
                If objCommand.ExecuteScalar() = 0 Then Exit Sub

                ' RTC() gives 12 bytes, two per field in big-endian order: seconds, minutes,
                ' hours, day, month, year.
                Dim bytClock() As Byte = RTC()
                Dim shtClock(5) As Short
                Dim strStatus As String = "F"
                If Not bytClock Is Nothing Then
                    For i As Integer = 0 To 5
                        ' Each byte pair is joined back into one register value, high byte first;
                        ' seconds of 45 arrive as 0x00, 0x2D and become 45. Clock values stay far
                        ' below 32767, so the Short does not overflow.
                        shtClock(i) = bytClock(2 * i) * 256 + bytClock(2 * i + 1)
                    Next
                    If objModBus.WriteInputRegister(intDeviceId, intRTCRegister, 6, shtClock) Then strStatus = "D"
                End If
                ' Every pending RTC row of the equipment is closed in one update, with 'D' after a
                ' successful write and 'F' otherwise, so a failed request is not retried.
                objCommand.CommandText = "UPDATE Equipments_Write SET WriteStatus=@WriteStatus WHERE ActionType='RTC' AND WriteStatus='P' AND EquipmentId=@EquipmentId"
                objCommand.Parameters.AddWithValue("@WriteStatus", strStatus)
                objCommand.ExecuteNonQuery()
                UpdateServiceDiagnosis(IIf(strStatus = "D", "RTC WRITTEN", "RTC WRITE FAILED") & " FOR EQUIPMENT " & strEquipmentId & " AT " & Date.Now.ToString("dd-MM-yyyy HH:mm:ss"), 1)
            End Using
        Catch ex As Exception
            WriteErrorLogFile(ex.Message, "EQUIPMENT WRITE")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the six clock registers written by WriteEquipmentRTC from the local time, two bytes
    ''' each. HostToNetworkOrder puts the high byte first, so on a little-endian host byte 2i is the
    ''' high byte and byte 2i+1 the low byte.
    ''' </summary>
    Public Function RTC() As Byte()

        Try

            Dim Buffer As Byte() = New Byte(11) {}
            ' MakeString pads to two digits, but the result goes into an Integer, so "05" becomes
            ' 5; Date.Now is read again for each field.
            Dim Intvalue As Integer = MakeString(Date.Now.Second.ToString, 2)
            ' SECS
            dbValue = BitConverter.GetBytes(IPAddress.HostToNetworkOrder(CShort(Intvalue)))
            Buffer(0) = dbValue(0)
            Buffer(1) = dbValue(1)

            ' MINUTES
            Intvalue = MakeString(Date.Now.Minute.ToString, 2)
            dbValue = BitConverter.GetBytes(IPAddress.HostToNetworkOrder(CShort(Intvalue)))
            Buffer(2) = dbValue(0)
            Buffer(3) = dbValue(1)

            ' HOURS
            Intvalue = MakeString(Date.Now.Hour, 2)
            dbValue = BitConverter.GetBytes(IPAddress.HostToNetworkOrder(CShort(Intvalue)))
            Buffer(4) = dbValue(0)
            Buffer(5) = dbValue(1)
            Intvalue = MakeString(Date.Now.Day.ToString, 2)
            ' DAY
            dbValue = BitConverter.GetBytes(IPAddress.HostToNetworkOrder(CShort(Intvalue)))
            Buffer(6) = dbValue(0)
            Buffer(7) = dbValue(1)
            Intvalue = MakeString(Date.Now.Month.ToString, 2)
            ' MONTH
            dbValue = BitConverter.GetBytes(IPAddress.HostToNetworkOrder(CShort(Intvalue)))
            Buffer(8) = dbValue(0)
            Buffer(9) = dbValue(1)
            ' YEAR
            dbValue = BitConverter.GetBytes(IPAddress.HostToNetworkOrder(CShort(Date.Now.Year)))
            Buffer(10) = dbValue(0)
            Buffer(11) = dbValue(1)
            ' Any exception returns Nothing, and WriteEquipmentRTC then marks the request 'F'
            ' without writing.
            RTC = Buffer
        Catch ex As Exception
            RTC = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Reverse lookup in a list shaped "text#value@text#value": it returns the text whose value
    ''' equals strValue, so "OFF#0@ON#1" with "1" gives "ON".
    ''' </summary>
    Private Function GetDropDownValues(ByVal strWParameterDropDownValue As String, ByVal strValue As String) As String

        Dim strReturnValue As String = String.Empty

        ' An entry without "#" raises an index error on strHash(1), which is not caught here and
        ' reaches the caller.
        strAt = strWParameterDropDownValue.Split("@")
        For i As Integer = 0 To UBound(strAt)
            strHash = strAt(i).Split("#")
            For j As Integer = 0 To UBound(strHash)
                If strValue = strHash(1) Then
                    strValue = strHash(0)
                    strReturnValue = strValue
                    Return strReturnValue
                End If
            Next
        Next
        ' An empty string means no entry matched.
        Return strReturnValue
    End Function

End Class
