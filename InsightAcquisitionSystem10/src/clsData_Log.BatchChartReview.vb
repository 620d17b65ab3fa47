' Builds three parts of a batch PDF report with iTextSharp: a line chart of the batch's logged
' parameters, a block showing who reviewed and approved the batch, and a table of review and
' approval log entries. Selnenor_BatchChart drops event rows and unused columns from the graph
' data, adds one chart series per parameter row, renders the chart to a PNG and adds it to the
' shared pdfDoc inside a one-cell table. BatchReviewApproveStatus and ReviewApproveLog read
' MyBatchDataTable and MyReviewApproveDataTable into the class-level pdftable and add it to the
' same pdfDoc, so the document must already be set up and open before any of them runs. IsEvent
' recognises the same event texts that the chart filter removes.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Data.SQLite
Imports System.Drawing.Printing
Imports System.ComponentModel
Partial Public Class clsData_Log


    ''' <summary>
    ''' X-axis labels for the series being built: a copy of the first graph column with each
    ''' parsable date reformatted; it is refilled for every parameter.
    ''' </summary>
    Private xDateData() As String

    ''' <summary>
    ''' Column i+1 of MyGraphDataTable is read as the values for parameter row i and column 0 as the
    ''' timestamp, so the column clean-up below must leave the columns in the parameter order. Any
    ''' failure outside the inner handlers shows a message and starts a new page instead of adding
    ''' the chart.
    ''' </summary>
    Private Sub Selnenor_BatchChart(TempParaData As DataTable, MyGraphDataTable As DataTable)

        Try
            ' The batch id and the BRP2 to BRP5 columns are removed so that the remaining columns
            ' follow the same order as the non-BRP parameter rows chosen below.
            If MyGraphDataTable.Columns.Contains("BatchId") Then MyGraphDataTable.Columns.Remove("BatchId")
            If MyGraphDataTable.Columns.Contains("BRP2") Then MyGraphDataTable.Columns.Remove("BRP2")
            If MyGraphDataTable.Columns.Contains("BRP3") Then MyGraphDataTable.Columns.Remove("BRP3")
            If MyGraphDataTable.Columns.Contains("BRP4") Then MyGraphDataTable.Columns.Remove("BRP4")
            If MyGraphDataTable.Columns.Contains("BRP5") Then MyGraphDataTable.Columns.Remove("BRP5")
            ' Commits the removed columns before the table is filtered and copied.
            MyGraphDataTable.AcceptChanges()


            ' Keeps only the rows whose TST1 is not an event marker. CopyToDataTable throws when
            ' no row matches, and the empty handler then keeps the unfiltered table.
            Try
                MyGraphDataTable = MyGraphDataTable.Select("TST1 NOT IN ('PROCESS START','AIR VALVE OPEN','AIR VALVE CLOSE','STERILISATION START','STERILISATION END','F0 VALUE','CYCLE ABORTED') AND TST1 NOT LIKE '%F0 VALUE%'").CopyToDataTable
            Catch ex As Exception

            End Try


            Dim Range As Boolean = False


            ' A new chart is made on every call, so series from an earlier batch are not carried
            ' over.
            objChart = New Windows.Forms.DataVisualization.Charting.Chart()


            ' When there are non-BRP parameters, they replace the passed TempParaData, ordered by
            ' EquipmentParameterId; otherwise the passed table is used as it is.
            If MyGraphParameterDataTable.Select("ParameterCode not like 'BRP%'").Length > 0 Then
                TempParaData = MyGraphParameterDataTable.Select("ParameterCode not like 'BRP%'", "EquipmentParameterId").CopyToDataTable
            End If
            objChart.ChartAreas.Add(New Windows.Forms.DataVisualization.Charting.ChartArea("ChartArea"))
            objChart.BorderlineDashStyle = ChartDashStyle.Solid

            For i = 0 To TempParaData.Rows.Count - 1

                Try
                    Range = True

                    ' Series names must be unique in the chart, so a repeated ParameterName throws
                    ' here; the handler then skips the rest of that parameter.
                    objChart.Series.Add(New Windows.Forms.DataVisualization.Charting.Series(TempParaData.Rows(i).Item("ParameterName")))

                    objChart.Series(objChart.Series.Count - 1).ChartType = Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
                    objChart.Series(objChart.Series.Count - 1).BorderWidth = 1
                    objChart.Series(objChart.Series.Count - 1).IsVisibleInLegend = True
                    objChart.Series(objChart.Series.Count - 1).LegendText = TempParaData.Rows(i).Item("ParameterName")


                    'OptimizationTune Changes
                    If TempParaData Is Nothing Then
                        objChart.Series(objChart.Series.Count - 1).YAxisType = Windows.Forms.DataVisualization.Charting.AxisType.Primary
                    Else
                        ' "P" and "NA" go to the left axis. Any other value moves the series to
                        ' the secondary axis and sets strSecondaryAxsis, which later adds the
                        ' right-hand axis title.
                        If TempParaData.Rows(i).Item("ParameterAxis") = "P" Or TempParaData.Rows(i).Item("ParameterAxis") = "NA" Then
                            objChart.Series(objChart.Series.Count - 1).YAxisType = Windows.Forms.DataVisualization.Charting.AxisType.Primary
                        Else
                            objChart.Series(objChart.Series.Count - 1).YAxisType = Windows.Forms.DataVisualization.Charting.AxisType.Secondary
                            strSecondaryAxsis = "S"
                        End If
                    End If
                    ' ParameterColor is an HTML colour string such as "#FF0000". "NA" gets a
                    ' random colour from a Static Random, which keeps its state across calls and
                    ' series.
                    If Not TempParaData Is Nothing AndAlso TempParaData.Rows(i).Item("ParameterColor") <> "NA" Then
                        objChart.Series(objChart.Series.Count - 1).Color = System.Drawing.ColorTranslator.FromHtml(TempParaData.Rows(i).Item("ParameterColor"))
                    Else

                        Static rnd As New Random

                        objChart.Series(objChart.Series.Count - 1).Color = Color.FromArgb(rnd.Next(0, 256), rnd.Next(0, 256), rnd.Next(0, 256))

                    End If

                    Try
                        ' xData keeps the raw timestamps for the first and last date lookups,
                        ' while xDateData is reformatted for display.
                        xData = ColumnToStringArray(MyGraphDataTable, 0)
                        xDateData = ColumnToStringArray(MyGraphDataTable, 0)

                        'Convert Date in Specific Format
                        For Index As Integer = 0 To xDateData.Length - 1
                            If IsDate(xDateData(Index)) = True Then
                                ' Values that are not dates are left unchanged, so a bad timestamp
                                ' still shows up as a label.
                                xDateData(Index) = FormatDateTime(xDateData(Index), MyApplicationSetupDataTable.Rows(0).Item("LogDateTimeFormat"), "DTT", 0)
                            End If
                        Next

                        yDataString = ColumnToStringArray(MyGraphDataTable, i + 1)
                        ' Turns each text value in column i+1 into a Double through
                        ' DoubleConverter before binding.
                        yData = Array.ConvertAll(Of String, Double)(yDataString, AddressOf DoubleConverter)
                        ' Binds the formatted time labels as X values against the parameter values
                        ' as Y values.
                        objChart.Series(objChart.Series.Count - 1).Points.DataBindXY(xDateData, yData)


                        ' Only the first series sets the time range. CDate throws on a non-date
                        ' first or last value, and the empty handler then leaves the earlier range
                        ' in place.
                        If objChart.Series.Count - 1 = 0 Then
                            dtFirsDateTime = CDate(xData(0))
                            dtLastDateTime = CDate(xData(xData.Length - 1))
                        End If


                        objChart.Series(objChart.Series.Count - 1).XValueType = DataVisualization.Charting.ChartValueType.DateTime

                    Catch ex As Exception

                    End Try
                Catch ex As Exception

                End Try
            Next i


            'Set Date format on X Axsis as per datetime format
            strDateTimeFormat = GetGraphXAxsisDateFromat(dtFirsDateTime, dtLastDateTime)
            ' The legend sits above the plot and lists each series by its LegendText.
            objChart.Legends.Add(New Windows.Forms.DataVisualization.Charting.Legend("Legend_Batch"))
            objChart.Legends(0).Docking = Windows.Forms.DataVisualization.Charting.Docking.Top
            With objChart.ChartAreas(0)
                .AxisX.MajorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.NotSet
                .AxisY2.MajorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.NotSet
                ' The label format is chosen from the span between the first and last timestamps,
                ' and the labels are turned vertical so long date strings do not overlap.
                .AxisX.LabelStyle.Format = strDateTimeFormat
                .AxisX.LabelStyle.Angle = -90
                .AxisX.IntervalType = Windows.Forms.DataVisualization.Charting.DateTimeIntervalType.Auto
                .AxisX.IntervalOffset = 0
                .AxisX.IsStartedFromZero = False
                .AxisX.Title = "Time  ( " & MyApplicationSetupDataTable.Rows(0).Item("LogDateTimeFormat") & ")"
                .AxisY.Title = "Parameter Value"
                ' strSecondaryAxsis is non-empty once any series was sent to the secondary axis.
                If strSecondaryAxsis <> String.Empty Then
                    .AxisY2.TextOrientation = Windows.Forms.DataVisualization.Charting.TextOrientation.Rotated270
                    .AxisY2.Title = "Parameter Value"
                Else
                    .AxisY2.Title = String.Empty
                End If
                .AxisX.MajorGrid.LineWidth = 0
                .AxisY.MajorGrid.LineWidth = 0
            End With


            ' A single borderless cell holds the chart image, locked to the page width less 80
            ' points.
            pdftable = New PdfPTable(1)
            pdftable.TotalWidth = (pdfDoc.PageSize.Width - 80)
            pdftable.WidthPercentage = 90
            pdftable.HorizontalAlignment = Element.ALIGN_CENTER
            pdftable.LockedWidth = True
            pdftable.DefaultCell.Border = Rectangle.NO_BORDER
            ' The chart is sized to fill one page. For example, a 595 by 842 point page with
            ' 36-point margins gives a chart 515 wide and 842 - 36 - 36 - 10 = 760 high.
            objChart.Width = pdftable.TotalWidth
            objChart.Height = pdfDoc.PageSize.Height - pdfDoc.BottomMargin - pdfDoc.TopMargin - 10

            Dim chartStream As New System.IO.MemoryStream()
            ' The chart is rendered to PNG in memory and handed to iTextSharp, with no temporary
            ' file.
            objChart.SaveImage(chartStream, DataVisualization.Charting.ChartImageFormat.Png)
            Dim image As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(chartStream.GetBuffer())
            image.ScalePercent(100.0F)
            pdftable.AddCell(image)


            pdfDoc.Add(pdftable)
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Information)
            pdfDoc.NewPage()
        End Try
    End Sub

    ''' <summary>
    ''' Lays out a six-column block: label, colon and value for the review side, then the same three
    ''' for the approval side. The relative widths widen the label columns for strITH_1_0_1, where
    ''' the labels read "Checked" instead of "Verified".
    ''' </summary>
    Private Sub BatchReviewApproveStatus(intBatchIndex As Integer)

        If strApplicationCode = strITH_1_0_1 Then
            pdftable = New PdfPTable(New Single() {18, 2, 36, 21, 2, 37})
        Else
            pdftable = New PdfPTable(New Single() {12, 2, 36, 15, 2, 37})
        End If

        pdftable.TotalWidth = (pdfDoc.PageSize.Width - 80)
        pdftable.WidthPercentage = 90
        pdftable.HorizontalAlignment = Element.ALIGN_CENTER
        pdftable.LockedWidth = True
        pdftable.DefaultCell.Border = 30
        pdftable.DefaultCell.Padding = 4
        pdftable.SpacingBefore = 20
        ' A blank cell that spans every column with only a top border draws the separator line
        ' above the block. An empty borderless row follows it as spacing.
        pdftable.AddCell(New PdfPCell(New Phrase(Chr(32), HeaderCellFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = PdfPCell.TOP_BORDER, .Colspan = pdftable.NumberOfColumns})

        pdftable.AddCell(New PdfPCell(SetCellText("", "L", HeaderCellFont, Nothing, 0, pdftable.NumberOfColumns, Rectangle.NO_BORDER)) With {.Padding = 4})
        'Header
        strReviewApprovedBy = MyBatchDataTable.Rows(intBatchIndex).Item("ReviewBy").ToString
        If strApplicationCode = strITH_1_0_1 Then
            pdftable.AddCell(SetCellText("Checked By ", "L", HeaderCellFont, Nothing, 0, 0, Rectangle.NO_BORDER))
        Else
            pdftable.AddCell(SetCellText("Verified By ", "L", HeaderCellFont, Nothing, 0, 0, Rectangle.NO_BORDER))
        End If


        pdftable.AddCell(SetCellText(":", "L", HeaderCellFont, Nothing, 0, 0, Rectangle.NO_BORDER))
        ' A value stored as "name|extra" is printed as "name (extra)", for example "USER1|QA"
        ' becomes "USER1 (QA)". Only the first two parts are used.
        If strReviewApprovedBy.Contains("|") Then
            pdftable.AddCell(New PdfPCell(SetCellText(strReviewApprovedBy.Split("|")(0) & " (" & strReviewApprovedBy.Split("|")(1) & ")", "L", HeaderCellFont, Nothing, 0, 0, Rectangle.BOTTOM_BORDER)) With {.PaddingBottom = 4})
        Else
            pdftable.AddCell(New PdfPCell(SetCellText(strReviewApprovedBy & "", "L", HeaderCellFont, Nothing, 0, 0, Rectangle.BOTTOM_BORDER)) With {.PaddingBottom = 4})
        End If

        ' strReviewApprovedBy is reused for the approver after the reviewer's cell has been added.
        strReviewApprovedBy = MyBatchDataTable.Rows(intBatchIndex).Item("ApproveBy").ToString
        pdftable.AddCell(SetCellText("  Approved By", "L", HeaderCellFont, Nothing, 0, 0, Rectangle.NO_BORDER))
        pdftable.AddCell(SetCellText(":", "L", HeaderCellFont, Nothing, 0, 0, Rectangle.NO_BORDER))
        If strReviewApprovedBy.Contains("|") Then
            pdftable.AddCell(New PdfPCell(SetCellText(strReviewApprovedBy.Split("|")(0) & " (" & strReviewApprovedBy.Split("|")(1) & ")", "L", HeaderCellFont, Nothing, 0, 0, Rectangle.BOTTOM_BORDER)) With {.PaddingBottom = 4})
        Else
            pdftable.AddCell(New PdfPCell(SetCellText(strReviewApprovedBy & "", "L", HeaderCellFont, Nothing, 0, 0, Rectangle.BOTTOM_BORDER)) With {.PaddingBottom = 4})
        End If
        If strApplicationCode = strITH_1_0_1 Then
            pdftable.AddCell(SetCellText("Checked On ", "L", HeaderCellFont, Nothing, 0, 0, Rectangle.NO_BORDER))
        Else
            pdftable.AddCell(SetCellText("Verified On ", "L", HeaderCellFont, Nothing, 0, 0, Rectangle.NO_BORDER))
        End If

        pdftable.AddCell(SetCellText(":", "L", HeaderCellFont, Nothing, 0, 0, Rectangle.NO_BORDER))
        ' Appending "" turns a DBNull date into an empty string, so the empty check skips
        ' formatting and the cell stays blank.
        strTempString = MyBatchDataTable.Rows(intBatchIndex).Item("ReviewDateTime") & ""
        If strTempString <> String.Empty Then strTempString = FormatDateTime(strTempString, MyApplicationSetupDataTable.Rows(0).Item("LogDateTimeFormat").ToString, "DTT", 0)
        pdftable.AddCell(New PdfPCell(SetCellText(strTempString, "L", HeaderCellFont, Nothing, 0, 0, Rectangle.BOTTOM_BORDER)) With {.PaddingBottom = 4})
        pdftable.AddCell(SetCellText("  Approved On ", "l", HeaderCellFont, Nothing, 0, 0, Rectangle.NO_BORDER))
        pdftable.AddCell(SetCellText(":", "L", HeaderCellFont, Nothing, 0, 0, Rectangle.NO_BORDER))
        strTempString = MyBatchDataTable.Rows(intBatchIndex).Item("ApproveDateTime") & ""
        If strTempString <> String.Empty Then strTempString = FormatDateTime(strTempString, MyApplicationSetupDataTable.Rows(0).Item("LogDateTimeFormat").ToString, "DTT", 0)
        pdftable.AddCell(New PdfPCell(SetCellText(strTempString, "L", HeaderCellFont, Nothing, 0, 0, Rectangle.BOTTOM_BORDER)) With {.PaddingBottom = 4})

        ' The reviewer's comments go in the left half of the last row.
        pdftable.AddCell(SetCellText("Comments ", "L", HeaderCellFont, Nothing, 0, 0, Rectangle.NO_BORDER))
        pdftable.AddCell(SetCellText(":", "L", HeaderCellFont, Nothing, 0, 0, Rectangle.NO_BORDER))
        pdftable.AddCell(New PdfPCell(SetCellText(MyBatchDataTable.Rows(intBatchIndex).Item("ReviewComments") & "", "L", HeaderCellFont, Nothing, 0, 0, Rectangle.BOTTOM_BORDER)) With {.PaddingBottom = 4})


        ' The approver's comments fill the right half of the last row; the leading spaces line
        ' this label up with the other approval labels.
        pdftable.AddCell(SetCellText("  Comments: ", "L", HeaderCellFont, Nothing, 0, 0, Rectangle.NO_BORDER))
        pdftable.AddCell(SetCellText(":", "L", HeaderCellFont, Nothing, 0, 0, Rectangle.NO_BORDER))
        pdftable.AddCell(New PdfPCell(SetCellText(MyBatchDataTable.Rows(intBatchIndex).Item("ApproveComments") & "", "L", HeaderCellFont, Nothing, 0, 0, Rectangle.BOTTOM_BORDER)) With {.PaddingBottom = 4})


        If Not pdftable Is Nothing Then pdfDoc.Add(pdftable)

    End Sub

    ''' <summary>
    ''' Numeric text is never an event. The event names match those left out by the chart filter,
    ''' and "F0 VALUE" matches as a substring, so text such as "F0 VALUE 12.5" also counts. Any
    ''' other text returns False.
    ''' </summary>
    Private Function IsEvent(strText As String) As Boolean
        Dim blnEvent As Boolean = False
        If IsNumeric(strText) Then
            blnEvent = False
        ElseIf strText = "PROCESS START" OrElse strText = "AIR VALVE OPEN" OrElse strText = "AIR VALVE CLOSE" OrElse strText = "STERILISATION START" OrElse strText = "STERILISATION END" _
            OrElse strText.Contains("F0 VALUE") OrElse strText = "CYCLE ABORTED" Then
            blnEvent = True
        End If
        Return blnEvent
    End Function

    ''' <summary>
    ''' The table has seven columns and iTextSharp wraps the added cells into rows. Sr. No, From and
    ''' To are given a row span of 2, so each data row needs the remaining columns to yield eight
    ''' cells over two lines: a LogDateTime column gives two cells (type and time) and every other
    ''' column gives one.
    ''' </summary>
    Private Sub ReviewApproveLog()



        pdftable = New PdfPTable(7)
        pdftable.TotalWidth = (pdfDoc.PageSize.Width - 80)
        pdftable.WidthPercentage = 90
        pdftable.HorizontalAlignment = Element.ALIGN_CENTER
        pdftable.LockedWidth = True
        pdftable.DefaultCell.Border = Rectangle.NO_BORDER

        strProgress = "PROCESSING COLUMNS WIDTHS"
        Try
            Dim headerwidthsLog() As Single = New Single(6) {}


            ' The fractions add up to 1.00 of the usable width. For a 595-point page, 515 × 0.06
            ' gives about 30.9 points for Sr. No.
            headerwidthsLog(0) = CType((pdfDoc.PageSize.Width - 80.0) * 0.06, Single)
            headerwidthsLog(1) = CType((pdfDoc.PageSize.Width - 80.0) * 0.17, Single)
            headerwidthsLog(2) = CType((pdfDoc.PageSize.Width - 80.0) * 0.17, Single)
            headerwidthsLog(3) = CType((pdfDoc.PageSize.Width - 80.0) * 0.1, Single)
            headerwidthsLog(4) = CType((pdfDoc.PageSize.Width - 80.0) * 0.2, Single)
            headerwidthsLog(5) = CType((pdfDoc.PageSize.Width - 80.0) * 0.12, Single)
            headerwidthsLog(6) = CType((pdfDoc.PageSize.Width - 80.0) * 0.18, Single)
            ' SetWidths throws if the count does not match the seven columns. The error is
            ' recorded and the method returns without adding the table.
            pdftable.SetWidths(headerwidthsLog)
        Catch ex As Exception
            strReportError = "SETTING COLUMN WIDTHS" & vbCrLf & vbCrLf & ex.Message
            Exit Sub
        End Try

        lngProgress = 0
        'Header
        intRowSpan = 0
        intColSpan = 0


        'Column Header
        strProgress = "PROCESSING COLUMN HEADERS"

        ' The header background converts the System.Drawing BgBackColor into an iTextSharp
        ' BaseColor.
        pdftable.AddCell(SetCellText("Sr. No", "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))

        pdftable.AddCell(SetCellText("From Date Time", "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("To Date Time", "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))

        pdftable.AddCell(SetCellText("Log Type", "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("Date Time", "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("Login Name", "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("Comments", "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))

        strProgress = "PROCESSING DATA"
        lngProgress = 0
        For i = 0 To MyReviewApproveDataTable.Rows.Count - 1
            Try
                ' Progress is reported once per log row on the background worker.
                UpdateProgressBar(i, MyReviewApproveDataTable.Rows.Count, objBackgroundWorker)

                'Serial Number
                pdftable.AddCell(SetCellText(i + 1, "C", ContentFont, Nothing, 2, 0, Rectangle.BOX))
                'from DateTime

                strData = FormatDateTime(MyReviewApproveDataTable.Rows(i).Item("FromDateTime"), MyApplicationSetupDataTable.Rows(0).Item("LogDateTimeFormat"), "DTT", 0)
                strAlign = "C"
                pdftable.AddCell(SetCellText(strData, strAlign, ContentFont, Nothing, 2, 0, Rectangle.BOX))

                'To DateTime
                strData = FormatDateTime(MyReviewApproveDataTable.Rows(i).Item("ToDateTime"), MyApplicationSetupDataTable.Rows(0).Item("LogDateTimeFormat"), "DTT", 0)
                strAlign = "C"
                pdftable.AddCell(SetCellText(strData, strAlign, ContentFont, Nothing, 2, 0, Rectangle.BOX))

                'Process Batch Information
                For intColumnCount As Integer = 2 To MyReviewApproveDataTable.Columns.Count - 1
                    Try
                        ' A LogDateTime column gives a type cell and a time cell, with "_A" in the
                        ' name meaning Approve and anything else Review.
                        If MyReviewApproveDataTable.Columns(intColumnCount).ColumnName.Contains("LogDateTime") Then
                            If MyReviewApproveDataTable.Columns(intColumnCount).ColumnName.Contains("_A") Then
                                strAlign = "C"
                                pdftable.AddCell(SetCellText("Approve", strAlign, ContentFont, Nothing, 0, 0, Rectangle.BOX))
                            Else
                                strAlign = "C"
                                pdftable.AddCell(SetCellText("Review", strAlign, ContentFont, Nothing, 0, 0, Rectangle.BOX))
                            End If

                            ' The DBNull test comes first because AndAlso short-circuits, so
                            ' DBNull is never compared with a string.
                            If Not IsDBNull(MyReviewApproveDataTable.Rows(i).Item(intColumnCount)) AndAlso MyReviewApproveDataTable.Rows(i).Item(intColumnCount) <> String.Empty Then
                                ' Log timestamps use AuditDateTimeFormat, while From and To use
                                ' LogDateTimeFormat.
                                strData = FormatDateTime(MyReviewApproveDataTable.Rows(i).Item(intColumnCount), MyApplicationSetupDataTable.Rows(0).Item("AuditDateTimeFormat"), "DTT", 0)
                            Else
                                strData = String.Empty
                            End If

                            strAlign = "C"
                            pdftable.AddCell(SetCellText(strData, strAlign, ContentFont, Nothing, 0, 0, Rectangle.BOX))
                        Else
                            If Not IsDBNull(MyReviewApproveDataTable.Rows(i).Item(intColumnCount)) AndAlso MyReviewApproveDataTable.Rows(i).Item(intColumnCount) <> String.Empty Then
                                strData = MyReviewApproveDataTable.Rows(i).Item(intColumnCount)
                            Else
                                strData = String.Empty
                            End If

                            ' Free-text columns such as login and comments are left-aligned, while
                            ' dates and types are centred.
                            strAlign = "L"

                            pdftable.AddCell(SetCellText(strData, strAlign, ContentFont, Nothing, 0, 0, Rectangle.BOX))
                        End If

                    Catch ex As Exception
                        ' A failed cell only records the message, which replaces any earlier one,
                        ' and the loop moves on to the next column.
                        strReportError = "CREATING LOG TABLE FOR LOOP" & vbCrLf & vbCrLf & ex.Message
                    End Try

                Next
            Catch ex As Exception
                strReportError = "CREATING LOG TABLE" & vbCrLf & vbCrLf & ex.Message
            End Try
        Next
        ' Adding a large table to the document can take a while, so the progress text changes
        ' before pdfDoc.Add and progress is set to 100 once it returns.
        strProgress = "BINDING DATA. PLEASE WAIT WILL TAKE TIME...."
        UpdateProgressBar(-1, 100, objBackgroundWorker)
        If Not pdftable Is Nothing Then pdfDoc.Add(pdftable)
        UpdateProgressBar(100, 100, objBackgroundWorker)
    End Sub
End Class
