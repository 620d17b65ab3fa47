''' <summary>
''' Maintains user accounts in the Users table of the configuration database through a form whose
''' toolbar is created at load time, with its buttons wired to the handlers here. Navigation and
''' Find both lead to DisplayOperation, which loads one user row, fills the controls and keeps that
''' row in myDisplayDataSet as the baseline that an update save compares against when writing audit
''' trail entries. Saving validates the inputs and rejects a login name that already exists,
''' ignoring case. It then inserts when txtRecordId is empty and updates otherwise, so an update
''' needs a prior DisplayOperation call. User id 1 cannot be deleted here, and its name, login,
''' status and group are locked when it is displayed.
''' </summary>
Public Class UserMaster
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Created in Load. Navigation_Click and cmdSave_Click read its myDataSet and lngRecordIndex,
    ''' and DisplayOperation writes both back.
    ''' </summary>
    Friend frmtoolBar As ucToolBar
    Dim strQuery As String
    ''' <summary>
    ''' Scratch dataset reused for the duplicate-login check and for loading a record.
    ''' DisplayOperation disposes it after filling the controls.
    ''' </summary>
    Private MyDataSet As DataSet
    ''' <summary>
    ''' Row last loaded by DisplayOperation. The update branch of cmdSave_Click reads old values
    ''' from it to decide which audit entries to write, and it stays Nothing until a record has been
    ''' displayed.
    ''' </summary>
    Private myDisplayDataSet As DataSet
    ''' <summary>
    ''' Builds and places the toolbar, loads the group combo and disables Not Active and Blocked, so
    ''' only Active can be picked until an existing record is displayed.
    ''' </summary>
    Private Sub UserMaster_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call FormSettings(Me, ToolTip1)
        frmtoolBar = New ucToolBar
        frmtoolBar.strAccess = strFormAccess
        frmtoolBar.Name = "objtoolBar"
        Me.Controls.Add(frmtoolBar)
        ' Right-aligns the toolbar with a 25-pixel margin. For example, a form 800 wide and a
        ' toolbar 300 wide give x = 800 - 300 - 25 = 475.
        frmtoolBar.Location = New Point(Me.Width - frmtoolBar.Width - 25, Me.Top + 3)
        frmtoolBar.BringToFront()
        lblFormName.Text = Me.Text
        Call PopulateUserGroup(cmbUserGroupId, strConfigDBName)
        optNotActive.Enabled = False
        optBlock.Enabled = False
        If (strApplicationCode = strOSW_1_1) = True And False Then
            SetControls(Me)
            pnlSQL.BackColor = Color.FromArgb(83, 65, 63)
        End If
        ' The toolbar is created at run time, so a Handles clause cannot be used and its buttons
        ' are wired here. All four navigation buttons share Navigation_Click, which reads whatever
        ' index the toolbar holds at click time.
        AddHandler frmtoolBar.cmdAdd.Click, AddressOf cmdAdd_Click
        AddHandler frmtoolBar.cmdSave.Click, AddressOf cmdSave_Click
        AddHandler frmtoolBar.cmdDelete.Click, AddressOf cmdDelete_Click
        AddHandler frmtoolBar.cmdFind.Click, AddressOf cmdFind_Click
        AddHandler frmtoolBar.cmdRefresh.Click, AddressOf cmdRefresh_Click
        AddHandler frmtoolBar.cmdFirst.Click, AddressOf Navigation_Click
        AddHandler frmtoolBar.cmdPrevious.Click, AddressOf Navigation_Click
        AddHandler frmtoolBar.cmdNext.Click, AddressOf Navigation_Click
        AddHandler frmtoolBar.cmdLast.Click, AddressOf Navigation_Click
    End Sub
    ''' <summary>
    ''' Refresh reuses Add: it asks the same discard question and clears the form without reloading
    ''' anything.
    ''' </summary>
    Private Sub cmdRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call cmdAdd_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' After confirmation, ClearPageControl empties the fields and checks Active. The lines after
    ''' it lock Not Active and Blocked again and undo the read-only state that DisplayOperation
    ''' applies to user 1.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If MsgBox("ARE YOU SURE YOU WANT TO DISCARD CHANGES", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If
        Call ClearPageControl()
        txtUserName.Focus()
        optNotActive.Enabled = False
        optBlock.Enabled = False
        txtLoginName.ReadOnly = False
        txtUserName.ReadOnly = False
        grpUserStatus.Enabled = True
        cmbUserGroupId.Enabled = True
    End Sub
    ''' <summary>
    ''' Three guards run in order: a record must be loaded, it must not be id 1, and the user must
    ''' confirm. The delete counts as done only when UpdateTabelQuery returns 1.
    ''' </summary>
    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If txtRecordId.Text = String.Empty Then
            MsgBox("PLEASE SELECT RECORD FOR DELETION", MsgBoxStyle.Information)
            Exit Sub
        End If
        If txtRecordId.Text = "1" Then
            MsgBox("CANNOT DELETE ADMIN USER", MsgBoxStyle.Information)
            Exit Sub
        End If
        If MsgBox("ARE YOU SURE YOU WANT TO DELETE RECORD", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If
        If UpdateTabelQuery("DELETE FROM Users WHERE USERID=" & txtRecordId.Text, strConfigDBName) = 1 Then
            ' The audit text takes the login name from the textbox, so it must be written before
            ' ClearControls empties the form.
            Call UpdateUserAuditTrail("User " & txtLoginName.Text.Trim & " Deleted")
            MsgBox("RECORD DELETED SUCCESSFULLY", MsgBoxStyle.Information)
            Call ClearControls(Me)
        End If
    End Sub
    Private Sub Navigation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Uses the first column of the toolbar's current row as the record id, and passes the
        ' toolbar's dataset and index through so DisplayOperation can hand them back.
        Call DisplayOperation(frmtoolBar.myDataSet.Tables(0).Rows(frmtoolBar.lngRecordIndex).Item(0), frmtoolBar.myDataSet, frmtoolBar.lngRecordIndex)
    End Sub
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' For these application codes, record 1 cannot be saved at all. For other codes it can be
        ' saved, limited by the locks DisplayOperation puts on its controls.
        If strApplicationCode = strITH_1_0 Or strApplicationCode = strOSW_1_0 Or strApplicationCode = strMI_1_0 Or strApplicationCode = strKE_1_0 Or strApplicationCode = strQseal_1_0 Or strApplicationCode = strITH_1_0_1 Then
            If txtRecordId.Text = "1" Then
                MsgBox("CANNOT EDIT ADMINISTRATOR ACCOUNT", MsgBoxStyle.Information)
                txtUserName.Focus()
                Exit Sub
            End If
        End If
        ' Validation stops at the first failing check: it shows a message, focuses that control
        ' and returns before anything is written.
        If txtUserName.Text.Trim = String.Empty Then
            MsgBox("PLEASE ENTER USER NAME", MsgBoxStyle.Information)
            txtUserName.Focus()
            Exit Sub
        ElseIf txtLoginName.Text.Trim = String.Empty Then
            MsgBox("PLEASE ENTER LOGIN NAME", MsgBoxStyle.Information)
            txtLoginName.Focus()
            Exit Sub
        ElseIf txtUserPassword.Text.Trim = String.Empty Then
            MsgBox("PLEASE ENTER LOGIN PASSWORD", MsgBoxStyle.Information)
            txtUserPassword.Focus()
            Exit Sub
        ElseIf ValidatePassword(txtUserPassword.Text, 8, 1, 2, 1, 1) = False Then
            MsgBox("PLEASE ENTER COMPLEX PASSWORD".ToUpper, MsgBoxStyle.Information)
            txtUserPassword.Focus()
            Exit Sub
        ElseIf cmbUserGroupId.SelectedIndex = -1 Then
            MsgBox("PLEASE SELECT USER GROUP", MsgBoxStyle.Information)
            cmbUserGroupId.Focus()
            Exit Sub
        ElseIf txtPwdFrequency.Text = String.Empty Then
            MsgBox("PLEASE ENTER PASSWORD FREQUENCY", MsgBoxStyle.Information)
            txtPwdFrequency.Focus()
            Exit Sub
        ElseIf Val(txtPwdFrequency.Text) < 1 Or Val(txtPwdFrequency.Text) > 99 Then
            MsgBox("PLEASE ENTER PASSWORD FREQUENCY BETWEEN 1 TO 99", MsgBoxStyle.Information)
            txtPwdFrequency.Focus()
            Exit Sub
        Else
            ' COLLATE NOCASE makes "Admin" and "admin" count as the same login.
            strQuery = "Select UserId From Users Where LoginName = '" & ReplaceStr(txtLoginName.Text) & "' COLLATE NOCASE"
            If txtRecordId.Text <> String.Empty Then
                ' When editing, the record's own row is excluded, so keeping an unchanged login
                ' name is not reported as a duplicate.
                strQuery = strQuery & " And UserId <> " & txtRecordId.Text
            End If
            ' A Nothing result is treated as a failed check and the save is abandoned.
            MyDataSet = GetDataSet(strQuery, strConfigDBName)
            If IsNothing(MyDataSet) = False Then
                If MyDataSet.Tables(0).Rows.Count > 0 Then
                    MsgBox("LOGIN NAME ALREADY EXIST", MsgBoxStyle.Information, "CHECKING DUPLICATE RECORDS")
                    Exit Sub
                End If
            Else
                MsgBox("SAVE OPERATION FAILED", MsgBoxStyle.Information, "CHECKING DUPLICATE RECORDS")
                Exit Sub
            End If
            ' Status codes are 0 Active, 1 Not Active and 2 Blocked, matching the CASE in the Find
            ' query and the mapping in DisplayOperation. Blocked is the fallback when neither of
            ' the other options is checked.
            Dim UserStatus As Integer
            If optActive.Checked = True Then
                UserStatus = 0
            ElseIf optNotActive.Checked = True Then
                UserStatus = 1
            Else
                UserStatus = 2
            End If
            ' An empty record id means a new user, so insert; otherwise the loaded record is
            ' updated.
            If txtRecordId.Text = String.Empty Then
                Try
                    ' The trimmed password is stored as the output of clsCryptography.Encrypt.
                    ' Group, frequency and status are written as quoted literals.
                    strQuery = " INSERT INTO Users (UserName,LoginName,UserPassword,UserGroupId,PasswordFrequency,UserStatus) Values ('" & ReplaceStr(txtUserName.Text.Trim) & "','" & ReplaceStr(txtLoginName.Text.Trim) & "','" & clsCryptography.Encrypt(txtUserPassword.Text.Trim) & "','" & cmbUserGroupId.SelectedValue & "'," & "'" & txtPwdFrequency.Text.Trim & "'," & "'" & UserStatus.ToString & "')"
                    ' The value returned by InsertRecordQuery becomes the record id. If it is
                    ' above 0, a later save takes the update path. Otherwise it is cleared so that
                    ' a retry inserts again.
                    txtRecordId.Text = InsertRecordQuery(strQuery, strConfigDBName)
                    If Val(txtRecordId.Text) > 0 Then
                        Call UpdateUserAuditTrail("New User " & txtLoginName.Text & " Added Successfully")
                    Else
                        txtRecordId.Text = String.Empty
                        MsgBox("SAVE OPERATION FAILED", MsgBoxStyle.Information)
                        Exit Sub
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Information, "SAVE DATA ERROR ON ADDING ALARM CONFIG")
                    Exit Sub
                End Try
            Else
                Try
                    ' Every column is rewritten, including the password, which is encrypted again
                    ' from the textbox.
                    strQuery = "Update Users Set UserName='" & ReplaceStr(txtUserName.Text.Trim) & "',LoginName='" & ReplaceStr(txtLoginName.Text.Trim) & "',UserPassword='" & clsCryptography.Encrypt(txtUserPassword.Text.Trim) & "',UserGroupId='" & cmbUserGroupId.SelectedValue & "'," & "UserStatus='" & UserStatus & "'," & "PasswordFrequency='" & txtPwdFrequency.Text & "'" & " Where UserId=" & txtRecordId.Text
                    ' Audit comparisons run only when the update reports exactly one affected row.
                    If ExecuteParameterQuery(strQuery, strConfigDBName) = 1 Then
                        ' Each field is compared with the pre-save row in myDisplayDataSet, which
                        ' is refreshed only at the end of this branch, and one audit entry is
                        ' written per changed field.
                        If myDisplayDataSet.Tables(0).Rows(0).Item("UserName") <> txtUserName.Text.Trim Then
                            Call UpdateUserAuditTrail("User Name Changed From " & myDisplayDataSet.Tables(0).Rows(0).Item("UserName") & " To " & txtUserName.Text.Trim)
                        End If
                        If myDisplayDataSet.Tables(0).Rows(0).Item("LoginName") <> txtLoginName.Text.Trim Then
                            Call UpdateUserAuditTrail("Login Name Changed From " & myDisplayDataSet.Tables(0).Rows(0).Item("LoginName") & " To " & txtLoginName.Text.Trim)
                        End If
                        ' Both sides are compared in encrypted form, so this test relies on
                        ' Encrypt producing the same text for the same input. When they differ,
                        ' LastPasswordChange is reset to an empty string before the change is
                        ' audited.
                        If myDisplayDataSet.Tables(0).Rows(0).Item("UserPassword") <> clsCryptography.Encrypt(txtUserPassword.Text.Trim) Then
                            Call UpdateTabelQuery("Update Users Set LastPasswordChange='' WHERE UserId=" & txtRecordId.Text, strConfigDBName)
                            Call UpdateUserAuditTrail("Login Name " & myDisplayDataSet.Tables(0).Rows(0).Item("LoginName") & " Password Changed")
                        End If
                        If myDisplayDataSet.Tables(0).Rows(0).Item("UserGroupId") <> cmbUserGroupId.SelectedValue Then
                            ' The old group is named from the joined GroupName column and the new
                            ' one from the combo's displayed text.
                            Call UpdateUserAuditTrail("Login Name " & myDisplayDataSet.Tables(0).Rows(0).Item("LoginName") & " Access Group Changed From " & myDisplayDataSet.Tables(0).Rows(0).Item("GroupName") & " To " & cmbUserGroupId.Text)
                        End If
                        If myDisplayDataSet.Tables(0).Rows(0).Item("PasswordFrequency") <> txtPwdFrequency.Text.Trim Then
                            Call UpdateUserAuditTrail("Login Name " & myDisplayDataSet.Tables(0).Rows(0).Item("LoginName") & " Password Frequency Changed From " & myDisplayDataSet.Tables(0).Rows(0).Item("PasswordFrequency") & " To " & txtPwdFrequency.Text.Trim)
                        End If
                        ' Both status codes are turned into words for the audit text, and any
                        ' value other than 0 or 1 reads as Blocked.
                        If myDisplayDataSet.Tables(0).Rows(0).Item("UserStatus") <> UserStatus Then
                            Dim OldStatus As String = String.Empty
                            Dim NewStatus As String = String.Empty
                            If myDisplayDataSet.Tables(0).Rows(0).Item("UserStatus") = 0 Then
                                OldStatus = "Active"
                            ElseIf myDisplayDataSet.Tables(0).Rows(0).Item("UserStatus") = 1 Then
                                OldStatus = "Not Active"
                            Else
                                OldStatus = "Blocked"
                            End If
                            If UserStatus = 0 Then
                                NewStatus = "Active"
                            ElseIf UserStatus = 1 Then
                                NewStatus = "Not Active"
                            Else
                                NewStatus = "Blocked"
                            End If
                            Call UpdateUserAuditTrail("Login Name " & myDisplayDataSet.Tables(0).Rows(0).Item("LoginName") & " Status Changed From " & OldStatus & " To " & NewStatus)
                        End If
                        ' Reloads the saved record so that myDisplayDataSet becomes the baseline
                        ' for the next save, and the toolbar keeps its dataset and index.
                        Call DisplayOperation(frmtoolBar.myDataSet.Tables(0).Rows(frmtoolBar.lngRecordIndex).Item(0), frmtoolBar.myDataSet, frmtoolBar.lngRecordIndex)
                    Else
                        MsgBox("SAVE OPERATION FAILED", MsgBoxStyle.Information)
                        Exit Sub
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Information, "SAVE DATA ERROR ON UPDATING ALARM CONFIG")
                    Exit Sub
                End Try
            End If
            MsgBox("RECORDS SAVED SUCCESSFULLY", MsgBoxStyle.Information)
            frmtoolBar.SaveValidate()
            ' The form is cleared for the next entry only when the toolbar reports mode "A" after
            ' SaveValidate.
            If frmtoolBar.strMode = "A" Then
                Call ClearControls(Me)
                txtUserName.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' After confirmation, this sets up a modal Search_Form with filter labels paired to their
    ''' column names, the result query joined to Users_Group, the sort order and this form as
    ''' frmActiveForm.
    ''' </summary>
    Private Sub cmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If MsgBox("ARE YOU SURE YOU WANT TO CHANGE TO FIND RECORDS MODE ", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If
        Dim MySearch As New Search_Form
        MySearch.strFilterParameter = {"User Name", "Login Name", "Status"}
        MySearch.strFilterParameterColumn = {"UserName", "LoginName", "UserStatus"}
        ' There are five widths for the five result columns. UserId gets width 0, so it is carried
        ' in the results but not shown.
        MySearch.strColWidth = {"0", "200", "200", "200", "75"}
        MySearch.strSearchQuery = "Select U.UserId,UserName AS [User Name],LoginName AS [Login Name], GroupName as [User Type],Case WHEN UserStatus=0 THEN 'Active' WHEN UserStatus=1 THEN 'Not Active'  WHEN UserStatus=2 THEN 'Blocked' END as [User Status] From Users U INNER JOIN Users_Group UG ON U.UserGroupId = UG.UserGroupId"
        ' The query ends in "UserId=" for an id to be appended, and it never matches ids 1 or 2.
        MySearch.strDeleteQuery = "Delete from Users Where UserID <> 1 And UserID <> 2 And UserId="
        MySearch.StrDBName = strConfigDBName
        MySearch.frmActiveForm = Me
        MySearch.pnlDate.Visible = False
        MySearch.strSearchOrderBy = "UserName,LoginName"
        MySearch.Timer1.Enabled = True
        MySearch.ShowDialog()
    End Sub
    ''' <summary>
    ''' Sets the toolbar to edit mode and loads one user with its group name by id. It fills the
    ''' controls, decrypting the password into the textbox and mapping the status code to an option.
    ''' Whether or not a row is found, it then hands the given dataset and index to the toolbar and
    ''' calls EditOperation.
    ''' </summary>
    Public Sub DisplayOperation(ByVal lngRecordId As Long, ByVal myTempDataSet As DataSet, ByVal RecordIndex As Long)
        frmtoolBar.strMode = "E"
        txtRecordId.Text = lngRecordId
        MyDataSet = GetDataSet("Select U.UserId,U.UserGroupId,UG.GroupName,UserName,LoginName,UserPassword,CompanyId,AccessibleCompanyId,PasswordFrequency,LastPasswordChange,UserStatus  FROM Users U INNER JOIN Users_Group UG ON U.UserGroupId = UG.UserGroupId Where U.UserId=" & txtRecordId.Text, strConfigDBName)
        If IsNothing(MyDataSet) = False Then
            If MyDataSet.Tables(0).Rows.Count > 0 Then
                ' Keeps the loaded row as the baseline that cmdSave_Click compares against when
                ' auditing an update.
                myDisplayDataSet = MyDataSet
                txtRecordId.Text = MyDataSet.Tables(0).Rows(0).Item("UserId")
                txtUserName.Text = MyDataSet.Tables(0).Rows(0).Item("UserName")
                txtLoginName.Text = MyDataSet.Tables(0).Rows(0).Item("LoginName")
                txtUserPassword.Text = clsCryptography.Decrypt(MyDataSet.Tables(0).Rows(0).Item("UserPassword"))
                cmbUserGroupId.SelectedValue = MyDataSet.Tables(0).Rows(0).Item("UserGroupId")
                txtPwdFrequency.Text = MyDataSet.Tables(0).Rows(0).Item("PasswordFrequency")
                If MyDataSet.Tables(0).Rows(0).Item("UserStatus") = 0 Then
                    optActive.Checked = True
                ElseIf MyDataSet.Tables(0).Rows(0).Item("UserStatus") = 1 Then
                    optNotActive.Checked = True
                Else
                    optBlock.Checked = True
                End If
                ' Any existing record may be set to any status, so both restricted options are
                ' enabled before the user-1 check.
                optNotActive.Enabled = True
                optBlock.Enabled = True
                ' For user 1, the name and login become read-only and the status group and group
                ' combo are disabled. The password and frequency stay editable.
                If MyDataSet.Tables(0).Rows(0).Item("UserId") = 1 Then
                    txtLoginName.ReadOnly = True
                    txtUserName.ReadOnly = True
                    optNotActive.Enabled = False
                    grpUserStatus.Enabled = False
                    cmbUserGroupId.Enabled = False
                Else
                    txtLoginName.ReadOnly = False
                    txtUserName.ReadOnly = False
                    optNotActive.Enabled = True
                    grpUserStatus.Enabled = True
                    cmbUserGroupId.Enabled = True
                End If
            End If
            MyDataSet.Dispose()
        End If
        ' The toolbar state is set after the fields are filled, so later navigation continues from
        ' this index.
        frmtoolBar.myDataSet = myTempDataSet
        frmtoolBar.lngRecordIndex = RecordIndex
        frmtoolBar.EditOperation()
    End Sub
    Private Sub txtPwdFrequency_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPwdFrequency.TextChanged

    End Sub
    Private Sub txtPwdFrequency_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPwdFrequency.KeyPress
        ' Only digits, Backspace and Enter get through. Keys.Back (8) and Keys.Enter (13) are
        ' compared with the character codes, and any other key is swallowed by setting Handled.
        If Asc(e.KeyChar) <> Keys.Enter AndAlso Asc(e.KeyChar) <> Keys.Back AndAlso Not IsNumeric(e.KeyChar) Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Resets the fields and selects Active but leaves the enabled state of the status options to
    ''' the caller, as cmdAdd_Click does.
    ''' </summary>
    Private Sub ClearPageControl()
        Try
            txtRecordId.Text = String.Empty
            txtUserName.Text = String.Empty
            txtLoginName.Text = String.Empty
            txtUserPassword.Text = String.Empty
            cmbUserGroupId.Enabled = True
            txtPwdFrequency.Text = String.Empty
            optActive.Checked = True
        Catch EX As Exception
        End Try
    End Sub
End Class
