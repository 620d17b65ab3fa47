' Shared helpers for a service that keeps its configuration and logs in password-protected SQLite
' files, writes diagnostic XML files next to the executable, and turns device register values into
' text. Each SQLite helper opens its own connection from strDBPath, a database file name and
' strDBPassword, runs one command or batch, then closes it, so callers pass only SQL text and the
' name of the database to use. Most helpers log failures through WriteErrorLogFile and return
' Nothing, 0, False or a message instead of throwing. The audit-trail and setup readers build SQL
' by joining strings, with ReplaceStr doubling single quotes and Val forcing ids to numbers. The
' SYSTEM_DIAGNOSIS files are built by the Create methods and then edited in place by the matching
' Update methods, which skip the work when the file is absent.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Management
Imports System.ServiceProcess
Imports System.IO
Imports System.Security.Cryptography
Imports System.Data.SQLite
Imports System.Xml
Imports System.Windows.Forms
Imports selneNorService.Security

Module modFunctions
    ''' <summary>
    ''' Module-wide query buffer that GetCommunicationDetails and the audit-trail writers overwrite
    ''' before each use. Functions with their own strQuery parameter shadow it and never see this
    ''' field.
    ''' </summary>
    Dim strQuery As String
    ''' <summary>
    ''' Suffix of the SystemDiagnosis_*.xml file name and the CompanyCode text written into it.
    ''' Create and Update must see the same value here to work on the same file.
    ''' </summary>
    Dim strCompanyId As String
    ''' <summary>
    ''' Path of the monitoring XML edited by UpdateSystemDiagnosisXMLData. It is resolved once, when
    ''' the module is first used, from the executable's folder.
    ''' </summary>
    Public strSystemDiagnosisFilePath As String = System.Windows.Forms.Application.StartupPath & "\Data\Application_Monitoring.xml"


    ''' <summary>
    ''' Probes the configuration database by opening and closing a connection. It returns an empty
    ''' string on success and the exception message on failure, so callers test for empty text.
    ''' Nothing is written to the error log here.
    ''' </summary>
    Public Function ConnectDatbase() As String
        Dim strStatus As String = String.Empty
        Try
            Dim strConnection As String = "data source =" & strDBPath & strConfigDBName & ";Password =" & strDBPassword
            Dim connection As SQLiteConnection = New SQLiteConnection(strConnection)
            connection.Open()
            If connection.State = ConnectionState.Open Then
                connection.Close()
                connection.Dispose()
            End If
        Catch ex As Exception
            strStatus = ex.Message
        End Try
        Return strStatus
    End Function

    ''' <summary>
    ''' Appends one ErrorLogFile entry (local time, section, message) to today's
    ''' CommError_yyyyMMdd.xml, creating the folder and an empty file first when needed. The whole
    ''' file is loaded and saved again on every call. Any exception is swallowed, so logging can
    ''' never raise an error into the caller's own Catch block.
    ''' </summary>
    Sub WriteErrorLogFile(ByVal strMsg As String, ByVal strSection As String)

        Dim objWriter As XmlWriter = Nothing
        Dim xDoc As System.Xml.Linq.XDocument

        Try

            '*****Checks for CommError Folder. If not exists create
            If Not System.IO.Directory.Exists(Application.StartupPath & "\CommError\") Then
                ' Create directory
                System.IO.Directory.CreateDirectory(Application.StartupPath & "\CommError\")
            End If

            ' The file needs an ErrorLog root before XDocument.Load can read it and Root.Add can
            ' append to it, so a new file gets an empty root first.
            If Not File.Exists(Application.StartupPath & "\CommError\" & "\CommError_" & Date.Now.ToString("yyyyMMdd") & ".xml") Then
                Dim xmlWriterSetting As New System.Xml.XmlWriterSettings()

                xmlWriterSetting.Indent = True
                objWriter = XmlWriter.Create(Application.StartupPath & "\CommError\" & "\CommError_" & Date.Now.ToString("yyyyMMdd") & ".xml")
                With objWriter
                    .WriteStartDocument(True)
                    .WriteStartElement("ErrorLog")
                    .WriteEndElement()
                    .WriteEndDocument()
                    .Close()
                End With
            End If
            xDoc = System.Xml.Linq.XDocument.Load(Application.StartupPath & "\CommError\" & "\CommError_" & Date.Now.ToString("yyyyMMdd") & ".xml")
            Dim n As New System.Xml.Linq.XElement("ErrorLogFile")
            n.Add(New System.Xml.Linq.XElement("LogDateTime", TranslateDateTime(Now)))
            n.Add(New System.Xml.Linq.XElement("Section", strSection))
            n.Add(New System.Xml.Linq.XElement("Error", strMsg))
            xDoc.Root.Add(n)
            xDoc.Save(Application.StartupPath & "\CommError\" & "\CommError_" & Date.Now.ToString("yyyyMMdd") & ".xml")

            ' Only the file dated exactly seven days back is removed. If no error is logged on
            ' some day, that day's cleanup never runs and older files stay.
            If System.IO.File.Exists(Application.StartupPath & "\CommError\" & "\CommError_" & Now.AddDays(-7).ToString("yyyyMMdd") & ".xml") Then
                File.Delete(Application.StartupPath & "\CommError\" & "\CommError_" & Now.AddDays(-7).ToString("yyyyMMdd") & ".xml")
            End If
        Catch ex As Exception

        Finally
            ' objWriter is set only when the file was created during this call. Otherwise it is
            ' still Nothing here.
            If objWriter IsNot Nothing Then
                objWriter.Dispose()
                objWriter.Close()
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Appends one tab-separated, upper-cased line to today's LogFile-dd-MMM-yyyy.ini, creating the
    ''' file when it does not exist. Errors are swallowed.
    ''' </summary>
    Sub WriteLogFile(ByVal strMsg As String)
        Try
            Dim objWriter As StreamWriter
            If File.Exists(Application.StartupPath & "\LogFile-" & Now.ToString("dd-MMM-yyyy") & ".ini") Then
                objWriter = File.AppendText(Application.StartupPath & "\LogFile-" & Now.ToString("dd-MMM-yyyy") & ".ini")
            Else
                objWriter = File.CreateText(Application.StartupPath & "\LogFile-" & Now.ToString("dd-MMM-yyyy") & ".ini")
            End If
            ' Each write removes yesterday's file, so normally only today's log remains. Files
            ' older than one day are not looked at.
            If File.Exists(Application.StartupPath & "\LogFile-" & Now.AddDays(-1).ToString("dd-MMM-yyyy") & ".ini") Then
                File.Delete(Application.StartupPath & "\LogFile-" & Now.AddDays(-1).ToString("dd-MMM-yyyy") & ".ini")
            End If
            ' For example, the message "port open" is written as the timestamp, a tab, then "PORT
            ' OPEN".
            objWriter.WriteLine(TranslateDateTime(DateTime.Now) & vbTab & strMsg.ToUpper)
            objWriter.Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Builds year/month/day hour:minute:second with no zero padding, so 9:05:02 on day 7 of month
    ''' 3 becomes "Y/3/7 9:5:2". It takes any value CDate accepts. DBNull gives the text "NUll".
    ''' </summary>
    Public Function TranslateDateTime(ByVal strValue As Object) As String
        If Not IsDBNull(strValue) Then
            Dim dtValue As DateTime
            dtValue = CDate(strValue)
            Return dtValue.Year & "/" & dtValue.Month & "/" & dtValue.Day & " " & Hour(dtValue) & ":" & Minute(dtValue) & ":" & Second(dtValue)
        Else
            Return "NUll"
        End If
    End Function

    ''' <summary>
    ''' Uses the same fields as TranslateDateTime but pads each single-digit part with a zero, so
    ''' the same moment becomes "Y/03/07 09:05:02". UpdateEquipmentWrite uses this form for
    ''' LastPolled.
    ''' </summary>
    Public Function Translate_DateTime(ByVal strValue As Object) As String
        Dim strTemp As String
        If Not IsDBNull(strValue) Then
            Dim dtValue As DateTime
            dtValue = CDate(strValue)
            strTemp = dtValue.Year.ToString
            If dtValue.Month.ToString.Length < 2 Then
                strTemp = strTemp & "/0" & dtValue.Month.ToString
            Else
                strTemp = strTemp & "/" & dtValue.Month.ToString
            End If
            If dtValue.Day.ToString.Length < 2 Then
                strTemp = strTemp & "/0" & dtValue.Day.ToString
            Else
                strTemp = strTemp & "/" & dtValue.Day.ToString
            End If
            If dtValue.Hour.ToString.Length < 2 Then
                strTemp = strTemp & " 0" & dtValue.Hour.ToString
            Else
                strTemp = strTemp & " " & dtValue.Hour.ToString
            End If
            If dtValue.Minute.ToString.Length < 2 Then
                strTemp = strTemp & ":0" & dtValue.Minute.ToString
            Else
                strTemp = strTemp & ":" & dtValue.Minute.ToString
            End If
            If dtValue.Second.ToString.Length < 2 Then
                strTemp = strTemp & ":0" & dtValue.Second.ToString
            Else
                strTemp = strTemp & ":" & dtValue.Second.ToString
            End If
            Return strTemp
        Else
            Return "NUll"
        End If
    End Function

    ''' <summary>
    ''' Gives a zero-padded year-month-day with dashes and drops the time, for example "Y-03-07".
    ''' </summary>
    Public Function TranslateDate_SQLite(ByVal strValue As Object) As String
        Dim strTemp As String
        If Not IsDBNull(strValue) Then
            Dim dtValue As DateTime
            dtValue = CDate(strValue)
            strTemp = dtValue.Year.ToString
            If dtValue.Month.ToString.Length < 2 Then
                strTemp = strTemp & "-0" & dtValue.Month.ToString
            Else
                strTemp = strTemp & "-" & dtValue.Month.ToString
            End If
            If dtValue.Day.ToString.Length < 2 Then
                strTemp = strTemp & "-0" & dtValue.Day.ToString
            Else
                strTemp = strTemp & "-" & dtValue.Day.ToString
            End If
            Return strTemp
        Else
            Return "NUll"
        End If
    End Function

    ''' <summary>
    ''' Gives a zero-padded dashed date with hours and minutes. Seconds are always written as ":00",
    ''' so 9:05:59 on day 7 of month 3 becomes "Y-03-07 09:05:00".
    ''' </summary>
    Public Function TranslateDateTime_Datalog(ByVal strValue As Object) As String
        Dim strTemp As String
        If Not IsDBNull(strValue) Then
            Dim dtValue As DateTime
            dtValue = CDate(strValue)
            strTemp = dtValue.Year.ToString
            If dtValue.Month.ToString.Length < 2 Then
                strTemp = strTemp & "-0" & dtValue.Month.ToString
            Else
                strTemp = strTemp & "-" & dtValue.Month.ToString
            End If
            If dtValue.Day.ToString.Length < 2 Then
                strTemp = strTemp & "-0" & dtValue.Day.ToString
            Else
                strTemp = strTemp & "-" & dtValue.Day.ToString
            End If
            If dtValue.Hour.ToString.Length < 2 Then
                strTemp = strTemp & " 0" & dtValue.Hour.ToString
            Else
                strTemp = strTemp & " " & dtValue.Hour.ToString
            End If
            If dtValue.Minute.ToString.Length < 2 Then
                strTemp = strTemp & ":0" & dtValue.Minute.ToString
            Else
                strTemp = strTemp & ":" & dtValue.Minute.ToString
            End If
            strTemp = strTemp & ":00"
            Return strTemp
        Else
            Return "NUll"
        End If
    End Function

    ''' <summary>
    ''' Gives day-month-year with dashes and padded day and month, for example "07-03-Y" for day 7
    ''' of month 3.
    ''' </summary>
    Public Function TranslateDateForPrint(ByVal strValue As Object) As String
        Dim strTemp As String
        If Not IsDBNull(strValue) Then
            Dim dtValue As DateTime
            dtValue = CDate(strValue)
            strTemp = ""
            If dtValue.Day.ToString.Length < 2 Then
                strTemp = strTemp & "0" & dtValue.Day.ToString
            Else
                strTemp = strTemp & dtValue.Day.ToString
            End If
            If dtValue.Month.ToString.Length < 2 Then
                strTemp = strTemp & "-0" & dtValue.Month.ToString
            Else
                strTemp = strTemp & "-" & dtValue.Month.ToString
            End If
            strTemp = strTemp & "-" & dtValue.Year.ToString
            Return strTemp
        Else
            Return "NUll"
        End If
    End Function

    ''' <summary>
    ''' Loads the serial settings from CommunicationParameter into slot 0 of the shared port arrays.
    ''' Every row writes the same slot, so with several rows the last one wins, and with none the
    ''' previous values stay. Any error is swallowed, including iterating over Nothing when
    ''' GetDataTable fails.
    ''' </summary>
    Public Sub GetCommunicationDetails()
        Dim strSplit() As String
        Dim i As Integer
        Dim MyDataTable As DataTable
        Try
            strQuery = "Select * from CommunicationParameter"
            MyDataTable = GetDataTable(strQuery, strConfigDBName)
            For Each MyDataRow As DataRow In MyDataTable.Rows
                intComPort(0) = MyDataRow("CommunicationPort").ToString
                strParity(0) = MyDataRow("Parity").ToString
                intBaudRate(0) = MyDataRow("BaudRate").ToString
                intDataBit(0) = MyDataRow("DataBits").ToString
                intStopBit(0) = MyDataRow("StopBits").ToString
            Next

        Catch ex As Exception

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Runs a query, which may hold several statements, against the named database file and returns
    ''' the filled DataSet. On failure it logs under "GetDataSet" and returns Nothing. The
    ''' connection is closed in Finally on both paths.
    ''' </summary>
    Public Function GetDataSet(ByVal strQuery As String, ByVal strActiveDb As String) As DataSet
        Dim MyDataAdapter As SQLiteDataAdapter = Nothing
        Dim DBConnection As SQLiteConnection = Nothing
        Dim MyDataSet As DataSet = Nothing
        Try
            DBConnection = New SQLiteConnection("Data Source =" & strDBPath & strActiveDb & ";Password =" & strDBPassword)

            DBConnection.Open()
            Dim MyCommand As SQLiteCommand
            MyCommand = DBConnection.CreateCommand
            MyCommand.CommandText = strQuery
            ' The adapter is built from the command, so Fill uses the connection that is already
            ' open.
            MyDataAdapter = New SQLiteDataAdapter(MyCommand)
            MyDataSet = New DataSet()
            MyDataAdapter.Fill(MyDataSet)
            Return MyDataSet
        Catch ex As Exception
            WriteErrorLogFile(ex.Message, "GetDataSet")
            Return Nothing
        Finally
            If Not IsNothing(MyDataAdapter) Then
                MyDataAdapter.Dispose()
            End If
            If Not IsNothing(MyDataSet) Then
                MyDataSet.Dispose()
            End If
            If Not IsNothing(DBConnection) Then
                If DBConnection.State = ConnectionState.Open Then
                    DBConnection.Close()
                End If
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns only the first result table. A failure is written to the error log and Nothing is
    ''' returned.
    ''' </summary>
    Public Function GetDataTable(ByVal strQuery As String, ByVal strActiveDB As String) As DataTable
        Dim MyDataAdapter As SQLiteDataAdapter = Nothing
        Dim DBConnection As SQLiteConnection = Nothing
        Dim MyDataSet As DataSet = Nothing
        Try
            DBConnection = New SQLiteConnection("data source =" & strDBPath & strActiveDB & ";Password =" & strDBPassword)
            DBConnection.Open()
            MyDataAdapter = New SQLiteDataAdapter(strQuery, DBConnection)

            MyDataAdapter.SelectCommand.CommandType = CommandType.Text
            MyDataSet = New DataSet()
            MyDataAdapter.Fill(MyDataSet)
            ' A statement that yields no result set leaves the DataSet with no tables. Tables(0)
            ' then throws and the Catch path returns Nothing.
            Return MyDataSet.Tables(0)
        Catch ex As Exception
            WriteErrorLogFile(ex.Message, "GetDataTable")
            Return Nothing
        Finally
            If Not IsNothing(MyDataAdapter) Then
                MyDataAdapter.Dispose()
            End If
            If Not IsNothing(DBConnection) Then
                If DBConnection.State = ConnectionState.Open Then
                    DBConnection.Close()
                End If
            End If
        End Try
    End Function

    ''' <summary>
    ''' Sets LogDateTime and ServiceStatus on the first SystemDiagnosis/ServiceData node whose
    ''' ServiceRefId text equals strFindNodeValue. It returns an empty string on success or the
    ''' exception message on failure. A missing file is logged and also returns an empty string.
    ''' </summary>
    Public Function UpdateSystemDiagnosisXMLData(ByVal strFindNodeValue As String, ByVal strNodeValue As String) As String

        Dim strError As String = String.Empty
        Try

            If Not File.Exists(strSystemDiagnosisFilePath) Then
                WriteErrorLogFile("FILE NOT FOUND", "APPLICATION MONITORING")
                Return strError
            End If

            Dim myXMLDocument As New Xml.XmlDocument
            myXMLDocument.Load(strSystemDiagnosisFilePath)
            For Each myXMLNode As Xml.XmlNode In myXMLDocument.SelectNodes("SystemDiagnosis/ServiceData")
                ' A ServiceData node without these child elements makes SelectSingleNode return
                ' Nothing. The exception that follows ends the update and its message is returned.
                If myXMLNode.SelectSingleNode("ServiceRefId").InnerText = strFindNodeValue Then
                    myXMLNode.SelectSingleNode("LogDateTime").InnerText = TranslateDateTime(Now.ToString)
                    myXMLNode.SelectSingleNode("ServiceStatus").InnerText = strNodeValue
                    Exit For
                End If
            Next
            ' The file is saved even when no node matched, and is then rewritten unchanged.
            myXMLDocument.Save(strSystemDiagnosisFilePath)

        Catch ex As Exception
            strError = ex.Message
        End Try

        Return strError
    End Function

    ''' <summary>
    ''' Maps reserved register readings to labels for ILOG, AC and ACMP devices. Any other value, or
    ''' any other device type, is returned in its original form, including its dot.
    ''' </summary>
    Public Function GetILogDataRange(ByVal TempDeviceType As String, ByVal StrValue As String) As String
        Dim strReturn As String
        strReturn = StrValue
        ' The dot is removed only for the comparison. "3276.6" is compared as "32766" and returns
        ' "Open", while "12.5" matches nothing and comes back as "12.5".
        If StrValue.Contains(".") Then
            StrValue = StrValue.Replace(".", "")
        End If
        If TempDeviceType = "ILOG" Or TempDeviceType = "AC" Or TempDeviceType = "ACMP" Then
            If StrValue = "32768" Or StrValue = "-32768" Then
                strReturn = "NC"
            ElseIf StrValue = "32766" Or StrValue = "-32766" Then
                strReturn = "Open"
            ElseIf StrValue = "32764" Or StrValue = "-32764" Then
                strReturn = "Over"
            ElseIf StrValue = "32762" Or StrValue = "-32762" Then
                strReturn = "Under"
            ElseIf StrValue = "32760" Or StrValue = "-32760" Then
                strReturn = "DO"
            ElseIf StrValue = "32752" Or StrValue = "-32752" Then
                strReturn = "LWL"
            End If
        End If
        Return strReturn
    End Function

    ''' <summary>
    ''' Works only for AC and ACMP, and the sign matters here: 32767 gives "Open", 32752 gives
    ''' "Over" and -32768 gives "Under". Unlike GetILogDataRange, the opposite signs of these values
    ''' are returned unchanged.
    ''' </summary>
    Public Function GetMappingDataRange(ByVal TempDeviceType As String, ByVal StrValue As String) As String
        Dim strReturn As String
        strReturn = StrValue
        If StrValue.Contains(".") Then
            StrValue = StrValue.Replace(".", "")
        End If
        If TempDeviceType = "AC" Or TempDeviceType = "ACMP" Then
            If StrValue = "32767" Then
                strReturn = "Open"
            ElseIf StrValue = "32752" Then
                strReturn = "Over"
            ElseIf StrValue = "-32768" Then
                strReturn = "Under"
            End If
        End If
        Return strReturn
    End Function


    ''' <summary>
    ''' Loads one equipment row and its parameter rows in a single two-statement batch, equipment
    ''' first. Val turns the id into a number, so text that is not numeric becomes 0. It returns
    ''' Nothing when GetDataSet fails, and GetDataSet writes the log entry itself.
    ''' </summary>
    Public Function GetEquipmentDataLog(ByVal strEuipmentId As String) As DataSet
        GetEquipmentDataLog = Nothing
        Try
            Dim ds As New DataSet
            ds = GetDataSet("SELECT * FROM Equipments WHERE EquipmentId = " & Val(strEuipmentId) & " ; SELECT * FROM Equipments_Parameter WHERE EquipmentId = " & Val(strEuipmentId) & "", strConfigDBName)
            Return ds
        Catch ex As Exception
            WriteErrorLogFile(ex.Message, "GETTING EQUIPMENT DETAILS")
        End Try
    End Function

    ''' <summary>
    ''' Returns only the equipment rows whose EquipmentStatus is 0, sorted by name, plus every
    ''' parameter row with no filter. Callers must match parameters to equipment themselves.
    ''' </summary>
    Public Function GetEquipmentDetails() As DataSet
        GetEquipmentDetails = Nothing
        Try
            Dim ds As New DataSet
            ds = GetDataSet("SELECT * FROM Equipments WHERE EquipmentStatus=0 ORDER BY EquipmentName; SELECT * FROM Equipments_Parameter", strConfigDBName)
            Return ds
        Catch ex As Exception
            WriteErrorLogFile(ex.Message, "GETTING EQUIPMENT DETAILS")
        End Try
    End Function

    ''' <summary>
    ''' Returns the whole ApplicationSetup table. UpdateActivationKey reads only the first row of
    ''' the first table from this result.
    ''' </summary>
    Public Function GetApplicationSetUp() As DataSet
        GetApplicationSetUp = Nothing
        Try
            Dim ds As New DataSet
            ds = GetDataSet("SELECT * FROM ApplicationSetup", strConfigDBName)
            Return ds
        Catch ex As Exception
            WriteErrorLogFile(ex.Message, "GETTING APPLICATION SETUP")
        End Try
    End Function

    ''' <summary>
    ''' Reads IOStatus from the device database, strDeviceDBName, not from the configuration
    ''' database.
    ''' </summary>
    Public Function GetIOSetup() As DataSet
        GetIOSetup = Nothing
        Try
            Dim ds As New DataSet
            ds = GetDataSet("SELECT * FROM IOStatus", strDeviceDBName)
            Return ds
        Catch ex As Exception
            WriteErrorLogFile(ex.Message, "GETTING IOSTATUS SETUP")
        End Try
    End Function

    ''' <summary>
    ''' Builds binary digits by dividing by 2 again and again and putting each remainder in front,
    ''' so 10 becomes "1010". A result shorter than 15 digits gets 16 minus its length zeros from
    ''' the loop below, so "1010" grows to 16 characters. A result of exactly 15 digits stays 15,
    ''' and longer results are not cut.
    ''' </summary>
    Public Function DecimalToBinary(ByVal DecimalNum As Long) As String
        Dim Dividend As Long
        Dim Remainder As Integer
        Dim BinaryNum As String

        Dividend = DecimalNum

        ' The first digit is taken before the loop so that an input of 0 still yields "0", which
        ' is then padded.
        BinaryNum = Trim(Str(Dividend Mod 2))
        Dividend = Dividend \ 2
        Do Until Dividend = 0
            Remainder = Dividend Mod 2
            Dividend = Dividend \ 2

            BinaryNum = Trim(Str(Remainder)) & BinaryNum
        Loop
        If Len(BinaryNum) < 15 Then
            For i As Integer = Len(BinaryNum) To 15

                BinaryNum = "0" & BinaryNum
            Next
        End If

        Return BinaryNum
    End Function

    ''' <summary>
    ''' Finds the label for a value in a "label#value@label#value" list, so "Off#0@On#1" with "1"
    ''' returns "On". With no match it returns an empty string. An entry without '#' raises an index
    ''' error that is swallowed, which ends the search early.
    ''' </summary>
    Function ParameterDropDownValue(ByVal strParameterValues As String, ByVal strValue As String) As String
        ParameterDropDownValue = String.Empty
        Try
            Dim strtempSplit() As String = strParameterValues.Split(CChar("@"))
            For J As Integer = 0 To strtempSplit.Length - 1
                Dim strtempStatus() As String = strtempSplit(J).Split(CChar("#"))
                If strtempStatus(1) = strValue Then
                    ParameterDropDownValue = strtempStatus(0)
                    Exit For
                End If

            Next
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Runs one statement inside a transaction and returns the connection's LastInsertRowId, or 0
    ''' on failure. The logged error text has its quotes doubled by ReplaceStr.
    ''' </summary>
    Public Function InsertRecordQuery(ByVal strQuery As String, ByVal strActiveDb As String) As Int64
        Dim Connection As SQLiteConnection = Nothing
        Dim DBCommand As SQLiteCommand = Nothing
        Dim DBTransction As SQLiteTransaction = Nothing
        InsertRecordQuery = 0
        Try
            Connection = New SQLiteConnection("data source =" & strDBPath & strActiveDb & ";Password =" & strDBPassword)
            Connection.Open()
            DBTransction = Connection.BeginTransaction
            DBCommand = New SQLiteCommand(strQuery, Connection)
            DBCommand.CommandType = CommandType.Text
            DBCommand.ExecuteNonQuery()
            ' The id is read on the same connection before commit and close, because it belongs to
            ' that connection.
            InsertRecordQuery = Connection.LastInsertRowId()
            DBTransction.Commit()
        Catch ex As Exception
            ' The rollback happens only if BeginTransaction was reached. A failure while opening
            ' leaves the transaction as Nothing.
            If DBTransction IsNot Nothing Then
                DBTransction.Rollback()
            End If
            WriteErrorLogFile(strQuery & vbCrLf & ReplaceStr(ex.Message), "Inserting Logs")
        Finally
            If Not IsNothing(DBCommand) Then
                DBCommand.Dispose()
            End If
            If Not IsNothing(Connection) Then
                If Connection.State = ConnectionState.Open Then
                    Connection.Close()
                End If
            End If
            If Not IsNothing(DBTransction) Then
                DBTransction.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Same transaction pattern as InsertRecordQuery, but it reports only success (True) or failure
    ''' (False). It suits statements whose new row id is not needed.
    ''' </summary>
    Public Function Insert_RecordQuery(ByVal strQuery As String, ByVal strActiveDb As String) As Boolean
        Dim Connection As SQLiteConnection = Nothing
        Dim DBCommand As SQLiteCommand = Nothing
        Dim DBTransction As SQLiteTransaction = Nothing
        Insert_RecordQuery = False
        Try
            Connection = New SQLiteConnection("data source =" & strDBPath & strActiveDb & ";Password =" & strDBPassword)
            Connection.Open()
            DBTransction = Connection.BeginTransaction
            DBCommand = New SQLiteCommand(strQuery, Connection)
            DBCommand.CommandType = CommandType.Text
            DBCommand.ExecuteNonQuery()
            DBTransction.Commit()
            Insert_RecordQuery = True
        Catch ex As Exception
            Insert_RecordQuery = False
            If DBTransction IsNot Nothing Then
                DBTransction.Rollback()
            End If
            WriteErrorLogFile(strQuery & vbCrLf & ReplaceStr(ex.Message), "Inserting Logs")
        Finally
            If Not IsNothing(DBCommand) Then
                DBCommand.Dispose()
            End If
            If Not IsNothing(Connection) Then
                If Connection.State = ConnectionState.Open Then
                    Connection.Close()
                End If
            End If
            If Not IsNothing(DBTransction) Then
                DBTransction.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Runs the statement with no explicit transaction. ExecuteScalar executes the whole text and
    ''' its first value is discarded. It returns 1 whenever no exception occurs, even if no rows
    ''' changed, and 0 on failure.
    ''' </summary>
    Public Function UpdateTabelQuery(ByVal strQuery As String, ByVal strActiveDb As String) As Integer
        UpdateTabelQuery = 0
        Dim Connection As SQLiteConnection = Nothing
        Dim DBCommand As SQLiteCommand = Nothing
        Try
            Connection = New SQLiteConnection("data source =" & strDBPath & strActiveDb & ";Password =" & strDBPassword)
            Connection.Open()
            DBCommand = New SQLiteCommand(strQuery, Connection)
            DBCommand.CommandType = CommandType.Text
            DBCommand.ExecuteScalar()
            UpdateTabelQuery = 1
        Catch ex As Exception
            WriteErrorLogFile(strQuery & vbCrLf & ReplaceStr(ex.Message), "Updating Logs")
        Finally
            If Not IsNothing(DBCommand) Then
                DBCommand.Dispose()
            End If
            If Not IsNothing(Connection) Then
                If Connection.State = ConnectionState.Open Then
                    Connection.Close()
                End If
            End If
        End Try
    End Function

    ''' <summary>
    ''' Calls a SQL Server stored procedure through strConnectionString. MyDataTable goes in as the
    ''' strDataTableParameter argument, and strParameter(i) is paired with strParameterValue(i), so
    ''' the values array must be at least as long as the names array. It returns Nothing on success
    ''' and the exception message on failure.
    ''' </summary>
    Public Function UpdateProcedureWithDataTable(ByVal strProcedureName As String, ByVal strDataTableParameter As String, ByVal MyDataTable As DataTable, ByVal strParameter As String(), ByVal strParameterValue As String()) As String
        UpdateProcedureWithDataTable = Nothing
        Dim myConnection As SqlConnection = Nothing
        Dim myDBCommand As SqlCommand = Nothing
        Try
            myConnection = New SqlConnection(strConnectionString)
            myConnection.Open()
            myDBCommand = New SqlCommand(strProcedureName, myConnection)
            myDBCommand.CommandType = CommandType.StoredProcedure
            myDBCommand.Parameters.AddWithValue(strDataTableParameter, MyDataTable)
            For i As Integer = 0 To strParameter.Length - 1
                myDBCommand.Parameters.AddWithValue(strParameter(i), strParameterValue(i))
            Next
            myDBCommand.ExecuteNonQuery()
        Catch ex As Exception
            UpdateProcedureWithDataTable = ex.Message
            WriteErrorLogFile(strProcedureName & vbCrLf & ex.Message, "UpdateProcedureWithDataTable")
        Finally
            If Not IsNothing(myDBCommand) Then
                myDBCommand.Dispose()
            End If

            If Not IsNothing(myConnection) Then
                If myConnection.State = ConnectionState.Open Then
                    myConnection.Close()
                End If
            End If


        End Try
    End Function

    ''' <summary>
    ''' Doubles each single quote so the text can sit inside an SQL string literal, so "it's"
    ''' becomes "it''s". No return type is declared, so the function returns Object.
    ''' </summary>
    Public Function ReplaceStr(ByVal strString As String)
        ReplaceStr = Replace(strString, "'", "''")
    End Function

    ''' <summary>
    ''' Scales a raw integer down by 10 to the power of intResolution and formats it with that many
    ''' decimals, so "1234" at resolution 2 gives "12.34". Text that is not numeric, or a resolution
    ''' outside 0 to 4, gives "0". Resolution 0 returns the input text unchanged.
    ''' </summary>
    Public Function FormatParameterValue(ByVal strValue As String, ByVal intResolution As Integer) As String
        FormatParameterValue = "0"
        If Not (IsNumeric(strValue)) Then
            FormatParameterValue = "0"
        ElseIf intResolution = 0 Then
            FormatParameterValue = strValue
        ElseIf intResolution = 1 Then
            FormatParameterValue = Val(strValue) / 10
            ' The F format keeps trailing zeros, so "120" at resolution 1 gives "12.0" rather than
            ' "12".
            FormatParameterValue = CDec(FormatParameterValue).ToString("F1")
        ElseIf intResolution = 2 Then
            FormatParameterValue = Val(strValue) / 100
            FormatParameterValue = CDec(FormatParameterValue).ToString("F2")
        ElseIf intResolution = 3 Then
            FormatParameterValue = Val(strValue) / 1000
            FormatParameterValue = CDec(FormatParameterValue).ToString("F3")
        ElseIf intResolution = 4 Then
            FormatParameterValue = Val(strValue) / 10000
            FormatParameterValue = CDec(FormatParameterValue).ToString("F4")
        End If
    End Function

    ''' <summary>
    ''' Does the reverse of FormatParameterValue, so "12.34" at resolution 2 gives 1234. The product
    ''' is only converted to text, with no rounding, so fractions finer than the resolution stay in
    ''' the result.
    ''' </summary>
    Public Function FormatParameterWriteValue(ByVal strValue As String, ByVal intResolution As Integer) As String
        FormatParameterWriteValue = "0"
        If Not (IsNumeric(strValue)) Then
            FormatParameterWriteValue = "0"
        ElseIf intResolution = 0 Then
            FormatParameterWriteValue = strValue
        ElseIf intResolution = 1 Then
            FormatParameterWriteValue = Val(strValue) * 10
        ElseIf intResolution = 2 Then
            FormatParameterWriteValue = Val(strValue) * 100
        ElseIf intResolution = 3 Then
            FormatParameterWriteValue = Val(strValue) * 1000
        ElseIf intResolution = 4 Then
            FormatParameterWriteValue = Val(strValue) * 10000
        End If
    End Function

    ''' <summary>
    ''' Compares the stored ActivationKey with a value derived from the machine fingerprint: hyphens
    ''' are removed, the first five characters are read as base 36, and the result is passed to
    ''' SerialFromKey. A match encrypts "fingerprint|serial" and sets strApplicationLicense to "L".
    ''' A mismatch encrypts "ACTIVATION FAIL|" and sets it to "NL". A DBNull key or an empty table
    ''' writes nothing and leaves the flag unchanged.
    ''' </summary>
    Public Sub UpdateActivationKey(ByVal MyApplicationSetupDataset As DataSet)
        Try
            If MyApplicationSetupDataset.Tables.Count <> 0 Then
                If MyApplicationSetupDataset.Tables(0).Rows.Count > 0 Then
                    Dim strActivation As String = Nothing
                    If Not IsDBNull(MyApplicationSetupDataset.Tables(0).Rows(0).Item("ActivationKey")) Then

                        If MyApplicationSetupDataset.Tables(0).Rows(0).Item("ActivationKey") = CConvert.SerialFromKey(CConvert.FromBase36(Replace(FingerPrint.Value().ToString, "-", "").Substring(0, 5))) Then
                            strActivation = clsCryptography.Encrypt(FingerPrint.Value().ToString & "|" & CConvert.SerialFromKey(CConvert.FromBase36(Replace(FingerPrint.Value().ToString, "-", "").Substring(0, 5))))
                            strApplicationLicense = "L"
                        Else
                            strActivation = clsCryptography.Encrypt("ACTIVATION FAIL" & "|")
                            strApplicationLicense = "NL"
                        End If
                        CreateActivationKeyDll(strActivation)
                    End If
                End If
            End If
        Catch ex As Exception
            WriteErrorLogFile(ex.Message, "ACTIVATION KEY")
        End Try
    End Sub


    ''' <summary>
    ''' Records the event in the transaction database as user id 1, named SYSTEM. It returns 1 or 0
    ''' as passed back by UpdateTabelQuery.
    ''' </summary>
    Public Function UpdateUserAuditTrail(ByVal strLogEvent As String) As Integer
        strQuery = "INSERT INTO Users_AuditTrail(UserId,UserName,LoginName,LogEvent)"
        strQuery = strQuery & " VALUES (1,'SYSTEM','SYSTEM','" & ReplaceStr(strLogEvent) & "');"
        Return UpdateTabelQuery(strQuery, strTransDBName)
    End Function

    ''' <summary>
    ''' Logs one e-mail attempt in Email_AuditTrail. It returns -1 when a row id above 0 comes back
    ''' and 0 otherwise. EquipmentId goes through Val as a number, and the text fields have their
    ''' quotes doubled.
    ''' </summary>
    Public Function UpdateEmailAuditTrail(ByVal strEquipmentId As String, ByVal strEquipmentName As String, ByVal strFromAdd As String, ByVal strToAdd As String, ByVal strSubject As String, ByVal strMessage As String, ByVal strStatus As String, Optional ByVal strError As String = "") As Integer
        strQuery = "INSERT INTO Email_AuditTrail(LogDateTime,EquipmentId,EquipmentName,EmailFromAddress,EmailToAddress,EmailSubject,EmailMessage,EmailStatus,ErrorDetails)"
        strQuery = strQuery & " VALUES ('" & TranslateDateTime_SQLite(Now.ToString) & "', " & Val(strEquipmentId) & ",'" & ReplaceStr(strEquipmentName) & "','" & ReplaceStr(strFromAdd) & "','" & ReplaceStr(strToAdd) & "',"
        strQuery = strQuery & "'" & ReplaceStr(strSubject) & "','" & ReplaceStr(strMessage) & "','" & ReplaceStr(strStatus) & "','" & ReplaceStr(strError) & "')"

        If InsertRecordQuery(strQuery, strTransDBName) > 0 Then
            Return -1
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' The SMS version of the audit row. Here EquipmentId is stored as quoted text, MobileUserName
    ''' is always blank, and the status goes through Val, so text that is not numeric is stored as
    ''' 0.
    ''' </summary>
    Public Function UpdateSMSAuditTrail(ByVal strEquipmentId As String, ByVal strEquipmentName As String, ByVal strMobileNo As String, ByVal strMessage As String, ByVal strStatus As String, Optional ByVal strError As String = "") As Integer
        strQuery = "INSERT INTO SMS_AuditTrail(LogDateTime,EquipmentId,EquipmentName,MobileUserName,MobileNo,SMSMessage,SMSStatus,ErrorDetails)"
        strQuery = strQuery & " VALUES ('" & TranslateDateTime_SQLite(Now.ToString) & "', '" & ReplaceStr(strEquipmentId) & "','" & ReplaceStr(strEquipmentName) & "','','" & ReplaceStr(strMobileNo) & "','" & ReplaceStr(strMessage) & "'," & Val(strStatus) & ",'" & ReplaceStr(strError) & "')"
        If InsertRecordQuery(strQuery, strTransDBName) > 0 Then
            Return -1
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Replaces the key file: it deletes both paths, writes the key as one line to the text path,
    ''' copies that file to the dll path, and then deletes the text copy. Errors are logged under
    ''' "CREATE TEMPO DLL".
    ''' </summary>
    Private Function CreateActivationKeyDll(ByVal strActivationkey As String) As Boolean
        CreateActivationKeyDll = False
        Dim myStreamWriter As StreamWriter = Nothing
        Try
            If File.Exists(strActivationKeyTxt) Then
                File.Delete(strActivationKeyTxt)
            End If
            If File.Exists(strActivationKeyDll) Then
                File.Delete(strActivationKeyDll)
            End If
            myStreamWriter = File.CreateText(strActivationKeyTxt)
            myStreamWriter.WriteLine(strActivationkey)
            myStreamWriter.Close()
            File.Copy(strActivationKeyTxt, strActivationKeyDll, True)
            If System.IO.File.Exists(strActivationKeyTxt) Then
                File.Delete(strActivationKeyTxt)
            End If
        Catch ex As Exception
            WriteErrorLogFile(ex.Message, "CREATE TEMPO DLL")
        Finally
            myStreamWriter.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Asks the Service Control Manager to stop the service whose name is fixed in the constructor
    ''' below.
    ''' </summary>
    Private Sub Stop_Service()

        Dim sc As New System.ServiceProcess.ServiceController("NortaNo_1_0")
        sc.Stop()
    End Sub

    ''' <summary>
    ''' Joins the two values as hex, each left-padded to two digits, and reads the result as a
    ''' 16-bit two's-complement number. Example: 255 and 254 give "FFFE" = 65534, minus 65536 = -2.
    ''' Bytes 128 and 0 give 32768 - 65536 = -32768. MakeString never shortens, so a part above 255
    ''' adds hex digits instead of being cut to two.
    ''' </summary>
    Public Function GetRegisterValue(ByVal intFirstValue As Integer, ByVal intSecondValue As Integer) As Int64
        GetRegisterValue = Convert.ToInt64(MakeString(Hex(intFirstValue), 2) & MakeString(Hex(intSecondValue), 2), 16)
        If GetRegisterValue > 32767 Then
            GetRegisterValue = GetRegisterValue - 65536
        End If
    End Function

    ''' <summary>
    ''' Left-pads with zeros up to intLength, so "F" with length 2 gives "0F". The loop runs from
    ''' intLength minus 1 down to the current length, adding one zero per step. Input that is
    ''' already long enough comes back unchanged, and on an exception the original text is returned.
    ''' </summary>
    Public Function MakeString(ByVal strString As String, ByVal intLength As Integer) As String
        Dim strTemp As String = Nothing
        Try
            strTemp = strString
            If Len(strString) < intLength Then
                For i As Integer = intLength - 1 To Len(strString) Step -1
                    strString = "0" & strString
                Next
            End If
            strTemp = strString
        Catch ex As Exception
            WriteErrorLogFile(ex.ToString, "MakeString")
        End Try
        Return strTemp
    End Function

#Region "Equipment Write"
    ''' <summary>
    ''' In the SystemDiagnosis file, sets the TagName column on each row whose EquipmentMasterId
    ''' equals strEquipmentMasterId, and rewrites the file after each change. An unknown tag name
    ''' changes nothing and writes nothing. Errors in each row and each column are swallowed.
    ''' </summary>
    Function UpdateSystemDiagnosis(ByVal TagName As String, ByVal Value As String, ByVal strEquipmentMasterId As String)
        Dim MYConfig As New XmlWriterSettings
        Dim XMLDoc As XmlDocument
        Dim MySystemDiag As DataSet
        Try

            If File.Exists(Application.StartupPath & "\SYSTEM_DIAGNOSIS\SystemDiagnosis_" & strCompanyId & ".xml") Then


                MySystemDiag = New DataSet
                MySystemDiag.ReadXml(Application.StartupPath & "\SYSTEM_DIAGNOSIS\SystemDiagnosis_" & strCompanyId & ".xml")

                For DatasetCount As Integer = 0 To MySystemDiag.Tables(0).Rows.Count - 1
                    Try
                        ' Item returns Object, so this = is a late-bound comparison between the
                        ' stored value and the string argument.
                        If MySystemDiag.Tables(0).Rows(DatasetCount).Item("EquipmentMasterId") = strEquipmentMasterId Then
                            For DatasetColumn As Integer = 0 To MySystemDiag.Tables(0).Columns.Count - 1
                                Try
                                    If MySystemDiag.Tables(0).Columns(DatasetColumn).ColumnName = TagName Then
                                        MySystemDiag.Tables(0).Rows(DatasetCount).Item(TagName) = Value
                                        MySystemDiag.WriteXml(Application.StartupPath & "\SYSTEM_DIAGNOSIS\SystemDiagnosis_" & strCompanyId & ".xml")
                                    End If
                                Catch ex As Exception
                                End Try
                            Next
                        End If
                    Catch ex As Exception
                    End Try
                Next
            End If

        Catch ex As Exception

        Finally
            If Not IsNothing(MySystemDiag) Then
                MySystemDiag.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Makes sure the SystemDiagnosis file has an entry for the row's EquipmentMasterId, creating
    ''' the folder and the file when needed. A newly created file already holds this equipment, so
    ''' the lookup below finds it and nothing is appended.
    ''' </summary>
    Sub CreateSystemDiagnosis(ByVal myLocalDataRow As DataRow)
        Dim MYConfig As New XmlWriterSettings
        Dim XMLDoc As XmlDocument
        Try

            If Not System.IO.Directory.Exists(Application.StartupPath & "\SYSTEM_DIAGNOSIS\") Then
                System.IO.Directory.CreateDirectory(Application.StartupPath & "\SYSTEM_DIAGNOSIS\")
            End If

            If Not File.Exists(Application.StartupPath & "\SYSTEM_DIAGNOSIS\SystemDiagnosis_" & strCompanyId & ".xml") Then

                MYConfig.Indent = True
                Dim Writer As XmlWriter = Xml.XmlWriter.Create(Application.StartupPath & "\SYSTEM_DIAGNOSIS\SystemDiagnosis_" & strCompanyId & ".xml")
                With Writer
                    .WriteStartDocument(True)
                    .WriteStartElement("EquipmentStatus")
                    .WriteStartElement("EquipmentStatus")
                    .WriteElementString("EquipmentMasterId", myLocalDataRow("EquipmentMasterId"))
                    .WriteElementString("EquipmentName", myLocalDataRow("EquipmentName"))
                    .WriteStartElement("StatusOnline")
                    .WriteEndElement()
                    .WriteStartElement("ServiceStatus")
                    .WriteEndElement()
                    .WriteStartElement("LogStatus")
                    .WriteEndElement()
                    .WriteStartElement("AlarmLogsStatus")
                    .WriteEndElement()
                    .WriteStartElement("RealTime")
                    .WriteEndElement()
                    .WriteStartElement("BioMetric")
                    .WriteEndElement()
                    .WriteElementString("CompanyCode", strCompanyId)
                    .WriteStartElement("MSMQStatus")
                    .WriteEndElement()
                    .WriteStartElement("LastLogDateTime")
                    .WriteEndElement()

                    .WriteEndElement()
                    .WriteEndElement()
                    .WriteEndDocument()
                    .Close()
                End With
            End If
            Dim MySystemDiag As DataSet
            MySystemDiag = New DataSet
            MySystemDiag.ReadXml(Application.StartupPath & "\SYSTEM_DIAGNOSIS\SystemDiagnosis_" & strCompanyId & ".xml")
            ' The filter expression is built without quotes, so EquipmentMasterId must be a value
            ' the DataTable filter parser accepts as a bare literal, such as a number.
            Dim rows() As DataRow = MySystemDiag.Tables(0).Select("EquipmentMasterId=" & myLocalDataRow("EquipmentMasterId"))
            If rows.Length = 0 Then

                XMLDoc = New Xml.XmlDocument()
                XMLDoc.Load(Application.StartupPath & "\SYSTEM_DIAGNOSIS\SystemDiagnosis_" & strCompanyId & ".xml")

                ' The new element gets the same children, in the same order, as the writer above
                ' produces, so ReadXml later infers the same columns for every entry.
                Dim MyrootNode As XmlNode = XMLDoc.CreateNode(XmlNodeType.Element, ("EquipmentStatus"), Nothing)

                Dim xEquipmentMasterId As XmlNode = XMLDoc.CreateElement("EquipmentMasterId")
                xEquipmentMasterId.InnerText = myLocalDataRow("EquipmentMasterId")

                Dim xEquipmentName As XmlNode = XMLDoc.CreateElement("EquipmentName")
                xEquipmentName.InnerText = myLocalDataRow("EquipmentName")

                Dim xStatusOnline As XmlNode = XMLDoc.CreateElement("StatusOnline")

                Dim xServiceStatus As XmlNode = XMLDoc.CreateElement("ServiceStatus")

                Dim xLogStatus As XmlNode = XMLDoc.CreateElement("LogStatus")

                Dim xAlarmLogsStatus As XmlNode = XMLDoc.CreateElement("AlarmLogsStatus")

                Dim xRealTime As XmlNode = XMLDoc.CreateElement("RealTime")

                Dim xBioMetric As XmlNode = XMLDoc.CreateElement("BioMetric")

                Dim xCompanyCode As XmlNode = XMLDoc.CreateElement("CompanyCode")
                xCompanyCode.InnerText = strCompanyId

                Dim xMSMQStatus As XmlNode = XMLDoc.CreateElement("MSMQStatus")

                Dim xLastLogDateTime As XmlNode = XMLDoc.CreateElement("LastLogDateTime")

                MyrootNode.AppendChild(xEquipmentMasterId)
                MyrootNode.AppendChild(xEquipmentName)
                MyrootNode.AppendChild(xStatusOnline)
                MyrootNode.AppendChild(xServiceStatus)
                MyrootNode.AppendChild(xLogStatus)
                MyrootNode.AppendChild(xAlarmLogsStatus)
                MyrootNode.AppendChild(xRealTime)
                MyrootNode.AppendChild(xBioMetric)
                MyrootNode.AppendChild(xCompanyCode)
                MyrootNode.AppendChild(xMSMQStatus)
                MyrootNode.AppendChild(xLastLogDateTime)

                ' The entry is appended under the root EquipmentStatus element, next to the
                ' existing equipment entries.
                XMLDoc.DocumentElement.AppendChild(MyrootNode)

                XMLDoc.Save(Application.StartupPath & "\SYSTEM_DIAGNOSIS\SystemDiagnosis_" & strCompanyId & ".xml")

            End If

        Catch ex As Exception
            WriteErrorLogFile(ex.ToString, "CreateSystemDiagnosis")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds ServiceDiagnosis.xml from scratch on every call. It writes six ServiceStatus
    ''' entries with ids 1 to 6, each with the current dd-MM-yyyy HH:mm:ss time; every Status is "-"
    ''' except id 6, which is "RUNNING". UpdateServiceDiagnosis later edits these entries by
    ''' ServiceId.
    ''' </summary>
    Sub CreateServiceDiagnosis()
        Try
            If Not System.IO.Directory.Exists(Application.StartupPath & "\SYSTEM_DIAGNOSIS\") Then
                System.IO.Directory.CreateDirectory(Application.StartupPath & "\SYSTEM_DIAGNOSIS\")
            End If

            If File.Exists(Application.StartupPath & "\SYSTEM_DIAGNOSIS\ServiceDiagnosis.xml") Then
                File.Delete(Application.StartupPath & "\SYSTEM_DIAGNOSIS\ServiceDiagnosis.xml")
            End If

            Dim Writer As XmlWriter
            Dim MYConfig As New XmlWriterSettings()
            MYConfig.Indent = True
            Writer = Xml.XmlWriter.Create(Application.StartupPath & "\SYSTEM_DIAGNOSIS\ServiceDiagnosis.xml")

            With Writer
                .WriteStartDocument(True)
                .WriteStartElement("ServiceStatus")
                ' The inner Try lets the closing calls below still run after a failed write, so
                ' the root element and the document still get closed.
                Try
                    .WriteStartElement("ServiceStatus")
                    .WriteElementString("ServiceId", 1)
                    .WriteElementString("ServiceDescription", "Equipment Write")
                    .WriteElementString("DateTime", Now.ToString("dd-MM-yyyy HH:mm:ss"))
                    .WriteElementString("Status", "-")
                    .WriteEndElement()

                    .WriteStartElement("ServiceStatus")
                    .WriteElementString("ServiceId", 2)
                    .WriteElementString("ServiceDescription", "Real Time")
                    .WriteElementString("DateTime", Now.ToString("dd-MM-yyyy HH:mm:ss"))
                    .WriteElementString("Status", "-")
                    .WriteEndElement()

                    .WriteStartElement("ServiceStatus")
                    .WriteElementString("ServiceId", 3)
                    .WriteElementString("ServiceDescription", "Data Log")
                    .WriteElementString("DateTime", Now.ToString("dd-MM-yyyy HH:mm:ss"))
                    .WriteElementString("Status", "-")
                    .WriteEndElement()

                    .WriteStartElement("ServiceStatus")
                    .WriteElementString("ServiceId", 4)
                    .WriteElementString("ServiceDescription", "Auto BackUp")
                    .WriteElementString("DateTime", Now.ToString("dd-MM-yyyy HH:mm:ss"))
                    .WriteElementString("Status", "-")
                    .WriteEndElement()

                    .WriteStartElement("ServiceStatus")
                    .WriteElementString("ServiceId", 5)
                    .WriteElementString("ServiceDescription", "DB Connection")
                    .WriteElementString("DateTime", Now.ToString("dd-MM-yyyy HH:mm:ss"))
                    .WriteElementString("Status", "-")
                    .WriteEndElement()

                    .WriteStartElement("ServiceStatus")
                    .WriteElementString("ServiceId", 6)
                    .WriteElementString("ServiceDescription", "Service Status")
                    .WriteElementString("DateTime", Now.ToString("dd-MM-yyyy HH:mm:ss"))
                    .WriteElementString("Status", "RUNNING")
                    .WriteEndElement()

                Catch ex As Exception
                    WriteErrorLogFile(ex.ToString, "Looping:RealTime")
                End Try
                .WriteEndElement()
                .WriteEndDocument()
                .Close()
            End With
        Catch ex As Exception
            WriteErrorLogFile(ex.ToString, "RealTime")
        Finally

        End Try


    End Sub
    ''' <summary>
    ''' Rebuilds EquipmentDiagnosis.xml from the first table, one entry per row. Status is "ONLINE"
    ''' when OnlineStatus is 0 and "OFFLINE" otherwise. The counters start at "0" and the other
    ''' fields at "-".
    ''' </summary>
    Sub CreateEquipmentDiagnosis(ByVal TempEquipDB As DataSet)

        Try

            If Not System.IO.Directory.Exists(Application.StartupPath & "\SYSTEM_DIAGNOSIS\") Then
                System.IO.Directory.CreateDirectory(Application.StartupPath & "\SYSTEM_DIAGNOSIS\")
            End If

            If File.Exists(Application.StartupPath & "\SYSTEM_DIAGNOSIS\EquipmentDiagnosis.xml") Then
                File.Delete(Application.StartupPath & "\SYSTEM_DIAGNOSIS\EquipmentDiagnosis.xml")
            End If

            Dim Writer As XmlWriter
            Dim MYConfig As New XmlWriterSettings()

            MYConfig.Indent = True
            Writer = Xml.XmlWriter.Create(Application.StartupPath & "\SYSTEM_DIAGNOSIS\EquipmentDiagnosis.xml")

            With Writer
                .WriteStartDocument(True)
                .WriteStartElement("EquipmentStatus")
                Try
                    For EquipmentCount As Integer = 0 To TempEquipDB.Tables(0).Rows.Count - 1
                        .WriteStartElement("EquipmentStatus")
                        .WriteElementString("EquipmentId", TempEquipDB.Tables(0).Rows(EquipmentCount).Item("EquipmentId").ToString)
                        .WriteElementString("EquipmentName", TempEquipDB.Tables(0).Rows(EquipmentCount).Item("EquipmentName").ToString)
                        ' An OnlineStatus that CDbl cannot convert throws here. The inner Catch
                        ' logs it and the document is still closed, keeping the entries already
                        ' written.
                        .WriteElementString("Status", IIf(CDbl(TempEquipDB.Tables(0).Rows(EquipmentCount).Item("OnlineStatus").ToString) = 0, "ONLINE", "OFFLINE"))
                        .WriteElementString("LastPolled", "-")
                        .WriteElementString("Description", "-")
                        .WriteElementString("DataLogCount", "0")
                        .WriteElementString("AlaramLogCount", "0")
                        .WriteElementString("LastDataLog", "-")

                        .WriteElementString("LastAlarmLog", "-")
                        .WriteEndElement()
                    Next
                Catch ex As Exception
                    WriteErrorLogFile(ex.ToString, "Looping:CreateEquipmentDiagnosis")
                End Try
                .WriteEndElement()
                .WriteEndDocument()
                .Close()
            End With
        Catch ex As Exception
            WriteErrorLogFile(ex.ToString, "CreateEquipmentDiagnosis")
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Sets the TagName column on the rows whose EquipmentId matches, stamps LastPolled with
    ''' Translate_DateTime and sets Description (default "-"), then rewrites the file. If TagName is
    ''' not a column, nothing changes, not even LastPolled.
    ''' </summary>
    Function UpdateEquipmentWrite(ByVal TagName As String, ByVal Value As String, ByVal strEquipmentId As String, Optional ByVal strDecscription As String = "-")

        Dim MySystemDiag As DataSet
        Try

            If File.Exists(Application.StartupPath & "\SYSTEM_DIAGNOSIS\EquipmentDiagnosis.xml") Then

                MySystemDiag = New DataSet
                MySystemDiag.ReadXml(Application.StartupPath & "\SYSTEM_DIAGNOSIS\EquipmentDiagnosis.xml")

                For DatasetCount As Integer = 0 To MySystemDiag.Tables(0).Rows.Count - 1
                    Try
                        If MySystemDiag.Tables(0).Rows(DatasetCount).Item("EquipmentId") = strEquipmentId Then
                            For DatasetColumn As Integer = 0 To MySystemDiag.Tables(0).Columns.Count - 1
                                Try
                                    If MySystemDiag.Tables(0).Columns(DatasetColumn).ColumnName = TagName Then
                                        MySystemDiag.Tables(0).Rows(DatasetCount).Item(TagName) = Value
                                        MySystemDiag.Tables(0).Rows(DatasetCount).Item("LastPolled") = Translate_DateTime(Now.ToString)
                                        MySystemDiag.Tables(0).Rows(DatasetCount).Item("Description") = strDecscription
                                        MySystemDiag.WriteXml(Application.StartupPath & "\SYSTEM_DIAGNOSIS\EquipmentDiagnosis.xml")
                                    End If
                                Catch ex As Exception
                                End Try
                            Next
                        End If
                    Catch ex As Exception
                    End Try
                Next
            End If
        Catch ex As Exception

        Finally
            If Not IsNothing(MySystemDiag) Then
                MySystemDiag.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Sets Status and the current time, in the format CreateServiceDiagnosis uses, on the row
    ''' whose ServiceId matches. It skips the change if either column is missing.
    ''' </summary>
    Sub UpdateServiceDiagnosis(ByVal Value As String, ByVal strServiveId As Integer)
        Dim MySystemDiag As DataSet
        Try
            If File.Exists(Application.StartupPath & "\SYSTEM_DIAGNOSIS\ServiceDiagnosis.xml") Then

                MySystemDiag = New DataSet
                MySystemDiag.ReadXml(Application.StartupPath & "\SYSTEM_DIAGNOSIS\ServiceDiagnosis.xml")

                For DatasetCount As Integer = 0 To MySystemDiag.Tables(0).Rows.Count - 1
                    Try
                        If MySystemDiag.Tables(0).Rows(DatasetCount).Item("ServiceId") = strServiveId Then

                            Try
                                If MySystemDiag.Tables(0).Columns.Contains("Status") AndAlso MySystemDiag.Tables(0).Columns.Contains("DateTime") Then
                                    MySystemDiag.Tables(0).Rows(DatasetCount).Item("Status") = Value
                                    MySystemDiag.Tables(0).Rows(DatasetCount).Item("DateTime") = Now.ToString("dd-MM-yyyy HH:mm:ss")
                                    MySystemDiag.WriteXml(Application.StartupPath & "\SYSTEM_DIAGNOSIS\ServiceDiagnosis.xml")
                                End If
                            Catch ex As Exception
                            End Try
                        End If
                    Catch ex As Exception
                    End Try
                Next
            End If
        Catch ex As Exception

        Finally
            If Not IsNothing(MySystemDiag) Then
                MySystemDiag.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Waits about dblSecs seconds, plus 1/86400 of a second, by checking the clock in a loop. It
    ''' calls DoEvents on each pass so window messages are still handled, which keeps the calling
    ''' thread busy the whole time. Zero or a negative value returns almost at once.
    ''' </summary>
    Public Sub Delay(ByVal dblSecs As Double)
        Dim dtStart As Date
        '*****STARTS THE DELAY TIMER
        dtStart = Now()
        dtStart.AddSeconds(1 / 86400)

        Dim dtEnd As Date = Now.AddSeconds(1 / 86400).AddSeconds(dblSecs)

        '*****SUSPENDS THE THREAD UNTIL THE TIME HAS EXPIRED
        Do While Now <= dtEnd : Application.DoEvents() : Loop

    End Sub

#End Region

End Module
