Imports System.Data.SQLite

' Stands in for the data loggers on the service's serial line, and registers them for the service.
'   ModbusDevice.exe run <settings file> <pty path> <status file>
'       answers as the slaves of the settings file on the pseudo-terminal; a file
'       ModbusDevice.stop.<slave> beside the status file makes that slave fall silent.
'   ModbusDevice.exe setup <settings file> <database folder>
'       registers the slaves as equipment (see Setup).
' A settings file holds port=<n> and one line per slave of key=value pairs (see stubs/devices.conf).
Public Module Program
    Public Function Main(ByVal args() As String) As Integer
        If args.Length = 4 AndAlso args(0) = "run" Then
            Dim objLink As New ModbusLink
            For Each dicLine In ReadSettings(args(1)).Where(Function(d) d.ContainsKey("slave"))
                Dim objDevice As New SimulatedDevice(dicLine, Now)
                objLink.Devices(objDevice.SlaveId) = objDevice
            Next
            Dim strFolder As String = Path.GetDirectoryName(Path.GetFullPath(args(3)))
            objLink.IsStopped = Function(id) File.Exists(Path.Combine(strFolder, "ModbusDevice.stop." & id))
            Serve(args(2), objLink, args(3))
            Return 0
        ElseIf args.Length = 3 AndAlso args(0) = "setup" Then
            Setup(ReadSettings(args(1)), args(2))
            Return 0
        End If
        Console.Error.WriteLine("usage: ModbusDevice.exe run <settings> <pty> <status file> | setup <settings> <database folder>")
        Return 2
    End Function

    Public Function ReadSettings(ByVal strFile As String) As List(Of Dictionary(Of String, String))
        Dim lstLines As New List(Of Dictionary(Of String, String))
        For Each strLine In File.ReadAllLines(strFile).Select(Function(l) l.Split("#"c)(0).Trim).Where(Function(l) l <> "")
            lstLines.Add(strLine.Split({" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries).ToDictionary(Function(p) p.Split("="c)(0), Function(p) p.Substring(p.IndexOf("="c) + 1)))
        Next
        Return lstLines
    End Function

    ''' <summary>Answers on the pseudo-terminal until it closes; writes each slave's state to the
    ''' status file after every frame answered.</summary>
    Public Sub Serve(ByVal strPty As String, ByVal objLink As ModbusLink, ByVal strStatusFile As String)
        Using objPort As New FileStream(strPty, FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite, 1)
            Dim bytBuffer(511) As Byte
            Do
                Dim intCount As Integer = objPort.Read(bytBuffer, 0, bytBuffer.Length)
                If intCount <= 0 Then Exit Do
                Dim bytReply() As Byte = objLink.Receive(bytBuffer, intCount, Now)
                If bytReply Is Nothing Then Continue Do
                objPort.Write(bytReply, 0, bytReply.Length)
                objPort.Flush()
                If strStatusFile <> "" Then
                    For Each objDevice In objLink.Devices.Values
                        objDevice.Tick(Now)
                    Next
                    File.WriteAllLines(strStatusFile, objLink.Devices.Values.Select(Function(d) String.Format("slave {0} {1} {2}: records={3} clock={4:yyyy-MM-dd HH:mm:ss}{5}",
                        d.SlaveId, d.Kind, d.Name, d.RecordCount, d.Clock(Now), If(objLink.IsStopped(d.SlaveId), " stopped", ""))))
                End If
            Loop
        End Using
    End Sub

    ''' <summary>
    ''' Registers each slave of the settings in the databases of strFolder, once per slave id: the
    ''' CommunicationParameter port; an Equipments row (DeviceTypeGroup = kind, DeviceTypeId and
    ''' DeviceCode from DeviceType, CommunicationId = slave, offline); its Equipments_Parameter rows,
    ''' copied from DeviceTypeParameter in ParameterGroupNo, ParameterSrNo order (the order
    ''' clsDataLog pairs them in), ParameterColor from BGColor as the program's registration
    ''' (InsertEquipmentParameter) takes it; an Equipment_SMS_Email row for its alarm code when
    ''' alerts=1; and its Equipment_Log_&lt;EquipmentId&gt; table in the Transaction database.
    ''' </summary>
    Public Sub Setup(ByVal lstSettings As List(Of Dictionary(Of String, String)), ByVal strFolder As String)
        Using objConfig As New SQLiteConnection("data source =" & Path.Combine(strFolder, "Config_DB.db")),
              objDevice As New SQLiteConnection("data source =" & Path.Combine(strFolder, "Device_DB.db")),
              objTrans As New SQLiteConnection("data source =" & Path.Combine(strFolder, "Transaction_DB.db"))
            objConfig.Open() : objDevice.Open() : objTrans.Open()
            For Each dicLine In lstSettings.Where(Function(d) d.ContainsKey("port"))
                Execute(objConfig, "UPDATE CommunicationParameter SET CommunicationPort=@p0", dicLine("port"))
            Next
            For Each dicLine In lstSettings.Where(Function(d) d.ContainsKey("slave"))
                Dim objSim As New SimulatedDevice(dicLine, Now, Sub(s) Return)
                Dim objType As DataRow = Query(objDevice, "SELECT DeviceTypeId, DeviceCode FROM DeviceType WHERE DeviceTypeGroup=@p0", objSim.Kind).Rows(0)
                Dim objId = Query(objConfig, "SELECT EquipmentId FROM Equipments WHERE CommunicationId=@p0", objSim.SlaveId).Rows.Cast(Of DataRow).Select(Function(r) r(0)).FirstOrDefault
                If objId Is Nothing Then
                    Execute(objConfig, "INSERT INTO Equipments (EquipmentName, EquipmentStatus, CommunicationId, DeviceTypeId, DeviceTypeGroup, DeviceCode, OnlineStatus) VALUES (@p0, 0, @p1, @p2, @p3, @p4, 1)",
                            objSim.Name, objSim.SlaveId, objType(0), objSim.Kind, objType(1))
                    objId = objConfig.LastInsertRowId
                    Dim tblParameters As DataTable = Query(objDevice, "SELECT *, BGColor AS ParameterColor FROM DeviceTypeParameter WHERE DeviceTypeId=@p0 ORDER BY ParameterGroupNo, ParameterSrNo", objType(0))
                    Dim lstColumns = Query(objConfig, "SELECT * FROM Equipments_Parameter WHERE 0").Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).
                        Where(Function(c) c <> "EquipmentId" AndAlso tblParameters.Columns.Contains(c)).ToList
                    For Each objRow As DataRow In tblParameters.Rows
                        Execute(objConfig, "INSERT INTO Equipments_Parameter (EquipmentId, " & String.Join(", ", lstColumns) & ") VALUES (@p0, " & String.Join(", ", lstColumns.Select(Function(c, i) "@p" & (i + 1))) & ")",
                                {objId}.Concat(lstColumns.Select(Function(c) objRow(c))).ToArray)
                    Next
                    If objSim.Text("alerts", "0") = "1" Then
                        Dim strCodeNo As String = objSim.Number("alarmcode", 1)
                        Dim objLookup = Query(objDevice, "SELECT * FROM DeviceAlarmLookUp WHERE AlarmCode=@p0 AND DeviceTypeGroup LIKE '%' || @p1 || '%'", strCodeNo, objSim.Kind).Rows.Cast(Of DataRow).Select(Function(r) r(0)).FirstOrDefault
                        Execute(objConfig, "INSERT INTO Equipment_SMS_Email (EquipmentId, AlarmLookupId, AlarmCode, SMSStatus, EmailStatus) VALUES (@p0, @p1, @p2, 1, 1)", objId, objLookup, strCodeNo)
                    End If
                    Console.WriteLine("registered slave {0} as equipment {1} ({2}, {3})", objSim.SlaveId, objId, objSim.Name, objType(1))
                End If
                Execute(objTrans, "CREATE TABLE IF NOT EXISTS Equipment_Log_" & CLng(objId) & " (LogDateTime TEXT, " &
                        String.Join(", ", Enumerable.Range(1, 20).Select(Function(n) String.Format("SensorSetValue{0} TEXT, SensorLowerValue{0} TEXT, SensorValue{0} TEXT, SensorUpperValue{0} TEXT", n))) & ")")
            Next
        End Using
    End Sub

    Private Function Command(ByVal objConnection As SQLiteConnection, ByVal strSql As String, ByVal objValues() As Object) As SQLiteCommand
        Dim objCommand As New SQLiteCommand(strSql, objConnection)
        For i = 0 To objValues.Length - 1
            objCommand.Parameters.AddWithValue("@p" & i, objValues(i))
        Next
        Return objCommand
    End Function

    Private Sub Execute(ByVal objConnection As SQLiteConnection, ByVal strSql As String, ParamArray objValues() As Object)
        Using objCommand = Command(objConnection, strSql, objValues)
            objCommand.ExecuteNonQuery()
        End Using
    End Sub

    Private Function Query(ByVal objConnection As SQLiteConnection, ByVal strSql As String, ParamArray objValues() As Object) As DataTable
        Dim tblResult As New DataTable
        Using objCommand = Command(objConnection, strSql, objValues), objReader = objCommand.ExecuteReader
            tblResult.Load(objReader)
        End Using
        Return tblResult
    End Function
End Module
