Imports System.IO
Imports System.ComponentModel
Public Class DataPolling
    Dim MyEquipmentDataTable, MyEquipmentParameterDataTable, MyApplicationSetupDataTable, MainDataPoolingTable, MyDataLogDataTable As DataTable
    Dim strQuery, strLastBackUpDateTime, strBackupTime As String
    Dim strBackupQuery, strBackupPath As String
    Dim strRawDataLogFilePath As String = Application.StartupPath & "\Raw_File"
    Dim strDataLogFileName As String
    Dim lngBatchDataLoop As Long
    Dim intFileDowloadDelay As Integer

    Private Sub DataPooling_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Hide()
        trmFormLoad.Enabled = True
    End Sub

    Private Sub bgwFileDownlaod_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwFileDownlaod.DoWork
        Dim i As Integer = 0
        'Download log files from PLC to local drive.
        For i = 0 To MyEquipmentDataTable.Rows.Count
            Try

            Catch ex As Exception

            End Try
        Next
    End Sub

    Private Sub bgwEquipmentPoll_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwEquipmentPoll.DoWork
        Dim i As Integer = 0
        For i = 0 To MyEquipmentDataTable.Rows.Count

        Next
    End Sub

    Private Sub bgwDataProcessing_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwDataProcessing.DoWork
        Dim strFileList() As String
        Dim sFileName As String

        'Read the RawFile Folder which would store the data logs.
        strFileList = Directory.GetFiles(strRawDataLogFilePath)

        For Each sFileName In strFileList
            Try
                For lngBatchDataLoop = 0 To MyDataLogDataTable.Rows.Count - 1
                    Try

                    Catch ex As Exception

                    End Try
                Next
            Catch ex As Exception

            End Try

        Next
    End Sub

    Private Sub trmFormLoad_Tick(sender As Object, e As EventArgs) Handles trmFormLoad.Tick
        'load Master data only once
        trmFormLoad.Enabled = False
        strQuery = "Select * from EquipmentMaster where EquipmentStatus = 0 Order By EquipmentId"
        MyEquipmentDataTable = GetDataTable(strQuery, strConfigDBName)

        strQuery = "Select * from EquipmentsDeviceParameter"
        MyEquipmentParameterDataTable = GetDataTable(strQuery, strConfigDBName)

        strQuery = "Select * from ApplicationSetup"
        MyApplicationSetupDataTable = GetDataTable(strQuery, strConfigDBName)

        'Auto backup setup check up
        strLastBackUpDateTime = TranslateDateTime(MyApplicationSetupDataTable.Rows(0)("LastBackupDateTime"))
        strBackupTime = MyApplicationSetupDataTable.Rows(0)("BackupTime")
        strBackupPath = MyApplicationSetupDataTable.Rows(0)("BackupLocalPath")

        ' The backup loop starts only after the backup settings above have been read.
        tmrLoop.Enabled = True
    End Sub

    Private Sub bgwAutoBackup_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwAutoBackup.DoWork
        ' DateDiff with DateInterval.Day counts calendar-day boundaries crossed, not elapsed
        ' hours, so the backup falls due on the next day once its time of day is reached.
        If DateDiff(DateInterval.Day, Convert.ToDateTime(strLastBackUpDateTime), Now) >= 1 AndAlso Now.TimeOfDay >= Convert.ToDateTime(strBackupTime).TimeOfDay Then
            'Check if the Backup file has already been perforemd for today.
            If BackUpDatabase(strBackupPath) Then
                ' Updating the in-memory time straight away stops the next tick, one second later,
                ' from starting another backup.
                strLastBackUpDateTime = Convert.ToString(DateTime.Now)

                'Update the Backup date in the tbl setup
                strBackupQuery = "Update ApplicationSetup Set LastBackupDateTime='" & TranslateDateTime(strLastBackUpDateTime) & "'"
                UpdateTabelQuery(strBackupQuery, strConfigDBName)
            End If
        End If
    End Sub

    Private Sub tmrLoop_Tick(sender As Object, e As EventArgs) Handles tmrLoop.Tick
        'Backup the application databases on a regular basis.
        If bgwAutoBackup.IsBusy <> True Then
            ' RunWorkerAsync throws while the worker is still running, so ticks during a slow copy
            ' are skipped.
            bgwAutoBackup.RunWorkerAsync()
        End If
    End Sub
End Class
