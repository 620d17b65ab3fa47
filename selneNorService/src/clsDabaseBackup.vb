Imports System.IO
Imports System.Data.SQLite

''' <summary>
''' Copies the Config and Transaction databases into ApplicationSetup.BackupLocalPath once a day,
''' when the time of day reaches BackupTime, under the names the program's own backup gives them.
''' </summary>
Public Class clsDabaseBackup
    Private strBackupPath As String
    Private dtBackupTime As TimeSpan
    Private dtLastBackup As DateTime
    Public intCheckSeconds As Integer = 30

    Public Sub New(ByVal MyApplicationSetupDataset As DataSet)
        Dim MyRow As DataRow = MyApplicationSetupDataset.Tables(0).Rows(0)
        strBackupPath = MyRow("BackupLocalPath").ToString
        dtBackupTime = CDate(MyRow("BackupTime")).TimeOfDay
        dtLastBackup = If(IsDBNull(MyRow("LastBackupDateTime")), DateTime.MinValue, CDate(MyRow("LastBackupDateTime")))
    End Sub

    Public Sub AutoBackup()
        Do
            Try
                BackupIfDue(Now)
            Catch ex As Exception
                UpdateServiceDiagnosis("BACKUP FAILED AT " & Translate_DateTime(Now.ToString) & " : " & ex.Message, 4)
                WriteErrorLogFile(ex.Message, "AUTO BACKUP")
            End Try
            Threading.Thread.Sleep(intCheckSeconds * 1000)
        Loop
    End Sub

    ''' <summary>
    ''' Makes the backup when the last one is from an earlier day and the time has come; True when
    ''' it did.
    ''' </summary>
    Public Function BackupIfDue(ByVal dtNow As DateTime) As Boolean
        If dtLastBackup.Date >= dtNow.Date OrElse dtNow.TimeOfDay < dtBackupTime Then Return False
        Dim strSuffix As String = "_" & dtNow.Day & "_" & dtNow.Month & "_" & dtNow.Year & ".bak"
        Directory.CreateDirectory(strBackupPath)
        File.Copy(strDBPath & strConfigDBName, Path.Combine(strBackupPath, strConfigDBName & strSuffix), True)
        File.Copy(strDBPath & strTransDBName, Path.Combine(strBackupPath, "TansactionDB" & strSuffix), True)
        dtLastBackup = dtNow
        Using objConnection As New SQLiteConnection("data source =" & strDBPath & strConfigDBName & ";Password =" & strDBPassword)
            objConnection.Open()
            Using objCommand As New SQLiteCommand("UPDATE ApplicationSetup SET LastBackupDateTime = @LastBackupDateTime", objConnection)
                objCommand.Parameters.AddWithValue("@LastBackupDateTime", dtNow.ToString("yyyy-MM-dd HH:mm:ss"))
                objCommand.ExecuteNonQuery()
            End Using
        End Using
        UpdateServiceDiagnosis("BACKUP DONE AT " & Translate_DateTime(dtNow.ToString) & " IN " & strBackupPath, 4)
        UpdateUserAuditTrail("Database Backup Done Scuessfully")
        Return True
    End Function
End Class
