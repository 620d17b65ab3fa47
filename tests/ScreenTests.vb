Imports System.Reflection
Imports System.Windows.Forms
Imports Insight_Acquisition_System_1_0

''' <summary>
''' The configuration screens, each driven through its own buttons as the administrator on fresh
''' databases. A timer on the test's thread answers the modal dialogs the screens open: message
''' boxes (noting their text), the e-signature, the search window and the file dialog.
''' </summary>
<Collection("App")>
Public Class ScreenTests
    Implements IDisposable
    ''' <summary>
    ''' Holds the text of each message box the timer answered. Click clears it before each press, so
    ''' what Click returns is only that press's messages. The RTC test clears it directly before
    ''' pumping, for the same reason.
    ''' </summary>
    Private ReadOnly lstMessages As New List(Of String)
    Private strAnswer As String = "Yes"             ' the button pressed on a Yes/No message box
    Private strSignPassword As String = "Admin@123"  ' typed into the e-signature
    Private strPick As String                        ' the login to pick in the search
    ''' <summary>
    ''' Dequeue throws on an empty queue, so every file dialog answer a test causes needs one entry
    ''' queued first. The restore test queues a folder and then a file name, and each is consumed by
    ''' a separate answer of the same dialog.
    ''' </summary>
    Private ReadOnly qFiles As New Queue(Of String)   ' what to type into each file dialog in turn
    ''' <summary>
    ''' Overwritten on every answer, so it ends as the listing seen by the last answer.
    ''' </summary>
    Private lstDialogFiles As List(Of String)         ' what the file dialog listed
    ''' <summary>
    ''' Counts ticks while a file dialog is on top. It is never reset, so the count carries over
    ''' from one dialog to the next within a test.
    ''' </summary>
    Private intDialogTicks As Integer
    ''' <summary>
    ''' A HashSet is used because a search or signature dialog is added on every tick it stays on
    ''' top; it keeps one entry per form.
    ''' </summary>
    Private ReadOnly lstDialogs As New HashSet(Of Form)   ' the hidden dialogs, disposed at the end (not left to finalizers)
    ''' <summary>
    ''' A Windows Forms timer ticks on this thread's message loop only. It fires during Pump's
    ''' DoEvents and inside the nested loop of a modal dialog opened by PerformClick, which is how a
    ''' modal box gets answered while the click that opened it is still running.
    ''' </summary>
    Private WithEvents tmrAnswer As New Timer With {.Interval = 100, .Enabled = True}

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own databases and a fresh
    ''' timer. The shared collection keeps these tests from running in parallel on the global
    ''' settings set here.
    ''' </summary>
    Public Sub New()
        ' Mono's file dialog opens in the folder it last used, or else the desktop folder, and stops
        ' on a message box when neither is there (as after an earlier run in a removed checkout).
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory))
        ' Later paths are built by appending file names straight onto this value, as with
        ' "logo.png" and "COM9", so it serves as a folder prefix.
        strDBPath = TestDatabases.CreateDatabases()
        ' User id 1 is the account the UserMaster tests reach with First and find cannot be edited
        ' or deleted.
        intUserId = 1 : strUserName = "Administrator" : strLoginName = "admin" : strFormAccess = "11111"
    End Sub

    ''' <summary>
    ''' The timer is disposed first, so no tick can act on forms while they are being disposed.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        tmrAnswer.Dispose()
        ' ToList takes a snapshot because disposing a form removes it from OpenForms while the
        ' loop runs. A dialog can appear both there and in lstDialogs; disposing a form twice does
        ' nothing more.
        For Each frmOpen As Form In Application.OpenForms.Cast(Of Form).Concat(lstDialogs).ToList
            frmOpen.Dispose()
        Next
    End Sub

    ''' <summary>Answers the topmost dialog only, so a dialog opened by an answer waits for the next tick.</summary>
    Private Sub tmrAnswer_Tick(sender As Object, e As EventArgs) Handles tmrAnswer.Tick
        ' OpenForms keeps the order in which forms opened, so the last visible one is the newest
        ' dialog on top. Dialogs that were closed by hiding are skipped.
        Dim frmTop As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Visible)
        If frmTop Is Nothing Then Exit Sub
        ' The query is lazy and is enumerated only when a case calls First, after the fields have
        ' been filled.
        Dim lstButtons = frmTop.Controls.OfType(Of Button)()
        ' The message box and file dialog forms are matched by type name because their classes are
        ' not referenced here; their private text field is read through reflection.
        Select Case frmTop.GetType.Name
            Case "MessageBoxForm"
                lstMessages.Add(frmTop.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frmTop))
                ' First throws if neither button exists. With strAnswer "Yes" a Yes/No box gets
                ' Yes, and an OK-only box gets OK.
                lstButtons.First(Function(b) b.Text = strAnswer OrElse b.Text = "OK").PerformClick()
            Case "LoginCheck"
                lstDialogs.Add(frmTop)
                Dim frmSign As LoginCheck = frmTop
                frmSign.txtPassword.Text = strSignPassword
                ' This comment text is what later appears in the Comments column of the equipment
                ' audit rows, as "checked".
                frmSign.txtComment.Text = "checked"
                ' The click is posted rather than performed, so it runs after this tick handler
                ' returns. Any message box it opens, such as the invalid password one, is then
                ' answered by a later tick instead of inside this one.
                frmSign.BeginInvoke(New Action(AddressOf frmSign.cmdOk.PerformClick))
            Case "Search_Form"
                lstDialogs.Add(frmTop)
                Dim grdFound As DataGridView = CType(frmTop, Search_Form).grdSearch
                ' The grid may not be filled on the first tick. Leaving it alone lets a later tick
                ' try again.
                If grdFound.Rows.Count = 0 Then Exit Sub
                ' Selects the row whose third column equals strPick, for example "beta", and makes
                ' its second cell current. First throws if no row matches.
                grdFound.CurrentCell = grdFound.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells(2).Value = strPick).Cells(1)
                frmTop.BeginInvoke(New Action(AddressOf CType(frmTop, Search_Form).cmdSelect.PerformClick))
            Case "DialogForm"
                intDialogTicks += 1
                If intDialogTicks Mod 10 <> 0 Then Exit Sub ' a second for Mono's thumbnail thread to finish
                ' Reads the file list view's item texts before typing, so a test can check what
                ' the folder showed.
                lstDialogFiles = frmTop.Controls.OfType(Of ListView).First.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToList
                ' Requiring the exact ComboBox type and the DropDown style leaves out derived
                ' combos and drop-down lists, so only the editable file name box is chosen.
                frmTop.Controls.OfType(Of ComboBox).First(Function(c) c.GetType Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = qFiles.Dequeue
                lstButtons.First(Function(b) b.Text = "Open").PerformClick()
        End Select
    End Sub

    ''' <summary>Runs the message loop for the given time, or until fnDone holds.</summary>
    Private Sub Pump(ByVal intMilliseconds As Integer, Optional ByVal fnDone As Func(Of Boolean) = Nothing)
        ' Uses the local clock. The loop ends at the deadline even if fnDone never holds, and the
        ' caller's assertion then reports the failure.
        Dim dtEnd As DateTime = Now.AddMilliseconds(intMilliseconds)
        Do While Now < dtEnd AndAlso (fnDone Is Nothing OrElse Not fnDone())
            ' Processes pending messages, including timer ticks and calls posted with BeginInvoke.
            ' The short sleep keeps the loop from spinning.
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>
    ''' Shows the form modelessly and pumps for a while, so its Load work and any startup timers
    ''' finish before the test reads it. Screens with heavier loading pass longer times. The form
    ''' stays open until Dispose.
    ''' </summary>
    Private Function Shown(Of T As {Form, New})(Optional ByVal intMilliseconds As Integer = 1500) As T
        Dim frmScreen As New T
        frmScreen.Show()
        Pump(intMilliseconds)
        Return frmScreen
    End Function

    ''' <summary>Clicks a button and returns the messages it raised.</summary>
    Private Function Click(ByVal cmdButton As Button) As List(Of String)
        ' Clearing first means the returned list holds only the messages from this click.
        lstMessages.Clear()
        ' Runs the click handler synchronously. Modal boxes it opens are answered by ticks inside
        ' their own message loops.
        cmdButton.PerformClick()
        ' The extra pump lets posted clicks, and the message boxes they raise, be answered before
        ' the list is copied.
        Pump(300)
        ' A copy is returned, so later clears do not change what the test asserts on.
        Return lstMessages.ToList
    End Function

    Private Shared Sub Pick(ByVal cmbList As ComboBox, ByVal strText As String)
        ' Matches on the displayed text through GetItemText, so it also works for bound items.
        ' When nothing matches, FindIndex gives -1 and the selection is cleared instead of an
        ' exception being thrown.
        cmbList.SelectedIndex = cmbList.Items.Cast(Of Object).ToList.FindIndex(Function(o) cmbList.GetItemText(o) = strText)
    End Sub

    <Fact>
    Public Sub CommParaSavesThePortSettingsSignedAndAudited()
        ' The screen opens on the seeded settings, checked on the next line before anything is
        ' changed.
        Dim frmComm = Shown(Of CommPara)(2500)
        Assert.Equal({"COM7", "None", "9600", "8", "1"}, {frmComm.cmbComPort.Text, frmComm.cmbParity.Text, frmComm.cmbBaudRate.Text, frmComm.cmbDataBits.Text, frmComm.cmbStopBits.Text})
        ' The expected message shows that index 0 counts as no parity chosen.
        frmComm.cmbParity.SelectedIndex = 0
        Assert.Equal({"PLEASE SELECT PARITY"}, Click(frmComm.cmdSave))
        Pick(frmComm.cmbComPort, "COM3") : Pick(frmComm.cmbParity, "Even") : Pick(frmComm.cmbBaudRate, "19200") : Pick(frmComm.cmbDataBits, "7") : Pick(frmComm.cmbStopBits, "2")
        ' A wrong signature password, so the confirmed save must be refused. It also produces the
        ' first audit line checked at the end.
        strSignPassword = "Admin@12"
        Assert.Equal({"ARE YOU SURE YOU WANT TO SAVE RECORD", "INVALID LOGIN PASSWORD"}, Click(frmComm.cmdSave))
        ' The port is still 7 after the refused save. It is stored as a number, and SQLite
        ' integers come back as Long.
        Assert.Equal(7L, Config("SELECT CommunicationPort FROM CommunicationParameter"))
        strSignPassword = "Admin@123"
        Assert.Equal({"ARE YOU SURE YOU WANT TO SAVE RECORD", "DATA SAVED SUCCESSFULLY"}, Click(frmComm.cmdSave))
        ' The port is stored as its number alone, so COM3 becomes 3.
        Assert.Equal("3,Even,19200,7,2", Config("SELECT CommunicationPort || ',' || Parity || ',' || BaudRate || ',' || DataBits || ',' || StopBits FROM CommunicationParameter"))
        ' One audit line is written for the wrong password, then one for each changed field, in
        ' that order.
        Assert.Equal({"Wrong Password Attempt By User Administrator", "Com Port Changed from COM7 to COM3", "Parity Changed from None to Even", "Baud Rate Changed from 9600 to 19200",
                      "Data Bit Changed from 8 to 7", "Stop Bit Changed from 1 to 2"}, Audit())
    End Sub

    <Fact>
    Public Sub EmailSmsUserSavesTheListsInOrderAndClearsEmptiedBoxes()
        ' Seeds four mobile numbers and one email address, so the screen opens with a fifth empty
        ' box.
        TestDatabases.RunScript(strDBPath & strConfigDBName, "UPDATE ApplicationSetup SET SMSOption = 'Y', SMSNo = '111,222,333,444', EmailOption = 'Y', EmailAddress = 'a@x.com'")
        Dim frmUsers = Shown(Of Email_SMS_User)(2000)
        Assert.Equal({"111", "222", "333", "444", ""}, {frmUsers.txtMobileNo1.Text, frmUsers.txtMobileNo2.Text, frmUsers.txtMobileNo3.Text, frmUsers.txtMobileNo4.Text, frmUsers.txtMobileNo5.Text})
        ' Blanking boxes 2 and 3 leaves 111 and 444 with a gap between them, which the save
        ' rejects.
        frmUsers.txtMobileNo2.Text = "" : frmUsers.txtMobileNo3.Text = ""
        Assert.Equal({"PLEASE ENTER SMS NUMBERS IN SEQUENCE."}, Click(frmUsers.cmdSave))
        ' With SMS switched off the gap no longer stops the save, so the email check is reached
        ' next.
        frmUsers.optSMSNo.Checked = True : frmUsers.txtEmailAddress2.Text = "b@x"
        Assert.Equal({"PLEASE ENTER VALID EMAIL ADDRESS"}, Click(frmUsers.cmdSave))
        frmUsers.txtEmailAddress2.Text = "b@x.org"
        Assert.Equal({"SETTINGS UPDATED SUCCESSFULLY"}, Click(frmUsers.cmdSave))
        ' The remaining numbers are saved closed up as "111,444", and the added address is
        ' appended after the first.
        Assert.Equal("N|111,444|Y|a@x.com,b@x.org", Config("SELECT SMSOption || '|' || SMSNo || '|' || EmailOption || '|' || EmailAddress FROM ApplicationSetup"))
        ' After the save the boxes are refilled from the compacted list, so the later boxes are
        ' empty.
        Assert.Equal({"111", "444", "", "", ""}, {frmUsers.txtMobileNo1.Text, frmUsers.txtMobileNo2.Text, frmUsers.txtMobileNo3.Text, frmUsers.txtMobileNo4.Text, frmUsers.txtMobileNo5.Text})
        Assert.Equal({"SMS Option Changed From Enabled To DISABLED", "Mobile No 2 222 Removed", "Email Address 2 b@x.org Added", "Mobile No 3 333 Removed"}, Audit())
    End Sub

    <Fact>
    Public Sub EmailSmsUserSavesNothingWithoutTheSetupRow()
        TestDatabases.RunScript(strDBPath & strConfigDBName, "DELETE FROM ApplicationSetup")
        Dim frmUsers = Shown(Of Email_SMS_User)(2000)
        ' Without an ApplicationSetup row the save reports failure and writes no audit line.
        Assert.Equal({"SAVE OPERATION FAILED"}, Click(frmUsers.cmdSave))
        Assert.Empty(Audit())
    End Sub

    <Fact>
    Public Sub UserMasterAddsAUserWhosePasswordWithAQuoteLogsIn()
        Dim frmUsers = Shown(Of UserMaster)(800)
        Dim objBar As ucToolBar = frmUsers.frmtoolBar
        ' Add first asks to discard changes, and the timer answers Yes.
        Assert.Equal({"ARE YOU SURE YOU WANT TO DISCARD CHANGES"}, Click(objBar.cmdAdd))
        ' "ADMIN" is expected to clash with the existing "admin", so login names are compared
        ' regardless of case.
        frmUsers.txtUserName.Text = "Operator One" : frmUsers.txtLoginName.Text = "ADMIN" : frmUsers.txtUserPassword.Text = "weakpass1"
        frmUsers.txtPwdFrequency.Text = "30" : frmUsers.cmbUserGroupId.SelectedIndex = 0
        ' The password complexity check runs before the duplicate login name check.
        Assert.Equal({"PLEASE ENTER COMPLEX PASSWORD"}, Click(objBar.cmdSave))
        ' The quote checks that the password round-trips through storage, which CheckLoginPassword
        ' confirms below.
        frmUsers.txtUserPassword.Text = "O'Neil#2024"
        Assert.Equal({"LOGIN NAME ALREADY EXIST"}, Click(objBar.cmdSave))
        frmUsers.txtLoginName.Text = "op1"
        Assert.Equal({"RECORDS SAVED SUCCESSFULLY"}, Click(objBar.cmdSave))
        ' Group index 0 is saved as group 1, and a new user gets status 0.
        Assert.Equal("Operator One|1|30|0", Config("SELECT UserName || '|' || UserGroupId || '|' || PasswordFrequency || '|' || UserStatus FROM Users WHERE LoginName = 'op1'"))
        Assert.True(CheckLoginPassword("op1", "O'Neil#2024"))
        Assert.Equal({"New User op1 Added Successfully"}, Audit())
    End Sub

    <Fact>
    Public Sub UserMasterFindsStepsEditsLocksAndDeletesUsers()
        ' Admin is UserId 1, so this row becomes UserId 2. The password is stored encrypted, as
        ' the screen expects.
        TestDatabases.RunScript(strDBPath & strConfigDBName, "INSERT INTO Users (UserName, LoginName, UserPassword, UserGroupId, PasswordFrequency, UserStatus) VALUES ('Beta', 'beta', '" & clsCryptography.Encrypt("Beta@1234") & "', 1, 30, 0)")
        Dim frmUsers = Shown(Of UserMaster)(800)
        Dim objBar As ucToolBar = frmUsers.frmtoolBar
        strPick = "beta"
        ' Find opens the search window, and the timer picks the row for strPick.
        Assert.Equal({"ARE YOU SURE YOU WANT TO CHANGE TO FIND RECORDS MODE "}, Click(objBar.cmdFind))
        ' The password is shown decrypted in the screen.
        Assert.Equal({"2", "Beta", "beta", "Beta@1234"}, {frmUsers.txtRecordId.Text, frmUsers.txtUserName.Text, frmUsers.txtLoginName.Text, frmUsers.txtUserPassword.Text})
        ' Steps between the two records: First gives 1, Next gives 2, Previous gives 1 and Last
        ' gives 2.
        For Each objStep In {(objBar.cmdFirst, "1"), (objBar.cmdNext, "2"), (objBar.cmdPrevious, "1"), (objBar.cmdLast, "2")}
            Click(objStep.Item1)
            Assert.Equal(objStep.Item2, frmUsers.txtRecordId.Text)
        Next
        frmUsers.txtUserName.Text = "Beta Two" : frmUsers.txtUserPassword.Text = "Gamma#987"
        ' Each status is saved on its own, mapping Block to 2, Active to 0 and Not Active to 1, so
        ' each change gets its own audit line.
        For Each objStatus In {(frmUsers.optBlock, 2L), (frmUsers.optActive, 0L), (frmUsers.optNotActive, 1L)}
            objStatus.Item1.Checked = True
            Assert.Equal({"RECORDS SAVED SUCCESSFULLY"}, Click(objBar.cmdSave))
            Assert.Equal(objStatus.Item2, Config("SELECT UserStatus FROM Users WHERE UserId = 2"))
        Next
        ' The trailing "|" shows LastPasswordChange holds an empty string. In SQLite, || with NULL
        ' would make the whole result NULL.
        Assert.Equal("Beta Two|" & clsCryptography.Encrypt("Gamma#987") & "|", Config("SELECT UserName || '|' || UserPassword || '|' || LastPasswordChange FROM Users WHERE UserId = 2"))
        Click(objBar.cmdFirst)
        Assert.Equal({"CANNOT EDIT ADMINISTRATOR ACCOUNT"}, Click(objBar.cmdSave))
        Assert.Equal({"CANNOT DELETE ADMIN USER"}, Click(objBar.cmdDelete))
        Click(objBar.cmdLast)
        Assert.Equal({"ARE YOU SURE YOU WANT TO DELETE RECORD", "RECORD DELETED SUCCESSFULLY"}, Click(objBar.cmdDelete))
        Assert.Equal(0L, Config("SELECT COUNT(*) FROM Users WHERE UserId = 2"))
        ' The name and password changes are logged once, even though the record was saved three
        ' times.
        Assert.Equal({"User Name Changed From Beta To Beta Two", "Login Name beta Password Changed", "Login Name beta Status Changed From Active To Blocked",
                      "Login Name beta Status Changed From Blocked To Active", "Login Name beta Status Changed From Active To Not Active", "User beta Deleted"}, Audit())
    End Sub

    <Fact>
    Public Sub UserMasterSaysTheSaveFailedForAUserRemovedMeanwhile()
        TestDatabases.RunScript(strDBPath & strConfigDBName, "INSERT INTO Users (UserName, LoginName, UserPassword, UserGroupId, PasswordFrequency, UserStatus) VALUES ('Beta', 'beta', '" & clsCryptography.Encrypt("Beta@1234") & "', 1, 30, 0)")
        Dim frmUsers = Shown(Of UserMaster)(800)
        strPick = "beta"
        Click(frmUsers.frmtoolBar.cmdFind)
        ' The row disappears between Find and Save.
        TestDatabases.RunScript(strDBPath & strConfigDBName, "DELETE FROM Users WHERE UserId = 2")   ' by another administrator
        frmUsers.txtUserName.Text = "Beta Two"
        ' The save of the vanished row is reported as failed and leaves no audit line.
        Assert.Equal({"SAVE OPERATION FAILED"}, Click(frmUsers.frmtoolBar.cmdSave))
        Assert.Empty(Audit())
    End Sub

    <Fact>
    Public Sub ApplicationSettingsSavesTheFieldsFontsFormatsAndLogo()
        Dim strLogo As String = Path.Combine(Application.StartupPath, "Logo", "Logo_L.jpg")
        Dim bytLogo() As Byte = If(File.Exists(strLogo), File.ReadAllBytes(strLogo), Nothing)
        Dim frmSettings = Shown(Of ApplicationSettings)(2500)
        Assert.Equal({"Demo Company", "dd/MM/yyyy HH:mm:ss"}, {frmSettings.txtCompanyName.Text, frmSettings.lblLogDateTimeFormat.Text})
        ' A name of spaces alone counts as missing.
        frmSettings.txtDepartmentName.Text = " "
        Assert.Equal({"PLEASE ENTER DEPARTMENT NAME."}, Click(frmSettings.cmdSave))
        frmSettings.txtDepartmentName.Text = "QC" : frmSettings.txtCompanyName.Text = "Acme"
        Pick(frmSettings.cmbUserLockCount, "5") : Pick(frmSettings.cmbAutoLogoutTime, "15") : Pick(frmSettings.cmbHeaderCellBgColor, "Yellow")
        Pick(frmSettings.cmbRptDisplayDateTime, "NO")
        ' The date combos act as positional slots, not by their names. Slots yyyy, "-", MM and dd
        ' joined by the separator, plus the time, give "yyyy-MM-dd HH:mm" below.
        Pick(frmSettings.cmbDD, "yyyy") : Pick(frmSettings.cmbDDSP, "-") : Pick(frmSettings.cmbMM, "MM") : Pick(frmSettings.cmbYYYY, "dd") : Pick(frmSettings.cmbTime, "HH:mm")
        ' 22.5 hours after midnight is 22:30, asserted on BackupTime.
        frmSettings.dtpBackupTime.Value = Today.AddHours(22.5)
        frmSettings.cmdCompanyFont.PerformClick()
        ' The font button adds a ucFonts control to the form itself, and Single requires exactly
        ' one.
        Dim ucFont As ucFonts = frmSettings.Controls.OfType(Of ucFonts).Single
        ' Size 20 and not bold end up saved as "Helvetica,20,Regular,Black".
        ucFont.nudFontSize.Value = 20 : ucFont.chkBold.Checked = False
        ucFont.cmdOk.PerformClick()
        ' A 400 by 300 image is queued as the answer to the file dialog that Browse opens.
        Using bmpLogo As New Bitmap(400, 300)
            bmpLogo.Save(strDBPath & "logo.png", Imaging.ImageFormat.Png)
            qFiles.Enqueue(strDBPath & "logo.png")
        End Using
        frmSettings.chkDisplayLogo.Checked = True
        ' Browse asks for confirmation, which is answered Yes, and then the timer answers the file
        ' dialog.
        Assert.Equal({"ARE YOU SURE YOU WANT TO UPDATE LOGO"}, Click(frmSettings.cmdBrowseLogo))
        Using imgLogo As Image = Image.FromStream(New MemoryStream(File.ReadAllBytes(strLogo)))
            ' The written logo is 67 by 50, close to the 4:3 shape of the 400 by 300 source.
            Assert.Equal(New Size(67, 50), imgLogo.Size)
        End Using
        ' Restores the original logo, or removes the written one if there was none before.
        If bytLogo Is Nothing Then File.Delete(strLogo) Else File.WriteAllBytes(strLogo, bytLogo)
        Assert.Equal({"APPLICATION SETUP UPDATED SUCCESSFULLY"}, Click(frmSettings.cmdSave))
        Assert.Equal("Acme|QC|1|5|15|Yellow|yyyy-MM-dd HH:mm|Helvetica,20,Regular,Black", Config("SELECT CompanyName || '|' || DepartmentName || '|' || VisibleLogo || '|' || PasswordLockCount || '|' || SystemAutoLogoutTime || '|' || HeaderCellBgColor || '|' || LogDateTimeFormat || '|' || CompanyFont FROM ApplicationSetup"))
        ' Only the time is checked, because the stored value also carries a date.
        Assert.EndsWith(" 22:30:00", Config("SELECT BackupTime FROM ApplicationSetup"))
        Assert.Equal("NO", Config("SELECT ReportDisplayDateTime FROM ApplicationSetup"))
        ' The globals are refreshed by the save: 15 minutes of auto logout becomes 900 seconds.
        Assert.Equal({900, 5}, {intLogOutTime, intPasswordLockCount})
        Assert.Equal({"Logo Changed", "Company Name Changed From Demo Company To Acme", "Department Name Changed From Quality Assurance To QC", "Logo Visibility Changed From No To Yes",
                      "User Lock Count Changed From 3 To 5", "Auto Logout Time Changed From 60 To 15", "Auto Backup Time Changed From 23:00:00 To 22:30:00", "Header Cell Bg Color Changed From LightGray To Yellow",
                      "Data Log Date Time Format Changed From dd/MM/yyyy HH:mm:ss To yyyy-MM-dd HH:mm", "Company Name Font Changed"}, Audit())
    End Sub

    <Fact>
    Public Sub SmsCommConfigTestsThePortAndTheGatewayAndSavesTheSettings()
        ' Helper programs are found next to the test assembly. The current directory is kept so it
        ' can be restored in Finally.
        Dim strOut As String = AppDomain.CurrentDomain.BaseDirectory, strDirectory As String = Environment.CurrentDirectory
        Dim objListener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        ' Port 0 lets the system choose a free port. The listener is stopped at once so the
        ' gateway can bind that port.
        objListener.Start() : Dim intPort As Integer = CType(objListener.LocalEndpoint, Net.IPEndPoint).Port : objListener.Stop()
        ' The gateway replies "OK" on the chosen port and logs each request to gateway.txt.
        Dim objGateway = Process.Start(New ProcessStartInfo("mono", strOut & "SmsGateway.exe " & intPort & " OK " & strDBPath & "gateway.txt") With {.UseShellExecute = False})
        ' socat creates a pseudo-terminal linked at COM9 in the test folder and connects it to the
        ' modem program, which logs to modem.txt.
        Dim objModem = Process.Start(New ProcessStartInfo("socat", "pty,raw,echo=0,link=" & strDBPath & "COM9 EXEC:""mono " & strOut & "GsmModem.exe " & strDBPath & "modem.txt""") With {.UseShellExecute = False})
        Environment.CurrentDirectory = strDBPath ' Mono opens port COM9 as the file ./COM9
        Try
            Dim frmSms = Shown(Of SMS_Comm_Config)(2000)
            Assert.True(frmSms.optSMS_URL.Checked)
            ' An empty response is rejected by Update before anything is saved.
            frmSms.txtSmsResponse.Text = ""
            Assert.Equal({"PLEASE ENTER SMS RESPONSE"}, Click(frmSms.cmdUpdate))
            ' The screen fills in {MobileNo} and {Message}. The gateway logs them as the to and
            ' text fields checked below.
            Dim strUrl As String = "http://localhost:" & intPort & "/send?to={MobileNo}&text={Message}"
            frmSms.txtSMSURL.Text = strUrl : frmSms.txtSmsResponse.Text = "Queued" : frmSms.txtMobileNo.Text = "9990001111"
            ' The expected response "Queued" differs from the gateway's "OK" reply, so sending
            ' fails and the message shows the reply.
            Assert.Equal({"ERROR SENDING SMS" & vbNewLine & "OK"}, Click(frmSms.cmdSendSMS))
            frmSms.txtSmsResponse.Text = "OK"
            Assert.Equal({"SMS SENT SUCCESSFULLY"}, Click(frmSms.cmdSendSMS))
            Assert.Equal("to=9990001111" & vbTab & "text=TESTS SMS FROM " & strApplicationName, File.ReadAllLines(strDBPath & "gateway.txt").Last)
            frmSms.optGSM_Modem.Checked = True : Pick(frmSms.cmbCommPort, "COM9")
            Assert.Equal({"COMM PORT CONNECTED SUCCESSFULLY"}, Click(frmSms.cmdCommPort))
            Assert.Equal({"RECORD UPDATED SUCCESSFULLY"}, Click(frmSms.cmdUpdate))
            ' G marks the GSM modem source, and the baud rate stays 9600. The URL and response
            ' typed earlier are saved too.
            Assert.Equal("G|COM9|9600|" & strUrl & "|OK", Config("SELECT SMSType || '|' || CommPort || '|' || BaudRate || '|' || SMSURL || '|' || SMSResponse FROM SMS_Settings"))
            ' Each changed setting is logged against the seeded values.
            Assert.Equal({"SMS Source Changed From URL To GSM", "Communication Port Changed From COM8 To COM9",
                          "SMS URL Changed From http://localhost:8025/send?to={MobileNo}&text={Message} To " & strUrl}, Audit())
        Finally
            ' Runs even when an assertion fails, so the directory is restored and both helper
            ' processes are killed.
            Environment.CurrentDirectory = strDirectory
            objGateway.Kill() : objModem.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub SmsCommConfigSavesOverANullType()
        ' A NULL type must not stop the save.
        TestDatabases.RunScript(strDBPath & strConfigDBName, "UPDATE SMS_Settings SET SMSType = NULL")
        Dim frmSms = Shown(Of SMS_Comm_Config)(2000)
        Assert.Equal({"RECORD UPDATED SUCCESSFULLY"}, Click(frmSms.cmdUpdate))
        ' The URL option is saved as "U".
        Assert.Equal("U", Config("SELECT SMSType FROM SMS_Settings"))
        ' The NULL old value is logged as empty, which leaves two spaces after "From".
        Assert.Equal({"SMS Source Changed From  To URL"}, Audit())
    End Sub

    Private Sub AddEquipment(Optional ByVal strMore As String = "")
        ' Adds equipment 1 and 2. strMore is appended after the semicolon, so its statements run
        ' in the same script.
        TestDatabases.RunScript(strDBPath & strConfigDBName, "INSERT INTO Equipments (EquipmentId, EquipmentName, DeviceTypeGroup) VALUES (1, 'ILOG-1', 'ILOG'), (2, 'ILOG-2', 'ILOG');" & strMore)
    End Sub

    <Fact>
    Public Sub EmailSmsConfigSavesTheTickedAlarmsAfterTheSignature()
        AddEquipment()
        Dim frmAlarms = Shown(Of Email_SMS_Config)(2500)
        Dim grdAlarms As DataGridView = frmAlarms.grdAlarmCode
        ' The rows come from the alarm lookup. Column 2 holds the name, and columns 3 and 4 are
        ' the SMS and Email ticks.
        Assert.Equal({"HIGH TEMPERATURE", "LOW TEMPERATURE", "SENSOR FAULT"}, grdAlarms.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(2).Value))
        grdAlarms.Rows(0).Cells(3).Value = True : grdAlarms.Rows(1).Cells(4).Value = True
        strSignPassword = "wrong"
        ' With a wrong signature nothing is written, as the zero count shows.
        Assert.Equal({"INVALID LOGIN PASSWORD"}, Click(frmAlarms.cmdSave))
        Assert.Equal(0L, Config("SELECT COUNT(*) FROM Equipment_SMS_Email"))
        strSignPassword = "Admin@123"
        Assert.Equal({"DATA SAVE SUCCESSFULLY"}, Click(frmAlarms.cmdSave))
        ' Rows are stored only for ticked alarms of equipment 1. "1,1,1,1,0" reads as equipment 1,
        ' lookup 1, code 1, SMS on, Email off.
        Assert.Equal("1,1,1,1,0;1,2,2,0,1", Config("SELECT group_concat(EquipmentId || ',' || AlarmLookupId || ',' || AlarmCode || ',' || SMSStatus || ',' || EmailStatus, ';') FROM Equipment_SMS_Email"))
        ' One audit row per tick, with the signature comment "checked" in Comments.
        Assert.Equal({"ILOG-1|HIGH TEMPERATURE||SMS Enabled|checked", "ILOG-1|LOW TEMPERATURE||Email Enabled|checked"},
                     Audit("Equipments_AuditTrail", "EquipmentName || '|' || Parameter || '|' || OldValue || '|' || NewValue || '|' || Comments"))
        grdAlarms.Rows(0).Cells(3).Value = False   ' a second save on the open screen
        ' Unticking the only tick of alarm 1 removes its row on the next save, leaving alarm 2's
        ' row.
        Assert.Equal({"DATA SAVE SUCCESSFULLY"}, Click(frmAlarms.cmdSave))
        Assert.Equal("1,2,2,0,1", Config("SELECT group_concat(EquipmentId || ',' || AlarmLookupId || ',' || AlarmCode || ',' || SMSStatus || ',' || EmailStatus, ';') FROM Equipment_SMS_Email"))
        ' Skip(2) passes over the two rows from the first save.
        Assert.Equal({"HIGH TEMPERATURE|SMS Enabled|SMS Disabled"}, Audit("Equipments_AuditTrail", "Parameter || '|' || OldValue || '|' || NewValue").Skip(2))
    End Sub

    <Fact>
    Public Sub EmailSmsConfigShowsTheSavedTicksAndSavesAClickedUntick()
        AddEquipment("INSERT INTO Equipment_SMS_Email (EquipmentId, AlarmLookupId, AlarmCode, SMSStatus, EmailStatus) VALUES (1, 1, 1, 1, 1), (1, 2, 2, 0, 1);")
        Dim frmAlarms = Shown(Of Email_SMS_Config)(2500)
        Dim grdAlarms As DataGridView = frmAlarms.grdAlarmCode
        ' Read in row order, SMS then Email for each row: alarm 1 has both ticks and alarm 2 has
        ' Email only.
        Assert.Equal({True, True, False, True}, {0, 1}.SelectMany(Function(r) {grdAlarms.Rows(r).Cells(3).FormattedValue, grdAlarms.Rows(r).Cells(4).FormattedValue}))
        Dim rctBox As Rectangle = grdAlarms.GetCellDisplayRectangle(3, 0, False)   ' a click on HIGH TEMPERATURE's SMS box
        Dim objClick As New MouseEventArgs(MouseButtons.Left, 1, rctBox.X + rctBox.Width \ 2, rctBox.Y + rctBox.Height \ 2, 0)
        grdAlarms.Focus()
        ' Raises the grid's protected mouse handlers through reflection, so the grid toggles the
        ' tick itself, as a real click would, instead of the test setting the cell value.
        For Each strHandler In {"OnMouseDown", "OnMouseClick", "OnMouseUp"}
            GetType(DataGridView).GetMethod(strHandler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grdAlarms, {objClick})
        Next
        ' Focus leaves the grid before saving, as it would when a user clicks Save.
        frmAlarms.cmdSave.Focus()
        Assert.Equal({"DATA SAVE SUCCESSFULLY"}, Click(frmAlarms.cmdSave))
        ' Alarm 1 loses its SMS tick and keeps Email, and alarm 2 is unchanged.
        Assert.Equal("1,0,1;2,0,1", Config("SELECT group_concat(AlarmLookupId || ',' || SMSStatus || ',' || EmailStatus, ';') FROM Equipment_SMS_Email"))
        Assert.Equal({"HIGH TEMPERATURE|SMS Enabled|SMS Disabled"}, Audit("Equipments_AuditTrail", "Parameter || '|' || OldValue || '|' || NewValue"))
    End Sub

    <Fact>
    Public Sub EmailSmsConfigSavesBothTicksOnEveryAlarm()
        AddEquipment()
        Dim frmAlarms = Shown(Of Email_SMS_Config)(2500)
        For Each rowAlarm As DataGridViewRow In frmAlarms.grdAlarmCode.Rows
            rowAlarm.Cells(3).Value = True : rowAlarm.Cells(4).Value = True
        Next
        Assert.Equal({"DATA SAVE SUCCESSFULLY"}, Click(frmAlarms.cmdSave))
        Assert.Equal("1,1,1;2,1,1;3,1,1", Config("SELECT group_concat(AlarmLookupId || ',' || SMSStatus || ',' || EmailStatus, ';') FROM Equipment_SMS_Email"))
        ' Three alarms with two ticks each give six audit rows.
        Assert.Equal(6, Audit("Equipments_AuditTrail", "Parameter").Length)
    End Sub

    <Fact>
    Public Sub EquipmentsParameterSavesTheTickedRowsAfterTheSignature()
        ' Two parameters for equipment 1, one on axis P and one on axis S.
        AddEquipment("INSERT INTO Equipments_Parameter (EquipmentId, ParameterName, ParameterCode, ParameterResolution, ParameterUnit, ParameterColor, ParameterAxis) VALUES (1, 'Temperature 1', 'T1', 1, 'C', 'Blue', 'P'), (1, 'Humidity 1', 'H1', 1, '%', 'Green', 'S')")
        Dim frmParameters = Shown(Of Equipments_Parameter)(2500)
        Dim ucRows = frmParameters.pnlParameter.Controls.OfType(Of uc_Parameter).ToList
        Assert.Equal({"Temperature 1", "Humidity 1"}, ucRows.Select(Function(u) u.txtParameterName.Text))
        ' Saving with no row ticked is refused.
        Assert.Equal({"SELECT ATLEAST ONE RECORD"}, Click(frmParameters.cmdSave))
        ucRows(0).chkParameter.Checked = True : ucRows(0).txtParameterName.Text = " "
        ' A ticked row with a name of spaces alone is refused.
        Assert.Equal({"PLEASE ENTER PARAMETER NAME."}, Click(frmParameters.cmdSave))
        ucRows(0).txtParameterName.Text = "Chamber" : Pick(ucRows(0).cmbParameterColor, "Red") : Pick(ucRows(0).cmbParameterAxis, "Secondary")
        Assert.Equal({"RECORD UPDATED SUCCESSFULLY"}, Click(frmParameters.cmdSave))
        ' The axis is stored as its letter S, and the resolution stays 1.
        Assert.Equal("Chamber,Red,S,1;Humidity 1,Green,S,1", Config("SELECT group_concat(ParameterName || ',' || ParameterColor || ',' || ParameterAxis || ',' || ParameterResolution, ';') FROM Equipments_Parameter"))
        ' The rows are fetched again, so the second edit works on the controls the panel holds
        ' after the first save.
        ucRows = frmParameters.pnlParameter.Controls.OfType(Of uc_Parameter).ToList
        ucRows(1).chkParameter.Checked = True : ucRows(1).txtParameterName.Text = "Moisture"
        Assert.Equal({"RECORD UPDATED SUCCESSFULLY"}, Click(frmParameters.cmdSave))
        Assert.Equal("Chamber,Red,S,1;Moisture,Green,S,1", Config("SELECT group_concat(ParameterName || ',' || ParameterColor || ',' || ParameterAxis || ',' || ParameterResolution, ';') FROM Equipments_Parameter"))
        ' Audit parameters are prefixed with the old name. The stored axis P is logged as Primary.
        Assert.Equal({"Temperature 1 Parameter Name Change|Temperature 1|Chamber|checked", "Temperature 1 Parameter Graph Color Change|Blue|Red|checked", "Temperature 1 Parameter Axis Change|Primary|Secondary|checked", "Humidity 1 Parameter Name Change|Humidity 1|Moisture|checked"},
                     Audit("Equipments_AuditTrail", "Parameter || '|' || OldValue || '|' || NewValue || '|' || Comments"))
        ' An equipment without parameters has no rows to save, not the ticked rows of the one before.
        frmParameters.pnlParameter.Controls.OfType(Of uc_Parameter).First.chkParameter.Checked = True
        Pick(frmParameters.cmbEquipmentName, "ILOG-2")
        ' After switching to ILOG-2, which has no parameters, the save finds nothing to save even
        ' though a row of ILOG-1 was ticked before the switch.
        Assert.Equal({"SELECT ATLEAST ONE RECORD"}, Click(frmParameters.cmdSave))
    End Sub

    <Fact>
    Public Sub ParameterSettingValueTakesBackspaceAfterThreeDecimalsAndAMinusFirstOnly()
        Using ucSetting As New uc_ParameterSetting
            Dim txtValue As TextBox = ucSetting.txtParameterValue
            ' The tag is set to this value for every case below.
            txtValue.Tag = "TN"
            ' Each case is the text, the key and whether the key is blocked: backspace after three
            ' decimals is allowed, a fourth decimal digit is blocked, a minus after a digit is
            ' blocked, and a minus in an empty box is allowed.
            For Each objCase In {("12.345", ChrW(8), False), ("12.345", "6"c, True), ("5", "-"c, True), ("", "-"c, False)}
                ' The caret is placed at the end, where a typed key would go.
                txtValue.Text = objCase.Item1 : txtValue.SelectionStart = txtValue.Text.Length
                Dim objKey As New KeyPressEventArgs(objCase.Item2)
                ' Calls the protected OnKeyPress, so the box's KeyPress handlers run, then reads
                ' Handled back from the same event args.
                GetType(TextBox).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(txtValue, {objKey})
                Assert.Equal(objCase.Item3, objKey.Handled)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub EquipmentsRtcQueuesTheSyncAndReportsWhatTheDevicesDid()
        AddEquipment()
        Dim frmRtc = Shown(Of Equipments_RTC)(500)
        ' Sync with no equipment ticked is refused.
        Assert.Equal({"PLEASE SELECT EQUIPMENTS"}, Click(frmRtc.cmdSyncRTC))
        frmRtc.chkEquipmentName.SetItemChecked(0, True) : frmRtc.chkEquipmentName.SetItemChecked(1, True)
        ' A shorter status timer interval makes the form notice the database changes sooner.
        frmRtc.tmrWriteStatus.Interval = 500
        ' Equipment 1 always reports D. Equipment 2 reports F in the first round and D in the
        ' second, so only the second round succeeds.
        For Each objCase In {("'F'", "FAILED TO SYNC RTC, PLEASE TRY AGAIN"), ("'D'", "RTC SYNC SUCCESSFULL")}
            Assert.Equal({"RTC SYNC COMMAND INTIALISED"}, Click(frmRtc.cmdSyncRTC))
            ' The form stays disabled while it waits for the devices.
            Assert.False(frmRtc.Enabled)
            ' Each ticked equipment is queued with status P.
            Assert.Equal("1=P,2=P", Config("SELECT group_concat(EquipmentId || '=' || WriteStatus) FROM Equipments_Write"))
            ' What the service does once it has written the clock (D) or not reached the device (F).
            TestDatabases.RunScript(strDBPath & strConfigDBName, "UPDATE Equipments_Write SET WriteStatus = CASE EquipmentId WHEN 1 THEN 'D' ELSE " & objCase.Item1 & " END")
            lstMessages.Clear()
            ' Waits up to five seconds for the form to be enabled again, then pumps a little more
            ' so its message box is answered.
            Pump(5000, Function() frmRtc.Enabled)
            Pump(300)
            Assert.Equal({objCase.Item2}, lstMessages)
        Next
        ' The two Sync rows appear only at the end, after the round in which both devices reported
        ' D.
        Assert.Equal({"ILOG-1 RTC", "ILOG-2 RTC", "ILOG-1 RTC", "ILOG-2 RTC", "ILOG-1 RTC Sync", "ILOG-2 RTC Sync"}, Audit("Equipments_AuditTrail", "EquipmentName || ' ' || Parameter"))
        ' With no rows left to report on (another sync by the same user clears them) the form comes back.
        Assert.Equal({"RTC SYNC COMMAND INTIALISED"}, Click(frmRtc.cmdSyncRTC))
        TestDatabases.RunScript(strDBPath & strConfigDBName, "DELETE FROM Equipments_Write")
        lstMessages.Clear()
        ' With no rows left, the wait is longer. The form still comes back and reports failure.
        Pump(12000, Function() frmRtc.Enabled)
        Pump(300)
        Assert.Equal({"FAILED TO SYNC RTC, PLEASE TRY AGAIN"}, lstMessages)
    End Sub

    <Fact>
    Public Sub AboutUsShowsTheVendorAndCreatesCompanyInfoWhenMissing()
        Dim frmAbout = Shown(Of AboutUs)(300)
        Assert.Equal({"Sample Vendor Pvt. Ltd.", "www.vendor.example"}, {frmAbout.lblCompanyName.Text, frmAbout.lblWeb.Text})
        Assert.EndsWith("1.0.0.1", frmAbout.lblApplicationVersion.Text)
        ' When the stored version already matches, the update is refused after the confirmation.
        Assert.Equal({"ARE YOU SURE YOU UPDATE VERSION", "APPLICATION IS ALREADY UPDATED"}, Click(frmAbout.cmdUpdateVersion))
        ' Disposed, so the next Shown reads the freshly opened screen.
        frmAbout.Dispose()
        ' With Company_Info empty the screen asks for an update.
        TestDatabases.RunScript(strDBPath & strConfigDBName, "DELETE FROM Company_Info")
        frmAbout = Shown(Of AboutUs)(500)
        Assert.Equal("APPLICATION REQUIRES AN UPDATE. PLEASE UPDATE VERSION", frmAbout.lblVersion.Text)
        frmAbout.Dispose()
        ' A missing table gives the same prompt.
        TestDatabases.RunScript(strDBPath & strConfigDBName, "DROP TABLE Company_Info")
        frmAbout = Shown(Of AboutUs)(500)
        Assert.Equal("APPLICATION REQUIRES AN UPDATE. PLEASE UPDATE VERSION", frmAbout.lblVersion.Text)
        ' This time the update goes through and recreates the company row.
        Assert.Equal({"ARE YOU SURE YOU UPDATE VERSION", "VERSION UPDATED SUCESSUFULLY"}, Click(frmAbout.cmdUpdateVersion))
        Assert.Equal("Sample Vendor Pvt. Ltd.|1.0.0.1", Config("SELECT CompanyName || '|' || DB_Version FROM Company_Info"))
        ' The update also adds ten matching columns to Reports_Query.
        Assert.Equal(10L, Config("SELECT COUNT(*) FROM pragma_table_info('Reports_Query') WHERE name LIKE 'Where%Bracket_'"))
    End Sub

    <Fact>
    Public Sub DatabaseBackupWritesBothDatabasesWhichRestoreFillsTheArchiveFrom()
        ' The suffix is built from the day, month and year as plain numbers, with no zero padding.
        Dim strFolder As String = strDBPath & "backup", strDay As String = "_" & Today.Day & "_" & Today.Month & "_" & Today.Year & ".bak"
        ' A batch row that must later show up in the archive database.
        TestDatabases.RunScript(strDBPath & strTransDBName, "INSERT INTO BatchMaster (BatchNo) VALUES ('B-77')")
        Dim frmBackup = Shown(Of DatabaseBackup)(300)
        Assert.Equal({"PLEASE SELECT BACKUP PATH."}, Click(frmBackup.cmdBackupDB))
        frmBackup.txtPath.Text = strFolder
        Assert.Equal({"DATABASE HAS BEEN SUCCESSFULLY BACKED UP."}, Click(frmBackup.cmdBackupDB))
        ' Both databases are written to the chosen folder under their own names plus the suffix.
        Assert.Equal({"Config_DB.db" & strDay, "TansactionDB" & strDay}, Directory.GetFiles(strFolder).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))
        ' Each case sets the global before opening the screen and offers the wrong kind of backup,
        ' so each restore is refused.
        For Each objCase In {("R", "/TansactionDB"), ("A", "/Config_DB.db")}  ' a transaction backup as Config, a config backup as archive
            strAuditTrailhdnType = objCase.Item1
            Dim frmRestore = Shown(Of RestoreDatabase)(300)
            frmRestore.rdoConfig.Checked = objCase.Item1 = "R"
            frmRestore.txtPath.Text = strFolder & objCase.Item2 & strDay
            Assert.Equal({"WRONG DATABASE HAS BEEN SELECTED. PLEASE SELECT APPROPRIATE DATABASE"}, Click(frmRestore.cmdRestoreDB))
        Next
        ' The screen from the last case stays open and is used for the archive restore.
        Dim frmArchive As RestoreDatabase = Application.OpenForms.OfType(Of RestoreDatabase).Last
        ' The folder is typed into the first answer and the backup's file name into the second.
        qFiles.Enqueue(strFolder) : qFiles.Enqueue("TansactionDB" & strDay)
        Click(frmArchive.cmdSelectPath)
        ' The file list shown in the backup folder holds only the transaction backup.
        Assert.Equal({"TansactionDB" & strDay}, lstDialogFiles)
        Assert.Equal({"ARCHIVE DATABASE HAS BEEN RESTORED SUCCESSFULLY."}, Click(frmArchive.cmdRestoreDB))
        ' The archive database now holds the batch that was backed up.
        Assert.Equal("B-77", TestDatabases.Scalar(strDBPath & strTransArchiveDBName, "SELECT BatchNo FROM BatchMaster"))
        ' The refused restores add no audit rows.
        Assert.Equal({"Database Backup Done Scuessfully", "Archive Database Has Been Restored Successfully"}, Audit())
    End Sub

    Private Function Config(ByVal strSql As String) As Object
        ' Returns the first column of the first row. SQLite integers come back as Long, hence the
        ' L suffixes in the assertions.
        Return TestDatabases.Scalar(strDBPath & strConfigDBName, strSql)
    End Function

    Private Function Audit(Optional ByVal strTable As String = "Users_AuditTrail", Optional ByVal strColumn As String = "LogEvent") As String()
        ' Audit tables are read from the transaction database in insertion order. ToString turns a
        ' NULL value into an empty string. The table name and column expression are pasted into
        ' the SQL as given.
        Return GetDataTable("SELECT " & strColumn & " FROM " & strTable & " ORDER BY rowid", strTransDBName).AsEnumerable.Select(Function(r) r(0).ToString).ToArray
    End Function
End Class
