''' <summary>
''' The login: CheckLoginPassword decides (it refuses an unknown login, a locked user and a wrong
''' password, and audits the wrong password). Wrong passwords of an active user are counted while
''' the program runs and lock the user (UserStatus 2) at intPasswordLockCount; a Not Active user
''' (UserStatus 1) is refused; a password never set by its user or older than PasswordFrequency
''' months must be changed first. On success the user's id, group and names come from the Users row
''' and a login audit row is written.
''' </summary>
Public Class frmLogin
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtLoginName As New TextBox With {.Location = New Point(120, 60), .Width = 220}
    Friend WithEvents txtPassword As New TextBox With {.Location = New Point(120, 92), .Width = 220, .PasswordChar = "*"c}
    Friend WithEvents cmdLogin As New Button With {.Text = "Login", .Location = New Point(184, 130), .Width = 75}
    Friend WithEvents cmdCancel As New Button With {.Text = "Cancel", .Location = New Point(265, 130), .Width = 75, .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Me.Controls.AddRange(New Control() {New Label With {.Text = strApplicationName, .Location = New Point(12, 15), .Size = New Size(330, 30), .TextAlign = ContentAlignment.MiddleCenter,
                                                            .Font = New Font("Microsoft Sans Serif", 12.0F, FontStyle.Bold)},
                                            New Label With {.Text = "Login Name", .Location = New Point(12, 63), .Width = 105},
                                            New Label With {.Text = "Password", .Location = New Point(12, 95), .Width = 105},
                                            txtLoginName, txtPassword, cmdLogin, cmdCancel})
        Me.Text = "LOGIN"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.AcceptButton = cmdLogin
        Me.CancelButton = cmdCancel
        Me.ClientSize = New Size(355, 170)
    End Sub

    ''' <summary>
    ''' Logs strLogin in. The typed login stands for the user while it is checked, so a wrong
    ''' password is audited under it.
    ''' </summary>
    Public Function Login(ByVal strLogin As String, ByVal strPassword As String) As Boolean
        intUserId = 0
        intGroupId = 0
        strUserName = strLogin
        strLoginName = strLogin
        strPasswordChange = "N"
        Dim MyUserTable As DataTable = GetDataTable("SELECT UserId, UserGroupId, UserName, LoginName, UserStatus, PasswordFrequency, LastPasswordChange FROM Users WHERE LoginName = @p0", strConfigDBName, strLogin)
        If Not CheckLoginPassword(strLogin, strPassword) Then
            If MyUserTable IsNot Nothing AndAlso MyUserTable.Rows.Count > 0 AndAlso Val(MyUserTable.Rows(0).Item("UserStatus") & "") = 0 Then
                dicWrongPasswords(strLogin) = If(dicWrongPasswords.ContainsKey(strLogin), dicWrongPasswords(strLogin), 0) + 1
                If intPasswordLockCount > 0 AndAlso dicWrongPasswords(strLogin) >= intPasswordLockCount Then
                    ExecuteParameterQuery("UPDATE Users SET UserStatus = 2 WHERE LoginName = @p0", strConfigDBName, strLogin)
                    UpdateUserAuditTrail("User " & strLogin & " Locked")
                    dicWrongPasswords.Remove(strLogin)
                End If
            End If
            Return False
        End If
        dicWrongPasswords.Remove(strLogin)
        If MyUserTable Is Nothing OrElse MyUserTable.Rows.Count = 0 Then Return False
        If Val(MyUserTable.Rows(0).Item("UserStatus") & "") = 1 Then
            MsgBox("USER ACCOUNT IS NOT ACTIVE. PLEASE CONTACT APPLICATION ADMINISTRATOR", vbInformation)
            UpdateUserAuditTrail("Not Active User " & strLogin & " Refused")
            Return False
        End If
        intUserId = MyUserTable.Rows(0).Item("UserId")
        intGroupId = MyUserTable.Rows(0).Item("UserGroupId")
        strUserName = MyUserTable.Rows(0).Item("UserName") & ""
        strLoginName = MyUserTable.Rows(0).Item("LoginName") & ""
        intPasswordFrequency = Val(MyUserTable.Rows(0).Item("PasswordFrequency") & "")
        Dim dtLastChange As DateTime
        If Not DateTime.TryParse(MyUserTable.Rows(0).Item("LastPasswordChange") & "", dtLastChange) OrElse dtLastChange.AddMonths(intPasswordFrequency) < Now Then
            strPasswordChange = "Y"
            Using frmChange As New frmChangePassword
                If frmChange.ShowDialog() <> DialogResult.OK Then
                    intUserId = 0
                    intGroupId = 0
                    Return False
                End If
            End Using
            strPasswordChange = "N"
        End If
        UpdateUserAuditTrail("User Logged In Successfully")
        Return True
    End Function

    ''' <summary>Wrong passwords in a row of each login name while the program runs.</summary>
    Private Shared ReadOnly dicWrongPasswords As New Dictionary(Of String, Integer)

    Private Sub frmLogin_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Not Me.Visible Then Exit Sub
        txtPassword.Text = String.Empty
        txtLoginName.Select()
    End Sub

    Private Sub cmdLogin_Click(sender As Object, e As EventArgs) Handles cmdLogin.Click
        If txtLoginName.Text.Trim = String.Empty Then
            MsgBox("PLEASE ENTER LOGIN NAME", MsgBoxStyle.Information)
            txtLoginName.Focus()
        ElseIf Login(txtLoginName.Text.Trim, txtPassword.Text) Then
            Me.DialogResult = DialogResult.OK
        Else
            txtPassword.Text = String.Empty
            txtPassword.Focus()
        End If
    End Sub
End Class
