Imports System.Data.SQLite
Imports System.IO

''' <summary>
''' Audit trails of the logged-in user, and copies of the database files.
''' </summary>
Module modProjectRelatedFunction

    ''' <summary>
    ''' One Users_AuditTrail row for the logged-in user (intUserId, strUserName, strLoginName) now.
    ''' Returns the rows written: 1, or 0 when the insert failed.
    ''' </summary>
    Public Function UpdateUserAuditTrail(ByVal strLogEvent As String) As Integer
        Return ExecuteParameterQuery("INSERT INTO Users_AuditTrail(UserId,UserName,LoginName,LogEvent,LogDateTime) VALUES (@p0,@p1,@p2,@p3,@p4)", strTransDBName,
                                     intUserId, strUserName & "", strLoginName & "", strLogEvent & "", TranslateDateTime(Now))
    End Function

    ''' <summary>
    ''' One equipment audit row: the change of strParameter on an equipment, by the logged-in user,
    ''' with the comment given in LoginCheck.
    ''' </summary>
    Public Function InsertEquipmentAuditTrails(ByVal strEquipmentId As String, ByVal strEquipmentName As String, ByVal strParameter As String, ByVal strOldValue As String, ByVal strNewValue As String, ByVal strComments As String) As Integer
        Return ExecuteParameterQuery("INSERT INTO Equipments_AuditTrail(LogDateTime,EquipmentId,EquipmentName,UserId,LoginName,Parameter,OldValue,NewValue,Comments) VALUES (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8)", strTransDBName,
                                     TranslateDateTime(Now), strEquipmentId & "", strEquipmentName & "", intUserId, strLoginName & "", strParameter & "", strOldValue & "", strNewValue & "", strComments & "")
    End Function

    ''' <summary>
    ''' Runs strQuery with the values as parameters @p0, @p1, ...; a failure is shown as the other
    ''' database functions show it, and gives 0.
    ''' </summary>
    Public Function ExecuteParameterQuery(ByVal strQuery As String, ByVal strActiveDb As String, ByVal ParamArray objValues() As Object) As Integer
        Try
            Using SQLiteConn As New SQLiteConnection("data source =" & strDBPath & strActiveDb & ";Password =" & strDBPassword)
                SQLiteConn.Open()
                Using com As New SQLiteCommand(strQuery, SQLiteConn)
                    For intIndex As Integer = 0 To objValues.Length - 1
                        com.Parameters.AddWithValue("@p" & intIndex, objValues(intIndex))
                    Next
                    Return com.ExecuteNonQuery()
                End Using
            End Using
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
            Return 0
        End Try
    End Function

    'Databse Backup
    Public Function BackUpDatabase(ByVal FinalPath As String) As Boolean
        BackUpDatabase = False
        'Create the backup folder if it does not exist
        If Not Directory.Exists(FinalPath) Then
            Directory.CreateDirectory(FinalPath)
        End If

        Dim strBackupConfigFilePath, strBackupTransFilePath As String
        Dim strSrcConfigFilePath, strSrcTransFilePath As String

        ' Day and month are not zero padded, so day 5 of month 3 gives "_5_3_" followed by the
        ' year.
        strBackupConfigFilePath = FinalPath & "\" & strConfigDBName & "_" & Convert.ToString(System.DateTime.Today.Day) & "_" & Convert.ToString(System.DateTime.Today.Month) & "_" & Convert.ToString(System.DateTime.Today.Year) & ".bak"
        strBackupTransFilePath = FinalPath & "\TansactionDB_" & Convert.ToString(System.DateTime.Today.Day) & "_" & Convert.ToString(System.DateTime.Today.Month) & "_" & Convert.ToString(System.DateTime.Today.Year) & ".bak"

        strSrcConfigFilePath = strDBPath & strConfigDBName
        strSrcTransFilePath = strDBPath & strTransDBName

        Try

            ' Removing today's files first lets a second backup on the same day replace them;
            ' File.Copy without overwrite would throw if the target already existed.
            If File.Exists(strBackupConfigFilePath) Then
                File.Delete(strBackupConfigFilePath)
            End If

            If File.Exists(strBackupTransFilePath) Then
                File.Delete(strBackupTransFilePath)
            End If

            ' If either source is missing, nothing is copied and False is returned, so the last
            ' backup time stays unchanged and the check runs again on the next tick.
            If (File.Exists(strSrcConfigFilePath) And File.Exists(strSrcTransFilePath)) Then
                File.Copy(strSrcConfigFilePath, strBackupConfigFilePath)
                File.Copy(strSrcTransFilePath, strBackupTransFilePath)
                BackUpDatabase = True
            Else
                BackUpDatabase = False
            End If
        Catch exp As Exception
            MsgBox(exp.Message, MsgBoxStyle.Information, "Database Backup")
            BackUpDatabase = False
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Copies the chosen backup over the database strTargetDBName in strDBPath.
    ''' </summary>
    Public Function RestoreArchiveDatabase(ByVal strSourceFile As String, ByVal strTargetDBName As String) As Boolean
        Try
            File.Copy(strSourceFile, strDBPath & strTargetDBName, True)
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Restore Database")
            Return False
        End Try
    End Function
End Module
