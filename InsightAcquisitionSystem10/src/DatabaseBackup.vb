' Lets the user choose a folder and back the database up into it. On load the form settings are
' applied and the backup button is enabled only when the second character of strFormAccess is "1".
' The folder dialog writes the chosen path into txtPath, which the backup handler reads. That
' handler locks the buttons, calls BackUpDatabase with the path, records the outcome with
' UpdateUserAuditTrail, reports it in a message box and then unlocks the buttons.
Imports System.IO

Public NotInheritable Class DatabaseBackup

    'DATABASE BACKUP

#Region "GLOBAL DECLARATION"
    Dim strQuery As String

#End Region

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub DatabaseBackupe_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        modFunctions.FormSettings(Me, ToolTip1)
        Me.txtPath.Text = ""

        ' Substring(1, 1) takes the second character, so strFormAccess must hold at least two
        ' characters or this throws; VB converts the one-character string for comparison with the
        ' number 1.
        If strFormAccess.Substring(1, 1) = 1 Then
            cmdBackupDB.Enabled = True
        Else
            cmdBackupDB.Enabled = False
        End If
    End Sub

    Private Sub cmdSelectPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectPath.Click
        Dim FBD = New FolderBrowserDialog
        With FBD
            .RootFolder = Environment.SpecialFolder.Desktop
            ' The dialog opens at this folder, under the Desktop root, until the user picks
            ' another.
            .SelectedPath = "c:\windows"
            .Description = "Select the source directory"
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                txtPath.Text = .SelectedPath
            End If
        End With
    End Sub

    Private Sub txtPath_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPath.TextChanged

    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub cmdBackupDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBackupDB.Click
        Dim i As Integer

        ' An empty path stops here and moves focus to the select button instead of starting a
        ' backup.
        If txtPath.Text = "" Then
            MsgBox("PLEASE SELECT BACKUP PATH.".ToUpper, MsgBoxStyle.Information)
            cmdSelectPath.Focus()
        Else
            '=====================================================
            'Progress Bar
            Me.ProgressBar1.Visible = True
            Me.ProgressBar1.Value = 0
            ' The bar steps through 1, 11, 21 and on to 91 before the backup call starts, so it
            ' stops at 91 and does not follow the backup itself.
            For i = 1 To 100 Step 10
                Me.ProgressBar1.Value = i
            Next i
            cmdSelectPath.Enabled = False
            cmdClose.Enabled = False
            cmdBackupDB.Enabled = False
            '=====================================================

            If BackUpDatabase(txtPath.Text) = True Then
                UpdateUserAuditTrail("Database Backup Done Scuessfully")

                MsgBox("DATABASE HAS BEEN SUCCESSFULLY BACKED UP.", MsgBoxStyle.Information)
                txtPath.Text = ""
                Me.ProgressBar1.Value = 0
            Else
                UpdateUserAuditTrail("DataBase Backup Failed")
                MsgBox("DATABASE BACKUP FAILED. PLEASE TRY AGAIN".ToUpper, MsgBoxStyle.Information)
                Me.ProgressBar1.Value = 0
            End If
            '=================================================
            'Enabled Command
            cmdSelectPath.Enabled = True
            cmdClose.Enabled = True
            cmdBackupDB.Enabled = True
        End If
    End Sub

    'tOOL FUNCTION
    Private Sub cmdSelectPath_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSelectPath.MouseHover
        ' The tooltip text is attached when the pointer hovers over the button.
        ToolTip1.SetToolTip(cmdSelectPath, "SELECT PATH")
    End Sub

    Private Sub cmdBackupDB_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBackupDB.MouseHover
        ToolTip1.SetToolTip(cmdBackupDB, "BACKUP DATA")
    End Sub

    Private Sub cmdClose_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.MouseHover
        ToolTip1.SetToolTip(cmdClose, "CLOSE FORM")
    End Sub


End Class
