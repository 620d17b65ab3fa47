Imports System.Windows.Forms
Imports System.Data.SQLite
Imports Insight_Acquisition_System_1_0
Imports iTextSharp.text.pdf

''' <summary>
''' Reports: every report group of clsData_Log.LogData written through ReportViewer into a PDF,
''' whose text is read back with the PDF library.
''' </summary>
<Collection("Reports")>
Public Class ReportTests

    ''' <summary>
    ''' The fresh database folder for this test. xUnit builds a new instance, and so new databases,
    ''' for each test.
    ''' </summary>
    Private ReadOnly strFolder As String

    Public Sub New()
        strFolder = TestDatabases.CreateDatabases()
        ' The module's strDBPath is shared state that the report code reads.
        modApplicationSetup.strDBPath = strFolder
        ' Every test starts as the ITH application, and tests that switch strApplicationCode rely
        ' on this reset. strDeviceCode is not reset here, so tests that set it clear it
        ' themselves.
        strApplicationCode = strITH_1_0
        strUserName = "admin"
        ' The filter covers 1 to 15 December 2026 in day-first form, which takes in the 15
        ' December rows used below.
        strFilterFromDate = "01/12/2026 00:00:00" : strFilterToDate = "15/12/2026 23:59:59"
        strRecordsFromDate = strFilterFromDate : strRecordsToDate = strFilterToDate
    End Sub

    ''' <summary>A table of String columns from "A,B,C" and rows of values.</summary>
    Private Shared Function Table(ByVal strColumns As String, ParamArray objRows()() As Object) As DataTable
        Dim dt As New DataTable
        For Each strName In strColumns.Split(","c)
            ' Every column is String, so numbers travel as text.
            dt.Columns.Add(strName, GetType(String))
        Next
        For Each objRow In objRows
            ' A row with more values than columns throws. A Nothing value leaves the cell at its
            ' column default, which is DBNull here.
            dt.Rows.Add(objRow)
        Next
        Return dt
    End Function

    Private Sub Config(ByVal strSql As String)
        ' Runs against Config_DB.db in this test's folder.
        TestDatabases.RunScript(strFolder & "Config_DB.db", strSql)
    End Sub

    ''' <summary>
    ''' An autoclave batch as the service logs it (an event row, then readings of TST1, T1, BRP1 and
    ''' BRP3), reviewed, with one acknowledged and one open alarm.
    ''' </summary>
    Private Sub AutoclaveBatch()
        ' Rows are dated today, so date checks build their expected text from Today.
        Dim strDay As String = Today.ToString("yyyy-MM-dd")
        ' Equipment 2's four channels; F0 and Hold carry NA for colour and axis.
        Config("INSERT INTO Equipments_Parameter (EquipmentParameterId, EquipmentId, ParameterName, ParameterCode, ParameterColor, ParameterAxis) VALUES " &
               "(1, 2, 'Set Temp', 'TST1', '#0000FF', 'P'), (2, 2, 'Chamber', 'T1', '#FF0000', 'P'), (3, 2, 'F0', 'BRP1', 'NA', 'NA'), (4, 2, 'Hold', 'BRP3', 'NA', 'NA');")
        ' Batch 1 with status 2 and a review, its PROCESS START event row, and two alarms, of
        ' which only DOOR OPEN is acknowledged.
        Dim strSql As String = "INSERT INTO BatchMaster (BatchId, EquipmentId, BatchDate, BatchNo, BatchStartTime, BatchEndTime, BatchStatus, ReviewBy, ReviewDateTime, ReviewComments) " &
            "VALUES (1, 2, '" & strDay & " 10:00:00', '12:15-12-2026', '" & strDay & " 10:00:00', '" & strDay & " 10:03:00', 2, 'admin', '" & strDay & " 11:00:00', 'Cycle checked');" &
            "INSERT INTO BatchMasterDetail (BatchId, LogDateTime, ParameterCode1, ParameterValue1) VALUES (1, '" & strDay & " 10:00:00', '', 'PROCESS START');" &
            "INSERT INTO EquipmentAlarmLog (EquipmentId, EquipmentName, BatchNo, LogDateTime, AlarmEvent, AckLoginName, AckDateTime, AckComments) VALUES " &
            "(2, 'AUTOCLAVE-01', '12:15-12-2026', '" & strDay & " 10:01:00', 'DOOR OPEN', 'admin', '" & strDay & " 10:05:00', 'Door closed'), " &
            "(2, 'AUTOCLAVE-01', '12:15-12-2026', '" & strDay & " 10:02:00', 'LOW PRESSURE', NULL, NULL, NULL);"
        ' Readings at 10:01 to 10:03. T1 is 121.4, 122.4 and 123.4; BRP1 is the minute times 5 (5,
        ' 10 and 15); TST1 stays 121.0 and BRP3 stays 15.
        For intMinute = 1 To 3
            strSql &= "INSERT INTO BatchMasterDetail (BatchId, LogDateTime, ParameterCode1, ParameterValue1, ParameterCode2, ParameterValue2, ParameterCode3, ParameterValue3, ParameterCode4, ParameterValue4) " &
                "VALUES (1, '" & strDay & " 10:0" & intMinute & ":00', 'TST1', '121.0', 'T1', '12" & intMinute & ".4', 'BRP1', '" & intMinute * 5 & "', 'BRP3', '15');"
        Next
        TestDatabases.RunScript(strFolder & "Transaction_DB.db", strSql)
    End Sub

    Private Function Viewer(ByVal strGroup As String, ByVal strType As String, ByVal strTitle As String, ByVal MyDataTable As DataTable) As ReportViewer
        ' strReportName is a shared value the viewer takes its title from.
        strReportName = strTitle
        ' Landscape pages with margins 40, 40, 150 and 60, the same page that ChartValues builds.
        ' The ApplicationSetup table is read from the config database.
        Return New ReportViewer With {.strReportGroup = strGroup, .strReportType = strType, .strPaperOrientation = "L",
            .strPageMargin = "40,40,150,60".Split(","c), .MyDataTable = MyDataTable,
            .MyApplicationSetupDataTable = GetDataTable("Select * from ApplicationSetup", strConfigDBName)}
    End Function

    ''' <summary>Writes the PDF and returns the text shown on its pages and its image widths.</summary>
    Private Shared Function Render(ByVal objViewer As ReportViewer, Optional ByRef lstImageWidths As List(Of Integer) = Nothing) As String
        ' BuildPdf returns the written file's path.
        Dim strFile As String = objViewer.BuildPdf(Nothing)
        ' Any error the report records fails the test before its text is read. The missing-summary
        ' test calls BuildPdf directly for that reason.
        Assert.Equal(String.Empty, strReportError)
        Return PdfText(strFile, lstImageWidths)
    End Function

    Private Shared Function PdfText(ByVal strFile As String, Optional ByRef lstImageWidths As List(Of Integer) = Nothing) As String
        Dim reader As New PdfReader(strFile)
        Dim sb As New Text.StringBuilder
        ' A new list is always made, so a list passed in is replaced, not added to.
        lstImageWidths = New List(Of Integer)
        For intPage = 1 To reader.NumberOfPages
            ' The page's content stream is tokenised. String operands are kept in drawing order
            ' and each operator becomes a space, so words drawn by separate operators stay apart;
            ' numbers are dropped.
            Dim tokens As New PRTokeniser(reader.GetPageContent(intPage))
            While tokens.NextToken()
                If tokens.TokenType = PRTokeniser.TK_STRING Then sb.Append(tokens.StringValue)
                If tokens.TokenType = PRTokeniser.TK_OTHER Then sb.Append(" ")
            End While
            ' Only XObjects listed directly in the page resources are checked, and each image adds
            ' its Width entry.
            Dim objects = reader.GetPageN(intPage).GetAsDict(PdfName.Resources).GetAsDict(PdfName.Xobject)
            If objects IsNot Nothing Then
                For Each objKey In objects.Keys
                    Dim objStream = CType(PdfReader.GetPdfObject(objects.Get(objKey)), PdfDictionary)
                    If PdfName.Image.Equals(objStream.Get(PdfName.Subtype)) Then lstImageWidths.Add(objStream.GetAsNumber(PdfName.Width).IntValue)
                Next
            End If
        Next
        reader.Close()
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Runs the viewer's report through a clsData_Log of its own, as BuildPdf does, and returns the
    ''' points of each series of the last chart it drew.
    ''' </summary>
    Private Shared Function ChartValues(ByVal objViewer As ReportViewer) As List(Of List(Of Double))
        ' Uses the same landscape A4 page and margins as Viewer, so the chart gets the same width
        ' the PDF would give it.
        Dim pdfDoc As New iTextSharp.text.Document(iTextSharp.text.PageSize.A4.Rotate(), 40, 40, 150, 60)
        ' A writer must be attached before Open; its output goes to memory and is dropped.
        PdfWriter.GetInstance(pdfDoc, New IO.MemoryStream)
        pdfDoc.Open()
        ' Copies each table and setting that BuildPdf would hand over.
        Dim objDataLog As New clsData_Log With {.pdfDoc = pdfDoc, .MyApplicationSetupDataTable = objViewer.MyApplicationSetupDataTable, .MyDataTable = objViewer.MyDataTable,
            .strReportType = objViewer.strReportType, .strReportGroup = objViewer.strReportGroup, .strEquipmentId = objViewer.strEquipmentId,
            .MyTempMinMaxDataTable = objViewer.MyTempMinMaxDataTable, .MyHumMinMaxDataTable = objViewer.MyHumMinMaxDataTable,
            .MyReviewApproveDataTable = objViewer.MyReviewApproveDataTable, .MyBatchDataTable = objViewer.MyBatchDataTable}
        objDataLog.LogData()
        Dim objFlags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        ' objChart is a non-public field holding the chart LogData drew last. If it is renamed,
        ' GetField returns Nothing and this line throws.
        Dim objChart = CType(GetType(clsData_Log).GetField("objChart", objFlags).GetValue(objDataLog), DataVisualization.Charting.Chart)
        ' Each series' points are read through a non-public field named Values on the point
        ' collection, cast to a list of doubles.
        Dim fldValues = GetType(DataVisualization.Charting.DataPointCollection).GetField("Values", objFlags)
        Return objChart.Series.Select(Function(s) CType(fldValues.GetValue(s.Points), List(Of Double))).ToList
    End Function

    ''' <summary>
    ''' Each row gives a group, a type, a title, a column list and one data row with values
    ''' separated by bars.
    ''' </summary>
    <Theory>
    <InlineData("UA", "UAD", "User Audit Trail", "LogDateTime,LoginName,LogEvent", "2026-12-15 10:00:00|admin|LOGIN SUCCESSFUL")>
    <InlineData("EQU", "EQUD", "Equipment Audit Trail", "LogDateTime,EquipmentName,LoginName,Parameter,OldValue,NewValue,Comments", "2026-12-15 10:00:00|ILOG-01|admin|Set Temp|25|30|Process change")>
    <InlineData("AL", "ALD", "Alarm Log", "AlarmLogId,LogDateTime,EquipmentName,AlarmEvent", "7|2026-12-15 10:00:00|ILOG-01|HIGH TEMPERATURE")>
    <InlineData("SA", "SAD", "SMS Audit Trail", "LogDateTime,EquipmentName,MobileNo,SMSMessage,Status", "2026-12-15 10:00:00|ILOG-01|9999900000|HIGH TEMPERATURE|SENT")>
    <InlineData("EMA", "EMAD", "Email Audit Trail", "LogDateTime,EquipmentName,EmailToAddress,EmailMessage,Status", "2026-12-15 10:00:00|ILOG-01|qa@plant.example|<b>HIGH TEMPERATURE</b>|SENT")>
    Public Sub AuditTrailGroupsPrintTitleHeadingsAndRows(ByVal strGroup As String, ByVal strType As String, ByVal strTitle As String, ByVal strColumns As String, ByVal strRow As String)
        Dim strText As String = Render(Viewer(strGroup, strType, strTitle, Table(strColumns, strRow.Split("|"c))))

        Assert.Contains(strTitle, strText)
        Assert.Contains("Log Date Time", strText)
        ' The stored yyyy-MM-dd time is printed day first.
        Assert.Contains("15/12/2026 10:00:00", strText)
        ' The third value must show with <b> removed: LOGIN SUCCESSFUL, admin, the mobile number
        ' or the email address. In the alarm log the third value is the equipment name, so the
        ' alarm text is checked instead.
        Assert.Contains(If(strGroup = "AL", "HIGH TEMPERATURE", strRow.Split("|"c)(2).Replace("<b>", "")), strText)
        ' The email message's markup is not printed as text.
        Assert.DoesNotContain("<b>", strText)
        Assert.Contains("Printed By", strText)
    End Sub

    ''' <summary>
    ''' Rows with empty values; the MEA alarm log has a BatchNo column that the ITH one lacks.
    ''' </summary>
    <Theory>
    <InlineData("ITH_1_0", "UA", "UAD", "LogDateTime,LoginName,LogEvent", "2026-12-15 10:00:00||LOGIN SUCCESSFUL")>
    <InlineData("ITH_1_0", "EQU", "EQUD", "LogDateTime,EquipmentName,LoginName,Parameter,OldValue,NewValue,Comments", "2026-12-15 10:00:00|ILOG-01|admin|Set Temp||30|")>
    <InlineData("ITH_1_0", "AL", "ALD", "AlarmLogId,LogDateTime,EquipmentName,AlarmEvent", "7|2026-12-15 10:00:00||HIGH TEMPERATURE")>
    <InlineData("MEA_1_0", "AL", "ALD", "AlarmLogId,LogDateTime,BatchNo,EquipmentName,AlarmEvent", "7|2026-12-15 10:00:00||ILOG-01|HIGH TEMPERATURE")>
    Public Sub AuditTrailGroupsPrintAnEmptyValueAsABlankCellInItsColumn(ByVal strApplication As String, ByVal strGroup As String, ByVal strType As String, ByVal strColumns As String, ByVal strRow As String)
        ' The next test's constructor puts this back to ITH.
        strApplicationCode = strApplication
        ' Empty fields become Nothing, so those cells are DBNull rather than empty strings.
        Dim objValues() As Object = strRow.Split("|"c).Select(Function(v) If(v = "", Nothing, CObj(v))).ToArray
        Dim strText As String = Render(Viewer(strGroup, strType, "Audit Trail", Table(strColumns, objValues)))

        Assert.Contains("15/12/2026 10:00:00", strText)
        ' The last non-empty value must still print after the blank cells.
        Assert.Contains(objValues.Last(Function(v) v IsNot Nothing).ToString, strText)
    End Sub

    <Fact>
    Public Sub DataLogPrintsSummaryReviewLogReadingsAndChart()
        ' Channel 1 reads T1, with TST1 as its set value.
        Config("INSERT INTO Equipments_Parameter (EquipmentParameterId, EquipmentId, ParameterName, ParameterCode, ParameterColor, ParameterAxis) VALUES " &
               "(1, 1, 'Set Temp', 'TST1', '#0000FF', 'P'), (2, 1, 'Chamber', 'T1', '#FF0000', 'P');")
        Dim objViewer = Viewer("DL", "DL", "Data Log Report", Table("LogDateTime,SensorSetValue1,SensorValue1",
            {"2026-12-15 10:00:00", "25.0", "24.1"}, {"2026-12-15 10:01:00", "25.0", "25.9"}, {"2026-12-15 10:02:00", "25.0", "25.3"}))
        objViewer.strEquipmentId = "1"
        ' Summary columns are named by sensor number, so 1Min, 1Max and 1Avg belong to
        ' SensorValue1.
        objViewer.MyTempMinMaxDataTable = Table("1Min,1Max,1Avg", {"24.1", "25.9", "25.1"})
        ' A review whose approval fields are empty.
        objViewer.MyReviewApproveDataTable = Table("FromDateTime,ToDateTime,LogDateTime,LoginName,Comments,LogDateTime_A,LoginName_A,Comments_A",
            {"2026-12-15 10:00:00", "2026-12-15 10:02:00", "2026-12-15 11:00:00", "admin", "Trend checked", "", "", ""})
        ' Shared flags asking for both the report table and the chart.
        IsReport = True : IsGraph = True
        Dim lstImages As List(Of Integer) = Nothing
        Dim strText As String = Render(objViewer, lstImages)

        Assert.Contains("Channel Summary", strText)
        Assert.Contains("Chamber", strText)
        Assert.Contains("25.9", strText)
        Assert.Contains("Trend checked", strText)
        ' One image, the chart, as wide as the landscape page less the 40-point left and right
        ' margins: 842 - 80 = 762.
        Assert.Equal(New List(Of Integer) From {CInt(iTextSharp.text.PageSize.A4.Height) - 80}, lstImages)
    End Sub

    <Fact>
    Public Sub DataLogPrintsASensorWithoutSetValueParameterAndAnEmptyReading()
        ' Only T1, with no colour, axis or set value parameter.
        Config("INSERT INTO Equipments_Parameter (EquipmentParameterId, EquipmentId, ParameterName, ParameterCode) VALUES (1, 1, 'Chamber', 'T1');")
        Dim objViewer = Viewer("DL", "DL", "Data Log Report", Table("LogDateTime,SensorSetValue1,SensorValue1",
            {"2026-12-15 10:00:00", Nothing, Nothing}, {"2026-12-15 10:01:00", "25.0", "25.9"}))
        objViewer.strEquipmentId = "1"
        objViewer.MyTempMinMaxDataTable = Table("1Min,1Max,1Avg", {"25.9", "25.9", "25.9"})
        IsReport = True : IsGraph = False
        Dim strText As String = Render(objViewer)

        ' The channel heading prints as CH1 here.
        Assert.Contains("CH1", strText)
        ' The empty first reading does not stop the second from printing.
        Assert.Contains("15/12/2026 10:01:00", strText)
    End Sub

    ''' <summary>The data log of an application other than ITH: its table, or with PS in the device code its photostability table.</summary>
    <Theory>
    <InlineData("LG")>
    <InlineData("PS")>
    Public Sub DataLogOfOtherApplicationsPrintsAnEmptyReadingAndReadingsWithoutLimits(ByVal strDevice As String)
        ' T1 with set value, lower limit and upper limit parameters for equipment 1.
        Config("INSERT INTO Equipments_Parameter (EquipmentParameterId, EquipmentId, ParameterName, ParameterCode, ParameterColor, ParameterAxis) VALUES " &
               "(1, 1, 'Chamber', 'T1', '#FF0000', 'P'), (2, 1, 'Set', 'TSV', '#0000FF', 'P'), (3, 1, 'Low', 'TLL', '#00FF00', 'P'), (4, 1, 'High', 'TUL', '#00FF00', 'P');")
        ' IAS with device code LG or PS, and no equipment device code.
        strApplicationCode = strIAS_1_0 : strDeviceCode = strDevice : strEquipmentDevice_Code = String.Empty
        Dim objViewer = Viewer("DL", "DL", "Data Log Report", Table("LogDateTime,SensorSetValue1,SensorValue1",
            {"2026-12-15 10:00:00", Nothing, Nothing}, {"2026-12-15 10:01:00", "25.0", "25.9"}))
        objViewer.strEquipmentId = "1"
        objViewer.MyTempMinMaxDataTable = Table("1Min,1Max,1Avg", {"25.9", "25.9", "25.9"})
        Dim strText As String = Render(objViewer)
        ' Cleared before the asserts, so a failing assert cannot leave it set for later tests in
        ' the collection.
        strDeviceCode = Nothing

        Assert.Contains("15/12/2026 10:01:00", strText)
        ' 25.9 must follow the 10:01 time, so it is that row's reading and not only the summary's.
        Assert.Contains("25.9", strText.Substring(strText.IndexOf("15/12/2026 10:01:00")))
    End Sub

    <Fact>
    Public Sub DataLogHumidityChartPlotsEachSensorFromItsOwnColumn()
        ' Two humidity sensors, H1 and H2, with set value and limits.
        Config("INSERT INTO Equipments_Parameter (EquipmentParameterId, EquipmentId, ParameterName, ParameterCode, ParameterColor, ParameterAxis) VALUES " &
               "(1, 1, 'RH 1', 'H1', '#FF0000', 'P'), (2, 1, 'RH 2', 'H2', '#0000FF', 'P'), (3, 1, 'Set', 'HSV', '#00FF00', 'P'), (4, 1, 'Low', 'HLL', '#00FF00', 'P'), (5, 1, 'High', 'HUL', '#00FF00', 'P');")
        strApplicationCode = strIAS_1_0 : strDeviceCode = "HC" : strEquipmentDevice_Code = "HC"
        ' The humidity columns use sensor numbers 11 and 12.
        Dim objViewer = Viewer("DL", "DL", "Data Log Report", Table("LogDateTime,SensorSetValue11,SensorValue11,SensorSetValue12,SensorValue12",
            {"2026-12-15 10:00:00", "50", "41.5", "50", "52.5"}, {"2026-12-15 10:01:00", "50", "42.5", "50", "53.5"}))
        objViewer.strEquipmentId = "1"
        objViewer.MyHumMinMaxDataTable = Table("11Min,11Max,11Avg,12Min,12Max,12Avg", {"41.5", "42.5", "42", "52.5", "53.5", "53"})
        Dim lstValues As List(Of List(Of Double)) = ChartValues(objViewer)
        ' Cleared straight after the chart is drawn, before the asserts.
        strDeviceCode = Nothing : strEquipmentDevice_Code = String.Empty

        ' Series 0 holds SensorValue11's readings and series 1 holds SensorValue12's; the set
        ' value 50 appears in neither.
        Assert.Equal({41.5, 42.5}, lstValues(0))
        Assert.Equal({52.5, 53.5}, lstValues(1))
    End Sub

    <Fact>
    Public Sub BatchAnalysisBatchReportPrintsSummaryLogAndReviewAndItsGraphAChart()
        AutoclaveBatch()
        ' BatchAnalysis lists its equipment from this row.
        Config("INSERT INTO Equipments (EquipmentId, EquipmentName, DeviceTypeGroup, DeviceCode) VALUES (2, 'AUTOCLAVE-01', 'AC', 'AC');")
        TestDatabases.RunScript(strFolder & "Transaction_DB.db", "UPDATE BatchMaster SET BatchStatus = 0;" &   ' the list shows open batches; a second one an hour later
            "INSERT INTO BatchMaster (BatchId, EquipmentId, BatchDate, BatchNo, BatchStartTime, BatchStatus) SELECT 2, 2, BatchDate, '13:15-12-2026', datetime(BatchStartTime, '+1 hour'), 0 FROM BatchMaster;" &
            "INSERT INTO BatchMasterDetail (BatchId, LogDateTime, ParameterCode1, ParameterValue1) SELECT 2, datetime(LogDateTime, '+1 hour'), 'T1', '119.9' FROM BatchMasterDetail WHERE BatchId = 1;")
        Dim objForm As New BatchAnalysis
        ' An empty batch list gives no viewer.
        Assert.Null(objForm.BatchReport({}, True, False))
        ' Shown first so the form's controls and event handlers are live.
        objForm.Show()
        objForm.cmbEquipmentName.SelectedIndex = 1
        ' Selects both open batches.
        objForm.lstBatchNo.SetSelected(0, True) : objForm.lstBatchNo.SetSelected(1, True)
        objForm.BtnReport.PerformClick()
        ' Single throws unless the click opened exactly one viewer.
        Dim objViewer As ReportViewer = Application.OpenForms.OfType(Of ReportViewer).Single
        ' Messages are pumped until a label reports SAVED AT, and only then is strFileName read.
        PumpUntil(Function() objViewer.Controls.OfType(Of Label).Any(Function(l) l.Text.Contains("SAVED AT")))
        objViewer.Close()
        Dim lstImages As List(Of Integer) = Nothing
        Dim strText As String = PdfText(objViewer.strFileName, lstImages)

        Assert.Contains("Batch Report", strText)
        Assert.Contains("CYCLE NUMBER", strText)
        Assert.Contains("12:15-12-2026", strText)
        Assert.Contains("13:15-12-2026", strText)
        ' 119.9 comes only from batch 2, so both batches were printed.
        Assert.Contains("119.9", strText)
        Assert.Contains("CHAMBER", strText)
        Assert.Contains("PROCESS START", strText)
        Assert.Contains("123.4", strText)
        Assert.Contains("121.4", strText)
        Assert.Contains("Cycle checked", strText)
        ' The report variant draws no image.
        Assert.Empty(lstImages)

        ' The same batch as a graph: the review comments stay, the event text goes, and one chart
        ' image is drawn.
        strText = Render(objForm.BatchReport({1L}, False, True), lstImages)
        Assert.Contains("Cycle checked", strText)
        Assert.DoesNotContain("PROCESS START", strText)
        Assert.Equal(1, lstImages.Count)
        objForm.Close()
    End Sub

    <Fact>
    Public Sub BatchReportSummaryPrintsEachChannelWithItsOwnValues()
        AutoclaveBatch()
        Dim objViewer As ReportViewer = New BatchAnalysis().BatchReport({1L}, True, False)
        With objViewer.MyTempMinMaxDataTable     ' an empty Set Temp maximum, and a channel past the parameter rows
            ' A DBNull Set Temp maximum must leave the other channels' values in place; T1Max gets
            ' 130.5 so it can be found below.
            .Rows(0)("TST1Max") = DBNull.Value : .Rows(0)("T1Max") = "130.5"
            .Columns.AddRange({New DataColumn("T2Min"), New DataColumn("T2Max"), New DataColumn("T2Avg")})
            .Rows(0)("T2Min") = "31.5" : .Rows(0)("T2Max") = "32.5" : .Rows(0)("T2Avg") = "32"
        End With
        Dim strText As String = Render(objViewer)

        Assert.Contains("130.5", strText)
        ' A channel without a parameter row is headed CH plus its code.
        Assert.Contains("CH T2", strText)
        Assert.Contains("32.5", strText)
    End Sub

    <Fact>
    Public Sub BatchReportOfABatchWithoutRowsTellsItsSummaryIsMissing()
        AutoclaveBatch()
        ' Batch 3 starts one hour later and has no detail rows.
        TestDatabases.RunScript(strFolder & "Transaction_DB.db", "INSERT INTO BatchMaster (BatchId, EquipmentId, BatchDate, BatchNo, BatchStartTime, BatchStatus) " &
            "SELECT 3, 2, datetime(BatchDate, '+1 hour'), '14:15-12-2026', datetime(BatchStartTime, '+1 hour'), 0 FROM BatchMaster WHERE BatchId = 1;")
        Dim objViewer As ReportViewer = New BatchAnalysis().BatchReport({1L, 3L}, True, False)
        ' BuildPdf is called directly because Render would fail on the error this batch records.
        Dim strText As String = PdfText(objViewer.BuildPdf(Nothing))

        Assert.Contains("12:15-12-2026", strText)
        ' The empty batch's error mentions MIN MAX, while batch 1 still prints.
        Assert.Contains("MIN MAX", strReportError)
    End Sub

    <Fact>
    Public Sub BatchGraphLeavesOutTheF0EventWithItsValue()
        AutoclaveBatch()
        ' An F0 event logged between two readings.
        TestDatabases.RunScript(strFolder & "Transaction_DB.db", "INSERT INTO BatchMasterDetail (BatchId, LogDateTime, ParameterCode1, ParameterValue1) VALUES (1, '" & Today.ToString("yyyy-MM-dd") & " 10:02:30', '', 'F0 VALUE 15');")
        Dim lstValues As List(Of List(Of Double)) = ChartValues(New BatchAnalysis().BatchReport({1L}, False, True))

        ' TST1's series keeps only the three readings; the event row adds no point.
        Assert.Equal({121.0, 121.0, 121.0}, lstValues(0))
    End Sub

    <Fact>
    Public Sub BatchAnalysisAlarmReportListsTheAcknowledgedAlarmsOfTheBatches()
        AutoclaveBatch()
        Dim strText As String = Render(New BatchAnalysis().AlarmReport({1L}))

        Assert.Contains("Alarm Audit Trail", strText)
        Assert.Contains("Ack Date Time", strText)
        Assert.Contains("DOOR OPEN", strText)
        ' The acknowledgement time prints day first.
        Assert.Contains(Today.ToString("dd/MM/yyyy") & " 10:05:00", strText)
        Assert.Contains("Door closed", strText)
        ' The unacknowledged alarm is left out.
        Assert.DoesNotContain("LOW PRESSURE", strText)
    End Sub

    ''' <summary>Runs the window's messages until the condition holds or 30 seconds pass.</summary>
    Private Shared Sub PumpUntil(ByVal fnCondition As Func(Of Boolean))
        Dim dtEnd As DateTime = Now.AddSeconds(30)
        ' The condition is checked before each pump. On timeout the loop returns quietly, so a
        ' condition that never holds shows up in the caller's next step.
        Do Until fnCondition() OrElse Now > dtEnd
            ' DoEvents runs the queued window messages on this thread, which the forms need in
            ' order to make progress.
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    <Fact>
    Public Sub BatchAlarmReportOfTickedBatchesWritesTheAlarmAuditTrail()
        AutoclaveBatch()
        Config("INSERT INTO Equipments (EquipmentId, EquipmentName, DeviceTypeGroup, DeviceCode) VALUES (2, 'AUTOCLAVE-01', 'AC', 'AC');")
        ' Shared access and audit type values that the form reads when it opens.
        strFormAccess = "1111" : strAuditTrailhdnType = "C"
        Dim objForm As New Batch_Alarm_Report
        objForm.Show()
        ' Waits until the form is enabled and has loaded its batch list.
        PumpUntil(Function() objForm.Enabled AndAlso objForm.chkBatch.Items.Count > 0)
        ' Ticks the only batch, the one with both alarms.
        objForm.chkBatch.SetItemChecked(0, True)
        objForm.cmdReport.PerformClick()
        Dim objViewer As ReportViewer = Application.OpenForms.OfType(Of ReportViewer).Single
        PumpUntil(Function() objViewer.Controls.OfType(Of Label).Any(Function(l) l.Text.Contains("SAVED AT")))
        objViewer.Close()
        objForm.Close()

        Dim strText As String = PdfText(objViewer.strFileName)
        Assert.Contains("Alarm Audit Trail", strText)
        Assert.Contains("DOOR OPEN", strText)
        ' Only acknowledged alarms reach the audit trail.
        Assert.DoesNotContain("LOW PRESSURE", strText)
    End Sub

    <Fact>
    Public Sub DataLogReviewThenApproveSignTheTickedBatchWithTheirComments()
        Config("INSERT INTO Equipments (EquipmentId, EquipmentName, DeviceTypeGroup, DeviceCode) VALUES (2, 'AUTOCLAVE-01', 'AC', 'AC');")
        ' An ended batch with status 2 on the autoclave, the one row the grid should list.
        TestDatabases.RunScript(strFolder & "Transaction_DB.db", "INSERT INTO BatchMaster (BatchId, EquipmentId, BatchDate, BatchNo, BatchStartTime, BatchEndTime, BatchStatus) " &
            "VALUES (3, 2, '2026-12-15 10:00:00', '14:15-12-2026', '2026-12-15 10:00:00', '2026-12-15 10:30:00', 2);")
        strFormAccess = "1111" : strLoginName = "admin"
        ' The same steps run twice, R for review and then A for approval, each with a new Data_Log
        ' form.
        For Each strMode In {"R", "A"}
            strAuditTrailhdnType = strMode
            Dim objForm As New Data_Log
            objForm.Show()
            objForm.cmbEquipmentName.SelectedIndex = 1
            Assert.Equal(1, objForm.gridDataLog.Rows.Count)
            objForm.gridDataLog.Rows(0).Cells(0).Value = True
            objForm.txtPassword.Text = "Admin@123"
            objForm.txtComments.Text = If(strMode = "R", "Looks right", "Released")
            ' A modal window runs its own message loop on this thread, and this form timer still
            ' ticks inside it. Every 100 ms it closes each open MessageBoxForm, so the click can
            ' return.
            Using tmrDismiss As New Timer With {.Interval = 100}
                AddHandler tmrDismiss.Tick, Sub() Application.OpenForms.OfType(Of Form).Where(Function(f) f.GetType.Name = "MessageBoxForm").ToList.ForEach(Sub(f) f.Close())
                tmrDismiss.Start()
                objForm.cmdRADataLog.PerformClick()
            End Using
            ' A signed batch leaves the grid.
            Assert.Equal(0, objForm.gridDataLog.Rows.Count)
            objForm.Close()
        Next

        Dim strTrans As String = strFolder & "Transaction_DB.db"
        ' Both the review and the approval are stored on batch 3 with their comments.
        Assert.Equal("admin|Looks right|admin|Released", TestDatabases.Scalar(strTrans, "SELECT ReviewBy || '|' || ReviewComments || '|' || ApproveBy || '|' || ApproveComments FROM BatchMaster WHERE BatchId = 3"))
    End Sub

    <Fact>
    Public Sub MktPrintsKineticTemperaturePerChannelInBothLayouts()
        ' Two named channels; the table below also carries a third channel that has no parameter
        ' row.
        Config("INSERT INTO Equipments_Parameter (EquipmentParameterId, EquipmentId, ParameterName, ParameterCode) VALUES (1, 1, 'Chamber', 'T1'), (2, 1, 'Store', 'T2');")
        For Each strApplication In {strITH_1_0, strIAS_1_0}
            strApplicationCode = strApplication
            ' Channel 1 is a constant 25. Channel 2 averages 20 then 30, with NC as a minimum.
            ' Channel 3 averages -20 then -18.
            Dim objViewer = Viewer("MKT", "MKT", "MKT Report", Table("StartDate,EndDate,1Min,1Max,1Avg,2Min,2Max,2Avg,3Min,3Max,3Avg",
                {"2026-12-01 00:00:00", "2026-12-01 23:59:59", "24", "26", "25", "NC", "31", "20", "-21", "-19", "-20"},
                {"2026-12-02 00:00:00", "2026-12-02 23:59:59", "24", "26", "25", "29", "31", "30", "-19", "-17", "-18"}))
            objViewer.strEquipmentId = "1"
            ' Whitespace is collapsed so phrases match across line and cell breaks.
            Dim strText As String = Text.RegularExpressions.Regex.Replace(Render(objViewer), "\s+", " ")

            ' ITH heads the channels by parameter name; IAS heads them by CH number under a
            ' temperature heading.
            Assert.Contains(If(strApplication = strITH_1_0, "Sr. No. Start Date End Date Chamber Store", "Temperature ( º C ) Sr. No. Start Date End Date CH1 CH2"), strText)
            Assert.Contains("NC", strText)
            ' Constant 25 gives MKT 25.00; 20 and 30 give 10000 / -ln(mean(exp(-10000 / T))) - 273.15, and
            ' so do the freezer's -20 and -18.
            Assert.Contains("MKT ( º C ) 25.00 26.26 -18.93", strText)
            ' Deviation is MKT minus the mean of the daily averages: 25.00 - 25 = 0.00, 26.26 - 25
            ' = 1.26, and -18.93 - (-19) = 0.07.
            Assert.Contains("Deviation Temp ( º C ) 0.00 1.26 0.07", strText)

            ' A day without an average keeps the next channel's sums in place.
            objViewer.MyDataTable = Table("StartDate,EndDate,1Min,1Max,1Avg,2Min,2Max,2Avg",
                {"2026-12-01 00:00:00", "2026-12-01 23:59:59", "", "", "", "29", "31", "30"},
                {"2026-12-02 00:00:00", "2026-12-02 23:59:59", "24", "26", "25", "29", "31", "30"})
            strText = Text.RegularExpressions.Regex.Replace(Render(objViewer), "\s+", " ")
            ' \S+ matches whatever channel 1 shows; channel 2, at 30 on both days, must give 30.00
            ' for both MKT and average.
            Assert.Matches("MKT \( º C \) \S+ 30\.00 ", strText)
            Assert.Matches("Avg Temp \( º C \) \S+ 30\.00 ", strText)
        Next
    End Sub
End Class
