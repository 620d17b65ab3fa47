' Draws line charts of logged temperature, humidity or pressure readings and places each one as a
' PNG image in a single bordered table cell added to the shared pdfDoc. GenerateChart and
' GenerateBatchChart each create a fresh chart in objChart and add one series per channel, plus
' set-value or limit series, through CreateChartSeries. They then format the time axis from the
' first and last timestamps that the index-0 series recorded. Series names, axis side and colour
' come from MyGraphParameterDataTable rows. X values come from column 0 of MyDataTable and Y
' values from a named column, with unparsable text plotted as 0.
Option Explicit On

Imports System.IO
Imports System.Data.SQLite
Imports System.Math

Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Drawing
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class clsData_Log

    ''' <summary>
    ''' Each entry in strSensorArray is a channel number as text, and it picks both the parameter
    ''' code (for example "T2") and the SensorValue column that the channel reads.
    ''' </summary>
    Private Sub GenerateChart(ByVal strGraphParaType As String, ByVal strSensorArray As String())
        objChart = New Chart
        objChart.ChartAreas.Add(New ChartArea("ChartArea_" & strGraphParaType))
        objChart.BorderlineDashStyle = ChartDashStyle.Solid

        ' create chart tilte
        If strGraphParaType = "T" Then
            objChart.Titles.Add(New Title("Temperature ( º C )"))
        ElseIf strGraphParaType = "H" Then
            objChart.Titles.Add(New Title("Humidity ( %RH )"))
        ElseIf strGraphParaType = "P" Then
            objChart.Titles.Add(New Title("Pressure ( mBar )"))
        End If

        ' add all CH series based on available sensor nos
        For j = 0 To strSensorArray.Length - 1
            If strGraphParaType = "H" Then
                ' Humidity columns are numbered from 11, so sensor "3" gives intColCount 13 and
                ' column "SensorValue13".
                intColCount = Val(strSensorArray(j)) + 10
                CreateChartSeries(j, strGraphParaType & strSensorArray(j), "SensorValue" & intColCount, "CH" & strSensorArray(j), strSensorArray(j))
            Else
                ' Pressure columns are offset by 10 like humidity, so pressure sensor "2" reads
                ' "SensorValue12", while temperature sensor "2" reads "SensorValue2" unchanged.
                CreateChartSeries(j, strGraphParaType & strSensorArray(j), "SensorValue" & If(strGraphParaType = "P", Val(strSensorArray(j)) + 10, strSensorArray(j)), "CH" & strSensorArray(j), strSensorArray(j))
            End If
        Next

        'create SW , LL, UL based on CH1
        If strGraphParaType = "H" Then
            ' After the loop j equals the array length, so the SV, LL and UL series take the next
            ' three indices in add order, as CreateChartSeries requires. intColCount still holds
            ' the value from the last loop pass.
            CreateChartSeries(j, strGraphParaType & "SV", "SensorSetValue" & intColCount, "SV", strSensorArray(0))
            CreateChartSeries(j + 1, strGraphParaType & "LL", "SensorLowerValue" & intColCount, "LL", strSensorArray(0))
            CreateChartSeries(j + 2, strGraphParaType & "UL", "SensorUpperValue" & intColCount, "UL", strSensorArray(0))
        Else
            ' For both temperature and pressure, the reference columns take their number from
            ' strTemperatureSensorNo(0).
            CreateChartSeries(j, strGraphParaType & "SV", "SensorSetValue" & strTemperatureSensorNo(0), "SV", strSensorArray(0))
            CreateChartSeries(j + 1, strGraphParaType & "LL", "SensorLowerValue" & strTemperatureSensorNo(0), "LL", strSensorArray(0))
            CreateChartSeries(j + 2, strGraphParaType & "UL", "SensorUpperValue" & strTemperatureSensorNo(0), "UL", strSensorArray(0))
        End If


        ' This must follow the series loop, because dtFirsDateTime and dtLastDateTime are set only
        ' when the index-0 series binds its data. If that binding failed, the values from before
        ' this call are used.
        strDateTimeFormat = GetGraphXAxsisDateFromat(dtFirsDateTime, dtLastDateTime)

        'create chart Legend
        objChart.Legends.Add(New Legend("Legend_" & strGraphParaType))
        objChart.Legends(0).Docking = Docking.Top
        With objChart.ChartAreas(0)
            .AxisX.MajorGrid.LineDashStyle = ChartDashStyle.NotSet
            .AxisY2.MajorGrid.LineDashStyle = ChartDashStyle.NotSet
            .AxisX.LabelStyle.Format = strDateTimeFormat
            .AxisX.LabelStyle.Angle = -90
            .AxisX.IntervalType = DateTimeIntervalType.Auto
            .AxisX.IntervalOffset = 0
            .AxisX.IsStartedFromZero = False

            ' The axis title shows the configured log format from the first setup row, while the
            ' tick labels use strDateTimeFormat.
            .AxisX.Title = "Time  ( " & MyApplicationSetupDataTable.Rows(0)("LogDateTimeFormat") & ")"
            .AxisY.Title = "Channel Value"
            ' strSecondaryAxsis becomes "S" inside CreateChartSeries whenever a parameter row maps
            ' a series to the secondary axis.
            If strSecondaryAxsis <> String.Empty Then
                .AxisY2.Title = "Channel Value"
            Else
                .AxisY2.Title = String.Empty
            End If
            'Master grid color
            .AxisX.MajorGrid.LineWidth = 0
            .AxisY.MajorGrid.LineWidth = 0
            'remove Master grid color
        End With
        ' iTex chart
        pdftable = New iTextSharp.text.pdf.PdfPTable(1)
        ' With LockedWidth set, TotalWidth (page width less 80 points) fixes the table width and
        ' WidthPercentage has no effect.
        pdftable.TotalWidth = pdfDoc.PageSize.Width - 80
        pdftable.WidthPercentage = 90
        pdftable.HorizontalAlignment = Element.ALIGN_CENTER
        pdftable.LockedWidth = True
        ' BOX is TOP + BOTTOM + LEFT + RIGHT (1 + 2 + 4 + 8), a border on all four sides.
        pdftable.DefaultCell.Border = iTextSharp.text.Rectangle.BOX

        objChart.Width = CInt(pdftable.TotalWidth)
        ' The chart height is the page height between the margins less 10, so the image fits on
        ' one page.
        objChart.Height = CInt(pdfDoc.PageSize.Height - pdfDoc.BottomMargin - pdfDoc.TopMargin - 10)

        Dim ms As New MemoryStream()
        ' The image is a snapshot, so every series and axis setting must already be applied before
        ' this call.
        objChart.SaveImage(ms, ChartImageFormat.Png)

        Dim chartImg As iTextSharp.text.Image
        chartImg = iTextSharp.text.Image.GetInstance(ms.GetBuffer)
        chartImg.ScalePercent(100)

        pdftable.AddCell(chartImg)
        pdfDoc.Add(pdftable)
    End Sub
    ''' <summary>
    ''' Channels are numbered 1 to intChannelCount, and both the parameter code and the data column
    ''' are named like "T3", not SensorValueN.
    ''' </summary>
    Private Sub GenerateBatchChart(ByVal strGraphParaType As String, ByVal intChannelCount As Integer)
        objChart = New Chart
        objChart.ChartAreas.Add(New ChartArea("ChartArea_" & strGraphParaType))
        objChart.BorderlineDashStyle = ChartDashStyle.Solid

        ' create chart tilte
        If strGraphParaType = "T" Then
            objChart.Titles.Add(New Title("Temperature ( º C )"))
        ElseIf strGraphParaType = "H" Then
            objChart.Titles.Add(New Title("Humidity ( %RH )"))
        ElseIf strGraphParaType = "P" Then
            objChart.Titles.Add(New Title("Pressure ( " & strReportPressureUnit & " )"))
        End If
        ' For the MEA 1.0 application, the pressure chart is limited to channel 1.
        If strApplicationCode = strMEA_1_0 And strGraphParaType = "P" Then
            intChannelCount = 1
        End If
        For j = 1 To intChannelCount
            CreateChartSeries(j - 1, strGraphParaType & j, strGraphParaType & j, "CH" & j, j)
        Next
        ' After the loop j is intChannelCount + 1, so j - 1 is the next free series index. Only
        ' temperature charts get the "TSV" set-value series.
        If strGraphParaType = "T" Then
            CreateChartSeries(j - 1, strGraphParaType & "SV", strGraphParaType & "SV", "SV", "1")
        End If

        strDateTimeFormat = GetGraphXAxsisDateFromat(dtFirsDateTime, dtLastDateTime)

        'create chart Legend
        objChart.Legends.Add(New Legend("Legend_" & strGraphParaType))
        objChart.Legends(0).Docking = Docking.Top
        With objChart.ChartAreas(0)
            .AxisX.MajorGrid.LineDashStyle = ChartDashStyle.NotSet
            .AxisY2.MajorGrid.LineDashStyle = ChartDashStyle.NotSet
            .AxisX.LabelStyle.Format = strDateTimeFormat
            .AxisX.LabelStyle.Angle = -90
            .AxisX.IntervalType = DateTimeIntervalType.Auto
            .AxisX.IntervalOffset = 0
            .AxisX.IsStartedFromZero = False

            .AxisX.Title = "Time  ( " & MyApplicationSetupDataTable.Rows(0)("LogDateTimeFormat") & ")"
            .AxisY.Title = "Channel Value"
            'SecondaryAxsis
            If strSecondaryAxsis <> String.Empty Then
                .AxisY2.Title = "Channel Value"
            Else
                .AxisY2.Title = String.Empty
            End If

            'Master grid color
            .AxisX.MajorGrid.LineWidth = 0
            .AxisY.MajorGrid.LineWidth = 0
            'remove Master grid color
        End With
        ' iTex chart
        pdftable = New iTextSharp.text.pdf.PdfPTable(1)
        pdftable.TotalWidth = pdfDoc.PageSize.Width - 80
        pdftable.WidthPercentage = 90
        pdftable.HorizontalAlignment = Element.ALIGN_CENTER
        pdftable.LockedWidth = True
        pdftable.DefaultCell.Border = iTextSharp.text.Rectangle.BOX

        objChart.Width = CInt(pdftable.TotalWidth)
        objChart.Height = CInt(pdfDoc.PageSize.Height - pdfDoc.BottomMargin - pdfDoc.TopMargin - 10)

        Dim ms As New MemoryStream()
        objChart.SaveImage(ms, ChartImageFormat.Png)

        Dim chartImg As iTextSharp.text.Image
        chartImg = iTextSharp.text.Image.GetInstance(ms.GetBuffer)
        chartImg.ScalePercent(100)

        pdftable.AddCell(chartImg)
        pdfDoc.Add(pdftable)
    End Sub
    ''' <summary>
    ''' Matches every parameter row whose code contains strParameterCode and adds one series per
    ''' match. Rows whose code contains "TST" get a " SV" suffix and read the SensorSetValue column.
    ''' If no row matches, CopyToDataTable throws before any series is added.
    ''' </summary>
    Private Sub CreateSelnenorChartSeries(ByVal intIndex As Integer, ByVal strParameterCode As String, ByVal strSensorColName As String, ByVal strSeriesName As String, ByVal strSensorNo As String)
        MyTempDataTable = MyGraphParameterDataTable.Select("ParameterCode Like '%" & strParameterCode & "%'").CopyToDataTable

        Dim strSensorValue, strSuffix As String
        For intParam = 0 To MyTempDataTable.Rows.Count - 1
            If MyTempDataTable.Rows(intParam)("ParameterCode").ToString.Contains("TST") Then
                strSuffix = " SV"
                strSensorValue = "SensorSetValue" & strSensorColName
            Else
                strSuffix = String.Empty
                strSensorValue = "SensorValue" & strSensorColName
            End If
            objChart.Series.Add(New Series(strSeriesName & strSuffix))
            objChart.Series(objChart.Series.Count - 1).ChartType = SeriesChartType.Line
            objChart.Series(objChart.Series.Count - 1).BorderWidth = 1
            objChart.Series(objChart.Series.Count - 1).IsVisibleInLegend = True
            objChart.Series(objChart.Series.Count - 1).LegendText = strSeriesName & strSuffix
            ' "P" sends the series to the primary axis; any other value uses the secondary axis
            ' and flags strSecondaryAxsis.
            If MyTempDataTable.Rows(intParam)("ParameterAxis") = "P" Then
                objChart.Series(objChart.Series.Count - 1).YAxisType = AxisType.Primary
            Else
                objChart.Series(objChart.Series.Count - 1).YAxisType = AxisType.Secondary
                strSecondaryAxsis = "S"
            End If
            objChart.Series(objChart.Series.Count - 1).Color = ColorTranslator.FromHtml(MyTempDataTable.Rows(intParam)("ParameterColor"))

            ' If the column is missing, IndexOf returns -1 and the lookup throws. The empty Catch
            ' then leaves the series with no points and skips the date range update.
            Try
                xData = ColumnToStringArray(MyDataTable, 0)
                yDataString = ColumnToStringArray(MyDataTable, MyDataTable.Columns.IndexOf(strSensorValue))
                yData = Array.ConvertAll(yDataString, New Converter(Of String, Double)(AddressOf DoubleConverter))
                objChart.Series(objChart.Series.Count - 1).Points.DataBindXY(xData, yData)
                If intIndex = 0 Then
                    dtFirsDateTime = CDate(xData(0))
                    dtLastDateTime = CDate(xData(xData.Length - 1))
                End If
                objChart.Series(objChart.Series.Count - 1).XValueType = ChartValueType.DateTime
            Catch ex As Exception

            End Try
        Next
    End Sub
    ''' <summary>
    ''' The caller's series name, such as "CH3", is kept unless a row matches the code exactly, in
    ''' which case that row's ParameterName replaces it.
    ''' </summary>
    Private Sub CreateChartSeries(ByVal intIndex As Integer, ByVal strParameterCode As String, ByVal strSensorColName As String, ByVal strSeriesName As String, ByVal strSensorNo As String)
        If MyGraphParameterDataTable.Select("ParameterCode='" & strParameterCode & "'").Length > 0 Then
            strSeriesName = CStr(MyGraphParameterDataTable.Select("ParameterCode='" & strParameterCode & "'")(0)("ParameterName"))
        End If
        objChart.Series.Add(New Series(strSeriesName))
        objChart.Series(objChart.Series.Count - 1).ChartType = SeriesChartType.Line
        objChart.Series(objChart.Series.Count - 1).BorderWidth = 1
        objChart.Series(objChart.Series.Count - 1).IsVisibleInLegend = True
        objChart.Series(objChart.Series.Count - 1).LegendText = strSeriesName
        ' Humidity codes are normalised through Val, so "H03" becomes "H3". HSV, HUL and HLL are
        ' excluded because Val("SV") is 0 and would give "H0".
        If strParameterCode.Contains("H") And strParameterCode <> "HSV" And strParameterCode <> "HUL" And strParameterCode <> "HLL" Then
            strParameterCode = "H" & Val(strParameterCode.Replace("H", String.Empty)).ToString
        End If
        ' If no row has this code, CopyToDataTable throws outside the Try and the calling chart
        ' method stops.
        MyTempDataTable = MyGraphParameterDataTable.Select("ParameterCode='" & strParameterCode & "'").CopyToDataTable
        If MyTempDataTable.Rows(0)("ParameterAxis") = "P" Then
            objChart.Series(objChart.Series.Count - 1).YAxisType = AxisType.Primary
        Else
            objChart.Series(objChart.Series.Count - 1).YAxisType = AxisType.Secondary
            strSecondaryAxsis = "S"
        End If
        objChart.Series(objChart.Series.Count - 1).Color = ColorTranslator.FromHtml(MyTempDataTable.Rows(0)("ParameterColor"))
        Try
            xData = ColumnToStringArray(MyDataTable, 0)
            yDataString = ColumnToStringArray(MyDataTable, MyDataTable.Columns.IndexOf(strSensorColName))
            yData = Array.ConvertAll(yDataString, New Converter(Of String, Double)(AddressOf DoubleConverter))
            ' Points are bound to Series(intIndex), not to the series just added, so callers must
            ' pass indices 0, 1, 2 and so on in the same order they add series.
            objChart.Series(intIndex).Points.DataBindXY(xData, yData)
            ' Only the index-0 series sets the date range, from its first and last row. CDate
            ' parses those strings with the current culture.
            If intIndex = 0 Then
                dtFirsDateTime = CDate(xData(0))
                dtLastDateTime = CDate(xData(xData.Length - 1))
            End If
            objChart.Series(objChart.Series.Count - 1).XValueType = ChartValueType.DateTime
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' When parsing fails, TryParse sets result to 0, so blank or bad readings plot as 0 instead of
    ''' raising an error.
    ''' </summary>
    Private Function DoubleConverter(ByVal strText As String) As Double
        Dim result = 0.0
        Double.TryParse(strText, result)
        Return result
    End Function

    ''' <summary>
    ''' If any value is not a DateTime, the exception is swallowed and the function returns Nothing.
    ''' </summary>
    Public Function ColumnToDateTimeArray(ByVal dataTable As DataTable, ByVal columnIndex As Integer) As DateTime()
        Try
            Return (From row In dataTable.AsEnumerable Select row.Field(Of DateTime)(columnIndex)).ToArray
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Field(Of String) requires the column to hold strings; a numeric or date column throws
    ''' InvalidCastException, which the chart code catches.
    ''' </summary>
    Public Function ColumnToStringArray(ByVal dataTable As DataTable, ByVal columnIndex As Integer) As String()
        Return (From row In dataTable.AsEnumerable Select row.Field(Of String)(columnIndex)).ToArray
    End Function
    ''' <summary>
    ''' TimeSpanToDateParts sets intYears, intMonths, intDays, intHours and intMins, and the
    ''' coarsest nonzero unit picks the format. For example, a span of 2 days 3 hours gives intDays
    ''' 2 and "dd HH:mm", while a span under a day gives "HH:mm".
    ''' </summary>
    Private Function GetGraphXAxsisDateFromat(ByVal dtFromDateTime As Date, ByVal dtToDateTime As Date) As String
        TimeSpanToDateParts(dtFromDateTime, dtToDateTime, intYears, intMonths, intDays, intHours, intMins)
        If intYears > 0 Then
            Return "dd/MM/yyyy HH:mm"
        ElseIf intMonths > 0 Then
            Return "dd/MM HH:mm"
        ElseIf intDays > 0 Then
            Return "dd HH:mm"
        Else
            Return "HH:mm"
        End If
    End Function
End Class
