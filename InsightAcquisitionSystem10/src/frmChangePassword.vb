''' <summary>
''' The new password that frmLogin asks for when the user's password is due (strPasswordChange
''' "Y"): typed twice, held to User Master's rules, stored as User Master stores it, with
''' LastPasswordChange now and an audit row. Cancel leaves the password as it was.
''' </summary>
Public Class frmChangePassword
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtNewPassword As New TextBox With {.Location = New Point(150, 50), .Width = 190, .PasswordChar = "*"c}
    Friend WithEvents txtConfirmPassword As New TextBox With {.Location = New Point(150, 82), .Width = 190, .PasswordChar = "*"c}
    Friend WithEvents cmdOk As New Button With {.Text = "OK", .Location = New Point(184, 120), .Width = 75}
    ''' <summary>
    ''' Cancel carries DialogResult.Cancel and is also the form's CancelButton, so clicking it or
    ''' pressing Esc closes the dialog with Cancel; frmLogin then refuses the login.
    ''' </summary>
    Friend WithEvents cmdCancel As New Button With {.Text = "Cancel", .Location = New Point(265, 120), .Width = 75, .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Me.Controls.AddRange(New Control() {New Label With {.Text = "YOUR PASSWORD MUST BE CHANGED", .Location = New Point(12, 15), .Width = 330},
                                            New Label With {.Text = "New Password", .Location = New Point(12, 53), .Width = 135},
                                            New Label With {.Text = "Confirm Password", .Location = New Point(12, 85), .Width = 135},
                                            txtNewPassword, txtConfirmPassword, cmdOk, cmdCancel})
        Me.Text = "CHANGE PASSWORD"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        ' Enter runs cmdOk_Click. cmdOk sets no DialogResult of its own, so the dialog stays open
        ' until the update succeeds.
        Me.AcceptButton = cmdOk
        Me.CancelButton = cmdCancel
        Me.ClientSize = New Size(355, 160)
    End Sub

    Private Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click
        ' Complexity is checked before the two entries are compared, so a weak password is
        ' reported first. Each failure moves focus to the field at fault.
        If ValidatePassword(txtNewPassword.Text, 8, 1, 2, 1, 1) = False Then
            MsgBox("PLEASE ENTER COMPLEX PASSWORD", MsgBoxStyle.Information)
            txtNewPassword.Focus()
        ElseIf txtNewPassword.Text <> txtConfirmPassword.Text Then
            MsgBox("PASSWORDS DO NOT MATCH", MsgBoxStyle.Information)
            txtConfirmPassword.Focus()
        ElseIf ExecuteParameterQuery("UPDATE Users SET UserPassword = @p0, LastPasswordChange = @p1 WHERE UserId = @p2", strConfigDBName,
                                     clsCryptography.Encrypt(txtNewPassword.Text.Trim), Now.ToString("yyyy-MM-dd HH:mm:ss"), intUserId) = 1 Then
            ' The audit row is written only after the row is saved. Setting DialogResult then
            ' closes the modal dialog with OK.
            UpdateUserAuditTrail("Password Changed")
            Me.DialogResult = DialogResult.OK
        End If
    End Sub
End Class
