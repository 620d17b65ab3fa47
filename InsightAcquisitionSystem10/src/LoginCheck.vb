''' <summary>
''' The e-signature dialog: a save that needs it asks again for a login, password and comment.
''' When CheckLoginPassword accepts them, blnCheckLogin is True and strComment holds the comment;
''' after a failure or Cancel both are reset (False and "").
''' </summary>
Public Class LoginCheck
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The screen that asks for the signature.
    ''' </summary>
    Public strFormName As String = String.Empty
    Friend WithEvents txtLoginName As New TextBox With {.Location = New Point(110, 15), .Width = 220}
    Friend WithEvents txtPassword As New TextBox With {.Location = New Point(110, 45), .Width = 220, .PasswordChar = "*"c}
    Friend WithEvents txtComment As New TextBox With {.Location = New Point(110, 75), .Size = New Size(220, 60), .Multiline = True}
    Friend WithEvents cmdOk As New Button With {.Text = "OK", .Location = New Point(174, 145), .Width = 75}
    ''' <summary>
    ''' Pressing Cancel closes the dialog through its DialogResult alone, with no click handler, and
    ''' FormClosing then clears blnCheckLogin and strComment.
    ''' </summary>
    Friend WithEvents cmdCancel As New Button With {.Text = "Cancel", .Location = New Point(255, 145), .Width = 75, .DialogResult = DialogResult.Cancel}

    Public Sub New()
        ' The labels and boxes come from field initializers, so they already exist when the
        ' constructor adds them to the form.
        Me.Controls.AddRange(New Control() {New Label With {.Text = "Login Name", .Location = New Point(12, 18), .Width = 95},
                                            New Label With {.Text = "Password", .Location = New Point(12, 48), .Width = 95},
                                            New Label With {.Text = "Comment", .Location = New Point(12, 78), .Width = 95},
                                            txtLoginName, txtPassword, txtComment, cmdOk, cmdCancel})
        Me.Text = "LOGIN CHECK"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        ' Enter runs cmdOk_Click and Esc acts as Cancel.
        Me.AcceptButton = cmdOk
        Me.CancelButton = cmdCancel
        Me.ClientSize = New Size(345, 180)
    End Sub

    Private Sub LoginCheck_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' VisibleChanged also fires on hide; only showing resets state, so a reused instance never
        ' carries an earlier answer.
        If Not Me.Visible Then Exit Sub
        blnCheckLogin = False
        strComment = String.Empty
        txtLoginName.Text = strLoginName
        txtPassword.Text = String.Empty
        txtComment.Text = String.Empty
        ' The login name comes prefilled from strLoginName, so the cursor starts in the empty
        ' password box.
        txtPassword.Select()
    End Sub

    Private Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click
        ' A comment of only spaces counts as missing, and the dialog stays open.
        If txtComment.Text.Trim = String.Empty Then
            MsgBox("PLEASE ENTER COMMENT", MsgBoxStyle.Information)
            txtComment.Focus()
            Exit Sub
        End If
        ' The login name is trimmed but the password is not, so spaces in a password still count.
        blnCheckLogin = CheckLoginPassword(txtLoginName.Text.Trim, txtPassword.Text)
        strComment = If(blnCheckLogin, txtComment.Text.Trim, String.Empty)
        ' Assigning DialogResult closes a modal dialog, and a rejected login closes it as Cancel.
        Me.DialogResult = If(blnCheckLogin, DialogResult.OK, DialogResult.Cancel)
    End Sub

    Private Sub LoginCheck_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' This covers every close that is not an accepted OK, such as the title-bar close, Esc or
        ' a rejected login.
        If Me.DialogResult <> DialogResult.OK Then
            blnCheckLogin = False
            strComment = String.Empty
        End If
    End Sub
End Class
