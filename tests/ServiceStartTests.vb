Imports System.Threading
Imports selneNorService

''' <summary>
''' The service's start: the database check and its retry, the activation key, the daily backup and
''' a query that fails on an empty database.
''' </summary>
<Collection("Service")>
Public Class ServiceStartTests

    ''' <summary>
    ''' Reads the diagnosis XML under the application's startup folder and returns the Status of the
    ''' first row whose ServiceId matches. If the file is half-written or no row matches, it throws,
    ''' and WaitFor treats that as not yet.
    ''' </summary>
    Private Function DiagnosisStatus(ByVal intServiceId As Integer) As String
        Dim MyDataSet As New DataSet
        MyDataSet.ReadXml(Path.Combine(System.Windows.Forms.Application.StartupPath, "SYSTEM_DIAGNOSIS", "ServiceDiagnosis.xml"))
        Return MyDataSet.Tables(0).Select("ServiceId = '" & intServiceId & "'")(0)("Status").ToString
    End Function

    ''' <summary>
    ''' Polls the condition every 200 ms until it returns True or the deadline has passed. An
    ''' exception from the condition counts as a failed check. With 20 seconds the condition is
    ''' tried about 100 times before False comes back.
    ''' </summary>
    Private Function WaitFor(ByVal fnCondition As Func(Of Boolean), ByVal intSeconds As Integer) As Boolean
        Dim dtEnd As DateTime = Now.AddSeconds(intSeconds)
        Do
            Try
                If fnCondition() Then Return True
            Catch ex As Exception
                ' The service rewrites the file while it is read; read it again.
            End Try
            If Now > dtEnd Then Return False
            Thread.Sleep(200)
        Loop
    End Function

    <Fact>
    Public Sub DatabaseCheckKeepsTryingUntilTheDataFolderAppears()
        ' A folder that does not exist yet. The trailing separator is there because file names are
        ' appended to strDBPath by plain concatenation, as in strDBPath & strConfigDBName.
        Dim strFolder As String = Path.Combine(Path.GetTempPath(), "ith_missing_" & Guid.NewGuid.ToString("N")) & Path.DirectorySeparatorChar
        strDBPath = strFolder
        modFunctions.CreateServiceDiagnosis()
        ' With the folder missing, the connect call must return a non-empty string, which the test
        ' takes as the failed connection.
        Assert.NotEqual(String.Empty, modFunctions.ConnectDatbase())

        ' A one-second retry keeps the loop short, so the failure status shows well within the
        ' 20-second wait.
        Dim objCheck As New clsCheckDBConnection With {.intRetrySeconds = 1}
        Dim objThread As New Thread(AddressOf objCheck.CheckDBConnection) With {.IsBackground = True}
        objThread.Start()
        ' ServiceId 5 is the diagnosis row the check reports to.
        Assert.True(WaitFor(Function() DiagnosisStatus(5).StartsWith("DB CONNECTION FAILED"), 20))

        ' The databases are moved into place only after the failure has been seen, so the folder
        ' appears while the thread is retrying and both statuses are observed.
        Dim strDatabases As String = TestDatabases.CreateDatabases()
        Directory.Move(strDatabases, strFolder)
        Assert.True(WaitFor(Function() DiagnosisStatus(5).StartsWith("DB CONNECTION SUCESSFUL"), 30))
        ' Once connected, the check thread has to end on its own; Join waits up to 30 seconds.
        Assert.True(objThread.Join(30000))
        ' The workers it started poll for ever: the last one started is the polling worker; stop it
        ' so that it does not poll what later tests set up.
        Dim objWorker As Thread = GetType(Service1).GetField("objNewThread", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing)
        ' The name is asserted before Abort, so a mismatch fails the test instead of stopping some
        ' other thread.
        Assert.Equal("trRealTime", objWorker.Name)
        objWorker.Abort()
    End Sub

    <Fact>
    Public Sub ActivationKeyOfAnotherMachineLeavesTheServiceUnlicensed()
        strDBPath = TestDatabases.CreateDatabases()
        ' Overwrites the stored key so that UpdateActivationKey has to reject it.
        TestDatabases.RunScript(strDBPath & strConfigDBName, "UPDATE ApplicationSetup SET ActivationKey = '0000-0000-0000-0000'")
        ' Starts from a licensed value, so reading "NL" afterwards proves the call reset it.
        strApplicationLicense = "L"
        modFunctions.UpdateActivationKey(modFunctions.GetApplicationSetUp())
        Assert.Equal("NL", strApplicationLicense)
        ' The activation file holds encrypted text; decrypted, it must be the fail marker followed
        ' by the separator.
        Assert.Equal("ACTIVATION FAIL|", clsCryptography.Decrypt(File.ReadAllText(strActivationKeyDll).Trim))
    End Sub

    <Fact>
    Public Sub BackupRunsOnceADayWhenItsTimeHasCome()
        strDBPath = TestDatabases.CreateDatabases()
        Dim strBackup As String = Path.Combine(strDBPath, "backup")
        ' Sets a 10:00 backup time and a last backup on an earlier day, so a backup on the test
        ' day is due once 10:00 passes.
        TestDatabases.RunScript(strDBPath & strConfigDBName, "UPDATE ApplicationSetup SET BackupLocalPath = '" & strBackup & "', BackupTime = '2024-01-01 10:00:00', LastBackupDateTime = '2024-01-01 10:00:00'")
        modFunctions.CreateServiceDiagnosis()
        Dim objBackup As New clsDabaseBackup(modFunctions.GetApplicationSetUp())

        ' At 9:59 the time has not yet come, so no backup file is written.
        Assert.False(objBackup.BackupIfDue(New DateTime(2025, 3, 5, 9, 59, 0)))
        Assert.False(File.Exists(Path.Combine(strBackup, "TansactionDB_5_3_2025.bak")))

        ' At 10:00:30 the backup runs. File names carry day_month_year without leading zeros, for
        ' example 5_3_2025 for 5 March. The run time becomes LastBackupDateTime, and diagnosis row
        ' 4 reports it.
        Assert.True(objBackup.BackupIfDue(New DateTime(2025, 3, 5, 10, 0, 30)))
        Assert.True(File.Exists(Path.Combine(strBackup, "Config_DB.db_5_3_2025.bak")))
        Assert.True(File.Exists(Path.Combine(strBackup, "TansactionDB_5_3_2025.bak")))
        Assert.Equal("2025-03-05 10:00:30", TestDatabases.Scalar(strDBPath & strConfigDBName, "SELECT LastBackupDateTime FROM ApplicationSetup"))
        Assert.StartsWith("BACKUP DONE", DiagnosisStatus(4))

        ' Later that same day it returns False, because a backup is already recorded for the date.
        Assert.False(objBackup.BackupIfDue(New DateTime(2025, 3, 5, 18, 0, 0)))
    End Sub

    <Fact>
    Public Sub FailingQueryReturnsNothingAndIsWrittenToTheErrorLog()
        ' An empty folder, so the query reaches SQLite and fails on a missing table.
        strDBPath = Path.Combine(Path.GetTempPath(), "ith_empty_" & Guid.NewGuid.ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(strDBPath)
        Assert.Null(modFunctions.GetDataTable("Select * from CommunicationParameter", strConfigDBName))
        ' The error log is one XML file per day, named by date; the newest entry is the last child
        ' of its root.
        Dim objEntry = Xml.Linq.XDocument.Load(Path.Combine(System.Windows.Forms.Application.StartupPath, "CommError", "CommError_" & Now.ToString("yyyyMMdd") & ".xml")).Root.Elements.Last
        Assert.Equal("GetDataTable", objEntry.Element("Section").Value)
        Assert.Contains("no such table: CommunicationParameter", objEntry.Element("Error").Value)
    End Sub
End Class
