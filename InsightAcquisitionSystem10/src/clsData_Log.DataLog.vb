' Builds the log-data table of a PDF report with iTextSharp. Each routine sizes a PdfPTable from
' the channel tables MyTempMinMaxDataTable and MyHumMinMaxDataTable, writes one or two header
' rows, then writes one row per MyDataTable record and adds the table to pdfDoc. PhotoStability
' and DataLog share a layout: serial number, log time, then a set-value column and per-channel
' columns for each group, with PhotoStability adding four light columns. SelnenorDataLog prints
' two columns for each sensor named in its argument. All three share class state (pdftable,
' pdfDoc, the fonts, the scratch fields j, strTempString, strData and strAlign) and report
' progress through UpdateProgressBar on objBackgroundWorker. Errors caught in the width setup and
' the data loops leave their text in strReportError, where a later error overwrites an earlier
' one.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports System.Data.SQLite

Partial Public Class clsData_Log
    ''' <summary>
    ''' Writes a two-row header. The first row holds Sr. No and Log Date Time spanning both rows,
    ''' one group cell per non-empty min-max table, and KLuxHrs and Watt Hrs/Sq Mtr spanning two
    ''' columns each. The second row holds SV and CH cells for each group, then Set Lux, Lux, Set UV
    ''' and UV. Both rows therefore fill exactly ColSize cells.
    ''' </summary>
    Private Sub PhotoStability()
        Dim TempColSize As Integer = 0
        Dim HumColSize As Integer = 0
        If MyTempMinMaxDataTable.Rows.Count > 0 Then
            ' Each channel owns three columns of the min-max table, and the group gets one extra
            ' column for its set value (SV). With nine columns this is 9 / 3 + 1 = 4. The / gives
            ' a Double that is rounded when assigned to Integer.
            TempColSize = (MyTempMinMaxDataTable.Columns.Count / 3) + 1
        End If
        If MyHumMinMaxDataTable.Rows.Count > 0 Then
            HumColSize = HumColSize + (MyHumMinMaxDataTable.Columns.Count / 3) + 1
        End If
        ' Two columns are for Sr. No and Log Date Time and four for Set Lux, Lux, Set UV and UV.
        ' Example: nine temperature and three humidity columns give 4 + 2 + 6 = 12. An empty
        ' min-max table adds no columns at all.
        Dim ColSize As Integer = TempColSize + HumColSize + 6
        pdftable = New PdfPTable(ColSize)

        pdftable.TotalWidth = pdfDoc.PageSize.Width - 80
        pdftable.WidthPercentage = 90
        pdftable.HorizontalAlignment = Element.ALIGN_CENTER
        ' With LockedWidth set, the table is laid out at TotalWidth (page width less 80), so
        ' WidthPercentage has no effect.
        pdftable.LockedWidth = True
        pdftable.DefaultCell.Border = Rectangle.NO_BORDER

        strProgress = "PROCESSING COLUMNS WIDTHS"

        Try
            Dim tblColWidths() As Single = New Single(ColSize - 1) {}
            ' The first two columns take 5% and 25% of the usable width and every later column
            ' takes 0.7 / ColSize of it. SetWidths treats these as relative widths and scales them
            ' to TotalWidth. With 12 columns, each of the ten data columns gets about 0.058 of the
            ' width before scaling.
            tblColWidths(0) = (pdfDoc.PageSize.Width - 80) * 0.05
            tblColWidths(1) = (pdfDoc.PageSize.Width - 80) * 0.25
            For intCol As Integer = 2 To ColSize - 1
                tblColWidths(intCol) = (pdfDoc.PageSize.Width - 80) * (0.7 / ColSize)
            Next
            pdftable.SetWidths(tblColWidths)
        Catch ex As Exception
            strReportError = "MIN MAX SETTING COLUMN WIDTHS" & vbCrLf & vbCrLf & ex.Message
            ' A width failure leaves the table without headers or data, and it is never added to
            ' pdfDoc.
            Exit Sub
        End Try

        lngProgress = 0

        intRowSpan = 0
        intColSpan = 0

        ' Passing 2 as the row span lets these two cells cover both header rows, so the second
        ' header row starts at the third column.
        pdftable.AddCell(SetCellText("Sr. No", "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), 2, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("Log Date Time", "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), 2, intColSpan, Rectangle.BOX))

        ' The group cell spans the SV column plus one column per channel, the same count as
        ' TempColSize.
        If MyTempMinMaxDataTable.Rows.Count > 0 Then pdftable.AddCell(SetCellText("Temperature ( º C )", "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), 0, (MyTempMinMaxDataTable.Columns.Count / 3) + 1, Rectangle.BOX))
        If MyHumMinMaxDataTable.Rows.Count > 0 Then
            ' The second group's label depends on the device code: HC and codes containing PS give
            ' humidity, and TP gives pressure.
            If strEquipmentDevice_Code = "HC" Then
                pdftable.AddCell(SetCellText("Humidty ( %RH )", "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), 0, (MyHumMinMaxDataTable.Columns.Count / 3) + 1, Rectangle.BOX))
            ElseIf strEquipmentDevice_Code = "TP" Then
                pdftable.AddCell(SetCellText("Pressure ( mBar )", "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), 0, (MyHumMinMaxDataTable.Columns.Count / 3) + 1, Rectangle.BOX))
            ElseIf strEquipmentDevice_Code.Contains("PS") Then
                pdftable.AddCell(SetCellText("Humidty ( %RH )", "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), 0, (MyHumMinMaxDataTable.Columns.Count / 3) + 1, Rectangle.BOX))
            End If
        End If
        ' intColSpan is still 0, so each light heading spans two columns: KLuxHrs over Set Lux and
        ' Lux, and Watt Hrs/Sq Mtr over Set UV and UV.
        pdftable.AddCell(SetCellText("KLuxHrs", "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), 0, intColSpan + 2, Rectangle.BOX))
        pdftable.AddCell(SetCellText("Watt Hrs/Sq Mtr", "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), 0, intColSpan + 2, Rectangle.BOX))

        If MyTempMinMaxDataTable.Rows.Count > 0 Then pdftable.AddCell(SetCellText("SV", "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), 0, 0, Rectangle.BOX))

        ' j walks the first column of each three-column channel group (0, 3, 6, ...). Removing Min
        ' from that column's name gives the channel number, so a column named Min3 yields the
        ' header CH3.
        j = 0

        ' The bound is a Double. With a column count not divisible by three, such as 7, the loop
        ' runs for 1 and 2 only.
        For dblCol As Double = 1 To MyTempMinMaxDataTable.Columns.Count / 3
            strTempString = MyTempMinMaxDataTable.Columns(j).ColumnName.Replace("Min", String.Empty)
            pdftable.AddCell(SetCellText("CH" + strTempString, "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
            j = j + 3
        Next

        If MyHumMinMaxDataTable.Rows.Count > 0 Then pdftable.AddCell(SetCellText("SV", "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), 0, 0, Rectangle.BOX))

        j = 0

        For dblCol As Double = 1 To MyHumMinMaxDataTable.Columns.Count / 3
            strTempString = MyHumMinMaxDataTable.Columns(j).ColumnName.Replace("Min", String.Empty)
            ' Sensors numbered above 10 belong to the second group, so 10 is subtracted for the
            ' header. Min12 becomes 12 - 10 = 2, shown as CH2.
            strTempString = Val(strTempString) - 10
            pdftable.AddCell(SetCellText("CH" + strTempString, "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
            j = j + 3
        Next
        ' These four cells sit under the KLuxHrs and Watt Hrs/Sq Mtr headings in the first row.
        pdftable.AddCell(SetCellText("Set Lux", "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), 0, 0, Rectangle.BOX))
        pdftable.AddCell(SetCellText("Lux", "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), 0, 0, Rectangle.BOX))
        pdftable.AddCell(SetCellText("Set UV", "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), 0, 0, Rectangle.BOX))
        pdftable.AddCell(SetCellText("UV", "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), 0, 0, Rectangle.BOX))

        strProgress = "PROCESSING DATA"
        lngProgress = 0
        Dim TempCheck, HumCheck As Boolean
        TempCheck = False
        HumCheck = False
        ' Each record becomes one row: serial number i + 1, then one cell per LogDateTime or
        ' SensorValueN column in MyDataTable's column order, with each group's SV cell inserted
        ' before that group's first reading.
        For i = 0 To MyDataTable.Rows.Count - 1
            Try
                UpdateProgressBar(i, MyDataTable.Rows.Count, objBackgroundWorker)
                pdftable.AddCell(SetCellText(i + 1, "C", ContentFont, Nothing, 0, 0, Rectangle.BOX))
                ' TempCheck and HumCheck record whether a group's SV cell has been written in this
                ' row, so they are reset for every record.
                TempCheck = False
                HumCheck = False
                ' When one min-max table is empty, its group has no SV heading. That group's flag
                ' is therefore set in advance and no SV cell is written for it, which keeps data
                ' cells under the right headings.
                If MyHumMinMaxDataTable.Rows.Count = 0 And MyTempMinMaxDataTable.Rows.Count > 0 Then
                    TempCheck = False
                    HumCheck = True
                ElseIf MyTempMinMaxDataTable.Rows.Count = 0 And MyHumMinMaxDataTable.Rows.Count > 0 Then
                    TempCheck = True
                    HumCheck = False
                End If
                For j As Integer = 0 To MyDataTable.Columns.Count - 1
                    Try
                        If MyDataTable.Columns(j).ColumnName = "LogDateTime" Then
                            ' Log times are formatted with the LogDateTimeFormat of the first
                            ' application setup row.
                            strData = FormatDateTime(MyDataTable.Rows(i)("LogDateTime"), MyApplicationSetupDataTable.Rows(0)("LogDateTimeFormat"), "DTT", 0)
                            strAlign = "C"
                            pdftable.AddCell(SetCellText(strData, strAlign, ContentFont, Nothing, 0, 0, Rectangle.BOX))
                        ElseIf MyDataTable.Columns(j).ColumnName.Contains("SensorValue") Then
                            strTempString = MyDataTable.Columns(j).ColumnName.Replace("SensorValue", String.Empty)
                            ' Sensors 1 to 10 form the first group and higher numbers the second.
                            ' The SV comes from the first reading column of each group met in
                            ' column order, so reaching SensorValue1 first prints SensorSetValue1.
                            ' strAlign holds whatever was last assigned, which is "C" once a
                            ' LogDateTime column has been handled.
                            If Val(strTempString) <= 10 And Not TempCheck Then
                                strData = MyDataTable.Rows(i)("SensorSetValue" & strTempString).ToString
                                pdftable.AddCell(SetCellText(strData, strAlign, ContentFont, Nothing, 0, 0, Rectangle.BOX))
                                TempCheck = True
                            ElseIf Val(strTempString) > 10 And Not HumCheck Then
                                strData = MyDataTable.Rows(i)("SensorSetValue" & strTempString).ToString
                                pdftable.AddCell(SetCellText(strData, strAlign, ContentFont, Nothing, 0, 0, Rectangle.BOX))
                                HumCheck = True
                            End If
                            ' Only columns named SensorValueN become reading cells.
                            ' SensorSetValueN, SensorLowerValueN and SensorUpperValueN are read by
                            ' name and never printed on their own. A null reading prints blank.
                            strData = MyDataTable.Rows(i)(j).ToString
                            ' Readings 9, 10, 19 and 20 are always printed in the regular font and
                            ' skip the limit check.
                            If MyDataTable.Columns(j).ColumnName = "SensorValue9" Or MyDataTable.Columns(j).ColumnName = "SensorValue10" Or MyDataTable.Columns(j).ColumnName = "SensorValue19" Or MyDataTable.Columns(j).ColumnName = "SensorValue20" Then
                                TempFont = ContentFont
                            Else
                                ' Val turns blank or non-numeric text into 0, and the limits are
                                ' strict. With lower 20 and upper 30, a reading of 30 stays normal
                                ' and 30.1 is bolded. A sensor without a SensorLowerValueN or
                                ' SensorUpperValueN column has no such limit.
                                If (MyDataTable.Columns.Contains("SensorLowerValue" & strTempString) AndAlso Val(strData) < Val(MyDataTable.Rows(i)("SensorLowerValue" & strTempString))) Or (MyDataTable.Columns.Contains("SensorUpperValue" & strTempString) AndAlso Val(strData) > Val(MyDataTable.Rows(i)("SensorUpperValue" & strTempString))) Then
                                    ' Out-of-range readings get a new bold Font built from
                                    ' ContentFont's base font and size.
                                    TempFont = New iTextSharp.text.Font(ContentFont.BaseFont, ContentFont.Size, iTextSharp.text.Font.BOLD)
                                Else
                                    TempFont = ContentFont
                                End If
                            End If
                            pdftable.AddCell(SetCellText(strData, "C", TempFont, Nothing, 0, 0, Rectangle.BOX))
                        End If
                    Catch ex As Exception
                        ' A failing cell is logged and not added, and the loop moves on to the
                        ' next column of the same record.
                        strReportError = "CREATING LOG TABLE FOR LOOP" & vbCrLf & vbCrLf & ex.Message
                    End Try

                Next
            Catch ex As Exception
                ' An error outside the column loop ends that record's cells, and processing
                ' continues with the next record.
                strReportError = "CREATING LOG TABLE" & vbCrLf & vbCrLf & ex.Message
            End Try

        Next
        strProgress = "BINDING DATA. PLEASE WAIT WILL TAKE TIME...."
        ' -1 is reported to the progress bar while pdfDoc.Add lays out the table, and 100 once it
        ' returns.
        UpdateProgressBar(-1, 100, objBackgroundWorker)

        ' The two header rows are repeated at the top of every page the table breaks onto.
        pdftable.HeaderRows = 2
        If pdftable IsNot Nothing Then pdfDoc.Add(pdftable)
        UpdateProgressBar(100, 100, objBackgroundWorker)
    End Sub
    ''' <summary>
    ''' Same layout as PhotoStability without the four light columns. The second group is labelled
    ''' only for HC (humidity) or TP (pressure), and a group's SV cell appears only when a reading
    ''' of that group is met.
    ''' </summary>
    Private Sub DataLog()
        Dim TempColSize As Integer = 0
        Dim HumColSize As Integer = 0
        If MyTempMinMaxDataTable.Rows.Count > 0 Then
            TempColSize = (MyTempMinMaxDataTable.Columns.Count / 3) + 1
        End If
        If MyHumMinMaxDataTable.Rows.Count > 0 Then
            HumColSize = HumColSize + (MyHumMinMaxDataTable.Columns.Count / 3) + 1
        End If
        ' Example: six temperature and six humidity columns give 3 + 3 + 2 = 8 columns.
        Dim ColSize As Integer = TempColSize + HumColSize + 2
        pdftable = New PdfPTable(ColSize)

        pdftable.TotalWidth = pdfDoc.PageSize.Width - 80
        pdftable.WidthPercentage = 90
        pdftable.HorizontalAlignment = Element.ALIGN_CENTER
        pdftable.LockedWidth = True
        pdftable.DefaultCell.Border = Rectangle.NO_BORDER

        strProgress = "PROCESSING COLUMNS WIDTHS"

        Try
            Dim tblColWidths() As Single = New Single(ColSize - 1) {}
            tblColWidths(0) = (pdfDoc.PageSize.Width - 80) * 0.05
            tblColWidths(1) = (pdfDoc.PageSize.Width - 80) * 0.25
            For intCol As Integer = 2 To ColSize - 1
                tblColWidths(intCol) = (pdfDoc.PageSize.Width - 80) * (0.7 / ColSize)
            Next
            pdftable.SetWidths(tblColWidths)
        Catch ex As Exception
            strReportError = "MIN MAX SETTING COLUMN WIDTHS" & vbCrLf & vbCrLf & ex.Message
            Exit Sub
        End Try

        lngProgress = 0

        intRowSpan = 0
        intColSpan = 0

        pdftable.AddCell(SetCellText("Sr. No", "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), 2, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("Log Date Time", "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), 2, intColSpan, Rectangle.BOX))

        If MyTempMinMaxDataTable.Rows.Count > 0 Then pdftable.AddCell(SetCellText("Temperature ( º C )", "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), 0, (MyTempMinMaxDataTable.Columns.Count / 3) + 1, Rectangle.BOX))
        If MyHumMinMaxDataTable.Rows.Count > 0 Then
            ' No other device code gets a group heading in this routine.
            If strEquipmentDevice_Code = "HC" Then
                pdftable.AddCell(SetCellText("Humidty ( %RH )", "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), 0, (MyHumMinMaxDataTable.Columns.Count / 3) + 1, Rectangle.BOX))
            ElseIf strEquipmentDevice_Code = "TP" Then
                pdftable.AddCell(SetCellText("Pressure ( mBar )", "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), 0, (MyHumMinMaxDataTable.Columns.Count / 3) + 1, Rectangle.BOX))
            End If
        End If

        If MyTempMinMaxDataTable.Rows.Count > 0 Then pdftable.AddCell(SetCellText("SV", "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), 0, 0, Rectangle.BOX))

        j = 0

        For dblCol As Double = 1 To MyTempMinMaxDataTable.Columns.Count / 3
            strTempString = MyTempMinMaxDataTable.Columns(j).ColumnName.Replace("Min", String.Empty)
            pdftable.AddCell(SetCellText("CH" + strTempString, "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
            j = j + 3
        Next

        If MyHumMinMaxDataTable.Rows.Count > 0 Then pdftable.AddCell(SetCellText("SV", "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), 0, 0, Rectangle.BOX))

        j = 0

        For dblCol As Double = 1 To MyHumMinMaxDataTable.Columns.Count / 3
            strTempString = MyHumMinMaxDataTable.Columns(j).ColumnName.Replace("Min", String.Empty)
            ' As in PhotoStability, Min13 becomes 13 - 10 = 3 and is shown as CH3.
            strTempString = Val(strTempString) - 10
            pdftable.AddCell(SetCellText("CH" + strTempString, "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
            j = j + 3
        Next


        strProgress = "PROCESSING DATA"
        lngProgress = 0
        Dim TempCheck, HumCheck As Boolean
        TempCheck = False
        HumCheck = False
        For i = 0 To MyDataTable.Rows.Count - 1
            Try
                UpdateProgressBar(i, MyDataTable.Rows.Count, objBackgroundWorker)
                pdftable.AddCell(SetCellText(i + 1, "C", ContentFont, Nothing, 0, 0, Rectangle.BOX))
                ' Both flags start False on every row here. An SV cell is therefore written for
                ' each group whose readings appear in MyDataTable, with no advance flagging for an
                ' empty min-max table.
                TempCheck = False
                HumCheck = False
                For j As Integer = 0 To MyDataTable.Columns.Count - 1
                    Try
                        If MyDataTable.Columns(j).ColumnName = "LogDateTime" Then
                            strData = FormatDateTime(MyDataTable.Rows(i)("LogDateTime"), MyApplicationSetupDataTable.Rows(0)("LogDateTimeFormat"), "DTT", 0)
                            strAlign = "C"
                            pdftable.AddCell(SetCellText(strData, strAlign, ContentFont, Nothing, 0, 0, Rectangle.BOX))
                        ElseIf MyDataTable.Columns(j).ColumnName.Contains("SensorValue") Then
                            strTempString = MyDataTable.Columns(j).ColumnName.Replace("SensorValue", String.Empty)
                            If Val(strTempString) <= 10 And Not TempCheck Then
                                strData = MyDataTable.Rows(i)("SensorSetValue" & strTempString).ToString
                                pdftable.AddCell(SetCellText(strData, strAlign, ContentFont, Nothing, 0, 0, Rectangle.BOX))
                                TempCheck = True
                            ElseIf Val(strTempString) > 10 And Not HumCheck Then
                                strData = MyDataTable.Rows(i)("SensorSetValue" & strTempString).ToString
                                pdftable.AddCell(SetCellText(strData, strAlign, ContentFont, Nothing, 0, 0, Rectangle.BOX))
                                HumCheck = True
                            End If
                            ' A null reading prints blank. Only SensorValueN columns reach this
                            ' branch, so set, lower and upper columns are read by name and never
                            ' printed on their own.
                            strData = MyDataTable.Rows(i)(j).ToString
                            ' Every reading goes through the strict lower and upper limit check
                            ' here, including sensors 9, 10, 19 and 20, and a missing limit column
                            ' means no limit on that side.
                            If (MyDataTable.Columns.Contains("SensorLowerValue" & strTempString) AndAlso Val(strData) < Val(MyDataTable.Rows(i)("SensorLowerValue" & strTempString))) Or (MyDataTable.Columns.Contains("SensorUpperValue" & strTempString) AndAlso Val(strData) > Val(MyDataTable.Rows(i)("SensorUpperValue" & strTempString))) Then
                                TempFont = New iTextSharp.text.Font(ContentFont.BaseFont, ContentFont.Size, iTextSharp.text.Font.BOLD)
                            Else
                                TempFont = ContentFont
                            End If
                            pdftable.AddCell(SetCellText(strData, "C", TempFont, Nothing, 0, 0, Rectangle.BOX))
                        End If
                    Catch ex As Exception
                        strReportError = "CREATING LOG TABLE FOR LOOP" & vbCrLf & vbCrLf & ex.Message
                    End Try

                Next
            Catch ex As Exception
                strReportError = "CREATING LOG TABLE" & vbCrLf & vbCrLf & ex.Message
            End Try

        Next
        strProgress = "BINDING DATA. PLEASE WAIT WILL TAKE TIME...."
        UpdateProgressBar(-1, 100, objBackgroundWorker)

        pdftable.HeaderRows = 2
        If pdftable IsNot Nothing Then pdfDoc.Add(pdftable)
        UpdateProgressBar(100, 100, objBackgroundWorker)
    End Sub
    ''' <summary>
    ''' Prints one header row and, for every record, the time followed by the set value and reading
    ''' of each sensor column in MyDataTable. Rows line up only when strSensorArray holds one entry
    ''' per channel of MyTempMinMaxDataTable and MyDataTable has a SensorSetValueN and a
    ''' SensorValueN column for each of them.
    ''' </summary>
    Private Sub SelnenorDataLog(ByVal strSensorArray() As String)

        Dim TempColSize As Integer = 0
        Dim MyTempTable As DataTable = Nothing
        If MyTempMinMaxDataTable.Rows.Count > 0 Then
            TempColSize = MyTempMinMaxDataTable.Columns.Count / 3
        End If

        ' Each channel takes two columns and there is no SV column. Twelve temperature columns
        ' give 4 * 2 + 2 = 10. An empty temperature table leaves only the two fixed columns, and
        ' the width loop then does not run.
        Dim ColSize As Integer = TempColSize * 2 + 2
        pdftable = New PdfPTable(ColSize)

        pdftable.TotalWidth = pdfDoc.PageSize.Width - 80
        pdftable.WidthPercentage = 90
        pdftable.HorizontalAlignment = Element.ALIGN_CENTER
        pdftable.LockedWidth = True
        pdftable.DefaultCell.Border = Rectangle.NO_BORDER

        strProgress = "PROCESSING COLUMNS WIDTHS"

        Try
            Dim tblColWidths() As Single = New Single(ColSize - 1) {}
            tblColWidths(0) = (pdfDoc.PageSize.Width - 80) * 0.05
            ' The time column gets 20% of the width here instead of 25%.
            tblColWidths(1) = (pdfDoc.PageSize.Width - 80) * 0.2
            For intCol As Integer = 2 To ColSize - 1
                tblColWidths(intCol) = (pdfDoc.PageSize.Width - 80) * (0.7 / ColSize)
            Next
            pdftable.SetWidths(tblColWidths)
        Catch ex As Exception
            strReportError = "MIN MAX SETTING COLUMN WIDTHS" & vbCrLf & vbCrLf & ex.Message
            Exit Sub
        End Try

        lngProgress = 0

        intRowSpan = 0
        intColSpan = 0

        ' Row span 0 keeps the header to a single row, matching HeaderRows = 1 below.
        pdftable.AddCell(SetCellText("Sr. No", "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), 0, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("Log Date Time", "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), 0, intColSpan, Rectangle.BOX))

        j = 0

        ' Each selected sensor adds two header cells, so the header has 2 + 2 *
        ' strSensorArray.Length cells.
        For i As Integer = 0 To strSensorArray.Length - 1
            Try
                ' Picks the parameters coded T<n> and TST<n>, sorted by ParameterId. When nothing
                ' matches, CopyToDataTable throws, and when only one matches, both header cells
                ' fall back to CH<n>.
                MyTempTable = MyGraphParameterDataTable.Select("ParameterCode in ('T" + strSensorArray(i) + "','TST" + strSensorArray(i) + "')", "ParameterId").CopyToDataTable
            Catch ex As Exception
                MyTempTable = Nothing
            End Try
            For K As Integer = 0 To 1
                ' Parameter names are used only when at least two parameters match, and rows
                ' beyond the second are ignored.
                If Not IsNothing(MyTempTable) AndAlso MyTempTable.Rows.Count > 1 Then
                    strTempString = MyTempTable.Rows(K)("ParameterName").ToString
                Else
                    strTempString = "CH" + strSensorArray(i)
                End If

                pdftable.AddCell(SetCellText(strTempString, "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
            Next
        Next

        strProgress = "PROCESSING DATA"
        lngProgress = 0
        Dim TempCheck, HumCheck As Boolean
        TempCheck = False
        HumCheck = False
        For i = 0 To MyDataTable.Rows.Count - 1
            Try
                UpdateProgressBar(i, MyDataTable.Rows.Count, objBackgroundWorker)
                pdftable.AddCell(SetCellText(i + 1, "C", ContentFont, Nothing, 0, 0, Rectangle.BOX))
                TempCheck = False
                HumCheck = False
                ' Set values come from their own SensorSetValueN columns in table order, and no
                ' limit check or bolding is applied in this routine.
                For j As Integer = 0 To MyDataTable.Columns.Count - 1
                    Try
                        If MyDataTable.Columns(j).ColumnName = "LogDateTime" Then
                            strData = FormatDateTime(MyDataTable.Rows(i)("LogDateTime"), MyApplicationSetupDataTable.Rows(0)("LogDateTimeFormat"), "DTT", 0)
                            strAlign = "C"
                            pdftable.AddCell(SetCellText(strData, strAlign, ContentFont, Nothing, 0, 0, Rectangle.BOX))
                        ElseIf MyDataTable.Columns(j).ColumnName.Contains("SensorSetValue") Then
                            strTempString = MyDataTable.Columns(j).ColumnName.Replace("SensorSetValue", String.Empty)
                            ' The text passes through GetErrorMsg. isErrMsg, read right after the
                            ' call, selects ErrMsgFont with the current strAlign, or otherwise
                            ' ContentFont centred.
                            strData = GetErrorMsg(MyDataTable.Rows(i)("SensorSetValue" & strTempString).ToString)
                            If isErrMsg Then
                                pdftable.AddCell(SetCellText(strData, strAlign, ErrMsgFont, Nothing, 0, 0, Rectangle.BOX))
                            Else
                                pdftable.AddCell(SetCellText(strData, "C", ContentFont, Nothing, 0, 0, Rectangle.BOX))
                            End If
                        ElseIf MyDataTable.Columns(j).ColumnName.Contains("SensorValue") Then
                            strTempString = MyDataTable.Columns(j).ColumnName.Replace("SensorValue", String.Empty)
                            ' Readings are handled like set values, so each SensorValueN column
                            ' produces exactly one cell.
                            strData = GetErrorMsg(MyDataTable.Rows(i)("SensorValue" & strTempString).ToString)
                            If isErrMsg Then
                                pdftable.AddCell(SetCellText(strData, strAlign, ErrMsgFont, Nothing, 0, 0, Rectangle.BOX))
                            Else
                                pdftable.AddCell(SetCellText(strData, "C", ContentFont, Nothing, 0, 0, Rectangle.BOX))
                            End If
                        End If
                    Catch ex As Exception
                        strReportError = "CREATING LOG TABLE FOR LOOP" & vbCrLf & vbCrLf & ex.Message
                    End Try

                Next
            Catch ex As Exception
                strReportError = "CREATING LOG TABLE" & vbCrLf & vbCrLf & ex.Message
            End Try

        Next
        strProgress = "BINDING DATA. PLEASE WAIT WILL TAKE TIME...."
        UpdateProgressBar(-1, 100, objBackgroundWorker)

        ' The single header row is repeated on each page the table spans.
        pdftable.HeaderRows = 1
        If pdftable IsNot Nothing Then pdfDoc.Add(pdftable)
        UpdateProgressBar(100, 100, objBackgroundWorker)
    End Sub

End Class
