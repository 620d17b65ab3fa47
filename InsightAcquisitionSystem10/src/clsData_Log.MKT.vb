' Builds the body of a temperature PDF report with iTextSharp. Two table builders render each row
' of MyDataTable as a bordered grid with a serial number, start and end dates and three columns
' per channel, then append MKT, average and deviation rows computed from the Avg columns. MKT
' labels channels by their suffix. Selnenor_MKT looks the names up in the equipment parameter
' records, repeats its two header rows on every page and shows numbers to one decimal. Both
' builders rely on shared fields (pdfDoc, MyDataTable, fonts, progress and error strings) being
' set before the call, and they build each cell through SetCellText. The chart routine plots
' series named from the MyTempMinMaxDataTable columns, renders the chart to PNG and adds it to
' pdfDoc in a one-cell table.
Imports System.IO
Imports System.Data.SqlClient
Imports iTextSharp.text.xml
Imports System.ComponentModel


Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Windows.Forms.DataVisualization

Partial Public Class clsData_Log

#Region "Creating Body of PDF"

    ''' <summary>
    ''' Expects MyDataTable to hold two date columns followed by groups of three columns per
    ''' channel, with the Min column first in each group. The table gets one extra leading column
    ''' for the serial number, so 11 data columns give 3 channels and a 12-column table.
    ''' </summary>
    Private Sub MKT()
        'Create table with number of columns. 
        'Check whether date time should be printed seperatly or  to be repeated for each sensor
        pdftable = New PdfPTable(MyDataTable.Columns.Count + 1)
        ' With LockedWidth set, this total width is the one used, so the table spans the page
        ' width less 80 points and WidthPercentage has no effect.
        pdftable.TotalWidth = pdfDoc.PageSize.Width - 80
        pdftable.WidthPercentage = 90
        pdftable.HorizontalAlignment = Element.ALIGN_CENTER
        pdftable.LockedWidth = True
        pdftable.DefaultCell.Border = Rectangle.BOX
        strProgress = "PROCESSING COLUMNS WIDTHS"
        Try
            ' One entry per table column, Columns.Count + 1 in all. SetWidths treats them as
            ' relative widths: 4% for the serial number, 9% for each date, and 78% shared by the
            ' Count - 2 channel columns, e.g. 13% each for 6 channel columns.
            Dim cellwidths(MyDataTable.Columns.Count) As Single
            cellwidths(0) = (pdfDoc.PageSize.Width - 80) * (0.04)
            cellwidths(1) = (pdfDoc.PageSize.Width - 80) * (0.09)
            cellwidths(2) = (pdfDoc.PageSize.Width - 80) * (0.09)
            For g = 3 To MyDataTable.Columns.Count
                cellwidths(g) = (pdfDoc.PageSize.Width - 80) * (0.78 / (MyDataTable.Columns.Count - 2))
            Next
            pdftable.SetWidths(cellwidths)
        Catch ex As Exception
            ' Exit Sub skips the pdfDoc.Add at the end, so a width failure leaves the table out of
            ' the document entirely.
            strReportError = "MIN MAX SETTING COLUMN WIDTHS" & vbNewLine & vbNewLine & ex.Message
            Exit Sub
        End Try

        lngProgress = 0
        intRowSpan = 0
        intColSpan = 0

        ' The title row spans every table column; a row span of 0 leaves the cell one row high.
        pdftable.AddCell(SetCellText("Temperature ( º C )", "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), 0, MyDataTable.Columns.Count + 1, Rectangle.BOX))
        ' A row span of 2 lets Sr. No. and the two date cells cover both the channel-name row and
        ' the sub-header row below it.
        pdftable.AddCell(SetCellText("Sr. No.", "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), 2, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("Start Date", "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), 2, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("End Date", "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), 2, intColSpan, Rectangle.BOX))


        ' Channel-name row: one cell per Min column, spanning that channel's three value columns,
        ' with Min removed from the name, e.g. a column named 1Min gives CH1.
        For C = 2 To MyDataTable.Columns.Count - 1
            If MyDataTable.Columns(C).ColumnName.Contains("Min") Then
                strTempString = MyDataTable.Columns(C).ColumnName.Replace("Min", String.Empty)
                pdftable.AddCell(SetCellText("CH" & strTempString, "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), 0, 3, Rectangle.BOX))
            End If
        Next

        ' Sub-header row: strTempString carries the suffix of the latest Min column, and removing
        ' it from each name in the group leaves only Min, Max or Avg. This holds only while each
        ' group's Min column comes first.
        For C = 2 To MyDataTable.Columns.Count - 1
            If MyDataTable.Columns(C).ColumnName.Contains("Min") Then
                strTempString = MyDataTable.Columns(C).ColumnName.Replace("Min", String.Empty)
            End If
            pdftable.AddCell(SetCellText(MyDataTable.Columns(C).ColumnName.Replace(strTempString, String.Empty), "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
        Next

        strProgress = "PROCESSING DATA"
        ' Channel count minus one, used as the upper bound of the per-channel arrays: 11 columns
        ' give (11 - 2) / 3 - 1 = 2, so indexes 0 to 2.
        intTotalCols = ((MyDataTable.Columns.Count - 2) / 3) - 1
        Dim STD(intTotalCols) As Double
        Dim MKTSum(intTotalCols) As Double
        Dim AverageFSum(intTotalCols) As Double
        Dim AverageDataArray(intTotalCols) As Double
        Dim MKTArray(intTotalCols) As Double
        lngProgress = 0
        j = 0
        For i = 0 To MyDataTable.Rows.Count - 1
            Try
                UpdateProgressBar(i, MyDataTable.Rows.Count, objBackgroundWorker)
                pdftable.AddCell(SetCellText(i + 1, "C", ContentFont, Nothing, 0, 0, Rectangle.BOX))
                j = 0
                ' Every data column, the two dates included, becomes one cell after the serial
                ' number, so each row fills the table exactly.
                For C = 0 To MyDataTable.Columns.Count - 1
                    Try
                        If IsDBNull(MyDataTable.Rows(i)(C)) = False AndAlso MyDataTable.Rows(i)(C) <> String.Empty Then
                            strData = MyDataTable.Rows(i)(C)
                        Else
                            strData = String.Empty
                        End If

                        strAlign = "C"

                        ' Both branches build the same font, two points smaller than ContentFont,
                        ' so the channel count does not change the data text size.
                        If intTotalCols > 4 Then
                            TempFont = New iTextSharp.text.Font(ContentFont.BaseFont, ContentFont.Size - 2, iTextSharp.text.Font.NORMAL)
                        Else
                            TempFont = New iTextSharp.text.Font(ContentFont.BaseFont, ContentFont.Size - 2, iTextSharp.text.Font.NORMAL)
                        End If

                        pdftable.AddCell(SetCellText(strData, strAlign, TempFont, Nothing, 0, 0, Rectangle.BOX))

                        ' j is the channel index in order of appearance and starts again at 0 on
                        ' each row. The sum collects exp(-10000 / T), with T in kelvin. At 25 °C, T
                        ' = 298.15 and the term is exp(-33.54), about 2.7E-15. An empty Avg cell
                        ' counts as 0 in both sums.
                        If MyDataTable.Columns(C).ColumnName.Contains("Avg") Then
                            ' Val reads the leading number of the text and yields 0 when there is
                            ' none, so non-numeric text is also treated as 0 °C.
                            Dim AT As Double = Val(MyDataTable.Rows(i)(C).ToString) + 273.15
                            AT = -10000 / AT
                            MKTSum(j) = MKTSum(j) + Math.Exp(AT)
                            AverageFSum(j) = AverageFSum(j) + Val(MyDataTable.Rows(i)(C).ToString)
                            j = j + 1
                        End If
                    Catch ex As Exception
                        ' The error is stored and the loop goes on with the next column, so only
                        ' the last message survives in strReportError.
                        strReportError = "CREATING LOG TABLE FOR LOOP" & vbNewLine & vbNewLine & ex.Message
                    End Try
                Next
            Catch ex As Exception
                strReportError = "CREATING LOG TABLE" & vbNewLine & vbNewLine & ex.Message
            End Try
        Next

        ' The three summary rows must run in this order, because the deviation row reads MKTArray
        ' and AverageDataArray filled by the first two passes.
        i = 1

        Do
            If i = 1 Then
                strData = "MKT ( º C )"
            ElseIf i = 2 Then
                strData = "Avg Temp ( º C )"
            ElseIf i = 3 Then
                strData = "Deviation Temp ( º C ) "
            End If

            ' The label spans three columns to match Sr. No. and the two dates, so each summary
            ' row has 3 + 3 × channels cells and fills the table width.
            pdftable.AddCell(SetCellText(strData, "R", HeaderCellFont, Nothing, 0, 3))
            ' Worked example: one channel with readings of 20 and 30 °C gives terms exp(-34.112)
            ' and exp(-32.987). The -ln of their mean is 33.399, so MKT = 10000 / 33.399 - 273.15
            ' = 26.26 °C, against an average of 25.00 and a deviation of 1.26.
            For v = 0 To ((MyDataTable.Columns.Count - 2) / 3) - 1
                Dim AverageDeviation As Double
                If i = 1 Then
                    ' Only channels with summed terms get an MKT. A channel without rows is
                    ' skipped.
                    If MKTSum(v) > 0 Then
                        ' This inverts the sum. The -ln of the mean term gives 10000 / T, so 10000
                        ' divided by it is back in kelvin. Readings fixed at 25 °C give a mean
                        ' term of 2.7E-15, a -ln of 33.54 and 298.15 K.
                        MKTSum(v) = -Math.Log(MKTSum(v) / MyDataTable.Rows.Count)
                        MKTArray(v) = 10000 / MKTSum(v)
                    Else
                        MKTSum(v) = 0
                    End If

                    ' A skipped channel keeps MKTArray at its default 0, so its cell prints
                    ' -273.15.
                    MKTArray(v) = MKTArray(v) - 273.15
                    pdftable.AddCell(SetCellText(MKTArray(v).ToString("N2"), "R", HeaderCellFont, Nothing, 0, 3, Rectangle.BOX))
                ElseIf i = 2 Then
                    ' Divides by every row, including rows whose Avg cell was blank. With no rows
                    ' at all, the Double division 0 / 0 gives NaN.
                    AverageDataArray(v) = AverageFSum(v) / MyDataTable.Rows.Count
                    pdftable.AddCell(SetCellText(AverageDataArray(v).ToString("N2"), "R", HeaderCellFont, Nothing, 0, 3, Rectangle.BOX))
                ElseIf i = 3 Then
                    ' MKTArray has already had 273.15 subtracted, so both values are in °C and the
                    ' deviation is MKT minus the plain average.
                    AverageDeviation = MKTArray(v) - AverageDataArray(v)
                    pdftable.AddCell(SetCellText(AverageDeviation.ToString("N2"), "R", HeaderCellFont, Nothing, 0, 3, Rectangle.BOX))

                End If
            Next
            i = i + 1
        Loop Until i > 3

        strProgress = "BINDING DATA. PLEASE WAIT WILL TAKE TIME...."

        'Update status bar to between 0 and 100, the at starting of execution to 0
        UpdateProgressBar(-1, 100, objBackgroundWorker)

        If Not pdftable Is Nothing Then
            ' The table is written into the document only here, after all data and summary rows
            ' have been added to it.
            pdfDoc.Add(pdftable)
        End If

        UpdateProgressBar(100, 100, objBackgroundWorker)
    End Sub

    ''' <summary>
    ''' Builds the same table as MKT, but without the title row. It labels channel groups from the
    ''' equipment's parameter records and shows numeric cells to one decimal.
    ''' </summary>
    Private Sub Selnenor_MKT()
        'Get parameter Master Data table
        MyGraphParameterDataTable = GetDataTable("Select * from Equipments_Parameter WHERE EquipmentId=" & Val(strEquipmentId), strConfigDBName)

        pdftable = New PdfPTable(MyDataTable.Columns.Count + 1)
        pdftable.TotalWidth = pdfDoc.PageSize.Width - 80
        pdftable.WidthPercentage = 90
        pdftable.HorizontalAlignment = Element.ALIGN_CENTER
        pdftable.LockedWidth = True
        pdftable.DefaultCell.Border = Rectangle.BOX
        ' The first two rows, channel names and Min/Max/Avg sub-headers, repeat at the top of each
        ' page the table breaks onto.
        pdftable.HeaderRows = 2
        strProgress = "PROCESSING COLUMNS WIDTHS"
        Try
            ' Relative widths of 5%, 10%, 10% and a shared 70% sum to 95%. SetWidths scales them
            ' to the locked total width, so only their proportions matter.
            Dim cellwidths(MyDataTable.Columns.Count) As Single
            cellwidths(0) = (pdfDoc.PageSize.Width - 80) * (0.05)
            cellwidths(1) = (pdfDoc.PageSize.Width - 80) * (0.1)
            cellwidths(2) = (pdfDoc.PageSize.Width - 80) * (0.1)
            For g = 3 To MyDataTable.Columns.Count
                cellwidths(g) = (pdfDoc.PageSize.Width - 80) * (0.7 / (MyDataTable.Columns.Count - 2))
            Next
            pdftable.SetWidths(cellwidths)
        Catch ex As Exception
            strReportError = "MIN MAX SETTING COLUMN WIDTHS" & vbNewLine & vbNewLine & ex.Message
            Exit Sub
        End Try

        lngProgress = 0
        intRowSpan = 0
        intColSpan = 0
        pdftable.AddCell(SetCellText("Sr. No.", "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), 2, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("Start Date", "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), 2, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("End Date", "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), 2, intColSpan, Rectangle.BOX))

        For C = 2 To MyDataTable.Columns.Count - 1
            If MyDataTable.Columns(C).ColumnName.Contains("Min") Then
                Dim dt As DataTable
                Try
                    ' Looks for the parameter whose code is T plus the channel suffix.
                    ' CopyToDataTable throws when no row matches, and the catch then falls back to
                    ' the bare suffix, without the CH prefix MKT adds.
                    dt = MyGraphParameterDataTable.Select("ParameterCode = 'T" & MyDataTable.Columns(C).ColumnName.Replace("Min", String.Empty) & "'").CopyToDataTable()
                    strTempString = dt.Rows(0).Item("ParameterName").ToString()
                Catch ex As Exception
                    strTempString = MyDataTable.Columns(C).ColumnName.Replace("Min", String.Empty)
                End Try
                pdftable.AddCell(SetCellText(strTempString, "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), 0, 3, Rectangle.BOX))
            End If
        Next

        For C = 2 To MyDataTable.Columns.Count - 1
            If MyDataTable.Columns(C).ColumnName.Contains("Min") Then
                strTempString = MyDataTable.Columns(C).ColumnName.Replace("Min", String.Empty)
            End If
            pdftable.AddCell(SetCellText(MyDataTable.Columns(C).ColumnName.Replace(strTempString, String.Empty), "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
        Next

        strProgress = "PROCESSING DATA"
        intTotalCols = ((MyDataTable.Columns.Count - 2) / 3) - 1
        Dim STD(intTotalCols) As Double
        Dim MKTSum(intTotalCols) As Double
        Dim AverageFSum(intTotalCols) As Double
        Dim AverageDataArray(intTotalCols) As Double
        Dim MKTArray(intTotalCols) As Double
        lngProgress = 0
        j = 0
        For i = 0 To MyDataTable.Rows.Count - 1
            Try
                UpdateProgressBar(i, MyDataTable.Rows.Count, objBackgroundWorker)
                pdftable.AddCell(SetCellText(i + 1, "C", ContentFont, Nothing, 0, 0, Rectangle.BOX))
                j = 0
                For C = 0 To MyDataTable.Columns.Count - 1
                    Try
                        ' The date test runs first, so text that parses as a date is kept
                        ' verbatim. Other numbers are rounded to one decimal (23.46 shows as
                        ' 23.5), while the sums below still use the unrounded cell text.
                        If IsDBNull(MyDataTable.Rows(i)(C)) = False AndAlso MyDataTable.Rows(i)(C).ToString() <> String.Empty Then
                            If IsDate(MyDataTable.Rows(i)(C).ToString()) = True Then
                                strData = MyDataTable.Rows(i)(C).ToString()
                            ElseIf IsNumeric(MyDataTable.Rows(i)(C).ToString()) = True Then
                                strData = CDbl(MyDataTable.Rows(i)(C).ToString()).ToString("N1")
                            Else
                                strData = MyDataTable.Rows(i)(C).ToString()
                            End If

                        Else
                            strData = String.Empty
                        End If

                        strAlign = "C"

                        If intTotalCols > 4 Then
                            TempFont = New iTextSharp.text.Font(ContentFont.BaseFont, ContentFont.Size - 2, iTextSharp.text.Font.NORMAL)
                        Else
                            TempFont = New iTextSharp.text.Font(ContentFont.BaseFont, ContentFont.Size - 2, iTextSharp.text.Font.NORMAL)
                        End If

                        pdftable.AddCell(SetCellText(strData, strAlign, TempFont, Nothing, 0, 0, Rectangle.BOX))

                        ' Same accumulation as in MKT: one exp(-10000 / T) term and one raw value
                        ' per Avg column, with j counting channels along the row.
                        If MyDataTable.Columns(C).ColumnName.Contains("Avg") Then
                            Dim AT As Double = Val(MyDataTable.Rows(i)(C).ToString) + 273.15
                            AT = -10000 / AT
                            MKTSum(j) = MKTSum(j) + Math.Exp(AT)
                            AverageFSum(j) = AverageFSum(j) + Val(MyDataTable.Rows(i)(C).ToString)
                            j = j + 1
                        End If
                    Catch ex As Exception
                        strReportError = "CREATING LOG TABLE FOR LOOP" & vbNewLine & vbNewLine & ex.Message
                    End Try
                Next
            Catch ex As Exception
                strReportError = "CREATING LOG TABLE" & vbNewLine & vbNewLine & ex.Message
            End Try
        Next

        i = 1

        Do
            If i = 1 Then
                strData = "MKT ( º C )"
            ElseIf i = 2 Then
                strData = "Avg Temp ( º C )"
            ElseIf i = 3 Then
                strData = "Deviation Temp ( º C ) "
            End If

            pdftable.AddCell(SetCellText(strData, "R", HeaderCellFont, Nothing, 0, 3))
            For v = 0 To ((MyDataTable.Columns.Count - 2) / 3) - 1
                Dim AverageDeviation As Double
                If i = 1 Then
                    ' Math.Log does not throw on a zero sum. It returns negative infinity, 10000
                    ' divided by positive infinity is 0, and the cell prints -273.15.
                    Try
                        If IsNumeric(AverageFSum(v)) = True Then
                            MKTSum(v) = -Math.Log(MKTSum(v) / MyDataTable.Rows.Count)
                            MKTArray(v) = 10000 / MKTSum(v)
                        Else
                            MKTSum(v) = 0
                        End If
                    Catch ex As Exception
                        MKTSum(v) = 0
                    End Try


                    MKTArray(v) = MKTArray(v) - 273.15
                    pdftable.AddCell(SetCellText(MKTArray(v).ToString("N2"), "R", HeaderCellFont, Nothing, 0, 3, Rectangle.BOX))
                ElseIf i = 2 Then
                    AverageDataArray(v) = AverageFSum(v) / MyDataTable.Rows.Count
                    pdftable.AddCell(SetCellText(AverageDataArray(v).ToString("N2"), "R", HeaderCellFont, Nothing, 0, 3, Rectangle.BOX))
                ElseIf i = 3 Then
                    AverageDeviation = MKTArray(v) - AverageDataArray(v)
                    pdftable.AddCell(SetCellText(AverageDeviation.ToString("N2"), "R", HeaderCellFont, Nothing, 0, 3, Rectangle.BOX))

                End If
            Next
            i = i + 1
        Loop Until i > 3

        strProgress = "BINDING DATA. PLEASE WAIT WILL TAKE TIME...."

        'Update status bar to between 0 and 100, the at starting of execution to 0
        UpdateProgressBar(-1, 100, objBackgroundWorker)

        'Printing table to the pdf
        If Not pdftable Is Nothing Then
            pdfDoc.Add(pdftable)
        End If

        UpdateProgressBar(100, 100, objBackgroundWorker)
    End Sub

    ''' <summary>
    ''' Returns MyDataTable when its TableName equals the given name wrapped in square brackets,
    ''' else Nothing. Because the check sits inside the row loop, a matching table with no rows also
    ''' returns Nothing.
    ''' </summary>
    Private Function GetDataDataTable(ByVal strTableName As String) As DataTable
        Dim dtResult As DataTable = Nothing
        For r = 0 To MyDataTable.Rows.Count - 1
            If MyDataTable.TableName = "[" & strTableName & "]" Then
                dtResult = MyDataTable
                Exit For
            End If
        Next
        Return dtResult
    End Function

    ''' <summary>
    ''' Builds one cell holding a paragraph in ftFont. The codes C, L and R set both paragraph and
    ''' cell alignment; any other code keeps the defaults. A span of 0 or 1 leaves the cell single,
    ''' and a Nothing background leaves it unfilled. pCell and pParagraph are class fields replaced
    ''' on every call.
    ''' </summary>
    Private Function SetCellText(ByVal strData As String, ByVal strAligment As String, ByVal ftFont As iTextSharp.text.Font, Optional ByVal BackgroundColor As iTextSharp.text.BaseColor = Nothing, Optional ByVal rowSpan As Integer = 0, Optional ByVal colSpan As Integer = 0, Optional ByVal CellBorder As Integer = Rectangle.BOX) As PdfPCell
        pCell = New PdfPCell
        pParagraph = New Paragraph
        ' A Nothing string becomes empty text, so the cell always gets a phrase. Callers also pass
        ' integers such as i + 1, which are converted to String on the way in.
        pParagraph.Add(New Phrase(If(strData, ""), ftFont))

        If strAligment = "C" Then
            pParagraph.Alignment = Element.ALIGN_CENTER
        ElseIf strAligment = "L" Then
            pParagraph.Alignment = Element.ALIGN_LEFT
        ElseIf strAligment = "R" Then
            pParagraph.Alignment = Element.ALIGN_RIGHT
        End If

        pCell = New PdfPCell

        If strAligment = "C" Then
            pCell.HorizontalAlignment = Element.ALIGN_CENTER
        ElseIf strAligment = "L" Then
            pCell.HorizontalAlignment = Element.ALIGN_LEFT
        ElseIf strAligment = "R" Then
            pCell.HorizontalAlignment = Element.ALIGN_RIGHT
        End If
        pCell.VerticalAlignment = Element.ALIGN_MIDDLE


        If colSpan > 1 Then pCell.Colspan = colSpan
        If rowSpan > 1 Then pCell.Rowspan = rowSpan
        If Not BackgroundColor Is Nothing Then pCell.BackgroundColor = BackgroundColor

        pCell.Border = CellBorder

        ' AddElement puts the cell in composite mode, where iTextSharp aligns the text by the
        ' paragraph's own alignment rather than the cell's HorizontalAlignment.
        pCell.AddElement(pParagraph)

        Return pCell
    End Function


    'ELEMENT: CHART

    Private Sub SelnenorGenerateChart(ByVal strGraphParaType As String, ByVal strSensorArray() As String)
        ' Rebuilds strSensorArray from MyTempMinMaxDataTable and ignores the array passed in. The
        ' table is read as triples whose first column is the Min column, so 6 columns give sensors
        ' from columns 0 and 3.
        j = 0
        strSensorArray = New String(MyTempMinMaxDataTable.Columns.Count / 3 - 1) {}

        For i = 0 To MyTempMinMaxDataTable.Columns.Count / 3 - 1
            strSensorArray(i) = MyTempMinMaxDataTable.Columns(j).ColumnName.Replace("Min", String.Empty)
            j = j + 3
        Next

        Dim intParameterChannelNumber As Integer = 2

        'SHOWING SENSOR VALUES CHART
        'Creating new object
        objChart = New System.Windows.Forms.DataVisualization.Charting.Chart

        'Adding Chart Area to Chart
        objChart.ChartAreas.Add(New System.Windows.Forms.DataVisualization.Charting.ChartArea("ChartArea_" & strGraphParaType))

        objChart.BorderlineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Solid
        objChart.Titles.Add(New System.Windows.Forms.DataVisualization.Charting.Title("Parameters"))

        'Adding series
        'Temperature Min Value
        For j = 0 To strSensorArray.Length - 1
            ' Sensor-value series take indexes 0 to n - 1.
            Call CreateChartSeries(j, strGraphParaType & strSensorArray(j), "SensorValue" & strSensorArray(j), "CH" & strSensorArray(j), strSensorArray(j))
        Next

        'Temperature Max Value
        For j = 0 To strSensorArray.Length - 1
            ' Set-value series take indexes n to 2n - 1, after the sensor series, so no two series
            ' share an index.
            Call CreateChartSeries(j + strSensorArray.Length, "TST" & strSensorArray(j), "SensorSetValue" & strSensorArray(j), "CH " & strSensorArray(j) & " SV", strSensorArray(0))
        Next

        ' The X label format is chosen from the first and last logged date-times.
        strDateTimeFormat = GetGraphXAxsisDateFromat(dtFirsDateTime, dtLastDateTime)


        objChart.Legends.Add(New System.Windows.Forms.DataVisualization.Charting.Legend("Legend_" & strGraphParaType))
        objChart.Legends(0).Docking = Docking.Top

        With objChart.ChartAreas(0)
            .AxisX.MajorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.NotSet
            .AxisY2.MajorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.NotSet

            .AxisX.LabelStyle.Format = strDateTimeFormat

            .AxisX.LabelStyle.Angle = -90
            .AxisX.IntervalType = DataVisualization.Charting.DateTimeIntervalType.Auto
            .AxisX.IntervalOffset = 0

            .AxisX.IsStartedFromZero = False

            ' Reads LogDateTimeFormat from the first row of the application setup table, so that
            ' table needs at least one row.
            .AxisX.Title = "Time  ( " & MyApplicationSetupDataTable.Rows(0).Item("LogDateTimeFormat") & ")"
            .AxisY.Title = "Channel Value"

            ' The secondary Y title appears only when strSecondaryAxsis is not empty.
            If strSecondaryAxsis <> String.Empty Then
                .AxisY2.Title = "Channel Value"
            Else
                .AxisY2.Title = String.Empty
            End If

            .AxisX.MajorGrid.LineWidth = 0
            .AxisY.MajorGrid.LineWidth = 0

        End With

        pdftable = New PdfPTable(1)
        pdftable.TotalWidth = pdfDoc.PageSize.Width - 80
        pdftable.WidthPercentage = 90
        pdftable.HorizontalAlignment = Element.ALIGN_CENTER
        pdftable.LockedWidth = True
        pdftable.DefaultCell.Border = Rectangle.BOX


        ' The chart matches the table width and the page height between margins, less 10 points,
        ' so the single cell fits on one page.
        objChart.Width = pdftable.TotalWidth
        objChart.Height = pdfDoc.PageSize.Height - pdfDoc.BottomMargin - pdfDoc.TopMargin - 10

        Dim myStream As New MemoryStream
        ' The chart is rendered to PNG in memory and read back by iTextSharp from the stream's
        ' buffer. ScalePercent(100) keeps the image at its native size.
        objChart.SaveImage(myStream, ChartImageFormat.Png)
        Dim img As Image = iTextSharp.text.Image.GetInstance(myStream.GetBuffer)
        img.ScalePercent(100.0!)
        pdftable.AddCell(img)

        ' The chart goes into the document at once, placed and centred like the data tables.
        pdfDoc.Add(pdftable)

    End Sub

#End Region

End Class
