' Polls the transaction database for unacknowledged equipment alarms and sends each one as an SMS,
' an e-mail or both, depending on the options in the application setup row. SMS_Email loops
' forever: it fetches up to 15 of the oldest pending alarms, hands each one to SendSMS and
' SendEmail, and then sleeps for a minute. SMS goes out either through a GSM modem on a serial
' port (OpenPort, SendMsg, ExecCommand, ReadResponse) or through an HTTP gateway (sendMsgURL).
' Each send writes a status back to EquipmentAlarmLog and writes an audit-trail row.
Imports System.Net.Mail
Imports System.Threading
Imports System.IO.Ports
Imports System.Text

Public Class clsEmail_SMS
    ''' <summary>
    ''' Holds the single SMS settings row; it is loaded only when SMSOption is "Y".
    ''' </summary>
    Dim MySMSSettingsDataTable As DataTable
    Dim MySMTPConfigDataTable As DataTable
    Dim MyTempDataTable As DataTable
    Dim MyApplicationSetupDataTable As DataTable
    Dim MyDataTable As DataTable
    Dim MyEquipmentDataSet As DataSet

    Dim strSMSNo() As String
    Dim strEmailAddress() As String
    Dim strSMTPSubject As String
    ''' <summary>
    ''' Created by SMS_Email for each pass that finds alarms and disposed at the end of that pass,
    ''' so SendEmail works only when it is called from that loop.
    ''' </summary>
    Dim objSMTPClient As SmtpClient
    Dim mail As New MailMessage
    Dim myEmailDataSet As DataSet

    Dim intSMSNoLoop As Integer
    Dim intEmailLoop As Integer
    Dim HTML As String = ""

    ''' <summary>
    ''' A single port object is reused; OpenPort and ClosePort run around each alarm's SMS batch.
    ''' </summary>
    Dim port As New SerialPort()
    ''' <summary>
    ''' Set by port_DataReceived and waited on by ReadResponse; it signals that modem bytes have
    ''' arrived.
    ''' </summary>
    Dim receiveNow As AutoResetEvent

    Dim strTempString As String
    Dim strQuery As String

    Public Sub New(ByVal EquipmentDataSet As DataSet, ByVal MyDataSet As DataSet)

        ' Only row 0 of the first table is read, so the setup data set must hold at least one row.
        MyApplicationSetupDataTable = MyDataSet.Tables(0)
        MyEquipmentDataSet = EquipmentDataSet
        If MyApplicationSetupDataTable.Rows(0).Item("SMSOption") = "Y" Then
            MySMSSettingsDataTable = GetDataTable("Select * from SMS_Settings", strConfigDBName)
            ' The recipient list is split on commas, so "111,222" gives two numbers; spaces are
            ' kept as part of each entry. When SMSOption is not "Y" the array stays Nothing, which
            ' is safe only because SMS_Email checks the same option before it calls SendSMS.
            strSMSNo = MyApplicationSetupDataTable.Rows(0).Item("SMSNo").ToString.Split(",")
        End If
        If MyApplicationSetupDataTable.Rows(0).Item("EmailOption") = "Y" Then
            MySMTPConfigDataTable = GetDataTable("Select * from SMTP_Config", strConfigDBName)
            strEmailAddress = MyApplicationSetupDataTable.Rows(0).Item("EmailAddress").ToString.Split(",")
        End If

    End Sub

    ''' <summary>
    ''' Never returns, so the caller must run it on its own thread.
    ''' </summary>
    Public Sub SMS_Email()
        Do While True
            Try

                'Get data from data table and send emails or SMS
                strQuery = "SELECT * FROM EquipmentAlarmLog WHERE (SMSStatus<=1 or EmailStatus <= 1) AND AckUserId IS NULL"
                ' The delay is in minutes: the JulianDay difference in days times 24 times 60,
                ' truncated by the cast. With a delay of 5, an alarm logged 7.5 minutes ago gives
                ' 7 > 5 and is picked; one logged 5.9 minutes ago gives 5 and waits for a later
                ' pass.
                If Val(MyApplicationSetupDataTable.Rows(0).Item("EmailSMSTimeDelay")) > 0 Then strQuery = strQuery & " AND Cast((JulianDay(datetime('now','localtime')) - JulianDay(LogDateTime)) * 24 * 60 As Integer) > " & Val(MyApplicationSetupDataTable.Rows(0).Item("EmailSMSTimeDelay"))
                ' The oldest alarms go first, and at most 15 are handled per pass; the rest wait
                ' for the next minute.
                strQuery &= " ORDER BY LogDateTime Limit 15 "

                MyDataTable = GetDataTable(strQuery, strTransDBName)

                ' SendEmail uses this client for every alarm in the pass.
                If MyDataTable.Rows.Count > 0 Then objSMTPClient = New SmtpClient()

                For i As Integer = 0 To MyDataTable.Rows.Count - 1
                    If MyApplicationSetupDataTable.Rows(0).Item("SMSOption") = "Y" Then
                        ' Statuses 0 and 1 are still pending: a first failure moves 0 to 1 and a
                        ' second failure moves 1 to 3, which drops the alarm from the query.
                        ' Success sets 2.
                        If Val(MyDataTable.Rows(i).Item("SMSStatus")) <= 1 Then
                            SendSMS(MyDataTable.Rows(i).Item("AlarmLogId"), MyDataTable.Rows(i).Item("EquipmentId"), MyDataTable.Rows(i).Item("AlarmEvent"), MyDataTable.Rows(i).Item("LogDateTime"), MyDataTable.Rows(i).Item("SMSStatus"))
                        End If
                    End If

                    If MyApplicationSetupDataTable.Rows(0).Item("EmailOption") = "Y" Then
                        If Val(MyDataTable.Rows(i).Item("EmailStatus")) <= 1 Then
                            SendEmail(MyDataTable.Rows(i).Item("AlarmLogId"), MyDataTable.Rows(i).Item("EquipmentId"), MyDataTable.Rows(i).Item("AlarmEvent"), MyDataTable.Rows(i).Item("LogDateTime"), MyDataTable.Rows(i).Item("EmailStatus"))
                        End If
                    End If
                Next
            Catch ex As Exception
                ' Any failure outside the per-recipient handlers ends this pass early; the
                ' remaining alarms are retried on the next pass.
                WriteErrorLogFile(ex.Message, "EMAIL SEND")
            End Try

            ' Disposal happens even after an exception, and the next pass builds a new client.
            If objSMTPClient IsNot Nothing Then objSMTPClient.Dispose()
            Thread.Sleep(New TimeSpan(0, 0, 60))
        Loop
    End Sub

    Private Sub SendSMS(ByVal lngAlarmLogId As Long, ByVal intEquipmentId As Integer, ByVal strAlarmEvent As String, ByVal strLogDateTime As String, ByVal strSMSStatus As String)
        ' An alarm whose equipment is not in the set is left pending, so the pass goes on with
        ' the next alarm (CopyToDataTable throws when no row matches).
        Dim objEquipmentRows() As DataRow = MyEquipmentDataSet.Tables(0).Select("EquipmentId=" & intEquipmentId)
        If objEquipmentRows.Length = 0 Then Exit Sub
        MyTempDataTable = objEquipmentRows.CopyToDataTable()
        ' In GSM mode a port that fails to open leaves the alarm's status untouched, so the alarm
        ' is retried on the next pass.
        If MySMSSettingsDataTable.Rows(0).Item("SMSType") = "G" Then If Not OpenPort() Then Exit Sub
        ' The text sent is the equipment name, a blank line, the event, and then the log time.
        strAlarmEvent = MyTempDataTable.Rows(0).Item("EquipmentName").ToString() & vbCrLf & vbCrLf & strAlarmEvent & vbCrLf & "DT: - " & strLogDateTime
        ' The alarm's status moves once a pass, however many numbers fail.
        Dim blnStatusMoved As Boolean = False
        For intSMSNoLoop = 0 To strSMSNo.Length - 1
            Try
                If MySMSSettingsDataTable.Rows(0).Item("SMSType") = "G" Then
                    strTempString = SendMsg(port, strSMSNo(intSMSNoLoop), strAlarmEvent)
                Else
                    strTempString = sendMsgURL(strSMSNo(intSMSNoLoop), strAlarmEvent)
                    ' A gateway reply counts as success when it contains the configured
                    ' SMSResponse text anywhere in it. Any other reply, including an exception
                    ' message returned by sendMsgURL, counts as a failure.
                    If strTempString.Contains(MySMSSettingsDataTable.Rows(0).Item("SMSResponse")) Then strTempString = "OK"
                End If

                If strTempString = "OK" Then
                    ' One successful number marks the whole alarm as sent (2) and stops later
                    ' failures for it from changing the status.
                    Call UpdateTabelQuery("Update EquipmentAlarmLog Set SMSStatus=2 Where AlarmLogId=" & lngAlarmLogId, strTransDBName) : blnStatusMoved = True
                    Call UpdateSMSAuditTrail(MyTempDataTable.Rows(0).Item("EquipmentId").ToString(), MyTempDataTable.Rows(0).Item("EquipmentName").ToString(), strSMSNo(intSMSNoLoop), strAlarmEvent, 2, "")
                Else
                    ' The CASE moves the status one step per pass (0 to 1, 1 to 3), and the flag
                    ' keeps several failed numbers in one pass from moving it twice.
                    If Not blnStatusMoved Then Call UpdateTabelQuery("Update EquipmentAlarmLog Set SMSStatus = Case SMSStatus When 1 Then 3 When 0 Then 1 End Where AlarmLogId=" & lngAlarmLogId, strTransDBName) : blnStatusMoved = True
                    Call UpdateSMSAuditTrail(MyTempDataTable.Rows(0).Item("EquipmentId").ToString(), MyTempDataTable.Rows(0).Item("EquipmentName").ToString(), strSMSNo(intSMSNoLoop), strAlarmEvent, 3, strTempString)
                End If

            Catch ex As Exception
                ' An exception for one number is logged and the loop goes on to the next number.
                WriteErrorLogFile(ReplaceStr(ex.Message), "SMS SEND FOR " & lngAlarmLogId)
            Finally

            End Try
        Next
        ' The port is closed after every alarm, so the next alarm reopens it.
        If MySMSSettingsDataTable.Rows(0).Item("SMSType") = "G" Then ClosePort()
    End Sub

    Public Sub SendEmail(ByVal lngAlarmLogId As Long, ByVal intEquipmentId As Integer, ByVal strAlarmEvent As String, ByVal strLogDateTime As String, ByVal strEmailStatus As String)
        Dim objEquipmentRows() As DataRow = MyEquipmentDataSet.Tables(0).Select("EquipmentId=" & intEquipmentId)
        If objEquipmentRows.Length = 0 Then Exit Sub
        ' MyTempDataTable is shared with SendSMS and is overwritten here with this alarm's
        ' equipment row.
        MyTempDataTable = objEquipmentRows.CopyToDataTable()

        ' The alarm's status moves once a pass, however many addresses fail.
        Dim blnStatusMoved As Boolean = False
        For intEmailLoop = 0 To strEmailAddress.Length - 1
            Try
                ' A new message is built for each address, so each recipient gets a message
                ' addressed only to them.
                mail = New MailMessage()
                mail.From = New MailAddress(MySMTPConfigDataTable.Rows(0).Item("SMTPEmail").ToString())
                mail.To.Add(strEmailAddress(intEmailLoop))
                strSMTPSubject = "DAS ALERT SYSTEM"
                mail.Subject = strSMTPSubject
                HTML = "Dear User " & vbCrLf & vbCrLf & vbCrLf
                HTML &= " ALARM ALERT FOR " & MyTempDataTable.Rows(0).Item("EquipmentName").ToString() & vbCrLf & vbCrLf
                HTML &= " ALARM EVENT: - " & strAlarmEvent & " ON " & strLogDateTime
                HTML &= vbCrLf & vbCrLf & vbCrLf & MySMTPConfigDataTable.Rows(0).Item("SMTPSignature")
                ' Line breaks are turned into HTML breaks because the body is sent as HTML.
                HTML = HTML.Replace(vbCrLf, "</br>")
                mail.IsBodyHtml = True
                mail.Body = HTML

                ' The SMTP settings are applied again for every message, because the client is new
                ' on each pass.
                If MySMTPConfigDataTable.Rows(0).Item("SMTPAuthentication").ToString() = "1" Then
                    objSMTPClient.Credentials = New System.Net.NetworkCredential(MySMTPConfigDataTable.Rows(0).Item("SMTPUserName").ToString(), MySMTPConfigDataTable.Rows(0).Item("SMTPPassword").ToString())
                Else
                    objSMTPClient.UseDefaultCredentials = False
                End If
                objSMTPClient.Port = Convert.ToInt32(MySMTPConfigDataTable.Rows(0).Item("SMTPPort").ToString())
                objSMTPClient.Host = MySMTPConfigDataTable.Rows(0).Item("SMTPAddress").ToString()
                If MySMTPConfigDataTable.Rows(0).Item("SMTPSSL").ToString() = "1" Then objSMTPClient.EnableSsl = True Else objSMTPClient.EnableSsl = False

                objSMTPClient.Send(mail)
                ' As with SMS, one delivered address marks the alarm sent.
                Call UpdateTabelQuery("Update EquipmentAlarmLog Set EmailStatus=2 Where AlarmLogId=" & lngAlarmLogId, strTransDBName) : blnStatusMoved = True
                Call UpdateEmailAuditTrail(MyTempDataTable.Rows(0).Item("EquipmentId").ToString(), MyTempDataTable.Rows(0).Item("EquipmentName").ToString(), MySMTPConfigDataTable.Rows(0).Item("SMTPEmail").ToString(), strEmailAddress(intEmailLoop), strSMTPSubject, HTML, "2", "")

            Catch ex As Exception
                WriteErrorLogFile(ReplaceStr(ex.Message), "EMAIL SEND FOR " & lngAlarmLogId)
                ' A failed send moves the status one step (0 to 1, 1 to 3) once per pass. The
                ' audit row below records the same target value, taken from the status the alarm
                ' had when it was read.
                If Not blnStatusMoved Then Call UpdateTabelQuery("Update EquipmentAlarmLog Set EmailStatus = Case EmailStatus When 1 Then 3 When 0 Then 1 End Where AlarmLogId=" & lngAlarmLogId, strTransDBName) : blnStatusMoved = True
                Call UpdateEmailAuditTrail(MyTempDataTable.Rows(0).Item("EquipmentId").ToString(), MyTempDataTable.Rows(0).Item("EquipmentName").ToString(), MySMTPConfigDataTable.Rows(0).Item("SMTPEmail").ToString(), strEmailAddress(intEmailLoop), strSMTPSubject, HTML, IIf(strEmailStatus = "1", "3", "1"), ReplaceStr(ex.Message))
            Finally

                ' The message is disposed after each address, whether the send succeeded or not.
                If mail IsNot Nothing Then mail.Dispose()
            End Try
        Next
    End Sub

    Public Function OpenPort() As Boolean
        ' A new event is made for each open, so a signal left over from an earlier session cannot
        ' wake ReadResponse.
        receiveNow = New AutoResetEvent(False)
        OpenPort = False
        Try
            port.PortName = MySMSSettingsDataTable.Rows(0).Item("CommPort").ToString()
            ' The settings are text and rely on implicit conversion; a value that cannot be
            ' converted throws, and OpenPort then returns False.
            port.BaudRate = MySMSSettingsDataTable.Rows(0).Item("BaudRate").ToString()
            port.DataBits = MySMSSettingsDataTable.Rows(0).Item("DataBits").ToString()
            port.StopBits = MySMSSettingsDataTable.Rows(0).Item("StopBits").ToString()
            ' Parity values other than None, Odd and Even leave the port's current parity as it
            ' is.
            If MySMSSettingsDataTable.Rows(0).Item("Parity").ToString() = "None" Then
                port.Parity = Parity.None
            ElseIf MySMSSettingsDataTable.Rows(0).Item("Parity").ToString() = "Odd" Then
                port.Parity = Parity.Odd
            ElseIf MySMSSettingsDataTable.Rows(0).Item("Parity").ToString() = "Even" Then
                port.Parity = Parity.Even
            End If
            port.ReadTimeout = 1000
            port.WriteTimeout = 500
            ' This single-byte encoding maps each character of the command to one byte on the
            ' wire.
            port.Encoding = Encoding.GetEncoding("iso-8859-1")

            ' This handler is paired with the RemoveHandler in ClosePort, so repeated open and
            ' close cycles do not stack handlers.
            AddHandler port.DataReceived, AddressOf port_DataReceived
            port.Open()
            port.DtrEnable = True
            port.RtsEnable = True
            OpenPort = True
            UpdateSystemDiagnosisXMLData(7, "COMM PORT SUCESSFUL (OpenPort)")
        Catch ex As Exception
            OpenPort = False
            UpdateSystemDiagnosisXMLData(7, "COMM PORT ERROR (OpenPort)" & vbCrLf & ex.Message)
        End Try
    End Function
    Public Sub ClosePort()
        Try
            ' The handler is detached even when the port was not open.
            If port.IsOpen = True Then
                port.Close()
            End If
            If port IsNot Nothing Then
                RemoveHandler port.DataReceived, AddressOf port_DataReceived
                UpdateSystemDiagnosisXMLData(7, "COMM PORT CLOSED  SUCESSFUL (OpenPort)")
            End If
        Catch ex As Exception
            UpdateSystemDiagnosisXMLData(7, "COMM PORT ERROR (ClosePort)" & vbCrLf & ex.Message)
        End Try
    End Sub

    Public Sub port_DataReceived(ByVal sender As Object, ByVal e As SerialDataReceivedEventArgs)
        Try
            ' Only character data wakes the reader; end-of-file events are ignored.
            If e.EventType = SerialData.Chars Then receiveNow.Set()
        Catch ex As Exception
            UpdateSystemDiagnosisXMLData(7, "COMM PORT ERROR (port_DataReceived)" & vbCrLf & ex.Message)
        End Try
    End Sub

    Public Function sendMsgURL(ByVal PhoneNo As String, ByVal Message As String) As String
        ' On any error its message is returned, so SendSMS records it in the audit trail.
        sendMsgURL = String.Empty

        Try

            ' An unlicensed ("NL") build wraps the text in DEMO APP markers, and SendMsg does the
            ' same for the modem path.
            If strApplicationLicense = "NL" Then Message = "DEMO APP " & Message & " DEMO APP"
            ' Both the capitalised and lower-case placeholders are replaced. For example, a
            ' template such as "...?to={MobileNo}&text={Message}" becomes a URL carrying the
            ' number and the text.
            Dim url As String = MySMSSettingsDataTable.Rows(0).Item("SMSURL").ToString().Replace("{MobileNo}", PhoneNo).Replace("{mobileno}", PhoneNo)
            url = url.Replace("{Message}", Message).Replace("{message}", Message)
            Dim request As System.Net.WebRequest = System.Net.WebRequest.Create(url)
            Dim response As System.Net.HttpWebResponse = request.GetResponse()
            Dim dataStream As System.IO.Stream = response.GetResponseStream()
            Dim reader As New System.IO.StreamReader(dataStream)
            Dim responseFromServer As String = reader.ReadToEnd()
            response.Close()
            dataStream.Close()
            reader.Close()
            ' The raw response body is returned; SendSMS decides from it whether the send
            ' succeeded.
            Return responseFromServer

        Catch ex As Exception
            UpdateSystemDiagnosisXMLData(7, "ERROR SEIDNG SMS (sendMsgURL)" & vbCrLf & ReplaceStr(ex.Message))
            WriteLogFile(ex.Message)
            sendMsgURL = ex.Message
        End Try

    End Function

    ''' <summary>
    ''' Runs the GSM text-mode sequence: a presence check, text-mode selection, the recipient
    ''' command (which should get a "&gt; " prompt), and then the body.
    ''' </summary>
    Public Function SendMsg(ByVal port As SerialPort, ByVal PhoneNo As String, ByVal Message As String) As String
        ' Send a message
        Dim response As String = String.Empty
        Dim successful As Boolean = False
        Dim returnResult As String = String.Empty
        Try
            If strApplicationLicense = "NL" Then Message = "DEMO APP " & Message & " DEMO APP"
            ' Send initial AT command to check for phone connected.
            response = ExecCommand(port, "AT", 300, "No phone connected")

            ' Send AT command to set system into text-message mode.
            response = ExecCommand(port, "AT+CMGF=1", 300, "Failed to set message format.")

            ' Send AT command with phone number in quotes.
            Dim command As String = "AT+CMGS=""" & PhoneNo & """"

            ' The replies from the earlier steps are overwritten and not checked, so only the
            ' reply to the body decides the result.
            response = ExecCommand(port, command, 300, "Failed to accept phoneNo")

            ' Send message content, terminated with byte value 26.
            command = Message & Char.ConvertFromUtf32(26) & vbCr
            response = ExecCommand(port, command, 5000, "Failed to send message")
            ' Return success or failure, depending on phone response to message-send request: only
            ' a reply ending in OK is success, not an error, a timeout or an incomplete reply.

            If Not response.EndsWith(vbCr & vbLf & "OK" & vbCr & vbLf) Then
                ' Only "OK" counts as success in SendSMS; any other text is written to the audit
                ' trail as the failure reason.
                returnResult = "Error"
            Else
                returnResult = "OK"
            End If

        Catch ex As Exception
            returnResult = ex.Message
        Finally
            ' This runs on every outcome, so each attempt is written to diagnostics.
            UpdateSystemDiagnosisXMLData(7, " SENDING MESSAGE (sendMsg) TO " & PhoneNo & vbCrLf & returnResult)
        End Try

        Return returnResult
    End Function

    Public Function ExecCommand(ByVal port As SerialPort, ByVal command As String, ByVal responseTimeout As Integer, ByVal errorMessage As String) As String

        Try
            ' Emptying both buffers and resetting the event before the write keeps bytes left from
            ' an earlier command from being read as this command's reply.
            port.DiscardOutBuffer()
            port.DiscardInBuffer()
            receiveNow.Reset()
            port.Write(command & vbCr)
            Dim ResponseTemp As String = ReadResponse(port, responseTimeout)
            ' A reply that is neither the "> " prompt nor OK is only written to diagnostics; the
            ' raw reply is still returned to the caller.
            If ResponseTemp.Length = 0 OrElse (Not ResponseTemp.EndsWith(vbCr & vbLf & "> ") AndAlso Not ResponseTemp.EndsWith(vbCr & vbLf & "OK" & vbCr & vbLf)) Then
                ExecCommand = "No success message was received."
                UpdateSystemDiagnosisXMLData(7, " SENDING MESSAGE (ExecCommand) TO " & vbCrLf & ExecCommand)
            End If
            ExecCommand = ResponseTemp
        Catch ex As Exception
            ' Exceptions come back as their message text, so callers see them as a reply that is
            ' not OK.
            ExecCommand = ex.Message
            UpdateSystemDiagnosisXMLData(7, " SENDING MESSAGE (ExecCommand) TO " & vbCrLf & ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Builds the reply from one or more reads. Each wait lasts up to the timeout in milliseconds
    ''' for new data, and the loop ends when the buffer ends with OK, the "&gt; " prompt or ERROR.
    ''' </summary>
    Public Function ReadResponse(ByVal port As SerialPort, ByVal timeout As Integer) As String
        ' Get response to command
        Dim serialBuffer As String = String.Empty

        Try
            Do
                ' A single read attempt may not read back the entire response, so
                ' loop until ready.
                ' Mono never raises DataReceived, so bytes already waiting are read as well.
                If receiveNow.WaitOne(timeout, False) OrElse port.BytesToRead > 0 Then
                    ' Had data arrive from phone.  Read it and append to string buffer.
                    Dim strRead As String = port.ReadExisting()
                    ' ReadExisting takes whatever has arrived so far; the loop condition decides
                    ' whether more is needed.
                    serialBuffer += strRead
                Else
                    ' No data received, so may be finished.
                    If serialBuffer.Length > 0 Then
                        ' A timeout after partial data returns a fixed message instead of the
                        ' partial text, so it never matches a success ending.
                        Return "Response received is incomplete."
                    Else
                        Return "No data received from phone."
                    End If
                End If
                'Come out of loop if complete message is there
            Loop While Not serialBuffer.EndsWith(vbCr & vbLf & "OK" & vbCr & vbLf) AndAlso Not serialBuffer.EndsWith(vbCr & vbLf & "> ") AndAlso Not serialBuffer.EndsWith(vbCr & vbLf & "ERROR" & vbCr & vbLf)
            ' An ERROR ending is returned as it is, and SendMsg then reports it as "Error".
            Return serialBuffer
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

End Class
