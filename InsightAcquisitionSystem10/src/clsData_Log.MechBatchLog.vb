' Builds the batch log part of a PDF report with iTextSharp. For each row in MyBatchDataTable,
' Mech_BatchLog takes that batch's log rows from MyDataTable and lays them out in a table whose
' column count follows MyDataTable, then adds the table to the shared pdfDoc. It reads and writes
' many class-level members shared with the rest of clsData_Log, including pdfDoc, the three
' PdfPTable fields, fonts, channel counts, strProgress, strReportError and lngProgress. So pdfDoc
' must be open and the data tables filled before it runs. Errors are written into strReportError
' instead of being thrown, and progress goes through UpdateProgressBar on objBackgroundWorker.
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Net.Mail
Imports iTextSharp

Imports iTextSharp.text
Imports iTextSharp.text.pdf

Imports System.Drawing.Imaging
Imports System.Windows.Forms
Imports System.Windows.Forms.DataVisualization.Charting

Partial Public Class clsData_Log

    'IT IS THE HIGHEST LOG CLASS FOR CREATING LOG

    'Core Functions

    Private Sub Mech_BatchLog()

        'Batch Log Report
        Dim mydt As DataTable
        Dim intColumns As Integer = 0

        'PDF Table
        intColumns = MyDataTable.Columns.Count + 1

        ' One width per PDF column, shared by the data table and every repeated heading table so
        ' their columns line up. intColumns is one more than MyDataTable's column count: each data
        ' row skips data column 0 but adds a serial number and a blank remark cell, so 7 data
        ' columns give 8 table columns.
        Dim sngColumnWidth(intColumns - 1) As Single

        ' Each batch gets its own table, heading blocks and page break. A batch with no log rows
        ' is skipped and nothing is added for it.
        For MyBatchCount As Integer = 0 To MyBatchDataTable.Rows.Count - 1

            ' The group size is reset for every batch here because it is incremented inside the
            ' row loop. The first group holds 12 rows when pressure channels exist and 14
            ' otherwise, since the pressure case prints four extra detail cells in the first
            ' heading.
            If intPressureChannelNo > 0 Then
                intRptGroupType = 12
            Else
                intRptGroupType = 14
            End If

            pdftable = New PdfPTable(intColumns)

            ' With LockedWidth set, the table is sized by TotalWidth, which is the page width less
            ' 80 points, and then centred.
            pdftable.TotalWidth = pdfDoc.PageSize.Width - 80
            pdftable.WidthPercentage = 90
            pdftable.HorizontalAlignment = Element.ALIGN_CENTER
            pdftable.LockedWidth = True
            pdftable.DefaultCell.Border = Rectangle.NO_BORDER

            'FOR EACH COLUMN SPECIFY THE COLUMN TITLE AS IN THE DAT TABLE

            strProgress = "PROCESSING COLUMNS WIDTHS"
            Try
                Dim c As Integer = 0

                ' SetWidths takes relative widths, so the parts need not add up to the table
                ' width. For 8 columns, column 0 gets 0.05 and column 1 gets 0.25. Columns 2 to 5
                ' each get 0.8/8 = 0.1, and columns 6 and 7 get 0.2 each, all times the usable
                ' width.
                sngColumnWidth(0) = (pdfDoc.PageSize.Width - 80) * 0.05   'For Row No
                sngColumnWidth(1) = (pdfDoc.PageSize.Width - 80) * 0.25   'For Log Date and Time

                For c = 2 To intColumns - 3
                    sngColumnWidth(c) = (pdfDoc.PageSize.Width - 80) * (0.8 / intColumns)
                Next
                ' After the For loop, c is one past its end value, intColumns - 2, so these two
                ' lines fill the last two columns. If the loop body never runs (intColumns below
                ' 5), c stays 2. Fewer than 4 columns raise an index error, which the Catch turns
                ' into strReportError.
                sngColumnWidth(c) = (pdfDoc.PageSize.Width - 80) * 0.2      'For Running Step
                sngColumnWidth(c + 1) = (pdfDoc.PageSize.Width - 80) * 0.2    'For Remark

                pdftable.SetWidths(sngColumnWidth)
            Catch ex As Exception
                strReportError = "MIN MAX SETTING COLUMN WIDTHS" + vbCrLf + vbCrLf + ex.Message
                ' Exit For abandons this batch and every later one; tables already added to pdfDoc
                ' stay in the document.
                Exit For
            End Try

            lngProgress = 0
            mydt = Nothing
            ' Select filters the log rows by this batch's BatchId. The count is checked first
            ' because CopyToDataTable throws on an empty row set. The copy keeps MyDataTable's
            ' columns, which the per-row cell count below relies on.
            If MyDataTable.Select("BatchId=" & MyBatchDataTable.Rows(MyBatchCount).Item("BatchId") & "").Length > 0 Then
                mydt = MyDataTable.Select("BatchId=" & MyBatchDataTable.Rows(MyBatchCount).Item("BatchId") & "").CopyToDataTable
            End If

            If mydt Is Nothing Then
                Continue For
            End If

            strProgress = "PROCESSING DATA"
            lngProgress = 0
            ' Each row of mydt becomes one table row of intColumns cells, preceded at group
            ' boundaries by a heading block.
            For i = 0 To mydt.Rows.Count - 1

                'DATA TABLE
                If i = 0 Or i = intRptGroupType Then

                    ' Moves the next heading 16 rows on. With pressure channels, headings fall
                    ' before rows 0, 12, 28, 44 and so on; without them, before rows 0, 14, 30, 46
                    ' and so on.
                    If i > 0 Then intRptGroupType = intRptGroupType + 16

                    ' A fresh heading table for each group, using the same column widths as
                    ' pdftable.
                    pdfTableHeaderNames = New PdfPTable(intColumns)

                    pdfTableHeaderNames.TotalWidth = pdfDoc.PageSize.Width - 80
                    pdfTableHeaderNames.WidthPercentage = 90
                    pdfTableHeaderNames.HorizontalAlignment = Element.ALIGN_CENTER
                    pdfTableHeaderNames.LockedWidth = True
                    pdfTableHeaderNames.DefaultCell.Border = Rectangle.NO_BORDER

                    'FOR EACH COLUMN SPECIFY THE COLUMN TITLE AS IN THE DAT TABLE

                    strProgress = "PROCESSING COLUMNS WIDTHS"
                    Try
                        pdfTableHeaderNames.SetWidths(sngColumnWidth)
                    Catch ex As Exception
                        strReportError = "MIN MAX SETTING COLUMN WIDTHS" + vbCrLf + vbCrLf + ex.Message
                        ' Unlike the earlier width failure, Exit Sub here also drops the current
                        ' batch's table, which has not yet been added to pdfDoc.
                        Exit Sub
                    End Try

                    lngProgress = 0

                    ' A three-column grid for the batch details. Cells fill left to right, three
                    ' per line, except where a Colspan of 3 takes a whole line.
                    pdfTableHeader = New PdfPTable(3)
                    pdfTableHeader.TotalWidth = pdfDoc.PageSize.Width - 80
                    pdfTableHeader.WidthPercentage = 90
                    pdfTableHeader.HorizontalAlignment = Element.ALIGN_CENTER
                    pdfTableHeader.LockedWidth = True
                    pdfTableHeader.DefaultCell.Padding = 0
                    pdfTableHeader.DefaultCell.Border = Rectangle.NO_BORDER

                    ' Marks the first row, the nested batch detail cell, as this table's header
                    ' row.
                    pdfTableHeaderNames.HeaderRows = 1

                    pdfTableHeader.AddCell(New PdfPCell(New Phrase("Equipmemt ID / Name:" & strRptEquipmentName, ContentFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER})
                    pdfTableHeader.AddCell(New PdfPCell(New Phrase("Batch No: " & MyBatchDataTable.Rows(MyBatchCount).Item("BatchNo"), ContentFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER})

                    pdfTableHeader.AddCell(New PdfPCell(New Phrase("Print Interval: " & MyBatchDataTable.Rows(MyBatchCount).Item("LogRate").ToString & " min", ContentFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER})

                    ' Only the first group shows program, timing and process parameters; later
                    ' groups repeat just the equipment, batch number and print interval.
                    If i = 0 Then

                        pdfTableHeader.AddCell(New PdfPCell(New Phrase("Program No: " & MyBatchDataTable.Rows(MyBatchCount).Item("ProgramNo"), ContentFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER})
                        pdfTableHeader.AddCell(New PdfPCell(New Phrase("Program Name: " & MyBatchDataTable.Rows(MyBatchCount).Item("ProgramName"), ContentFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER})
                        pdfTableHeader.AddCell(New PdfPCell(New Phrase("F0 Value: " & MyBatchDataTable.Rows(MyBatchCount).Item("FOValue"), ContentFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER})
                        pdfTableHeader.AddCell(New PdfPCell(New Phrase("Batch Start DateTime: " & FormatDateTime(MyBatchDataTable.Rows(MyBatchCount).Item("BatchStartTime"), MyApplicationSetupDataTable.Rows(0).Item("AuditDateTimeFormat"), "DTT", 0), ContentFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER})


                        pdfTableHeader.AddCell(New PdfPCell(New Phrase("Batch End DateTime: " & FormatDateTime(MyBatchDataTable.Rows(MyBatchCount).Item("BatchEndTime"), MyApplicationSetupDataTable.Rows(0).Item("AuditDateTimeFormat"), "DTT", 0), ContentFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER})

                        Try
                            ' DateDiff gives a minute count and TimeSpan.ToString prints it as
                            ' hh:mm:ss, so 90 minutes shows as 01:30:00. If either time cannot be
                            ' used, the Catch prints the stored BatchDuration in minutes instead.
                            lngTotalTime = DateDiff(DateInterval.Minute, MyBatchDataTable.Rows(MyBatchCount).Item("BatchStartTime"), MyBatchDataTable.Rows(MyBatchCount).Item("BatchEndTime"))
                            pdfTableHeader.AddCell(New PdfPCell(New Phrase("Total Time (HH:mm:ss): " & System.TimeSpan.FromMinutes(lngTotalTime).ToString, ContentFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER})
                        Catch ex As Exception
                            pdfTableHeader.AddCell(New PdfPCell(New Phrase("Total Time: " & MyBatchDataTable.Rows(MyBatchCount).Item("BatchDuration").ToString & " min", ContentFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER})
                        End Try


                        ' A Colspan of 3 puts this label on a line of its own.
                        pdfTableHeader.AddCell(New PdfPCell(New Phrase("Process Parameter: ", HeaderCellFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER, .Colspan = 3})

                        pdfTableHeader.AddCell(New PdfPCell(New Phrase("Sterilization Time: " & MyBatchDataTable.Rows(MyBatchCount).Item("SterilizationTime") & " min", ContentFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER})
                        pdfTableHeader.AddCell(New PdfPCell(New Phrase("Sterilization Temp: " & MyBatchDataTable.Rows(MyBatchCount).Item("SterilizationTemp") & " °C", ContentFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER})

                        ' Pulse and drying time, and below them the pressure limits, appear only
                        ' when pressure channels exist.
                        If intPressureChannelNo > 0 Then

                            pdfTableHeader.AddCell(New PdfPCell(New Phrase("Pulse: " & MyBatchDataTable.Rows(MyBatchCount).Item("NoOfPulse"), ContentFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER})
                            pdfTableHeader.AddCell(New PdfPCell(New Phrase("Drying Time: " & MyBatchDataTable.Rows(MyBatchCount).Item("DryingTime") & " min", ContentFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER})

                        End If

                        pdfTableHeader.AddCell(New PdfPCell(New Phrase("Batch Abort Temp: " & MyBatchDataTable.Rows(MyBatchCount).Item("BatchAbortTemp") & " °C", ContentFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER})


                        If intPressureChannelNo > 0 Then

                            pdfTableHeader.AddCell(New PdfPCell(New Phrase("Batch Abort Pressure: " & MyBatchDataTable.Rows(MyBatchCount).Item("BatchAbortPressure") & " " & strReportPressureUnit, ContentFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER})
                            pdfTableHeader.AddCell(New PdfPCell(New Phrase("Batch End Pressure: " & MyBatchDataTable.Rows(MyBatchCount).Item("BatchEndPressure").ToString & " " & strReportPressureUnit, ContentFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER, .Colspan = 3})

                        End If

                    End If

                    ' The detail grid is nested in one cell spanning all columns, which becomes
                    ' the first row of pdfTableHeaderNames.
                    objPdfCell = New PdfPCell
                    objPdfCell.AddElement(pdfTableHeader)
                    objPdfCell.VerticalAlignment = Element.ALIGN_TOP
                    objPdfCell.HorizontalAlignment = Element.ALIGN_CENTER
                    objPdfCell.Border = Rectangle.NO_BORDER
                    objPdfCell.Colspan = intColumns
                    pdfTableHeaderNames.AddCell(objPdfCell)

                    ' Both span fields are reset here so that the heading and channel cells below
                    ' pass cleared span values.
                    intRowSpan = Nothing
                    intColSpan = Nothing

                    ' The column heading takes two rows. Sr. No, Log Date Time, Running Step and
                    ' Remark are passed a row span of 2. Temperature spans intTempChannelNo + 1
                    ' columns, covering SV and each channel, and the humidity or pressure label
                    ' spans intPressureChannelNo columns. The second-row cells sit beneath these
                    ' group labels.
                    pdfTableHeaderNames.AddCell(SetCellText("Sr. No", "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), 2, intColSpan, Rectangle.BOX))
                    pdfTableHeaderNames.AddCell(SetCellText("Log Date Time", "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), 2, intColSpan, Rectangle.BOX))

                    pdfTableHeaderNames.AddCell(SetCellText("Temperature ( º C )", "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), 0, intTempChannelNo + 1, Rectangle.BOX))
                    ' The extra channel group is labelled as humidity for device code HC and as
                    ' pressure for TP.
                    If strEquipmentDevice_Code = "HC" Then
                        pdfTableHeaderNames.AddCell(SetCellText("Humidty " & vbCrLf & "( %RH )", "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), 0, intPressureChannelNo, Rectangle.BOX))
                    ElseIf strEquipmentDevice_Code = "TP" Then
                        pdfTableHeaderNames.AddCell(SetCellText("Pressure " & vbCrLf & "(" & strReportPressureUnit & ")", "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), 0, intPressureChannelNo, Rectangle.BOX))
                    End If

                    pdfTableHeaderNames.AddCell(SetCellText("Running Step", "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), 2, 1, Rectangle.BOX))
                    pdfTableHeaderNames.AddCell(SetCellText("Remark", "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), 2, 1, Rectangle.BOX))

                    pdfTableHeaderNames.AddCell(SetCellText("SV", "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), 0, 0, Rectangle.BOX))

                    For intLoop As Integer = 1 To intTempChannelNo
                        pdfTableHeaderNames.AddCell(SetCellText("CH" & intLoop, "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
                    Next

                    For intLoop As Integer = 1 To intPressureChannelNo
                        pdfTableHeaderNames.AddCell(SetCellText("CH" & intLoop, "C", HeaderCellFont, New iTextSharp.text.BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
                    Next


                    ' The whole heading block becomes a single full-width cell of pdftable, so it
                    ' sits inline just before the group's data rows.
                    objPdfCell = New PdfPCell
                    objPdfCell.AddElement(pdfTableHeaderNames)
                    objPdfCell.VerticalAlignment = Element.ALIGN_TOP
                    objPdfCell.HorizontalAlignment = Element.ALIGN_CENTER
                    objPdfCell.Border = Rectangle.NO_BORDER
                    objPdfCell.Colspan = intColumns
                    objPdfCell.PaddingBottom = 0
                    pdftable.AddCell(objPdfCell)

                End If

                Try

                    ' Reports progress as the row index out of the batch's row count.
                    UpdateProgressBar(i, mydt.Rows.Count, objBackgroundWorker)

                    'Srl-no
                    pdftable.AddCell(SetCellText(i + 1, "C", ContentFont, Nothing, 0, 0, Rectangle.BOX))

                    ' Starts at 1, so data column 0 is not printed. Together with the serial cell
                    ' before it and the blank cell after it, each row supplies intColumns cells.
                    For intData As Integer = 1 To mydt.Columns.Count - 1

                        Try
                            If mydt.Columns.Item(intData).ColumnName = "LogDateTime" Then
                                ' LogDateTime is formatted with the setup table's
                                ' LogDateTimeFormat; every other value is printed as it stands.
                                strData = FormatDateTime(mydt.Rows(i).Item("LogDateTime"), MyApplicationSetupDataTable.Rows(0).Item("LogDateTimeFormat"), "DTT", 0)
                                strAlign = "C"
                                pdftable.AddCell(SetCellText(strData, strAlign, ContentFont, Nothing, 0, 0, Rectangle.BOX))

                            Else
                                strData = mydt.Rows(i).Item(intData)
                                pdftable.AddCell(SetCellText(strData, "C", ContentFont, Nothing, 0, 0, Rectangle.BOX))
                            End If
                        Catch ex As Exception
                            ' A failing cell records its message and the loop goes on to the next
                            ' column; strReportError keeps only the latest message.
                            strReportError = "CREATING LOG TABLE FOR LOOP" + vbCrLf + vbCrLf + ex.Message
                        End Try
                    Next intData

                    'blank
                    pdftable.AddCell(SetCellText("", "C", ContentFont, Nothing, 0, 0, Rectangle.BOX))

                Catch ex As Exception
                    strReportError = "CREATING LOG TABLE" + vbCrLf + vbCrLf + ex.Message
                End Try
            Next i

            strProgress = "BINDING DATA. PLEASE WAIT WILL TAKE TIME...."
            ' Progress is reported with -1 before the table is added to the document, and 100 of
            ' 100 once it is done.
            UpdateProgressBar(-1, 100, objBackgroundWorker)

            If Not pdftable Is Nothing Then

                pdfDoc.Add(pdftable)

                ' A new page separates batches, and no page break follows the last batch row.
                If MyBatchCount <> MyBatchDataTable.Rows.Count - 1 Then
                    pdfDoc.NewPage()
                End If

            End If

            UpdateProgressBar(100, 100, objBackgroundWorker)

        Next MyBatchCount
    End Sub

End Class
