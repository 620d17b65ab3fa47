' Builds the table bodies of four PDF log reports with iTextSharp: alarm log, batch alarm log, SMS
' audit trail and email audit trail. Each builder creates a fixed-column PdfPTable in the shared
' pdftable field, sized to the width of the shared pdfDoc page less 80 points. It then writes a
' shaded header row, followed by one row per DataTable row: a 1-based serial number, then that
' row's values. Progress text goes to strProgress and the bar is driven through UpdateProgressBar
' with objBackgroundWorker, while failures inside the row loops are written to strReportError
' instead of being thrown. pdfDoc must already be open, since the finished table is added to it.
Imports System.Drawing.Color
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports System.ComponentModel


Partial Public Class clsData_Log

#Region "PDF Report"

    ''' <summary>
    ''' Builds the four-column alarm table. The DataTable columns left after the ID and batch
    ''' columns are skipped fill the three cells after the serial number, in DataTable order.
    ''' PdfPTable wraps cells into rows purely by count, so exactly three such columns keep the rows
    ''' aligned. Unlike the other builders, the whole body sits in one Try whose empty Catch ends
    ''' the method without a message on any error the inner handlers do not take.
    ''' </summary>
    Private Sub AlarmLog(ByVal MyTempDataTable As DataTable)
        Try
            pdftable = New PdfPTable(4)
            ' With LockedWidth set below, this absolute width, not the 90 percent setting, decides
            ' how wide the table is.
            pdftable.TotalWidth = pdfDoc.PageSize.Width - 80
            pdftable.WidthPercentage = 90
            pdftable.HorizontalAlignment = Element.ALIGN_CENTER
            pdftable.LockedWidth = True
            pdftable.DefaultCell.Border = Rectangle.NO_BORDER
            ' Marks the first row as a header, so iTextSharp repeats it at the top of each page
            ' the table breaks onto.
            pdftable.HeaderRows = 1
            strProgress = "PROCESSING COLUMNS WIDTHS"
            Try
                ' SetWidths treats these values as relative proportions, not points. They sum to
                ' 0.55, so on a 515-point table the serial column gets 0.05/0.55 of the width
                ' (about 47 points), each 0.15 column about 140 points and the description column
                ' about 187 points.
                Dim widths() As Single = {(pdfDoc.PageSize.Width - 80.0) * 0.05, (pdfDoc.PageSize.Width - 80.0) * 0.15, (pdfDoc.PageSize.Width - 80.0) * 0.15, (pdfDoc.PageSize.Width - 80.0) * 0.2}
                pdftable.SetWidths(widths)
            Catch ex As Exception
                ' If SetWidths throws, for example because the array length differs from the
                ' column count, the method stops before anything is added to pdfDoc.
                strReportError = "SETTING COLUMN WIDTHS" & vbCrLf & vbCrLf & ex.Message
                Exit Sub
            End Try
            lngProgress = 0
            intRowSpan = 0 : intColSpan = 0

            strProgress = "PROCESSING COLUMN HEADERS"
            ' Header cells use HeaderCellFont and a background built from the R, G and B values of
            ' BgBackColor. Their order is the column order that the data loop must reproduce.
            pdftable.AddCell(SetCellText("Sr. No", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
            pdftable.AddCell(SetCellText("Log Date Time", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
            pdftable.AddCell(SetCellText("Equipment Name", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
            pdftable.AddCell(SetCellText("Alarm Description", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))

            strProgress = "PROCESSING DATA"
            lngProgress = 0

            For i = 0 To MyTempDataTable.Rows.Count - 1
                Try
                    ' Reports i of Rows.Count before each row is built, so the last row reports
                    ' Count minus 1, for example 99 of 100. The final 100 of 100 is sent only
                    ' after the table is added.
                    UpdateProgressBar(i, MyTempDataTable.Rows.Count, objBackgroundWorker)
                    ' Numbering starts at 1 and follows DataTable row order, not any ID column.
                    pdftable.AddCell(SetCellText(i + 1, "C", ContentFont, Nothing, 0, 0, Rectangle.BOX))

                    For j As Integer = 0 To MyTempDataTable.Columns.Count - 1
                        Try
                            ' Contains matches substrings, so any column whose name merely
                            ' includes one of these three texts is also left out.
                            If MyTempDataTable.Columns(j).ColumnName.Contains("AlarmLogId") _
                                    Or MyTempDataTable.Columns(j).ColumnName.Contains("BatchNo") _
                                    Or MyTempDataTable.Columns(j).ColumnName.Contains("EquipmentId") Then
                                Continue For
                            End If
                            ' Only a column named exactly LogDateTime is formatted as a date and
                            ' centred. Every other column goes through ToString and is left
                            ' aligned, so a DBNull value prints as an empty cell.
                            If MyTempDataTable.Columns(j).ColumnName = "LogDateTime" Then
                                ' When strApplicationCode equals strQE_2_2, a fixed day-month-year
                                ' 24-hour format is used. Otherwise the format comes from
                                ' AuditDateTimeFormat in the first application setup row; if that
                                ' row is absent, this cell fails.
                                If strApplicationCode = strQE_2_2 Then
                                    strData = FormatDateTime(MyTempDataTable.Rows(i)("LogDateTime"), "dd-MM-yyyy HH:mm", "DTT", 0)
                                Else
                                    strData = FormatDateTime(MyTempDataTable.Rows(i)("LogDateTime"), MyApplicationSetupDataTable.Rows(0)("AuditDateTimeFormat"), "DTT", 0)
                                End If
                                strAlign = "C"
                            Else
                                strData = MyTempDataTable.Rows(i)(j).ToString
                                strAlign = "L"
                            End If
                            pdftable.AddCell(SetCellText(strData, strAlign, ContentFont, Nothing, 0, 0, Rectangle.BOX))
                        Catch ex As Exception
                            ' A failed cell is recorded and no cell is added for it, and the loop
                            ' moves on to the next column. strReportError holds only the latest
                            ' message, because each failure overwrites it.
                            strReportError = "CREATING LOG TABLE FOR LOOP" & vbCrLf & vbCrLf & ex.Message
                        End Try
                    Next
                Catch ex As Exception
                    ' An error outside the column loop, such as in UpdateProgressBar or the serial
                    ' cell, leaves the rest of that row unbuilt, and the loop continues with the
                    ' next row.
                    strReportError = "CREATING LOG TABLE" & vbCrLf & vbCrLf & ex.Message
                End Try
            Next
            strProgress = "BINDING DATA. PLEASE WAIT WILL TAKE TIME...."
            ' Sent with -1 before pdfDoc.Add, the step the progress text warns may take time, and
            ' with 100 of 100 after it.
            UpdateProgressBar(-1, 100, objBackgroundWorker)
            If pdftable IsNot Nothing Then
                pdfDoc.Add(pdftable)
            End If
            UpdateProgressBar(100, 100, objBackgroundWorker)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds the five-column batch alarm table, which adds a Batch No column after the log time.
    ''' It keeps BatchNo columns, so the DataTable must supply four non-skipped columns in header
    ''' order. There is no outer Try here, so an exception outside the row loop, for example from
    ''' pdfDoc.Add, reaches the caller.
    ''' </summary>
    Private Sub BatchAlarmLog(ByVal MyTempDataTable As DataTable)
        pdftable = New PdfPTable(5)
        pdftable.TotalWidth = pdfDoc.PageSize.Width - 80
        pdftable.WidthPercentage = 90
        pdftable.HorizontalAlignment = Element.ALIGN_CENTER
        pdftable.LockedWidth = True
        pdftable.DefaultCell.Border = Rectangle.NO_BORDER
        pdftable.HeaderRows = 1
        strProgress = "PROCESSING COLUMNS WIDTHS"
        Try
            ' These relative widths sum to 0.6. On a 515-point table the serial column gets about
            ' 43 points and the description column 0.2/0.6 of the width, about 172 points.
            Dim widths() As Single = {(pdfDoc.PageSize.Width - 80.0) * 0.05, (pdfDoc.PageSize.Width - 80.0) * 0.12, (pdfDoc.PageSize.Width - 80.0) * 0.08, (pdfDoc.PageSize.Width - 80.0) * 0.15, (pdfDoc.PageSize.Width - 80.0) * 0.2}
            pdftable.SetWidths(widths)
        Catch ex As Exception
            strReportError = "SETTING COLUMN WIDTHS" & vbCrLf & vbCrLf & ex.Message
            Exit Sub
        End Try
        lngProgress = 0
        intRowSpan = 0 : intColSpan = 0

        strProgress = "PROCESSING COLUMN HEADERS"
        pdftable.AddCell(SetCellText("Sr. No", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("Log Date Time", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("Batch No", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("Equipment Name", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("Alarm Description", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))

        strProgress = "PROCESSING DATA"
        lngProgress = 0

        For i = 0 To MyTempDataTable.Rows.Count - 1
            Try
                UpdateProgressBar(i, MyTempDataTable.Rows.Count, objBackgroundWorker)
                pdftable.AddCell(SetCellText(i + 1, "C", ContentFont, Nothing, 0, 0, Rectangle.BOX))

                For j As Integer = 0 To MyTempDataTable.Columns.Count - 1
                    Try
                        If MyTempDataTable.Columns(j).ColumnName.Contains("AlarmLogId") _
                                Or MyTempDataTable.Columns(j).ColumnName.Contains("EquipmentId") Then
                            Continue For
                        End If
                        If MyTempDataTable.Columns(j).ColumnName = "LogDateTime" Then
                            ' Always uses the configured audit format; the strQE_2_2 override
                            ' exists only in AlarmLog.
                            strData = FormatDateTime(MyTempDataTable.Rows(i)("LogDateTime"), MyApplicationSetupDataTable.Rows(0)("AuditDateTimeFormat"), "DTT", 0)
                            strAlign = "C"
                        Else
                            strData = MyTempDataTable.Rows(i)(j).ToString
                            strAlign = "L"
                        End If
                        pdftable.AddCell(SetCellText(strData, strAlign, ContentFont, Nothing, 0, 0, Rectangle.BOX))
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
        If pdftable IsNot Nothing Then
            pdfDoc.Add(pdftable)
        End If
        UpdateProgressBar(100, 100, objBackgroundWorker)
    End Sub

    ''' <summary>
    ''' Builds the six-column SMS audit table. No column is skipped, so every DataTable column
    ''' becomes a cell. The DataTable therefore needs exactly five columns, in the order log time,
    ''' equipment name, mobile number, message and status.
    ''' </summary>
    Private Sub SMSAuditTrail(ByVal MyTempDataTable As DataTable)
        pdftable = New PdfPTable(6)
        pdftable.TotalWidth = pdfDoc.PageSize.Width - 80
        pdftable.WidthPercentage = 90
        pdftable.HorizontalAlignment = Element.ALIGN_CENTER
        pdftable.LockedWidth = True
        pdftable.DefaultCell.Border = Rectangle.NO_BORDER
        pdftable.HeaderRows = 1
        strProgress = "PROCESSING COLUMNS WIDTHS"
        Try
            ' These widths sum to 1.0, so each value is the actual share of the table width; the
            ' message column gets 35 percent.
            Dim widths() As Single = {(pdfDoc.PageSize.Width - 80.0) * 0.05, (pdfDoc.PageSize.Width - 80.0) * 0.15, (pdfDoc.PageSize.Width - 80.0) * 0.2, (pdfDoc.PageSize.Width - 80.0) * 0.15, (pdfDoc.PageSize.Width - 80.0) * 0.35, (pdfDoc.PageSize.Width - 80.0) * 0.1}
            pdftable.SetWidths(widths)
        Catch ex As Exception
            strReportError = "SETTING COLUMN WIDTHS" & vbCrLf & vbCrLf & ex.Message
            Exit Sub
        End Try
        lngProgress = 0
        intRowSpan = 0 : intColSpan = 0

        strProgress = "PROCESSING COLUMN HEADERS"
        pdftable.AddCell(SetCellText("Sr. No", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("Log Date Time", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("Equipment Name", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("Mobile No", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("SMS Message", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("Status", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))

        strProgress = "PROCESSING DATA"
        lngProgress = 0

        For i = 0 To MyTempDataTable.Rows.Count - 1
            Try
                UpdateProgressBar(i, MyTempDataTable.Rows.Count, objBackgroundWorker)
                pdftable.AddCell(SetCellText(i + 1, "C", ContentFont, Nothing, 0, 0, Rectangle.BOX))

                For j As Integer = 0 To MyTempDataTable.Columns.Count - 1
                    Try
                        If MyTempDataTable.Columns(j).ColumnName = "LogDateTime" Then
                            strData = FormatDateTime(MyTempDataTable.Rows(i)("LogDateTime"), MyApplicationSetupDataTable.Rows(0)("AuditDateTimeFormat"), "DTT", 0)
                            strAlign = "C"
                        Else
                            ' DBNull and empty values both become an empty cell. AndAlso
                            ' short-circuits, so the string comparison runs only on values that
                            ' are not DBNull.
                            If Not IsDBNull(MyTempDataTable.Rows(i)(j)) AndAlso MyTempDataTable.Rows(i)(j) <> String.Empty Then
                                strData = MyTempDataTable.Rows(i)(j)
                            Else
                                strData = String.Empty
                            End If
                            strAlign = "L"
                        End If
                        pdftable.AddCell(SetCellText(strData, strAlign, ContentFont, Nothing, 0, 0, Rectangle.BOX))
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
        If pdftable IsNot Nothing Then
            pdfDoc.Add(pdftable)
        End If
        UpdateProgressBar(100, 100, objBackgroundWorker)
    End Sub

    ''' <summary>
    ''' Builds the six-column email audit table. It matches SMSAuditTrail except for the widths and
    ''' header labels, and the email message column has its HTML tags removed before printing.
    ''' </summary>
    Private Sub EmailAuditTrail(ByVal MyTempDataTable As DataTable)
        pdftable = New PdfPTable(6)
        pdftable.TotalWidth = pdfDoc.PageSize.Width - 80
        pdftable.WidthPercentage = 90
        pdftable.HorizontalAlignment = Element.ALIGN_CENTER
        pdftable.LockedWidth = True
        pdftable.DefaultCell.Border = Rectangle.NO_BORDER
        pdftable.HeaderRows = 1
        strProgress = "PROCESSING COLUMNS WIDTHS"
        Try
            ' These are the SMS table's proportions with the third and fourth widths swapped,
            ' giving equipment name 15 percent and email address 20 percent.
            Dim widths() As Single = {(pdfDoc.PageSize.Width - 80.0) * 0.05, (pdfDoc.PageSize.Width - 80.0) * 0.15, (pdfDoc.PageSize.Width - 80.0) * 0.15, (pdfDoc.PageSize.Width - 80.0) * 0.2, (pdfDoc.PageSize.Width - 80.0) * 0.35, (pdfDoc.PageSize.Width - 80.0) * 0.1}
            pdftable.SetWidths(widths)
        Catch ex As Exception
            strReportError = "SETTING COLUMN WIDTHS" & vbCrLf & vbCrLf & ex.Message
            Exit Sub
        End Try
        lngProgress = 0
        intRowSpan = 0 : intColSpan = 0

        strProgress = "PROCESSING COLUMN HEADERS"
        pdftable.AddCell(SetCellText("Sr. No", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("Log Date Time", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("Equipment Name", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("Email Address", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("Email Message", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("Status", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))

        strProgress = "PROCESSING DATA"
        lngProgress = 0

        For i = 0 To MyTempDataTable.Rows.Count - 1
            Try
                UpdateProgressBar(i, MyTempDataTable.Rows.Count, objBackgroundWorker)
                pdftable.AddCell(SetCellText(i + 1, "C", ContentFont, Nothing, 0, 0, Rectangle.BOX))

                For j As Integer = 0 To MyTempDataTable.Columns.Count - 1
                    Try
                        If MyTempDataTable.Columns(j).ColumnName = "LogDateTime" Then
                            strData = FormatDateTime(MyTempDataTable.Rows(i)("LogDateTime"), MyApplicationSetupDataTable.Rows(0)("AuditDateTimeFormat"), "DTT", 0)
                            strAlign = "C"
                        ElseIf MyTempDataTable.Columns(j).ColumnName.ToUpper = "EMAILMESSAGE" Then
                            strData = StripTags(MyTempDataTable.Rows(i)(j).ToString)

                        Else
                            If Not IsDBNull(MyTempDataTable.Rows(i)(j)) AndAlso MyTempDataTable.Rows(i)(j) <> String.Empty Then
                                strData = MyTempDataTable.Rows(i)(j)
                            Else
                                strData = String.Empty
                            End If
                            strAlign = "L"
                        End If
                        pdftable.AddCell(SetCellText(strData, strAlign, ContentFont, Nothing, 0, 0, Rectangle.BOX))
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
        If pdftable IsNot Nothing Then
            pdfDoc.Add(pdftable)
        End If
        UpdateProgressBar(100, 100, objBackgroundWorker)
    End Sub

    ''' <summary>
    ''' Lazily matches from each less-than sign to the nearest greater-than sign and deletes that
    ''' span, so "&lt;p&gt;Hi &lt;b&gt;all&lt;/b&gt;&lt;/p&gt;" becomes "Hi all". HTML entities are
    ''' left as they are. The dot does not match a newline by default, so a tag split across lines
    ''' stays in the text.
    ''' </summary>
    Function StripTags(ByVal html As String) As String
        Return System.Text.RegularExpressions.Regex.Replace(html, "<.*?>", "")
    End Function

#End Region

End Class
