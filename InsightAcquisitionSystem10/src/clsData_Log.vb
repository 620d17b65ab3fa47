' LogData builds the font settings for a PDF report from the application setup table, then
' dispatches on strReportGroup (and sometimes strReportType or strApplicationCode) to
' section-writing methods that each add content to pdfDoc. It calls NewPage between sections and
' closes pdfDoc at the end. The section methods, the grouping loops and the caller share state
' only through class fields: the public DataTables, pdfDoc, the report and sensor settings, the
' fonts and the scratch fields MyDataView, MyFilterDataTable, MyFilteredData and k. A caller must
' fill those fields and open pdfDoc before calling LogData. Once LogData returns, the document is
' closed.
Imports Insight_Acquisition_System_1_0.modGeneralFunctions

Partial Public Class clsData_Log

    Dim pCell As iTextSharp.text.pdf.PdfPCell
    Dim pParagraph As iTextSharp.text.Paragraph
    Dim iCol As Integer
    Dim iRow As Long
    Dim pdftable As iTextSharp.text.pdf.PdfPTable
    Dim pdfTableHeader As iTextSharp.text.pdf.PdfPTable
    Dim pdfTableHeaderNames As iTextSharp.text.pdf.PdfPTable
    Dim intColCount As Integer
    Dim TempFont As iTextSharp.text.Font
    ''' <summary>
    ''' Cell and phrase holders kept as fields, so their last values remain on the instance after
    ''' any method of the class uses them.
    ''' </summary>
    Private objPdfCell As iTextSharp.text.pdf.PdfPCell
    Private objPhrase As iTextSharp.text.Phrase
    Dim HeaderCellFont As iTextSharp.text.Font
    Dim ContentFont As iTextSharp.text.Font
    ''' <summary>
    ''' Same face, size and style as ContentFont, but its colour is always red and never taken from
    ''' the setup string.
    ''' </summary>
    Private ErrMsgFont As iTextSharp.text.Font
    Private objBaseColor As iTextSharp.text.BaseColor
    ''' <summary>
    ''' Built in LogData at one point smaller than ContentFont, with the same face, style and
    ''' colour.
    ''' </summary>
    Dim MinMaxFont As iTextSharp.text.Font
    Dim MyPageDataTable As DataTable
    Dim strData As String

    Dim MyTempDataTable As DataTable
    Dim MyDataDataTable As DataTable
    Dim MyTempDataTable1 As DataTable

    Dim strBatchNo As String
    Dim intRptGroupType As Integer

    Dim pPhrase As iTextSharp.text.Chunk
    Dim pHeaderText As iTextSharp.text.Phrase

    ''' <summary>
    ''' Row 0 of this table must hold the ContentFont, HeaderCellFont, HeaderCellBgColor and
    ''' LogDateTimeFormat columns that LogData reads.
    ''' </summary>
    Public MyApplicationSetupDataTable As DataTable
    Public MyDataTable As DataTable
    Public MyReportTagsDataTable As DataTable
    Public MyReportDataTable As DataTable
    Public MyReportGraphDataTable As DataTable
    Public MyReportGraphTagsDataTable As DataTable
    ''' <summary>
    ''' Public so the caller can assign it; LogData itself does not use it.
    ''' </summary>
    Public objBackgroundWorker As System.ComponentModel.BackgroundWorker

    ''' <summary>
    ''' Scratch fields for the "all users / all equipment" loops: a sorted view of distinct key
    ''' values, that view as a table, and the rows for one key.
    ''' </summary>
    Dim MyFilterDataTable As DataTable
    Dim MyFilteredData As DataTable
    Dim MyDataView As DataView
    ''' <summary>
    ''' These start as Nothing. LogData reads Rows.Count on the two min/max tables and on the review
    ''' table in the non-batch DL path, and iterates MyBatchDataTable for IBDL, so the caller must
    ''' assign each one before those paths run.
    ''' </summary>
    Public MyTempMinMaxDataTable As DataTable = Nothing
    Public MyHumMinMaxDataTable As DataTable = Nothing
    Public MyReviewApproveDataTable As DataTable = Nothing
    Public MyBatchDataTable As DataTable = Nothing
    Private MyGraphParameterDataTable As DataTable = Nothing

    Dim strReviewApprovedBy As String
    Dim strBatchInfo As String
    Dim isErrMsg As Boolean

    Public intTotalCols As Integer
    ''' <summary>
    ''' Must already be open when LogData is called, because every section writes into it and
    ''' LogData closes it at the end.
    ''' </summary>
    Public pdfDoc As iTextSharp.text.Document
    Dim intColSpan As Integer
    Dim intRowSpan As Integer
    Dim intRowIndex As Integer
    Dim intColIndex As Integer
    ''' <summary>
    ''' intColCount is still 0 when this initializer runs, so strColtext has one element and the two
    ''' 2-D arrays are 1 by 11.
    ''' </summary>
    Dim strColtext(intColCount) As String
    Dim strRowtext(intColCount, 10) As String
    Dim strCellNo(intColCount, 10) As String
    Dim strTemp(), strTemp1() As String
    Dim j As Integer = 0
    Dim intTotalRows As Integer = 1
    Dim strColName As String = String.Empty
    ''' <summary>
    ''' k is a class field, not a local, and serves as the loop counter in every grouping loop of
    ''' LogData.
    ''' </summary>
    Dim i As Long, k As Long = 0
    Dim blnForCond As Boolean = False
    Dim lngTotalTime As Long
    Dim BgBackColor As System.Drawing.Color
    Dim FontColor As System.Drawing.Color
    Dim intFontStyle As Integer
    Dim intTotalPageCount As Integer
    Dim intPageRecordFrom As Integer
    Dim intPageRecordTo As Integer
    Dim intCurrentPageRecord As Long
    Dim intPageIndex As Long
    Dim strAlign As String
    Dim strTempString As String

    'Ver2.4.7 09 Dec 2016
    Dim objChart As System.Windows.Forms.DataVisualization.Charting.Chart
    Dim objChartArea As System.Windows.Forms.DataVisualization.Charting.ChartArea
    Dim intYears As Integer
    Dim intMonths As Integer
    Dim intDays As Integer
    Dim intHours As Integer
    Dim intMins As Integer

    Dim xData() As String = Nothing
    Dim yData() As Double = Nothing
    Dim yDataString() As String = Nothing
    Dim dtFirsDateTime, dtLastDateTime As DateTime
    Dim strDateTimeFormat As String
    Dim strSecondaryAxsis As String = String.Empty
    Public strEquipmentId As String
    Public strReportType, strReportGroup As String
    Public strPaperOrientation As String = "L"
    ''' <summary>
    ''' Sensor number lists passed to the chart methods for temperature ("T") and humidity or
    ''' pressure ("H"/"P") charts.
    ''' </summary>
    Public strTemperatureSensorNo() As String
    Public strHumiditySensorNo() As String

    'Data log report
    Public Sub LogData()

        ' Each font setting is a comma list of face, size, style and colour at indexes 0 to 3. For
        ' example "Arial,10,Bold,#000000" gives Arial 10 bold. The string needs at least three
        ' parts here and four for the colour lookups below, or indexing throws.
        strTemp = MyApplicationSetupDataTable.Rows(0).Item("ContentFont").ToString.Split(",")
        FontColor = System.Drawing.ColorTranslator.FromHtml("Red")
        intFontStyle = iTextSharp.text.Font.NORMAL
        ' Only the exact, case-sensitive text "Bold" selects bold; any other style text gives
        ' normal.
        If strTemp(2) = "Bold" Then
            intFontStyle = iTextSharp.text.Font.BOLD
        End If
        ErrMsgFont = iTextSharp.text.FontFactory.GetFont(strTemp(0), Convert.ToDouble(strTemp(1)), intFontStyle, New iTextSharp.text.BaseColor(FontColor.R, FontColor.G, FontColor.B))


        strTemp = MyApplicationSetupDataTable.Rows(0).Item("ContentFont").ToString.Split(",")
        ' FromHtml accepts either a named colour or a #RRGGBB value, and its R, G and B bytes are
        ' copied into an iTextSharp BaseColor.
        FontColor = System.Drawing.ColorTranslator.FromHtml(strTemp(3))
        intFontStyle = iTextSharp.text.Font.NORMAL
        If strTemp(2) = "Bold" Then
            intFontStyle = iTextSharp.text.Font.BOLD
        End If
        ContentFont = iTextSharp.text.FontFactory.GetFont(strTemp(0), Convert.ToDouble(strTemp(1)), intFontStyle, New iTextSharp.text.BaseColor(FontColor.R, FontColor.G, FontColor.B))
        'Font Fallback for Min Max chart
        MinMaxFont = iTextSharp.text.FontFactory.GetFont(strTemp(0), Convert.ToDouble(strTemp(1)) - 1, intFontStyle, New iTextSharp.text.BaseColor(FontColor.R, FontColor.G, FontColor.B))

        ' The header font is read the same way. Setting the style before the colour gives the same
        ' result as the order used for the content font.
        strTemp = MyApplicationSetupDataTable.Rows(0).Item("HeaderCellFont").ToString.Split(",")
        intFontStyle = iTextSharp.text.Font.NORMAL
        If strTemp(2) = "Bold" Then
            intFontStyle = iTextSharp.text.Font.BOLD
        End If
        FontColor = System.Drawing.ColorTranslator.FromHtml(strTemp(3))
        HeaderCellFont = iTextSharp.text.FontFactory.GetFont(strTemp(0), Convert.ToDouble(strTemp(1)), intFontStyle, New iTextSharp.text.BaseColor(FontColor.R, FontColor.G, FontColor.B))
        ' Header cell background colour, parsed through FromHtml like the font colours.
        BgBackColor = System.Drawing.ColorTranslator.FromHtml(MyApplicationSetupDataTable.Rows(0).Item("HeaderCellBgColor"))

        '--- Data log reports
        If strReportGroup = "DL" Then
            ' Loads every parameter row for the selected equipment into MyGraphParameterDataTable
            ' before any DL section is written.
            MyGraphParameterDataTable = GetDataTable("Select * from Equipments_Parameter WHERE EquipmentId=" & strEquipmentId, strConfigDBName)

            ' The same list of application codes also picks Selnenor_MKT further down. Keep the two
            ' lists in step.
            If strApplicationCode = strITH_1_0 Or strApplicationCode = strOSW_1_0 Or strApplicationCode = strMI_1_0 Or strApplicationCode = strKE_1_0 Or strApplicationCode = strQseal_1_0 Or strApplicationCode = strITH_1_0_1 Then ' SELNENOR, OSW-1.0 LogReport enable Ver 2.6.0
                'Min Max Avg report
                If IsReport Then
                    ' In this branch IsReport and IsGraph are independent, so the tables, the
                    ' chart, both or neither can be produced. When both are set, the chart follows
                    ' the data log with no NewPage call between them.
                    SelnenorMinMaxAvg()
                    pdfDoc.NewPage()

                    'Added on 2.4.4
                    'Review and approved report
                    If MyReviewApproveDataTable.Rows.Count > 0 Then
                        ReviewApproveLog()
                        pdfDoc.NewPage()

                    End If

                    'Added on 2.4.1
                    'Selnenor data report
                    SelnenorDataLog(strTemperatureSensorNo)
                End If

                If IsGraph Then
                    SelnenorGenerateChart("T", strTemperatureSensorNo)
                End If

            Else
                ' For other application codes, the min/max/avg summary and the data log are
                ' written unconditionally, without checking IsReport or IsGraph.
                MinMaxAvg()
                pdfDoc.NewPage()  'Added on 2.3.0

                'Added on 2.4.4
                'Review and approved report
                If MyReviewApproveDataTable.Rows.Count > 0 Then
                    ReviewApproveLog()
                    pdfDoc.NewPage()

                End If

                'Added on 2.4.1
                If strDeviceCode.Contains("PS") Then
                    PhotoStability()
                Else
                    DataLog()
                End If


                ' Each chart is preceded by its own page break and is drawn only when its min/max
                ' table has rows.
                If MyTempMinMaxDataTable.Rows.Count > 0 Then
                    pdfDoc.NewPage()  'Added on 2.3.0
                    GenerateChart("T", strTemperatureSensorNo)
                End If

                If MyHumMinMaxDataTable.Rows.Count > 0 Then
                    pdfDoc.NewPage()  'Added on 2.3.0
                    ' HC gives a humidity chart and TP a pressure chart from the same sensor list.
                    ' For any other device code the page break still happens but no chart is
                    ' drawn.
                    If strEquipmentDevice_Code = "HC" Then
                        GenerateChart("H", strHumiditySensorNo)
                    ElseIf strEquipmentDevice_Code = "TP" Then
                        GenerateChart("P", strHumiditySensorNo)
                    End If
                End If
            End If
            '--- User audit trail reports
        ElseIf strReportGroup = "UA" Then   'Added on 2.3.0 on 15 Jan 2016

            If strReportType = "UAD" Then   'Single user
                UserAuditTrail(MyDataTable)

            ElseIf strReportType = "UAU" Then   'All user
                ' ToTable(True, "LoginName") keeps one row per distinct login name. The view sorts
                ' these names, and each name gets its own section with its rows ordered by
                ' LogDateTime. For example, logins op2, op1, op2 give the sections op1 then op2
                ' with a single NewPage between them.
                MyDataView = MyDataTable.DefaultView.ToTable(True, "LoginName").DefaultView

                MyDataView.Sort = "LoginName"
                MyFilterDataTable = MyDataView.ToTable()
                For k = 0 To MyFilterDataTable.Rows.Count - 1
                    ' Each key value passes through ReplaceStr1 before it is placed inside the
                    ' quoted Select filter. CopyToDataTable throws InvalidOperationException if
                    ' the filter matches no rows.
                    MyFilteredData = MyDataTable.Select("LoginName='" & ReplaceStr1(MyFilterDataTable.Rows(k).Item("LoginName")) & "'", "LogDateTime").CopyToDataTable()
                    UserAuditTrail(MyFilteredData)
                    ' A page break goes between groups but not after the last one, so no trailing
                    ' empty page is created.
                    If k <> MyFilterDataTable.Rows.Count - 1 Then
                        pdfDoc.NewPage()
                    End If
                Next
            End If
            '--- Equipment audit trail reports
        ElseIf strReportGroup = "EQU" Then  'Added on 2.3.0

            If strReportType = "EQUD" Then  'Single Equipment
                EquipmentAuditTrail(MyDataTable)

            ElseIf strReportType = "EQUE" Then  'All Equipment
                ' Same grouping as the all-user report, keyed on EquipmentName.
                MyDataView = MyDataTable.DefaultView.ToTable(True, "EquipmentName").DefaultView

                MyDataView.Sort = "EquipmentName"
                MyFilterDataTable = MyDataView.ToTable()
                For k = 0 To MyFilterDataTable.Rows.Count - 1
                    MyFilteredData = MyDataTable.Select("EquipmentName='" & ReplaceStr1(MyFilterDataTable.Rows(k).Item("EquipmentName")) & "'", "LogDateTime").CopyToDataTable()
                    EquipmentAuditTrail(MyFilteredData)
                    If k <> MyFilterDataTable.Rows.Count - 1 Then
                        pdfDoc.NewPage()
                    End If
                Next
            End If
            '--- Alarm log reports
        ElseIf strReportGroup = "AL" Then   'Added on 2.3.5 on 20 Sep

            'MEA_1_0 new report BatchAlarmlog
            If strApplicationCode = strMEA_1_0 Then
                ' The MEA application gets the batch alarm layout; every other application gets
                ' the plain alarm log.
                BatchAlarmLog(MyDataTable)
            Else
                AlarmLog(MyDataTable)
            End If


        ElseIf strReportGroup = "ALU" Then   'Added on 2.3.0 on 15 Jan 2016
            If strReportType = "ALUD" Then   'Single user
                AlarmAuditTrail(MyDataTable)
            ElseIf strReportType = "ALUBW" Then  'Batch wise
                ' Batch-wise alarm audit is handled only in this ALU branch.
                AlarmAuditTrailBatchWise(MyDataTable)
            ElseIf strReportType = "ALUE" Then   'All user
                ' Same distinct-key grouping as above, keyed on EquipmentName, with one alarm
                ' audit section per equipment.
                MyDataView = MyDataTable.DefaultView.ToTable(True, "EquipmentName").DefaultView


                MyDataView.Sort = "EquipmentName"
                MyFilterDataTable = MyDataView.ToTable()
                For k = 0 To MyFilterDataTable.Rows.Count - 1
                    MyFilteredData = MyDataTable.Select("EquipmentName='" & ReplaceStr1(MyFilterDataTable.Rows(k).Item("EquipmentName")) & "'", "LogDateTime").CopyToDataTable()
                    AlarmAuditTrail(MyFilteredData)
                    If k <> MyFilterDataTable.Rows.Count - 1 Then
                        pdfDoc.NewPage()
                    End If
                Next
            End If
            '--- Alarm log reports
        ElseIf strReportGroup = "ALU" Then   'Added on 2.3.0 on 15 Jan 2016

            If strReportType = "ALUD" Then   'Single user
                AlarmAuditTrail(MyDataTable)

            ElseIf strReportType = "ALUE" Then   'All user
                MyDataView = MyDataTable.DefaultView.ToTable(True, "EquipmentName").DefaultView

                MyDataView.Sort = "EquipmentName"
                MyFilterDataTable = MyDataView.ToTable()
                For k = 0 To MyFilterDataTable.Rows.Count - 1
                    MyFilteredData = MyDataTable.Select("EquipmentName='" & ReplaceStr1(MyFilterDataTable.Rows(k).Item("EquipmentName")) & "'", "LogDateTime").CopyToDataTable()
                    AlarmAuditTrail(MyFilteredData)
                    If k <> MyFilterDataTable.Rows.Count - 1 Then
                        pdfDoc.NewPage()
                    End If
                Next
            End If

            '--- SMS audit trail reports
        ElseIf strReportGroup = "SA" Then   'Added on 2.4.1 on 08 Feb
            'SMS audit trail reports
            If strReportType = "SAD" Then ' Single SMS
                SMSAuditTrail(MyDataTable)
            ElseIf strReportType = "SAM" Then 'All SMS
                ' One SMS audit section per distinct mobile number, each with its rows sorted by
                ' LogDateTime.
                MyDataView = MyDataTable.DefaultView.ToTable(True, "MobileNo").DefaultView

                MyDataView.Sort = "MobileNo"
                MyFilterDataTable = MyDataView.ToTable()
                For k = 0 To MyFilterDataTable.Rows.Count - 1
                    MyFilteredData = MyDataTable.Select("MobileNo='" & ReplaceStr1(MyFilterDataTable.Rows(k).Item("MobileNo")) & "'", "LogDateTime").CopyToDataTable()
                    SMSAuditTrail(MyFilteredData)
                    If k <> MyFilterDataTable.Rows.Count - 1 Then
                        pdfDoc.NewPage()
                    End If
                Next

            ElseIf strReportType = "SAE" Then 'Added on 2.5.0

                ' Alternative SMS grouping with one section per equipment instead of per number.
                MyDataView = MyDataTable.DefaultView.ToTable(True, "EquipmentName").DefaultView

                MyDataView.Sort = "EquipmentName"
                MyFilterDataTable = MyDataView.ToTable()
                For k = 0 To MyFilterDataTable.Rows.Count - 1
                    MyFilteredData = MyDataTable.Select("EquipmentName='" & ReplaceStr1(MyFilterDataTable.Rows(k).Item("EquipmentName")) & "'", "LogDateTime").CopyToDataTable()
                    SMSAuditTrail(MyFilteredData)
                    If k <> MyFilterDataTable.Rows.Count - 1 Then
                        pdfDoc.NewPage()
                    End If
                Next

            End If

            '--- Email audit trail reports
        ElseIf strReportGroup = "EMA" Then   'Added on 2.4.1 on 20 Feb
            'Email audit trail reports
            If strReportType = "EMAD" Then ' Single Email
                EmailAuditTrail(MyDataTable)
            ElseIf strReportType = "EMAE" Then 'All Email
                ' One email audit section per distinct recipient address.
                MyDataView = MyDataTable.DefaultView.ToTable(True, "EmailToAddress").DefaultView

                MyDataView.Sort = "EmailToAddress"
                MyFilterDataTable = MyDataView.ToTable()
                For k = 0 To MyFilterDataTable.Rows.Count - 1
                    MyFilteredData = MyDataTable.Select("EmailToAddress='" & ReplaceStr1(MyFilterDataTable.Rows(k).Item("EmailToAddress")) & "'", "LogDateTime").CopyToDataTable()
                    EmailAuditTrail(MyFilteredData)
                    If k <> MyFilterDataTable.Rows.Count - 1 Then
                        pdfDoc.NewPage()
                    End If
                Next
            ElseIf strReportType = "EMAEQ" Then 'Added on 2.5.0
                ' Email audit grouped by equipment, using the same pattern.
                MyDataView = MyDataTable.DefaultView.ToTable(True, "EquipmentName").DefaultView

                MyDataView.Sort = "EquipmentName"
                MyFilterDataTable = MyDataView.ToTable()
                For k = 0 To MyFilterDataTable.Rows.Count - 1
                    MyFilteredData = MyDataTable.Select("EquipmentName='" & ReplaceStr1(MyFilterDataTable.Rows(k).Item("EquipmentName")) & "'", "LogDateTime").CopyToDataTable()
                    EmailAuditTrail(MyFilteredData)
                    If k <> MyFilterDataTable.Rows.Count - 1 Then
                        pdfDoc.NewPage()
                    End If
                Next
            End If

        ElseIf strReportGroup = "BDL" Then
            ' For batch reports, parameter rows with ParameterCode 'ST' are left out of
            ' MyGraphParameterDataTable.
            MyGraphParameterDataTable = GetDataTable("Select * from Equipments_Parameter WHERE EquipmentId=" & strEquipmentId & " and ParameterCode <> 'ST'", strConfigDBName)

            'MEA mechanical batchlog...
            If strReportType = "MBDL" Then
                Mech_BatchLog()

                pdfDoc.NewPage()

                ' Removes BatchId from MyDataTable in place, so the caller's table loses that
                ' column. The Contains check is needed because Remove throws ArgumentException for
                ' a column that does not exist.
                If MyDataTable.Columns.Contains("BatchId") = True Then
                    MyDataTable.Columns.Remove("BatchId")
                End If
                ' Removes every occurrence of the equipment device code from the device code. For
                ' example, "ABTP" with "TP" becomes "AB".
                GenerateBatchChart("T", modDeclaration.strDeviceCode.Replace(strEquipmentDevice_Code, ""))

                ' TP equipment gets a second batch chart for pressure on its own page.
                If strEquipmentDevice_Code = "TP" Then
                    pdfDoc.NewPage()
                    GenerateBatchChart("P", modDeclaration.strDeviceCode.Replace(strEquipmentDevice_Code, ""))
                End If
            ElseIf strReportType = "IBDL" Then
                ' Reloads the parameter table without the 'ST' exclusion applied above, replacing
                ' it for IBDL batches.
                MyGraphParameterDataTable = GetDataTable("Select * from Equipments_Parameter WHERE EquipmentId=" & strEquipmentId, strConfigDBName)

                For k = 0 To MyBatchDataTable.Rows.Count - 1

                    Try
                        ' Start and end times are formatted with the LogDateTimeFormat from setup.
                        ' A DBNull end time becomes an empty string instead of being formatted.
                        strReportBatchStartTime = FormatDateTime(MyBatchDataTable.Rows(k).Item("BatchStartTime"), MyApplicationSetupDataTable.Rows(0).Item("LogDateTimeFormat"), "DTT", 0)
                        If IsDBNull(MyBatchDataTable.Rows(k).Item("BatchEndTime")) Then
                            strReportBatchEndTime = String.Empty
                        Else
                            strReportBatchEndTime = FormatDateTime(MyBatchDataTable.Rows(k).Item("BatchEndTime"), MyApplicationSetupDataTable.Rows(0).Item("LogDateTimeFormat"), "DTT", 0)
                        End If
                        ' These batch values are assigned before any section is written for the
                        ' batch.
                        strReportBatchNo = MyBatchDataTable.Rows(k).Item("BatchNo")
                        strReportBatchPara = MyBatchDataTable.Rows(k)("BatchNoParameter").ToString
                        Try
                            ' CopyToDataTable throws when no rows carry this BatchId. That case is
                            ' caught and turned into Nothing, so a batch with no log rows does not
                            ' stop the loop.
                            MyFilteredData = MyDataTable.Select("BatchId=" & MyBatchDataTable.Rows(k).Item("BatchId"), "LogDateTime").CopyToDataTable()
                        Catch ex As Exception
                            MyFilteredData = Nothing
                        End Try

                        If IsReport Then
                            ' The min/max section runs even when MyFilteredData is Nothing, and k
                            ' gives the position of the batch.
                            Selnenor_BatchMinMax(MyGraphParameterDataTable, MyFilteredData, MyBatchDataTable.Rows(k).Item("BatchNo"), k)

                            ' With no rows, Continue For skips the data log, chart, review status
                            ' and trailing page break for this batch.
                            If IsNothing(MyFilteredData) Then Continue For
                            pdfDoc.NewPage()
                            Selnenor_BatchDataLog(MyGraphParameterDataTable, MyFilteredData)

                            pdfDoc.NewPage()
                        End If

                        If IsGraph Then
                            Selnenor_BatchChart(MyGraphParameterDataTable, MyFilteredData)
                            pdfDoc.NewPage()
                        End If
                        ' Writes the review/approval status of batch k, whether or not a report or
                        ' a graph was produced for it.
                        BatchReviewApproveStatus(k)

                        ' Batches are separated by page breaks, with none added after the last
                        ' one.
                        If k <> MyBatchDataTable.Rows.Count - 1 Then
                            pdfDoc.NewPage()
                        End If

                    Catch ex As Exception
                        ' A failure in one batch records the message and moves on to the next
                        ' batch. Each later failure overwrites strReportError, so only the last
                        ' message is kept.
                        strReportError = "CREATING BATCH REPORT" & vbCrLf & vbCrLf & ex.Message
                    End Try

                Next
            End If

        ElseIf strReportGroup = "MKT" Then

            ' MKT uses the same application list as the DL branch to choose between the two MKT
            ' layouts.
            If strApplicationCode = strITH_1_0 Or strApplicationCode = strOSW_1_0 Or strApplicationCode = strMI_1_0 Or strApplicationCode = strKE_1_0 Or strApplicationCode = strQseal_1_0 Or strApplicationCode = strITH_1_0_1 Then ' SELNENOR, OSW-1.0 LogReport enable Ver 2.6.0
                Selnenor_MKT()
            Else
                MKT() ' Exhasut Low MKT Report
            End If
        End If


        ' Runs for every group, including an unmatched one, which then closes whatever was already
        ' written. An exception thrown outside the IBDL Try blocks leaves LogData before this
        ' line, and the document stays open.
        pdfDoc.Close()
    End Sub

    End Class
