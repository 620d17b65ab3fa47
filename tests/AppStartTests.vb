Imports System.Reflection
Imports System.Windows.Forms
Imports Insight_Acquisition_System_1_0

''' <summary>
''' The program's start: the login rules, the menu built from a group's rights, the screens it
''' opens and the logout after idle time. Message boxes and the login dialog are answered by a
''' timer that closes them and notes what they said.
''' </summary>
<Collection("App")>
Public Class AppStartTests
    Implements IDisposable
    Private ReadOnly lstMessages As New List(Of String)
    Private intLoginDialogs As Integer
    Private intChangeDialogs As Integer
    ''' <summary>
    ''' Nothing makes the timer cancel the change-password dialog; otherwise the value is typed into
    ''' both boxes and confirmed.
    ''' </summary>
    Private strNewPassword As String
    ''' <summary>
    ''' A Windows Forms timer ticks on the UI thread whenever a message loop runs, including the
    ''' loop of a modal dialog or message box, which is how dialogs get answered while Login or
    ''' ShowDialog waits.
    ''' </summary>
    Private WithEvents tmrAnswer As New Timer With {.Interval = 100, .Enabled = True}

    Private Sub tmrAnswer_Tick(sender As Object, e As EventArgs) Handles tmrAnswer.Tick
        For Each frmOpen As Form In Application.OpenForms.Cast(Of Form).ToList
            ' Message boxes are matched by the runtime's form type name and their text read from
            ' its non-public field msgbox_text, so this depends on the Windows Forms
            ' implementation the tests run on.
            If frmOpen.GetType.Name = "MessageBoxForm" Then
                lstMessages.Add(frmOpen.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frmOpen))
                frmOpen.Close()
            ElseIf TypeOf frmOpen Is frmLogin AndAlso frmOpen.Modal Then
                intLoginDialogs += 1
                frmOpen.DialogResult = DialogResult.Cancel
            ElseIf TypeOf frmOpen Is frmChangePassword AndAlso frmOpen.Visible Then
                intChangeDialogs += 1
                If strNewPassword Is Nothing Then
                    frmOpen.DialogResult = DialogResult.Cancel
                Else
                    CType(frmOpen, frmChangePassword).txtNewPassword.Text = strNewPassword
                    CType(frmOpen, frmChangePassword).txtConfirmPassword.Text = strNewPassword
                    ' PerformClick runs the dialog's own OK handler, so the password change goes
                    ' through the program's rules.
                    CType(frmOpen, frmChangePassword).cmdOk.PerformClick()
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Resets to 0 the shared idle logout time and lock count some tests set, and disposes forms
    ''' still open, such as the main window the idle test leaves, so the next test in the collection
    ''' starts without them.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        tmrAnswer.Dispose()
        intLogOutTime = 0
        intPasswordLockCount = 0
        For Each frmOpen As Form In Application.OpenForms.Cast(Of Form).ToList
            frmOpen.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' Runs the message loop for the given time so timers, tmrAnswer among them, fire and posted
    ''' work is done; a plain Sleep would let neither happen.
    ''' </summary>
    Private Sub Pump(ByVal intMilliseconds As Integer)
        Dim dtEnd As DateTime = Now.AddMilliseconds(intMilliseconds)
        Do While Now < dtEnd
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    Private Function AuditEvents() As List(Of String)
        Dim MyTable As DataTable = GetDataTable("SELECT LogEvent FROM Users_AuditTrail WHERE UserId = " & intUserId & " ORDER BY UserAuditTrailId", strTransDBName)
        Return MyTable.AsEnumerable.Select(Function(r) r.Field(Of String)("LogEvent")).ToList
    End Function

    ''' <summary>
    ''' Group 2 may view Application Settings (add and delete not) and nothing else.
    ''' </summary>
    Private Sub UseGroupWithOneScreen()
        strDBPath = TestDatabases.CreateDatabases()
        ' Group 2 rights per menu code as View, Add, Edit, Delete, Print: 000101 is 1,0,1,0,1,
        ' while 000301 has View 0 and so stays out of the menu.
        TestDatabases.RunScript(strDBPath & strConfigDBName, "INSERT INTO UserGroup (UserGroupId, UserGroupName) VALUES (2, 'Operator');
            INSERT INTO Users_Access (UserGroupId, MenuCode, ViewRight, AddRight, EditRight, DeleteRight, PrintRight) VALUES (2, '000101', 1, 0, 1, 0, 1), (2, '000301', 0, 1, 1, 1, 1);")
        intGroupId = 2
    End Sub

    <Fact>
    Public Sub AdministratorLogsInWithTheSeededPassword()
        strDBPath = TestDatabases.CreateDatabases()
        Assert.True(New frmLogin().Login("admin", "Admin@123"))
        Assert.Equal({1, 1}, {intUserId, intGroupId})
        Assert.Equal({"Administrator", "admin"}, {strUserName, strLoginName})
        Assert.Equal({"User Logged In Successfully"}, AuditEvents())
    End Sub

    <Fact>
    Public Sub WrongPasswordsInARowLockTheUserAndANotActiveUserIsRefused()
        strDBPath = TestDatabases.CreateDatabases()
        ' Three wrong passwords in a row lock the user. Traced: wrong, right, wrong, wrong leaves
        ' two in a row, since the right one restarts the count, so the status is still 0 and the
        ' next wrong attempt is the third.
        intPasswordLockCount = 3
        For Each strPassword In {"Admin@124", "Admin@123", "Admin@124", "Admin@124"}
            Call New frmLogin().Login("admin", strPassword)
        Next
        Assert.Equal(0L, TestDatabases.Scalar(strDBPath & strConfigDBName, "SELECT UserStatus FROM Users WHERE UserId = 1"))
        Assert.False(New frmLogin().Login("admin", "Admin@124"))
        ' Status 2 goes with the locked message below and 1 with the not-active one, leaving 0 for
        ' an active user.
        Assert.Equal(2L, TestDatabases.Scalar(strDBPath & strConfigDBName, "SELECT UserStatus FROM Users WHERE UserId = 1"))
        Assert.Equal({"Wrong Password Attempt By User admin", "User admin Locked"}, AuditEvents().Skip(3))
        ' Once locked, even the right password is refused.
        Assert.False(New frmLogin().Login("admin", "Admin@123"))
        Assert.Equal("USER ACCOUNT IS LOCKED. PLEASE CONTACT APPLICATION ADMINISTRATOR", lstMessages.Last)

        TestDatabases.RunScript(strDBPath & strConfigDBName, "UPDATE Users SET UserStatus = 1 WHERE UserId = 1")
        Assert.False(New frmLogin().Login("admin", "Admin@123"))
        Assert.Equal("USER ACCOUNT IS NOT ACTIVE. PLEASE CONTACT APPLICATION ADMINISTRATOR", lstMessages.Last)
        Assert.Equal("Not Active User admin Refused", AuditEvents().Last)
        ' No one is logged in after the refusals, and each of the four wrong passwords, the
        ' locking one too, showed INVALID LOGIN PASSWORD.
        Assert.Equal({0, 4}, {intUserId, lstMessages.Where(Function(m) m = "INVALID LOGIN PASSWORD").Count})
    End Sub

    <Fact>
    Public Sub PasswordSetByTheAdministratorMustBeChangedAtTheNextLogin()
        strDBPath = TestDatabases.CreateDatabases()
        ' User 2's password is written straight into the table, as an administrator sets it, so
        ' the first login must replace it.
        TestDatabases.RunScript(strDBPath & strConfigDBName, "INSERT INTO Users (UserId, UserName, LoginName, UserPassword, UserGroupId, PasswordFrequency, UserStatus, LastPasswordChange) VALUES (2, 'Operator', 'op', '" & clsCryptography.Encrypt("Oper@1234") & "', 1, 30, 0, '')")
        ' strNewPassword is still Nothing, so the change dialog is cancelled and the login fails.
        Assert.False(New frmLogin().Login("op", "Oper@1234"))
        Assert.Equal(0, intUserId)
        strNewPassword = "Newer@5678"
        ' The timer now enters Newer@5678 and confirms, so the login succeeds and both change and
        ' login are audited.
        Assert.True(New frmLogin().Login("op", "Oper@1234"))
        Assert.Equal({"Password Changed", "User Logged In Successfully"}, AuditEvents())
        Assert.True(New frmLogin().Login("op", "Newer@5678"))
        Assert.Equal(2, intChangeDialogs)

        ' With frequency 3, a change 60 days ago is not yet due and one 4 months ago is, as the
        ' counts of change dialogs show.
        TestDatabases.RunScript(strDBPath & strConfigDBName, "UPDATE Users SET PasswordFrequency = 3, LastPasswordChange = datetime('now', 'localtime', '-60 days') WHERE UserId = 2")
        Assert.True(New frmLogin().Login("op", "Newer@5678"))
        Assert.Equal(2, intChangeDialogs)
        TestDatabases.RunScript(strDBPath & strConfigDBName, "UPDATE Users SET LastPasswordChange = datetime('now', 'localtime', '-4 months') WHERE UserId = 2")
        strNewPassword = Nothing
        Assert.False(New frmLogin().Login("op", "Newer@5678"))
        Assert.Equal(3, intChangeDialogs)
    End Sub

    <Fact>
    Public Sub MenuShowsOnlyTheScreensTheGroupMayView()
        UseGroupWithOneScreen()
        Using frmMainWindow As New frmMain
            frmMainWindow.BuildMenu()
            Dim lstMenus = frmMainWindow.mnuMain.Items.Cast(Of ToolStripMenuItem).ToList
            ' Only Settings, holding the one viewable screen, and Session remain.
            Assert.Equal({"Settings", "Session"}, lstMenus.Select(Function(m) m.Text))
            Assert.Equal({"Application Settings"}, lstMenus(0).DropDownItems.Cast(Of ToolStripItem).Select(Function(m) m.Text))
        End Using
    End Sub

    <Fact>
    Public Sub MenuItemOpensItsScreenWithTheRightsOfItsRowAndOnlyOnce()
        UseGroupWithOneScreen()
        Using frmMainWindow As New frmMain
            frmMainWindow.Show()
            Dim mnuItem As ToolStripMenuItem = CType(frmMainWindow.mnuMain.Items(0), ToolStripMenuItem).DropDownItems(0)
            mnuItem.PerformClick()
            Pump(500)
            ' The rights of row 000101 in View, Add, Edit, Delete, Print order, 1,0,1,0,1, give
            ' "10101".
            Assert.Equal("10101", strFormAccess)
            Assert.IsType(Of ApplicationSettings)(Assert.Single(frmMainWindow.MdiChildren))
            mnuItem.PerformClick()
            Pump(200)
            Assert.Single(frmMainWindow.MdiChildren)
            Assert.Empty(lstMessages)
        End Using
    End Sub

    <Fact>
    Public Sub EveryMenuItemOfTheAdministratorOpensItsScreen()
        strDBPath = TestDatabases.CreateDatabases()
        intGroupId = 1
        Dim lstErrors As New List(Of String)
        ' Exceptions thrown in UI event handlers go to Application.ThreadException; they are
        ' collected so a failing screen fails the test, and the handler is removed afterwards so
        ' later tests are not affected.
        Dim objHandler As New Threading.ThreadExceptionEventHandler(Sub(s, e) lstErrors.Add(e.Exception.ToString))
        AddHandler Application.ThreadException, objHandler
        Using frmMainWindow As New frmMain
            frmMainWindow.Show()
            Dim lstItems = frmMainWindow.mnuMain.Items.Cast(Of ToolStripMenuItem).Where(Function(m) m.Text <> "Session").
                SelectMany(Function(m) m.DropDownItems.Cast(Of ToolStripMenuItem)).ToList
            ' Group 1's seeded rights give 17 items outside Session, each expected to open its own
            ' MDI child.
            Assert.Equal(17, lstItems.Count)
            For Each mnuItem In lstItems
                mnuItem.PerformClick()
                Pump(400)
            Next
            Assert.Equal(17, frmMainWindow.MdiChildren.Length)
        End Using
        RemoveHandler Application.ThreadException, objHandler
        Assert.Empty(lstErrors)
        Assert.Empty(lstMessages)
    End Sub

    <Fact>
    Public Sub SignatureDialogSetsTheCommentOnlyForTheRightPassword()
        strDBPath = TestDatabases.CreateDatabases()
        Assert.True(New frmLogin().Login("admin", "Admin@123"))
        Using dlgCheck As New LoginCheck
            dlgCheck.Show()
            dlgCheck.txtPassword.Text = "Admin@123"
            dlgCheck.txtComment.Text = "port changed"
            dlgCheck.cmdOk.PerformClick()
            Assert.True(blnCheckLogin)
            Assert.Equal("port changed", strComment)

            dlgCheck.Show()
            dlgCheck.txtPassword.Text = "wrong"
            dlgCheck.txtComment.Text = "port changed"
            dlgCheck.cmdOk.PerformClick()
            ' The wrong password shows a message box; the pump lets the timer close it and record
            ' its text.
            Pump(300)
            Assert.False(blnCheckLogin)
            Assert.Equal("", strComment)
            Assert.Equal({"INVALID LOGIN PASSWORD"}, lstMessages)
        End Using
    End Sub

    <Fact>
    Public Sub FoundUsersAreShownAndSteppedThroughWithTheToolBarAsTheRightsAllow()
        strDBPath = TestDatabases.CreateDatabases()
        TestDatabases.RunScript(strDBPath & strConfigDBName, "INSERT INTO Users (UserId, UserName, LoginName, UserPassword, UserGroupId, PasswordFrequency, UserStatus) VALUES (2, 'Operator', 'op', '" & clsCryptography.Encrypt("Oper@1234") & "', 1, 30, 0)")
        ' Rights as View, Add, Edit, Delete, Print: no delete or print, set before the screen
        ' opens so its toolbar takes them.
        strFormAccess = "11100"
        Using frmMainWindow As New frmMain
            frmMainWindow.Show()
            Dim frmUsers As UserMaster = frmMainWindow.OpenForm("UserMaster")
            Pump(200)
            Dim objToolBar As ucToolBar = frmUsers.frmtoolBar
            ' With nothing loaded, Add and Find are on and Delete and Next off.
            Assert.Equal({True, True, False, False}, {objToolBar.cmdAdd.Enabled, objToolBar.cmdFind.Enabled, objToolBar.cmdDelete.Enabled, objToolBar.cmdNext.Enabled})

            ' The search form gets the query, the filter column and the screen that receives the
            ' chosen row.
            Dim frmSearch As New Search_Form With {.strFilterParameter = {"Login Name"}, .strFilterParameterColumn = {"LoginName"}, .StrDBName = strConfigDBName,
                .strSearchQuery = "Select UserId, LoginName From Users", .strSearchOrderBy = "UserId", .frmActiveForm = frmUsers}
            frmSearch.Show()
            ' Enabling Timer1 and pumping fills the grid; UserId order puts admin first.
            frmSearch.Timer1.Enabled = True
            Pump(300)
            Assert.Equal(2, frmSearch.grdSearch.Rows.Count)
            frmSearch.cmdSelect.PerformClick()
            Assert.Equal("admin", frmUsers.txtLoginName.Text)
            Assert.Equal({"E", "0"}, {objToolBar.strMode, objToolBar.lngRecordIndex.ToString})
            ' Next is on because op follows; Delete stays off without the delete right.
            Assert.Equal({True, False}, {objToolBar.cmdNext.Enabled, objToolBar.cmdDelete.Enabled})

            objToolBar.cmdNext.PerformClick()
            Assert.Equal("op", frmUsers.txtLoginName.Text)
            ' op is the last row, so Next is off and Previous on.
            Assert.Equal({False, True}, {objToolBar.cmdNext.Enabled, objToolBar.cmdPrevious.Enabled})
        End Using
    End Sub

    <Fact>
    Public Sub IdleUserIsLoggedOutAndAudited()
        strDBPath = TestDatabases.CreateDatabases()
        Assert.True(New frmLogin().Login("admin", "Admin@123"))
        intLogOutTime = 1
        ' Not in a Using block because the logout disposes the window itself; the test's Dispose
        ' covers the case where it does not.
        Dim frmMainWindow As New frmMain
        frmMainWindow.Show()
        Pump(2500)
        ' The logout brings up the login dialog modally, and the timer cancels it once.
        Assert.Equal(1, intLoginDialogs)
        Assert.True(frmMainWindow.IsDisposed)
        Assert.Contains("User Auto Logged Out Successfully", AuditEvents())
    End Sub
End Class
