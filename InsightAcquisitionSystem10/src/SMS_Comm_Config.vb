' Lets a user view, edit, save and test the SMS sending settings stored in the SMS_Settings table
' of the configuration database, either a serial GSM modem or a web URL. On load the form shows a
' wait control and starts Timer1, whose single tick fills the serial combo boxes and then calls
' DisplayOperation to copy the first stored row into the controls. cmdUpdate_Click writes the
' controls back, compares them with the row DisplayOperation loaded to write audit entries,
' restarts the service and reloads. The two test buttons send one HTTP request or open the serial
' port once, using the values currently on screen.
Imports System.Data.OleDb
Imports System.IO.Ports
Imports System.IO
Imports System.Net

Public Class SMS_Comm_Config
    Dim MyDisplayDataSet As DataSet
    ''' <summary>
    ''' Holds the settings read by DisplayOperation; cmdUpdate_Click reads its first row as the
    ''' "before" values, so it must be loaded before Update is clicked.
    ''' </summary>
    Dim myDatatable As DataTable
    Friend frmWait As ucWait

    Private Sub SMS_Comm_Config_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        FormSettings(Me, ToolTip1)
        If strApplicationCode = strOSW_1_1 And 1 = 2 Then SetControls(Me)
        Timer1.Enabled = True
        DisplayPleaseWaitControl(frmWait, True)

        ' The character at index 1 of the access string grants update rights when it is "1"; the
        ' check for strMEA_1_0 afterwards disables Update for that application whatever the access
        ' string says.
        If strFormAccess.Substring(1, 1) = 1 Then
            cmdUpdate.Enabled = True
        Else
            cmdUpdate.Enabled = False
        End If
        If strApplicationCode = strMEA_1_0 Then
            cmdUpdate.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Accepts only digits (48-57), backspace (8) and "+" (43), and blocks a second "+" once the
    ''' text already holds one; the position of the "+" is not checked.
    ''' </summary>
    Private Sub txtMobileNo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtMobileNo.KeyPress
        If Asc(e.KeyChar) <> 8 Then
            If txtMobileNo.Text.Trim.Contains("+") And Asc(e.KeyChar) = 43 Then
                e.Handled = True
                Exit Sub
            End If
            If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
                If Asc(e.KeyChar) <> 43 Then
                    e.Handled = True
                End If
            End If
        End If
    End Sub
    Public Sub DisplayOperation()
        Try
            ' Only the first row is used; every field below is read from Rows(0).
            myDatatable = GetDataTable("Select * from SMS_Settings", strConfigDBName)
            If IsNothing(myDatatable) Then
                myDatatable.Dispose()
                Exit Sub
            End If
            For i = 0 To myDatatable.Rows.Count - 1
                ' A stored type of "G" selects the GSM modem option and any other value selects
                ' the URL option; setting Checked fires the CheckedChanged handlers, which show
                ' the matching panel.
                If myDatatable.Rows(0)("SMSType").ToString.Trim = "G" Then
                    optGSM_Modem.Checked = True
                    cmbCommPort.Focus()
                Else
                    optSMS_URL.Checked = True
                    txtSMSURL.Focus()
                End If
                ' Concatenating with String.Empty turns a DBNull column into an empty string, so
                ' null settings show as blank instead of raising an error.
                cmbCommPort.Text = myDatatable.Rows(0)("CommPort") & String.Empty
                cmbBaudRate.Text = myDatatable.Rows(0)("BaudRate") & String.Empty
                cmbParity.Text = myDatatable.Rows(0)("Parity") & String.Empty
                cmbDataBits.Text = myDatatable.Rows(0)("DataBits") & String.Empty
                cmbStopBits.Text = myDatatable.Rows(0)("StopBits") & String.Empty

                txtSMSURL.Text = myDatatable.Rows(0)("SMSURL") & String.Empty
                txtSmsResponse.Text = myDatatable.Rows(0)("SMSResponse") & String.Empty
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Application Settings Display")
        End Try
    End Sub

    Private Sub optGSM_Modem_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optGSM_Modem.CheckedChanged
        If optGSM_Modem.Checked = True Then
            pnlGMS_Modem.Visible = True
            ' Both panels are moved to the same point, so whichever is visible fills the same area
            ' under the option buttons.
            pnlGMS_Modem.Location = New Point(12, 61)
            optSMS_URL.Checked = False
            pnlSMS_URL.Visible = False
        End If
    End Sub

    Private Sub optSMS_URL_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSMS_URL.CheckedChanged
        If optSMS_URL.Checked = True Then
            pnlSMS_URL.Visible = True
            pnlSMS_URL.Location = New Point(12, 61)
            optGSM_Modem.Checked = False
            pnlGMS_Modem.Visible = False
        End If
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click
        Dim strSQL As String
        Dim strSMSTypeOld As String
        ' "G" or "U" is what is stored; strSMSType holds the readable name used only in the audit
        ' text.
        Dim strSMSTypeNew As String = CStr(IIf(optGSM_Modem.Checked, "G", "U"))
        Dim strSMSType As String
        If strSMSTypeNew = "G" Then
            strSMSType = "GSM"
        Else
            strSMSType = "URL"
            ' URL and response text are required only in URL mode; GSM mode saves without checking
            ' its fields.
            If txtSMSURL.Text.Trim = String.Empty Then
                MsgBox("PLEASE ENTER SMS URL", MsgBoxStyle.Information)
                txtSMSURL.Focus()
                Exit Sub
            End If
            If txtSmsResponse.Text.Trim = String.Empty Then
                MsgBox("PLEASE ENTER SMS RESPONSE", MsgBoxStyle.Information)
                txtSmsResponse.Focus()
                Exit Sub
            End If
        End If
        ' The old type comes from the row loaded before this update, not from the database, so it
        ' reflects what was on screen when the form was filled.
        If Not IsDBNull(myDatatable.Rows(0)("SMSType")) Then
            If myDatatable.Rows(0)("SMSType") = "G" Then
                strSMSTypeOld = "GSM"
            Else
                strSMSTypeOld = "URL"
            End If
        Else
            strSMSTypeOld = String.Empty
        End If

        ' The statement has no WHERE clause, so it sets these values on every row of SMS_Settings.
        strSQL = "Update SMS_Settings " & _
                 " SET " & _
                 " SMSType='" & strSMSTypeNew & "' " & _
                 ",CommPort='" & ReplaceStr1(cmbCommPort.Text.Trim) & "' " & _
                 ",BaudRate='" & ReplaceStr1(cmbBaudRate.Text.Trim) & "' " & _
                 ",Parity='" & ReplaceStr1(cmbParity.Text.Trim) & "' " & _
                 ",DataBits='" & ReplaceStr1(cmbDataBits.Text.Trim) & "' " & _
                 ",StopBits='" & ReplaceStr1(cmbStopBits.Text.Trim) & "' " & _
                 ",SMSURL = '" & ReplaceStr1(txtSMSURL.Text.Trim) & "' " & _
                 ",SMSResponse = '" & ReplaceStr1(txtSmsResponse.Text.Trim) & "'"

        ' Audit entries are written only when UpdateTabelQuery returns 1; any other result skips
        ' auditing, the message, the restart and the reload.
        If UpdateTabelQuery(strSQL, strConfigDBName) = 1 Then
            If IIf(IsDBNull(myDatatable.Rows(0)("SMSType")), "", myDatatable.Rows(0)("SMSType")) <> strSMSTypeNew Then UpdateUserAuditTrail("SMS Source Changed From " & strSMSTypeOld & " To " & strSMSType)
            ' Each field is compared with its stored value, with DBNull treated as "", and an
            ' entry is logged only on a difference; e.g. stored "COM3" and combo "COM5" logs
            ' "Communication Port Changed From COM3 To COM5".
            If IIf(IsDBNull((myDatatable.Rows(0)("CommPort"))), "", myDatatable.Rows(0)("CommPort")) <> cmbCommPort.Text.Trim Then _
                UpdateUserAuditTrail("Communication Port Changed From " & myDatatable.Rows(0)("CommPort") & " To " & cmbCommPort.Text.Trim)
            If IIf(IsDBNull((myDatatable.Rows(0)("BaudRate"))), "", myDatatable.Rows(0)("BaudRate")) <> cmbBaudRate.Text.Trim Then _
                UpdateUserAuditTrail("Baud Rate Changed From " & myDatatable.Rows(0)("BaudRate") & " To " & cmbBaudRate.Text.Trim)
            If IIf(IsDBNull((myDatatable.Rows(0)("Parity"))), "", myDatatable.Rows(0)("Parity")) <> cmbParity.Text.Trim Then _
                UpdateUserAuditTrail("Parity Changed From " & myDatatable.Rows(0)("Parity") & " To " & cmbParity.Text.Trim)
            If IIf(IsDBNull((myDatatable.Rows(0)("DataBits"))), "", myDatatable.Rows(0)("DataBits")) <> cmbDataBits.Text.Trim Then _
                UpdateUserAuditTrail("Data Bits Changed From " & myDatatable.Rows(0)("DataBits") & " To " & cmbDataBits.Text.Trim)
            If IIf(IsDBNull((myDatatable.Rows(0)("StopBits"))), "", myDatatable.Rows(0)("StopBits")) <> cmbStopBits.Text.Trim Then _
                UpdateUserAuditTrail("Stop Bits Changed From " & myDatatable.Rows(0)("StopBits") & " To " & cmbStopBits.Text.Trim)
            If IIf(IsDBNull((myDatatable.Rows(0)("SMSURL"))), "", myDatatable.Rows(0)("SMSURL")) <> txtSMSURL.Text.Trim Then _
                UpdateUserAuditTrail("SMS URL Changed From " & myDatatable.Rows(0)("SMSURL") & " To " & txtSMSURL.Text.Trim)
            If IIf(IsDBNull((myDatatable.Rows(0)("SMSResponse"))), "", myDatatable.Rows(0)("SMSResponse")) <> txtSmsResponse.Text.Trim Then _
                UpdateUserAuditTrail("SMS Response Changed From " & myDatatable.Rows(0)("SMSResponse") & " To " & txtSmsResponse.Text.Trim)
            MsgBox("RECORD UPDATED SUCCESSFULLY", MsgBoxStyle.Information)
            RestartService() 'Service Need To Be Restarted for updating Changes
            ' The reload comes last because the comparisons above need the old values still in
            ' myDatatable.
            DisplayOperation()
        End If
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Disabling first makes this tick run once, so the loading work happens after the form and
        ' its wait control are shown.
        Timer1.Enabled = False
        ' Combo lists are filled before DisplayOperation so the stored values are set on populated
        ' lists.
        PopulateCommPortComboBox(cmbCommPort)
        PopulateBaudRateComboBox(cmbBaudRate)
        PopulateParityComboBox(cmbParity)
        PopulateDataBitsComboBox(cmbDataBits)
        PopulateStopBitsComboBox(cmbStopBits)
        DisplayOperation()
        DisplayPleaseWaitControl(frmWait, False)
    End Sub

    Private Sub cmdSendSMS_Click(sender As Object, e As EventArgs) Handles cmdSendSMS.Click
        If txtSMSURL.Text.Trim = String.Empty Then
            MsgBox("PLEASE ENTER SMS URL", MsgBoxStyle.Information)
            txtSMSURL.Focus()
            Exit Sub
        End If
        If txtSmsResponse.Text.Trim = String.Empty Then
            MsgBox("PLEASE ENTER SMS RESPONSE", MsgBoxStyle.Information)
            txtSmsResponse.Focus()
            Exit Sub
        End If
        If txtMobileNo.Text.Trim = String.Empty Then
            MsgBox("PLEASE ENTER MOBILE NO.", MsgBoxStyle.Information)
            txtMobileNo.Focus()
            Exit Sub
        End If
        Dim temp As String
        Try
            temp = "TESTS SMS FROM " & strApplicationName
            ' Only the exact spellings {MobileNo}/{mobileno} and {Message}/{message} are replaced;
            ' e.g. "to={MobileNo}" with number 9876543210 becomes "to=9876543210", and other
            ' casings stay in the URL unchanged.
            Dim WebPath As String = txtSMSURL.Text.Replace("{MobileNo}", txtMobileNo.Text).Replace("{mobileno}", txtMobileNo.Text)
            WebPath = WebPath.Replace("{Message}", temp).Replace("{message}", temp)
            Dim myHttpWebRequest As WebRequest = WebRequest.Create(WebPath)
            ' GetResponse throws a WebException for error status codes or network failures, which
            ' the Catch below shows as a message.
            Dim myHttpWebResponse As HttpWebResponse = CType(myHttpWebRequest.GetResponse(), HttpWebResponse)
            Dim responseStream As Stream = myHttpWebResponse.GetResponseStream()
            Dim responseStreamReader As StreamReader = New StreamReader(responseStream)
            Dim pagecontent As String = responseStreamReader.ReadToEnd()
            myHttpWebResponse.Close()
            responseStream.Close()
            responseStreamReader.Close()

            ' Success means the response body contains the expected response text exactly as
            ' typed, untrimmed and case-sensitive; otherwise the whole body is shown.
            If pagecontent.Contains(txtSmsResponse.Text) Then
                MsgBox("SMS SENT SUCCESSFULLY", MsgBoxStyle.Information)
            Else
                MsgBox("ERROR SENDING SMS" & vbNewLine & pagecontent, MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Tests the on-screen serial settings by opening the port; text that cannot convert or a port
    ''' that cannot open raises an exception shown by the Catch.
    ''' </summary>
    Private Sub cmdCommPort_Click(sender As Object, e As EventArgs) Handles cmdCommPort.Click
        Dim Sport As New SerialPort
        Try
            With Sport
                .PortName = cmbCommPort.Text
                .BaudRate = cmbBaudRate.Text
                ' Parity text other than None, Even or Odd leaves the SerialPort default in place.
                If cmbParity.Text = "None" Then
                    .Parity = Parity.None
                ElseIf cmbParity.Text = "Even" Then
                    .Parity = Parity.Even
                ElseIf cmbParity.Text = "Odd" Then
                    .Parity = Parity.Odd
                End If
                .DataBits = cmbDataBits.Text
                ' The stop-bits text is converted to a number and cast to the StopBits enum, so
                ' "1" gives One and "2" gives Two.
                .StopBits = CInt(cmbStopBits.Text)
                .RtsEnable = True
                .Open()
                Delay(1)
                MsgBox("COMM PORT CONNECTED SUCCESSFULLY", MsgBoxStyle.Information)
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        Finally
            ' The port is closed in Finally whether or not the open or the message succeeded, so
            ' the test never leaves it held open.
            If Sport IsNot Nothing Then
                If Sport.IsOpen Then Sport.Close()
            End If
        End Try
    End Sub
End Class
