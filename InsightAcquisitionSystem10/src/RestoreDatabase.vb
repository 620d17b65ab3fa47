''' <summary>
''' Restores a database from a backup file that the user picks, then logs the result to the audit
''' trail. When the form opens in mode "R", a panel lets the user pick the transaction, config or
''' master configuration database; otherwise the archive database is restored. The restore button
''' first sets the target file name, a label and a probe query from the chosen type. It then runs
''' the probe against the picked file, restores only if the probe returns an empty string, and
''' re-enables the buttons. A restore of a typed database that succeeds restarts the service and the
''' application.
''' </summary>
Public Class RestoreDatabase

    Private MyProgress As Integer
    Dim FlagCreate As Boolean = False
    ''' <summary>
    ''' Default target used when the type panel is hidden; CheckDataBaseName replaces it with the
    ''' chosen database's name.
    ''' </summary>
    Private StrBackupDBName As String = "TansactionDB_Archive.db"
    ''' <summary>
    ''' Probe query for the archive restore; CheckDataBaseName swaps in a table that the chosen
    ''' database type should contain.
    ''' </summary>
    Private strQuery As String = "Select * from Users_AuditTrail"
    Dim strDB_Name As String
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub RestoreDatabase_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Top = 0
        Me.Left = 0
        txtPath.Text = ""
        hdnDBType.Text = strAuditTrailhdnType
        ' Only mode "R" shows the type panel, and panel visibility is what later decides between
        ' an archive restore and a typed restore that restarts the application.
        If hdnDBType.Text = "R" Then
            pnlRestoreDBType.Visible = True
        End If

        ProgressBar1.Visible = True

        ' The second character of the access string gates restoring; the string needs at least two
        ' characters, and VB converts that character to a number to compare it with 1.
        If strFormAccess.Substring(1, 1) = 1 Then
            cmdRestoreDB.Enabled = True
        Else
            cmdRestoreDB.Enabled = False
        End If

    End Sub

    Private Sub cmdSelectPath_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSelectPath.Click
        Dim openfiledialog1 As New OpenFileDialog
        With openfiledialog1
            .CheckFileExists = True
            .CheckPathExists = True
            .Title = "Select Database File"
            If rdoTransaction.Checked Then
                ' The pattern is the name BackUpDatabase gives the transaction backup; the others
                ' are the database name with ".db" removed, plus "*.bak".
                .Filter = "Database Files | TansactionDB_*.bak"
            ElseIf rdoConfig.Checked Then
                ' For example, a config name "Config.db" gives the filter pattern "Config*.bak".
                .Filter = "Database Files | " & strConfigDBName.Replace(".db", String.Empty) & "*.bak"
            ElseIf rdoMaster.Checked Then
                .Filter = "Database Files | " & strDeviceDBName.Replace(".db", String.Empty) & "*.bak"
            End If

            .AddExtension = True
            .Multiselect = False
            .RestoreDirectory = True
            .InitialDirectory = Application.StartupPath
            ' The dialog result is not checked, so a cancel leaves FileName empty, and the
            ' empty-path check in cmdRestoreDB_Click catches that.
            .ShowDialog()
            txtPath.Text = .FileName
        End With
    End Sub
    '*************************************************************************
    '*************PROCEDURE TO RESTORE DATABASE FROM BACKUP*******************
    '*************************************************************************
    Private Sub cmdRestoreDB_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdRestoreDB.Click
        Try
            Dim strResult As String = String.Empty

            If txtPath.Text = "" Then
                MsgBox("PLEASE SELECT RESTORE ARCHIVE PATH.".ToUpper, MsgBoxStyle.Information)
                cmdSelectPath.Focus()
                Exit Sub
            End If

            ' If no radio button is checked, the target name, label and query keep their earlier
            ' values.
            If pnlRestoreDBType.Visible = True Then
                'RESTORE DATABASE TYPE CHECKING 
                CheckDataBaseName()
            End If

            ProgressBar1.Visible = True
            ProgressBar1.Value = 0
            ' Steps the bar through 1, 11 … 91 in one pass on the UI thread, so it shows movement
            ' before the restore begins rather than tracking it.
            For iFile As Integer = 1 To 100 Step 10
                ProgressBar1.Value = iFile
            Next

            ' The buttons stay disabled while the check and restore run, and every exit path below
            ' re-enables them.
            cmdSelectPath.Enabled = False
            cmdClose.Enabled = False
            cmdRestoreDB.Enabled = False

            'FUNCTION TO CHECK THE CORRECT DATABASE HAS BEEN SELECTED OR NOT
            strResult = GetRestoreDataTableDetails(strQuery, txtPath.Text)

            'TO CHECK WRONG DATABASE HAS BEEN SELECTED OR NOT
            If strResult <> String.Empty Then
                MsgBox("WRONG DATABASE HAS BEEN SELECTED. PLEASE SELECT APPROPRIATE DATABASE".ToUpper, MsgBoxStyle.Information)
                ProgressBar1.Value = 0
                cmdSelectPath.Enabled = True
                cmdClose.Enabled = True
                cmdRestoreDB.Enabled = True
                Exit Sub
            End If

            'USED TO RESTORE 
            Dim blBackupFlagResult As Boolean = RestoreArchiveDatabase(txtPath.Text, StrBackupDBName)

            If (blBackupFlagResult = True) Then
                If pnlRestoreDBType.Visible = True Then
                    UpdateUserAuditTrail(strDB_Name & " Database Has Been Restored Successfully")
                    UpdateUserAuditTrail("User Auto Logged Out Successfully")
                    MsgBox(strDB_Name & " DATABASE HAS BEEN RESTORED SUCCESSFULLY. " & vbNewLine & "SYSTEM WILL RESTART, KINDLY RELOGIN.", MsgBoxStyle.Information)
                Else

                    UpdateUserAuditTrail("Archive Database Has Been Restored Successfully")
                    MsgBox("ARCHIVE DATABASE HAS BEEN RESTORED SUCCESSFULLY.", MsgBoxStyle.Information)
                End If
                ' Clearing the path marks success, and the restart check below reads it as that
                ' signal.
                txtPath.Text = ""
            Else
                If pnlRestoreDBType.Visible Then
                    UpdateUserAuditTrail("Failed To Restore " & strDB_Name & " Database")
                    MsgBox("FAILED TO RESTORE " & strDB_Name & " DATABASE. PLEASE TRY AGAIN", MsgBoxStyle.Information)
                Else
                    UpdateUserAuditTrail("Failed To Restore Archive Database")
                    MsgBox("FAILED TO RESTORE ARCHIVE DATABASE. PLEASE TRY AGAIN", MsgBoxStyle.Information)
                End If
            End If

            ProgressBar1.Value = 0
            cmdSelectPath.Enabled = True
            cmdClose.Enabled = True
            cmdRestoreDB.Enabled = True

            'THIS PROCEDURE HELP US TO CLOSE APPLICATION AND LOGGED IN FORM WHEN USER RESTORE TRANSACTION OR CONFIG OR MASTER CONFIG DB
            'RESTART SERVICE USED TO RESTART LOGGING SERVICE WITH CURRENT DATABASE RESTORED 
            If pnlRestoreDBType.Visible And txtPath.Text = "" Then
                ' Restarting the service, pausing and then logging out makes the logging service
                ' and the next session use the restored database.
                RestartService()
                Delay(2)
                FormLogOut()
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Restore Database")
            cmdSelectPath.Enabled = True
            cmdClose.Enabled = True
            cmdRestoreDB.Enabled = True
        Finally
        End Try
    End Sub
    '*************************************************************************
    '*************PROCEDURE TO CHECK TYPE OF DATABASE NAME*******************
    '*************************************************************************
    Private Sub CheckDataBaseName()
        ' Each branch sets three linked values together: the database file to overwrite, the name
        ' shown in messages, and a table query that only a backup of that type should pass.
        If rdoTransaction.Checked = True Then
            StrBackupDBName = strTransDBName
            strDB_Name = "TRANSACTION"
            strQuery = "Select * from Users_AuditTrail"
        ElseIf rdoConfig.Checked = True Then
            StrBackupDBName = strConfigDBName
            strDB_Name = "CONFIG"
            strQuery = "Select * from Equipments"
        ElseIf rdoMaster.Checked = True Then
            StrBackupDBName = strDeviceDBName
            strDB_Name = "MASTER CONFIGURATION"
            strQuery = "Select * from DeviceType"
        End If
    End Sub
    '*************************************************************************
    '*************PROCEDURE TO LOG OUT AND RESTART APPLICATION****************
    '*************************************************************************
    Private Sub FormLogOut()
        Try
            UpdateUserAuditTrail("User Logged Out Successfully")
            blnAutoLogOut = True
            Application.Restart()
        Catch ex As Exception
        End Try
    End Sub

End Class
