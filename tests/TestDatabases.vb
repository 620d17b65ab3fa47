Imports System.Data.SQLite

''' <summary>
''' Fresh copies of the four databases, made from the shipped SQL in a folder of their own.
''' </summary>
Public Module TestDatabases
    ''' <summary>
    ''' Goes up one level from the test output folder into the application's Data folder, which
    ''' holds the .sql schema scripts.
    ''' </summary>
    Public ReadOnly SchemaFolder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "InsightAcquisitionSystem10", "src", "Data")

    Public Function CreateDatabases() As String
        ' A unique temp folder for each call keeps tests from sharing database files.
        Dim strFolder As String = Path.Combine(Path.GetTempPath(), "ith_" & Guid.NewGuid.ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(strFolder)
        ' Each pair is a database name, a colon, then the schema scripts to run into it, separated
        ' by spaces, in order. The archive gets the transaction schema.
        For Each strPair In {"Config_DB:Config_DB DeviceTypes", "Device_DB:Device_DB DeviceTypes", "Transaction_DB:Transaction_DB", "TansactionDB_Archive:Transaction_DB"}
            Dim strParts() As String = strPair.Split(":"c)
            For Each strSchema In strParts(1).Split(" "c)
                RunScript(strFolder & strParts(0) & ".db", File.ReadAllText(Path.Combine(SchemaFolder, strSchema & ".sql")))
            Next
        Next
        Return strFolder
    End Function

    Public Sub RunScript(ByVal strFile As String, ByVal strSql As String)
        ' SQLite creates the file when it is missing, so the first script run creates each
        ' database.
        Using objConnection As New SQLiteConnection("data source =" & strFile)
            objConnection.Open()
            Using objCommand As New SQLiteCommand(strSql, objConnection)
                objCommand.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Returns the first column of the first row, or Nothing when the query yields no rows.
    ''' </summary>
    Public Function Scalar(ByVal strFile As String, ByVal strSql As String) As Object
        Using objConnection As New SQLiteConnection("data source =" & strFile)
            objConnection.Open()
            Using objCommand As New SQLiteCommand(strSql, objConnection)
                Return objCommand.ExecuteScalar()
            End Using
        End Using
    End Function
End Module
