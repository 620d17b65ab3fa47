Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports selneNorService

''' <summary>
''' SMS and e-mail alerts: clsEmail_SMS run as the service runs it, against the stand-ins in stubs/
''' (GSM modem on a pseudo-terminal, SMS web gateway) and Debian's aiosmtpd as the mail server.
''' </summary>
<Collection("Service")>
Public Class AlertTests
    Private ReadOnly strOut As String = AppDomain.CurrentDomain.BaseDirectory
    Private Const strText As String = "ILOG-1\r\n\r\nDEVICE 1 HIGH TEMPERATURE\r\nDT: - "

    ''' <summary>Fresh databases with one equipment, the given settings and the given alarms.</summary>
    Private Sub Prepare(ByVal strConfigSql As String, ByVal strAlarmSql As String)
        ' strDBPath is the shared path the service code reads, so it must point at the fresh
        ' databases before RunUntil builds clsEmail_SMS.
        strDBPath = TestDatabases.CreateDatabases()
        TestDatabases.RunScript(strDBPath & strConfigDBName, "INSERT INTO Equipments (EquipmentId, EquipmentName, DeviceTypeGroup) VALUES (1, 'ILOG-1', 'ILOG');" & strConfigSql)
        TestDatabases.RunScript(strDBPath & strTransDBName, strAlarmSql)
    End Sub

    ''' <summary>
    ''' intMinutesAgo dates the alarm back in local time (10 gives now minus 10 minutes), which is
    ''' what a send delay is measured against; strAckUserId is pasted into the SQL as it stands, so
    ''' the default "NULL" leaves the alarm unacknowledged and "1" acknowledges it. As the tests
    ''' read them, status 0 is not yet tried, 1 failed once, 2 sent, 3 failed again and 4 not to be
    ''' sent.
    ''' </summary>
    Private Shared Function Alarm(ByVal intSMS As Integer, ByVal intEmail As Integer, Optional ByVal intMinutesAgo As Integer = 10, Optional ByVal strAckUserId As String = "NULL") As String
        Return "INSERT INTO EquipmentAlarmLog (EquipmentId, EquipmentName, LogDateTime, AlarmEvent, SMSStatus, EmailStatus, AckUserId) VALUES (1, 'ILOG-1', datetime('now', 'localtime', '-" & intMinutesAgo & " minutes'), 'DEVICE 1 HIGH TEMPERATURE', " & intSMS & ", " & intEmail & ", " & strAckUserId & ");"
    End Function

    ''' <summary>
    ''' Returns the scalar untyped; counts come back as Long, as the 2L asserts show, and are
    ''' compared with Integer literals through late binding.
    ''' </summary>
    Private Function Query(ByVal strSql As String) As Object
        Return TestDatabases.Scalar(strDBPath & strTransDBName, strSql)
    End Function

    ''' <summary>Runs SMS_Email on its own thread, as Service1 does, until fnDone holds; then ends it.</summary>
    Private Sub RunUntil(ByVal fnDone As Func(Of Boolean))
        Dim objAlerts As New clsEmail_SMS(GetEquipmentDetails(), GetApplicationSetUp())
        Dim objThread As New Thread(AddressOf objAlerts.SMS_Email) With {.IsBackground = True}
        objThread.Start()
        Dim dtEnd As DateTime = Now.AddSeconds(60)
        Do Until fnDone() OrElse Now > dtEnd
            Thread.Sleep(200)
        Loop
        ' The thread is ended and joined before any assert reads the databases or the next test
        ' changes strDBPath under it.
        objThread.Abort()
        objThread.Join(5000)
    End Sub

    Private Shared Function FreePort() As Integer
        Dim objListener As New TcpListener(IPAddress.Loopback, 0)
        objListener.Start()
        FreePort = CType(objListener.LocalEndpoint, IPEndPoint).Port
        objListener.Stop()
    End Function

    ''' <summary>Starts a stand-in and waits until fnReady holds.</summary>
    Private Shared Function StartProcess(ByVal strFile As String, ByVal strArguments As String, ByVal fnReady As Func(Of Boolean)) As Process
        StartProcess = Process.Start(New ProcessStartInfo(strFile, strArguments) With {.UseShellExecute = False, .RedirectStandardError = True, .RedirectStandardOutput = True})
        Dim dtEnd As DateTime = Now.AddSeconds(20)
        Do Until fnReady() OrElse Now > dtEnd
            Thread.Sleep(100)
        Loop
    End Function

    Private Shared Function Listening(ByVal intPort As Integer) As Func(Of Boolean)
        Return Function()
                   Try
                       Using objClient As New TcpClient("127.0.0.1", intPort)
                           Return True
                       End Using
                   Catch ex As SocketException
                       Return False
                   End Try
               End Function
    End Function

    <Fact>
    Public Sub ModemGetsTheAtSequenceAndEachNumbersMessage()
        ' Two comma-separated numbers, so one alarm should give two messages; Alarm(0, 4) is an
        ' SMS not yet tried and an e-mail not to be sent.
        Prepare("UPDATE ApplicationSetup SET SMSOption = 'Y', SMSNo = '9990001111,9990002222';", Alarm(0, 4))
        Dim strPort As String = strDBPath & "COM8"
        TestDatabases.RunScript(strDBPath & strConfigDBName, "UPDATE SMS_Settings SET SMSType = 'G', CommPort = '" & strPort & "'")
        Dim objModem As Process = StartProcess("socat", "pty,raw,echo=0,link=" & strPort & " EXEC:""mono " & strOut & "GsmModem.exe " & strDBPath & "modem.txt""", Function() File.Exists(strPort))
        Try
            ' One SMS_AuditTrail row is written per number, so two rows mean both sends are done.
            RunUntil(Function() Query("SELECT COUNT(*) FROM SMS_AuditTrail") = 2)
        Finally
            objModem.Kill()
        End Try
        ' ReadToEnd after Kill returns all the modem wrote to standard error; CRs are dropped so
        ' the expected sequences use LF alone.
        Dim strTrace As String = objModem.StandardError.ReadToEnd().Replace(vbCr, "")
        ' Per number: AT, AT+CMGF=1 for text mode, AT+CMGS with the quoted number, then the body.
        Assert.Contains("AT" & vbLf & "AT+CMGF=1" & vbLf & "AT+CMGS=""9990001111""" & vbLf & "BODY to 9990001111: DEMO APP " & strText, strTrace)
        Assert.Contains("AT" & vbLf & "AT+CMGF=1" & vbLf & "AT+CMGS=""9990002222""" & vbLf & "BODY to 9990002222: DEMO APP " & strText, strTrace)
        Dim strMessages() As String = File.ReadAllLines(strDBPath & "modem.txt")
        Assert.Equal(2, strMessages.Length)
        Assert.StartsWith("9990001111" & vbTab & "DEMO APP " & strText, strMessages(0))
        ' Every message closes with " DEMO APP" after the alarm time, as the gateway test spells
        ' out in full.
        Assert.EndsWith(" DEMO APP", strMessages(1))
        Assert.Equal(2L, Query("SELECT SMSStatus FROM EquipmentAlarmLog"))
        Assert.Equal(2L, Query("SELECT COUNT(*) FROM SMS_AuditTrail WHERE SMSStatus = 2"))
        ' The service's SMS state lands in the shipped Application_Monitoring.xml (entry 7).
        Dim objMonitoring As New Xml.XmlDocument
        objMonitoring.Load(strSystemDiagnosisFilePath)
        Assert.StartsWith("COMM PORT CLOSED", objMonitoring.SelectSingleNode("SystemDiagnosis/ServiceData[ServiceRefId='7']/ServiceStatus").InnerText)
    End Sub

    <Fact>
    Public Sub SilentModemLeavesTheAlarmToBeTriedAgain()
        Prepare("UPDATE ApplicationSetup SET SMSOption = 'Y', SMSNo = '9990001111';", Alarm(0, 4))
        Dim strPort As String = strDBPath & "COM8"
        TestDatabases.RunScript(strDBPath & strConfigDBName, "UPDATE SMS_Settings SET SMSType = 'G', CommPort = '" & strPort & "'")
        ' The second pseudo-terminal, at strPort.off, has no program on it, so whatever the
        ' service writes to strPort gets no answer.
        Dim objModem As Process = StartProcess("socat", "pty,raw,echo=0,link=" & strPort & " pty,raw,echo=0,link=" & strPort & ".off", Function() File.Exists(strPort))
        Try
            RunUntil(Function() Query("SELECT COUNT(*) FROM SMS_AuditTrail") = 1)
        Finally
            objModem.Kill()
        End Try
        ' The alarm moves only from 0 to 1 and stays open for another pass, while its audit row
        ' records the failure as 3.
        Assert.Equal(1L, Query("SELECT SMSStatus FROM EquipmentAlarmLog"))
        Assert.Equal(3L, Query("SELECT SMSStatus FROM SMS_AuditTrail"))
    End Sub

    <Fact>
    Public Sub GatewayGetsEachNumberWithTheAlarmText()
        Dim intPort As Integer = FreePort()
        ' No SMSType is set here and the web gateway is expected to be called; the service fills
        ' {MobileNo} and {Message} for each number.
        Prepare("UPDATE ApplicationSetup SET SMSOption = 'Y', SMSNo = '9990001111,9990002222'; UPDATE SMS_Settings SET SMSURL = 'http://localhost:" & intPort & "/send?to={MobileNo}&text={Message}';", Alarm(0, 4))
        Dim objGateway As Process = StartProcess("mono", strOut & "SmsGateway.exe " & intPort & " ""Message OK"" " & strDBPath & "gateway.txt", Listening(intPort))
        Try
            RunUntil(Function() Query("SELECT COUNT(*) FROM SMS_AuditTrail") = 2)
        Finally
            objGateway.Kill()
        End Try
        Dim strLogDateTime As String = Query("SELECT LogDateTime FROM EquipmentAlarmLog")
        Assert.Equal({"to=9990001111" & vbTab & "text=DEMO APP " & strText & strLogDateTime & " DEMO APP",
                      "to=9990002222" & vbTab & "text=DEMO APP " & strText & strLogDateTime & " DEMO APP"}, File.ReadAllLines(strDBPath & "gateway.txt"))
        Assert.Equal(2L, Query("SELECT SMSStatus FROM EquipmentAlarmLog"))
        Assert.Equal(2L, Query("SELECT COUNT(*) FROM SMS_AuditTrail WHERE SMSStatus = 2 AND MobileNo IN ('9990001111', '9990002222')"))
    End Sub

    <Fact>
    Public Sub MailServerGetsOneMailPerAddress()
        Dim intPort As Integer = FreePort()
        Prepare("UPDATE ApplicationSetup SET EmailOption = 'Y', EmailAddress = 'ops@localhost,qa@localhost'; UPDATE SMTP_Config SET SMTPAddress = '127.0.0.1', SMTPPort = " & intPort & ";", Alarm(4, 0))
        ' aiosmtpd with its Mailbox handler stores each mail it receives as a Maildir file under
        ' mail/new, read below.
        Dim objMailServer As Process = StartProcess("/usr/bin/python3", "-m aiosmtpd -n -l 127.0.0.1:" & intPort & " -c aiosmtpd.handlers.Mailbox " & strDBPath & "mail", Listening(intPort))
        Try
            RunUntil(Function() Query("SELECT COUNT(*) FROM Email_AuditTrail") = 2)
        Finally
            objMailServer.Kill()
        End Try
        ' OrderBy on a Boolean puts False first, so the ops mail is at index 0 and the qa mail at
        ' 1 whatever order the files are listed in.
        Dim strMails = Directory.GetFiles(strDBPath & "mail/new").Select(Function(f) File.ReadAllText(f)).OrderBy(Function(m) m.Contains("To: qa@")).ToList()
        Assert.Equal(2, strMails.Count)
        Assert.Contains("To: ops@localhost", strMails(0))
        Assert.Contains("To: qa@localhost", strMails(1))
        Dim strLogDateTime As String = Query("SELECT LogDateTime FROM EquipmentAlarmLog")
        For Each strMail In strMails
            Assert.Contains("From: das@localhost", strMail)
            Assert.Contains("Subject: DAS ALERT SYSTEM", strMail)
            Assert.Contains("ALARM ALERT FOR ILOG-1</br></br> ALARM EVENT: - DEVICE 1 HIGH TEMPERATURE ON " & strLogDateTime & "</br></br></br>DAS", strMail)
        Next
        Assert.Equal(2L, Query("SELECT EmailStatus FROM EquipmentAlarmLog"))
        Assert.Equal(2L, Query("SELECT COUNT(*) FROM Email_AuditTrail WHERE EmailStatus = 2"))
    End Sub

    <Fact>
    Public Sub StoppedGatewayAndMailServerMoveTheStatusToOneThenThreeWithTheError()
        ' Nothing listens on either port. Alarms, oldest first: SMS and e-mail never tried; SMS not
        ' to be sent, e-mail failed once; SMS failed once, e-mail not to be sent.
        Dim intPort As Integer = FreePort()
        ' The same free port serves as gateway URL and SMTP port and nothing is started on it, so
        ' every send is refused.
        Prepare("UPDATE ApplicationSetup SET SMSOption = 'Y', EmailOption = 'Y', SMSNo = '9990001111,9990002222', EmailAddress = 'ops@localhost,qa@localhost'; UPDATE SMS_Settings SET SMSURL = 'http://127.0.0.1:" & intPort & "/send?to={MobileNo}&text={Message}'; UPDATE SMTP_Config SET SMTPAddress = '127.0.0.1', SMTPPort = " & intPort & ";",
                Alarm(0, 0, 30) & Alarm(4, 1, 20) & Alarm(1, 4, 10))
        ' Eight audit rows: alarm 1 gives two SMS and two e-mail rows, alarm 2 two e-mail rows,
        ' alarm 3 two SMS rows.
        RunUntil(Function() Query("SELECT COUNT(*) FROM SMS_AuditTrail") + Query("SELECT COUNT(*) FROM Email_AuditTrail") = 8)
        ' Traced per alarm: 0,0 becomes 1,1; 4,1 becomes 4,3; 1,4 becomes 3,4. A 4 is never
        ' touched, and a failing pass moves 0 to 1 and 1 to 3.
        Assert.Equal("1,1|4,3|3,4", Query("SELECT group_concat(SMSStatus || ',' || EmailStatus, '|') FROM (SELECT * FROM EquipmentAlarmLog ORDER BY AlarmLogId)"))
        ' Two numbers and two addresses fail, but each status moves once a pass. The SMS audit records
        ' 3 for every failure; the e-mail audit follows the alarm's e-mail status.
        Assert.Equal(4L, Query("SELECT COUNT(*) FROM SMS_AuditTrail WHERE SMSStatus = 3 AND ErrorDetails LIKE '%refused%'"))
        ' In id order the two rows with status 1 belong to alarm 1 and the two with 3 to alarm 2,
        ' so the older alarm was handled first.
        Assert.Equal("1|1|3|3", Query("SELECT group_concat(EmailStatus, '|') FROM (SELECT * FROM Email_AuditTrail WHERE ErrorDetails <> '' ORDER BY EmailAuditTrailId)"))
    End Sub

    <Fact>
    Public Sub AlarmsNotDueAreLeftAlone()
        ' With a delay of 5 minutes only the 10-minute-old alarm is due; the others are of an
        ' equipment no longer active (left pending, and the pass goes on), too recent, acknowledged,
        ' already sent (2) or not to be sent (4).
        Dim intPort As Integer = FreePort()
        ' Alarms in id order: one moved by Replace to equipment 2 (EquipmentStatus 1), one 10
        ' minutes old, one 1 minute old, one acknowledged by user 1, one already 2 and one 4; only
        ' the second is past the 5-minute delay and still open.
        Prepare("UPDATE ApplicationSetup SET SMSOption = 'Y', SMSNo = '9990001111', EmailSMSTimeDelay = 5; UPDATE SMS_Settings SET SMSURL = 'http://127.0.0.1:" & intPort & "/send?to={MobileNo}&text={Message}';" &
                "INSERT INTO Equipments (EquipmentId, EquipmentName, DeviceTypeGroup, EquipmentStatus) VALUES (2, 'ILOG-2', 'ILOG', 1);",
                Alarm(0, 4, 30).Replace("(1, 'ILOG-1'", "(2, 'ILOG-2'") & Alarm(0, 4, 10) & Alarm(0, 4, 1) & Alarm(0, 4, 10, "1") & Alarm(2, 4) & Alarm(4, 4))
        Dim objGateway As Process = StartProcess("mono", strOut & "SmsGateway.exe " & intPort & " OK " & strDBPath & "gateway.txt", Listening(intPort))
        Try
            RunUntil(Function() Query("SELECT COUNT(*) FROM SMS_AuditTrail") = 1)
        Finally
            objGateway.Kill()
        End Try
        Assert.Single(File.ReadAllLines(strDBPath & "gateway.txt"))
        ' Only the second alarm moved, from 0 to 2; the rest kept 0, 0, 0, 2 and 4.
        Assert.Equal("0|2|0|0|2|4", Query("SELECT group_concat(SMSStatus, '|') FROM (SELECT * FROM EquipmentAlarmLog ORDER BY AlarmLogId)"))
    End Sub
End Class
