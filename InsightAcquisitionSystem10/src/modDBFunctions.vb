' Wraps SQLite access for the rest of the program. Each helper builds a connection string from
' strDBPath, a database file name and strDBPassword, opens a new connection for one statement, and
' closes it in Finally. Readers return a DataSet, DataTable or string, and writers return 1/0 or
' the new row id. Most errors are shown in a message box and reported through a failure value
' rather than thrown. Query text runs as given, so values built into it go through ReplaceStr;
' only GetDataTable binds parameters.
Imports System.Data.SQLite
Imports System.IO
Imports System.Xml

Module modDBFunctions

    ''' <summary>
    ''' Check the database connection
    ''' </summary>
    ''' <returns>Error Response</returns>
    ''' <remarks></remarks>
    Public Function ConnectDatbase() As String
        ' An empty result means the config database opened with the current password; otherwise
        ' the exception text is returned for display.
        ConnectDatbase = String.Empty
        Try
            Dim SQLiteconn As New SQLiteConnection("data source =" & strDBPath & strConfigDBName & ";Password =" & strDBPassword)
            SQLiteconn.Open()
            If SQLiteconn.State = ConnectionState.Open Then
                SQLiteconn.Close()
                SQLiteconn.Dispose()
            End If
        Catch ex As Exception
            Return ex.Message
        End Try

    End Function

    ''' <summary>
    ''' Return the application setup XML data
    ''' </summary>
    ''' <param name="myXMLfile">XML File path</param>
    ''' <returns>Dataset</returns>
    ''' <remarks></remarks>
    Public Function ReadXMLData(ByVal myXMLfile As String) As DataSet
        Dim ds As DataSet = New DataSet()
        ' Stays Nothing when the file is missing and is not ApplicationSetup.xml, or when any step
        ' fails, because the Catch below swallows the error.
        ReadXMLData = Nothing

        Try
            If File.Exists(Application.StartupPath & "\Data\" & myXMLfile) Then
                ds.ReadXml(Application.StartupPath & "\Data\" & myXMLfile)
                ReadXMLData = ds

            ElseIf myXMLfile = "ApplicationSetup.xml" Then
                ' The Data folder must exist before XmlWriter.Create can write the template file
                ' into it.
                If Not Directory.Exists(Application.StartupPath & "\Data") Then
                    Directory.CreateDirectory(Application.StartupPath & "\Data")
                End If

                Dim mysetting As XmlWriterSettings = New XmlWriterSettings()
                mysetting.Indent = True

                ' Writes an ApplicationSetup root with empty child elements for the server,
                ' database, login, OPC HDA path, report and interval settings, which the user is
                ' expected to fill in later.
                Dim myWriter As XmlWriter = XmlWriter.Create(Application.StartupPath & "\Data\" & myXMLfile, mysetting)

                With myWriter
                    .WriteStartDocument(True)
                    .WriteStartElement("ApplicationSetup")
                    .WriteStartElement("ServerName")
                    .WriteEndElement()
                    .WriteStartElement("DatabaseName")
                    .WriteEndElement()
                    .WriteStartElement("Authentication")
                    .WriteEndElement()
                    .WriteStartElement("Login")
                    .WriteEndElement()
                    .WriteStartElement("Password")
                    .WriteEndElement()
                    .WriteStartElement("OPCHDAPath")
                    .WriteEndElement()
                    .WriteStartElement("ReportTime")
                    .WriteEndElement()
                    .WriteStartElement("ReportPath")
                    .WriteEndElement()
                    .WriteStartElement("TimeInterval")
                    .WriteEndElement()
                    .WriteEndElement()
                    .WriteEndDocument()
                    ' Close flushes and releases the file, which must happen before ReadXml below
                    ' opens the same path.
                    .Close()

                    ' Reads the new template back so the caller gets a DataSet built from it
                    ' instead of Nothing.
                    ds.ReadXml(Application.StartupPath & "\Data\" & myXMLfile)
                    ReadXMLData = ds
                End With

            End If

        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' No As clause, so the result is typed Object. The connection is returned unopened; the caller
    ''' must open, close and dispose it, and gets Nothing if construction throws.
    ''' </summary>
    Public Function GetSQlLiteConnection(ByVal strActiveDb As String)
        Dim SQLiteConn As SQLiteConnection = Nothing
        Try
            SQLiteConn = New SQLiteConnection("data source =" & strDBPath & strActiveDb & ";Password =" & strDBPassword)
            Return SQLiteConn
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Returns SQLite DataSetrecords
    ''' </summary>
    ''' <param name="strQuery">SQL Query to execute</param>
    ''' <param name="strActiveDb">Name of SQLite database</param>
    ''' <returns>Dataset </returns>
    ''' <remarks></remarks>
    Public Function GetDataSet(ByVal strQuery As String, ByVal strActiveDb As String) As DataSet
        Dim objSQLiteDa As SQLiteDataAdapter = Nothing
        Dim SQLiteconn As SQLiteConnection = Nothing
        Dim dsAppDs As DataSet = Nothing

        Try
            ' Data Source here is the same key as elsewhere; SQLite connection string keys are not
            ' case sensitive.
            SQLiteconn = New SQLiteConnection("Data Source =" & strDBPath & strActiveDb & ";Password =" & strDBPassword)
            SQLiteconn.Open()
            Dim SQLCommand As SQLiteCommand = SQLiteconn.CreateCommand()
            SQLCommand.CommandText = strQuery
            objSQLiteDa = New SQLiteDataAdapter(SQLCommand)
            dsAppDs = New DataSet

            ' Fill creates one table per result set of the query, named Table, Table1 and so on.
            objSQLiteDa.Fill(dsAppDs)
            GetDataSet = dsAppDs

        Catch ex As Exception
            ' Callers get Nothing after an error and must check for it before using the result.
            MsgBox(ex.Message, MsgBoxStyle.Information)
            GetDataSet = Nothing
        Finally
            If Not IsNothing(objSQLiteDa) Then
                objSQLiteDa.Dispose()
            End If
            If Not IsNothing(dsAppDs) Then
                dsAppDs.Dispose()
            End If
            If Not IsNothing(SQLiteconn) Then
                If SQLiteconn.State = ConnectionState.Open Then
                    SQLiteconn.Close()
                End If
            End If

        End Try
    End Function

    ''' <summary>
    ''' Returns SQLite Datatable records
    ''' </summary>
    ''' <param name="strQuery">SQL Query to execute</param>
    ''' <param name="strActiveDB">Name of SQLite database</param>
    ''' <returns>DataTable</returns>
    ''' <remarks></remarks>
    Public Function GetDataTable(ByVal strQuery As String, ByVal strActiveDB As String, ParamArray objValues() As Object) As DataTable
        Dim SQLDa As SQLiteDataAdapter = Nothing
        Dim SQLConn As SQLiteConnection = Nothing
        Dim SQLDs As DataSet = Nothing

        Try
            SQLConn = New SQLiteConnection("data source =" & strDBPath & strActiveDB & ";Password =" & strDBPassword)
            SQLConn.Open()
            SQLDa = New SQLiteDataAdapter(strQuery, SQLConn)
            SQLDa.SelectCommand.CommandType = CommandType.Text
            ' Values for @p0, @p1, ... in the query.
            For intIndex As Integer = 0 To objValues.Length - 1
                ' Binds the extra arguments by position: GetDataTable("SELECT * FROM T WHERE
                ' Id=@p0 AND Name=@p1", db, 5, "A") sets @p0 to 5 and @p1 to "A".
                SQLDa.SelectCommand.Parameters.AddWithValue("@p" & intIndex, objValues(intIndex))
            Next
            SQLDs = New DataSet()
            SQLDa.Fill(SQLDs)

            ' Only the first result table is returned; tables from later statements in the same
            ' query are dropped.
            GetDataTable = SQLDs.Tables(0)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
            GetDataTable = Nothing
        Finally
            If Not IsNothing(SQLDa) Then
                SQLDa.Dispose()
            End If

            If Not IsNothing(SQLConn) Then
                If SQLConn.State = ConnectionState.Open Then
                    SQLConn.Close()
                End If
            End If
        End Try
    End Function
    ''' <summary>
    ''' Checks a database at a full file path, such as a backup chosen for restore, by opening it
    ''' with the current password and running strQuery. The rows are thrown away; the result is an
    ''' empty string on success or the error text.
    ''' </summary>
    Public Function GetRestoreDataTableDetails(ByVal strQuery As String, ByVal strRestoreDBPath As String) As String
        Dim SQLDa As SQLiteDataAdapter = Nothing
        Dim SQLConn As SQLiteConnection = Nothing
        Dim SQLDs As DataSet = Nothing
        Dim dt As DataTable = Nothing
        Try
            ' Uses the given path as is rather than strDBPath, so the file can lie outside the
            ' application's Data folder.
            SQLConn = New SQLiteConnection("data source =" & strRestoreDBPath & ";Password =" & strDBPassword)
            SQLConn.Open()
            SQLDa = New SQLiteDataAdapter(strQuery, SQLConn)
            SQLDa.SelectCommand.CommandType = CommandType.Text
            SQLDs = New DataSet()
            SQLDa.Fill(SQLDs)
            dt = SQLDs.Tables(0)
            GetRestoreDataTableDetails = String.Empty
        Catch ex As Exception
            GetRestoreDataTableDetails = ex.Message
        Finally
            If Not IsNothing(SQLDa) Then
                SQLDa.Dispose()
            End If

            If Not IsNothing(dt) Then
                dt.Dispose()
            End If
            If Not IsNothing(SQLConn) Then
                If SQLConn.State = ConnectionState.Open Then
                    SQLConn.Close()
                End If
            End If
        End Try
    End Function
    ''' <summary>
    ''' Updates SQLite records
    ''' </summary>
    ''' <param name="strQuery">SQL Query to execute</param>
    ''' <param name="strActiveDb">Name of SQLite database where table exists</param>
    ''' <returns>1=Success,0=Fail</returns>
    ''' <remarks></remarks>
    Public Function UpdateTabelQuery(ByVal strQuery As String, ByVal strActiveDb As String) As Integer
        Dim intRes As Integer = 0
        Dim com As SQLiteCommand = Nothing
        Dim SQLiteConn As SQLiteConnection = Nothing

        Try
            SQLiteConn = New SQLiteConnection("data source =" & strDBPath & strActiveDb & ";Password =" & strDBPassword)
            SQLiteConn.Open()
            com = New SQLiteCommand(strQuery, SQLiteConn)
            com.CommandType = CommandType.Text
            ' ExecuteScalar still runs the whole statement; its value is ignored and success is
            ' judged only by the absence of an exception.
            com.ExecuteScalar()
            ' Set to 1 even when no rows matched, so 1 means the statement ran, not that anything
            ' changed.
            intRes = 1
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        Finally
            If Not IsNothing(com) Then
                com.Dispose()
            End If
            If Not IsNothing(SQLiteConn) Then
                If SQLiteConn.State = ConnectionState.Open Then
                    SQLiteConn.Close()
                End If
            End If
        End Try

        Return intRes
    End Function

    ''' <summary>
    ''' Inserts records in SQLite Database
    ''' </summary>
    ''' <param name="strQuery">Insert query to execute</param>
    ''' <param name="strActiveDb">Database Name where table resides</param>
    ''' <returns>Last inserted row id, 0 = Fail</returns>
    ''' <remarks></remarks>
    Public Function InsertRecordQuery(ByVal strQuery As String, ByVal strActiveDb As String) As Long
        Dim lngLastID As Long = 0
        Dim com As SQLiteCommand = Nothing
        Dim SQLiteconn As SQLiteConnection = Nothing
        Dim mytrans As SQLiteTransaction = Nothing

        Try
            SQLiteconn = New SQLiteConnection("data source =" & strDBPath & strActiveDb & ";Password =" & strDBPassword)
            SQLiteconn.Open()

            ' The statement runs inside a transaction so a failure partway through rolls back
            ' every row it inserted.
            mytrans = SQLiteconn.BeginTransaction()

            com = New SQLiteCommand(strQuery, SQLiteconn)
            com.CommandType = CommandType.Text
            com.ExecuteNonQuery()
            ' Read before Commit on this connection; since the connection is new, the value is 0
            ' when the statement inserted no row, matching the 0 = Fail result.
            lngLastID = SQLiteconn.LastInsertRowId

            mytrans.Commit()

        Catch ex As Exception
            ' mytrans is Nothing when Open or BeginTransaction failed, so there is nothing to roll
            ' back then.
            If Not IsNothing(mytrans) Then
                mytrans.Rollback()
            End If
            MsgBox(ex.Message, MsgBoxStyle.Information)
        Finally

            If Not IsNothing(com) Then
                com.Dispose()
            End If

            If Not IsNothing(SQLiteconn) Then
                If SQLiteconn.State = ConnectionState.Open Then
                    SQLiteconn.Close()
                End If
            End If

            ' The transaction is disposed last, after the connection is closed.
            If mytrans IsNot Nothing Then
                mytrans.Dispose()
            End If
        End Try

        Return lngLastID

    End Function

    ''' <summary>
    ''' Deletes records in database
    ''' </summary>
    ''' <param name="strQuery">Delete query to execute</param>
    ''' <param name="strActiveDb">Name of database to use</param>
    ''' <returns>1=Success,0=Fail</returns>
    ''' <remarks></remarks>
    Public Function DeleteRecordQuery(ByVal strQuery As String, ByVal strActiveDb As String) As Integer
        Dim intRes As Integer = 0
        Dim com As SQLiteCommand = Nothing
        Dim SQLiteconn As SQLiteConnection = Nothing
        Try
            SQLiteconn = New SQLiteConnection("data source =" & strDBPath & strActiveDb & ";Password =" & strDBPassword)
            SQLiteconn.Open()
            com = New SQLiteCommand("PRAGMA foreign_keys = ON;" & strQuery, SQLiteconn)
            com.CommandType = CommandType.Text
            com.ExecuteScalar()
            ' Like UpdateTabelQuery, 1 means the statement ran without error, even if no row was
            ' deleted.
            intRes = 1
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        Finally
            If Not IsNothing(com) Then
                com.Dispose()
            End If
            If Not IsNothing(SQLiteconn) Then
                If SQLiteconn.State = ConnectionState.Open Then
                    SQLiteconn.Close()
                End If
            End If
        End Try

        Return intRes
    End Function
    Public Function GetSQLiteDataString(ByVal strQuery As String, ByVal strActiveDB As String) As String
        ' Returns the first column of the first row as text, for example "3" for SELECT COUNT(*);
        ' an empty string when there are no rows, and Nothing after an error.
        GetSQLiteDataString = ""

        Dim SQLConn As SQLiteConnection = Nothing
        Dim SQLDa As SQLiteDataAdapter = Nothing
        Dim SQLDs As DataSet = Nothing
        Dim com As SQLiteCommand = Nothing

        Try
            SQLConn = New SQLiteConnection("data source =" & strDBPath & strActiveDB & ";Password =" & strDBPassword)
            SQLConn.Open()
            SQLDa = New SQLiteDataAdapter(strQuery, SQLConn)
            SQLDa.SelectCommand.CommandType = CommandType.Text
            SQLDs = New DataSet()
            SQLDa.Fill(SQLDs)

            If Not IsNothing(SQLDs.Tables(0)) Then
                If SQLDs.Tables(0).Rows.Count > 0 Then
                    ' A DBNull value turns into an empty string through ToString.
                    GetSQLiteDataString = SQLDs.Tables(0).Rows(0).Item(0).ToString
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
            GetSQLiteDataString = Nothing
        Finally
            If Not IsNothing(SQLDa) Then
                SQLDa.Dispose()
            End If
            If Not IsNothing(SQLConn) Then
                If SQLConn.State = ConnectionState.Open Then
                    SQLConn.Close()
                End If
            End If
        End Try
    End Function

    ''' <summary>
    ''' Uses strConnectionString, not strDBPath, and returns strField from the last row read. It
    ''' returns an empty string when there are no rows or the value is DBNull, and Nothing after an
    ''' error is shown.
    ''' </summary>
    Public Function RecordFind(ByVal strQuery As String, ByVal strField As String) As String
        Dim cn As SQLiteConnection = Nothing
        RecordFind = ""

        Try
            cn = New SQLiteConnection(strConnectionString)
            cn.Open()
            Dim cmd As SQLiteCommand = New SQLiteCommand(strQuery, cn)
            Dim dr As SQLiteDataReader = cmd.ExecuteReader()

            ' Each row overwrites the result, so with several rows only the last one's value is
            ' kept.
            While dr.Read
                ' A field name that is not in the result set throws, which the Catch turns into a
                ' message and a Nothing result.
                RecordFind = IIf(IsDBNull(dr.Item(strField)), "", dr.Item(strField))
            End While

            dr.Close()
            cmd.Dispose()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
            RecordFind = Nothing
        Finally
            cn.Close()
        End Try

    End Function

    ''' <summary>
    ''' Trims the value and doubles each single quote so it can sit inside a SQL string literal: "
    ''' O'Neil " becomes "O''Neil".
    ''' </summary>
    Public Function ReplaceStr(ByVal str As String) As String
        ReplaceStr = Replace(Trim(str), "'", "''")
    End Function

End Module
