''' <summary>
''' Runs when the first connect of OnStart failed: tries again every few seconds, noting each try in
''' the "DB Connection" entry of ServiceDiagnosis.xml, and starts the workers once the database
''' answers.
''' </summary>
Public Class clsCheckDBConnection
    Public intRetrySeconds As Integer = 10

    Public Sub CheckDBConnection()
        Dim strStatus As String = ConnectDatbase()
        Do While strStatus <> String.Empty
            UpdateServiceDiagnosis("DB CONNECTION FAILED AT " & Translate_DateTime(Now.ToString) & " : " & strStatus, 5)
            WriteErrorLogFile(strStatus, "DB CONNECTION")
            Threading.Thread.Sleep(intRetrySeconds * 1000)
            strStatus = ConnectDatbase()
        Loop
        Try
            Service1.StartWorkers()
        Catch ex As Exception
            WriteErrorLogFile(ex.Message, "GETTING DB CONNECTION INFO")
        End Try
    End Sub
End Class
