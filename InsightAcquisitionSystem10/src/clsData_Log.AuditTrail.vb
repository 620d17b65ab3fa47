' Builds audit-trail report tables with iTextSharp and appends each one to the shared PDF document
' pdfDoc. There are four: a user trail, an equipment trail, and two alarm trails, one of them with
' a batch column. Every method follows the same path: it creates a PdfPTable as wide as the page
' less 80 points, sets relative column widths and adds a shaded header row. It then adds a
' serial-number cell plus one cell per column for each DataTable row, and finally adds the table
' to pdfDoc, which must already be open. Class-level fields such as pdftable, strData, strAlign
' and strProgress are shared and overwritten by each method, so the methods must not run at the
' same time. Errors are written to strReportError instead of being thrown, except that a Nothing
' DataTable fails in the row loop and reaches the caller.
Imports System.ComponentModel
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports Insight_Acquisition_System_1_0.modTrending
Imports Insight_Acquisition_System_1_0.modProjectRelatedFunction
Imports Insight_Acquisition_System_1_0.modApplicationSetup

Partial Public Class clsData_Log

    ''' <summary>
    ''' Builds a four-column table: the serial number, then three data columns. PdfPTable fills
    ''' cells left to right and wraps after four, so a row lines up only when MyTempDataTable holds
    ''' exactly three columns in header order: date time, login name, event.
    ''' </summary>
    Private Sub UserAuditTrail(MyTempDataTable As DataTable)
        '***********************************************************************************
        '   PURPOSE:      Populated the user audit trails table 
        '   PARAMETERS:   MyTempDataTable
        '   RETURNS:      Nothing
        '***********************************************************************************

        pdftable = New PdfPTable(4) 'declairing no of columns
        ' With LockedWidth set, TotalWidth is the width used and WidthPercentage has no effect. On
        ' an A4 page 595 points wide the table is 515 points, leaving 40 points on each side when
        ' centred.
        pdftable.TotalWidth = pdfDoc.PageSize.Width - 80
        pdftable.WidthPercentage = 90
        pdftable.HorizontalAlignment = Element.ALIGN_CENTER
        pdftable.LockedWidth = True
        pdftable.DefaultCell.Border = Rectangle.NO_BORDER
        ' The first row, the column titles, is repeated at the top of every page the table spills
        ' onto.
        pdftable.HeaderRows = 1

        strProgress = "PROCESSING COLUMNS WIDTHS"

        Try
            'setting width according to requirement take total_width in constructore fuction
            Dim colWidth As Single() = New Single(3) {}
            ' SetWidths takes relative widths and scales them to TotalWidth. These shares sum to
            ' 1, so on A4 the columns are 51.5, 128.75, 103 and 231.75 points.
            colWidth(0) = CSng((pdfDoc.PageSize.Width - 80) * 0.1) 'sr no
            colWidth(1) = CSng((pdfDoc.PageSize.Width - 80) * 0.25) 'log date time
            colWidth(2) = CSng((pdfDoc.PageSize.Width - 80) * 0.2) 'login name
            colWidth(3) = CSng((pdfDoc.PageSize.Width - 80) * 0.45) 'event
            pdftable.SetWidths(colWidth)
        Catch ex As Exception
            ' On failure the method leaves before any cell is added and nothing is written to
            ' pdfDoc, so the caller learns of it only through strReportError.
            strReportError = "SETTING COLUMN WIDTHS" & vbNewLine & vbNewLine & ex.Message
            Exit Sub
        End Try

        lngProgress = 0

        intRowSpan = 0
        intColSpan = 0

        ' Header cells use the header font on a background built from the RGB parts of
        ' BgBackColor, with no row or column span.
        pdftable.AddCell(SetCellText("Sr. No", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("Log Date Time", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("Login Name", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("Event", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))

        strProgress = "PROCESSING DATA"
        lngProgress = 0
        ' No Try guards the row count, so a Nothing DataTable throws to the caller. An empty one
        ' skips the loop, and only the header row is added to the document.
        For i = 0 To MyTempDataTable.Rows.Count - 1
            Try
                ' Progress is reported before row i is built, so the first row reports 0 of
                ' Rows.Count and the last reports Rows.Count - 1.
                UpdateProgressBar(i, MyTempDataTable.Rows.Count, objBackgroundWorker)
                ' Serial numbers start at 1 and come from the loop index, not from the data, so
                ' they stay sequential whatever the rows hold.
                pdftable.AddCell(SetCellText(i + 1, "C", ContentFont, Nothing, 0, 0, Rectangle.BOX))
                For CellCount = 0 To MyTempDataTable.Columns.Count - 1
                    Try
                        ' The date column is found by name, not by position, so it is formatted
                        ' wherever it sits. It is shown centred, and all other values are left
                        ' aligned.
                        If MyTempDataTable.Columns(CellCount).ColumnName = "LogDateTime" Then
                            ' Uses the format held in the first row of the application setup
                            ' table. If that table has no row, the lookup throws and the inner
                            ' Catch records it.
                            strData = FormatDateTime(MyTempDataTable.Rows(i).Item("LogDateTime"), MyApplicationSetupDataTable.Rows(0).Item("AuditDateTimeFormat"), "DTT", 0)
                            strAlign = "C"
                        Else
                            ' ToString turns DBNull into an empty string, so a NULL value gives a
                            ' blank cell.
                            strData = MyTempDataTable.Rows(i).Item(CellCount).ToString
                            strAlign = "L"
                        End If
                        ' A cell is added only when this line is reached. A value that throws
                        ' earlier leaves no cell for that column, and the later cells of that row
                        ' each move one place to the left.
                        pdftable.AddCell(SetCellText(strData, strAlign, ContentFont, Nothing, 0, 0, Rectangle.BOX))
                    Catch ex As Exception
                        ' Each failure overwrites strReportError, so after the loop it holds only
                        ' the last error. The loop carries on with the next column.
                        strReportError = "CREATING LOG TABLE FOR LOOP" & vbNewLine & vbNewLine & ex.Message
                    End Try
                Next
            Catch ex As Exception
                ' An error outside the cell loop, such as in the progress update or the serial
                ' cell, skips the rest of that row and moves on to the next row.
                strReportError = "CREATING LOG TABLE" & vbNewLine & vbNewLine & ex.Message
            End Try
        Next

        strProgress = "BINDING DATA. PLEASE WAIT WILL TAKE TIME...."
        ' Called with -1 just before pdfDoc.Add, which lays out the whole table and can take the
        ' longest on a large trail. The call with 100 of 100 follows once the table is written.
        UpdateProgressBar(-1, 100, objBackgroundWorker)
        If Not pdftable Is Nothing Then
            pdfDoc.Add(pdftable)
        End If

        UpdateProgressBar(100, 100, objBackgroundWorker)

    End Sub

    ''' <summary>
    ''' Builds eight columns: the serial number plus seven data columns, which must come in header
    ''' order, from log date time through comments, for the cells to line up.
    ''' </summary>
    Private Sub EquipmentAuditTrail(MyTempDataTable As DataTable)
        '***********************************************************************************
        '   PURPOSE:      Creates the equipment  audit records
        '   PARAMETERS:   MyTempDataTable
        '   RETURNS:      Nothing
        '***********************************************************************************

        pdftable = New PdfPTable(8) 'declairing no of columns
        pdftable.TotalWidth = pdfDoc.PageSize.Width - 80
        pdftable.WidthPercentage = 90
        pdftable.HorizontalAlignment = Element.ALIGN_CENTER
        pdftable.LockedWidth = True
        pdftable.DefaultCell.Border = Rectangle.NO_BORDER
        pdftable.HeaderRows = 1

        strProgress = "PROCESSING COLUMNS WIDTHS"

        Try
            'setting width according to requirement take total_width in constructore fuction
            Dim colWidth As Single() = New Single(7) {}
            ' These shares sum to 1. On A4 (515 points) they give 25.75, 103, 51.5, 51.5, 77.25,
            ' 51.5, 51.5 and 103 points.
            colWidth(0) = CSng((pdfDoc.PageSize.Width - 80) * 0.05) 'sr no
            colWidth(1) = CSng((pdfDoc.PageSize.Width - 80) * 0.2) 'log date time
            colWidth(2) = CSng((pdfDoc.PageSize.Width - 80) * 0.1) 'equipment name
            colWidth(3) = CSng((pdfDoc.PageSize.Width - 80) * 0.1) 'login name
            colWidth(4) = CSng((pdfDoc.PageSize.Width - 80) * 0.15) 'Parameter
            colWidth(5) = CSng((pdfDoc.PageSize.Width - 80) * 0.1) 'old value
            colWidth(6) = CSng((pdfDoc.PageSize.Width - 80) * 0.1) 'new value
            colWidth(7) = CSng((pdfDoc.PageSize.Width - 80) * 0.2) 'comments

            pdftable.SetWidths(colWidth)
        Catch ex As Exception
            strReportError = "SETTING COLUMN WIDTHS" & vbNewLine & vbNewLine & ex.Message
            Exit Sub
        End Try

        lngProgress = 0

        intRowSpan = 0
        intColSpan = 0
        strProgress = "PROCESSING COLUMN HEADERS"
        pdftable.AddCell(SetCellText("Sr. No", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("Log Date Time", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("Equipment Name", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("Login Name", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("Parameter", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("Old Value", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("New Value", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("Comments", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))

        strProgress = "PROCESSING DATA"
        lngProgress = 0
        For i = 0 To MyTempDataTable.Rows.Count - 1
            Try
                UpdateProgressBar(i, MyTempDataTable.Rows.Count, objBackgroundWorker)
                pdftable.AddCell(SetCellText(i + 1, "C", ContentFont, Nothing, 0, 0, Rectangle.BOX))
                For CellCount = 0 To MyTempDataTable.Columns.Count - 1
                    Try
                        ' Handled as in the user trail: LogDateTime is formatted and centred, and
                        ' every other column is its text, left aligned.
                        If MyTempDataTable.Columns(CellCount).ColumnName = "LogDateTime" Then
                            strData = FormatDateTime(MyTempDataTable.Rows(i).Item("LogDateTime"), MyApplicationSetupDataTable.Rows(0).Item("AuditDateTimeFormat"), "DTT", 0)
                            strAlign = "C"
                        Else
                            ' ToString turns DBNull into an empty string, so a NULL value gives a
                            ' blank cell.
                            strData = MyTempDataTable.Rows(i).Item(CellCount).ToString
                            strAlign = "L"
                        End If
                        ' Cells go into the table in the order of the data table's columns, so
                        ' that order decides which header each value falls under.
                        pdftable.AddCell(SetCellText(strData, strAlign, ContentFont, Nothing, 0, 0, Rectangle.BOX))

                    Catch ex As Exception
                        strReportError = "CREATING LOG TABLE FOR LOOP" & vbNewLine & vbNewLine & ex.Message
                    End Try
                Next
            Catch ex As Exception
                strReportError = "CREATING LOG TABLE" & vbNewLine & vbNewLine & ex.Message
            End Try
        Next

        strProgress = "BINDING DATA. PLEASE WAIT WILL TAKE TIME...."
        UpdateProgressBar(-1, 100, objBackgroundWorker)
        If Not pdftable Is Nothing Then
            pdfDoc.Add(pdftable)
        End If

        UpdateProgressBar(100, 100, objBackgroundWorker)
    End Sub

    'Alarm Audit Trail Batch Wise
    Private Sub AlarmAuditTrailBatchWise(MyTempDataTable As DataTable)
        '***********************************************************************************
        '   PURPOSE:      Creates the Alarm Audit Trail Batch Wise
        '   PARAMETERS:   MyTempDataTable
        '   RETURNS:      Nothing
        '***********************************************************************************

        pdftable = New PdfPTable(8) 'declairing no of columns
        ' Eight columns, as in the equipment trail, but with Batch No, Alarm Description and Ack
        ' Date Time among them. The data columns must follow the header order.
        pdftable.TotalWidth = pdfDoc.PageSize.Width - 80
        pdftable.WidthPercentage = 90
        pdftable.HorizontalAlignment = Element.ALIGN_CENTER
        pdftable.LockedWidth = True
        pdftable.DefaultCell.Border = Rectangle.NO_BORDER
        pdftable.HeaderRows = 1

        strProgress = "PROCESSING COLUMNS WIDTHS"

        Try
            'setting width according to requirement take total_width in constructore fuction

            Dim colWidth As Single() = New Single(7) {}
            ' These shares add up to 1.03. Because SetWidths treats them as relative, they are
            ' scaled to fit 515 points: Sr. No gets 0.05 / 1.03 of the width, about 25 points on
            ' A4.
            colWidth(0) = CSng((pdfDoc.PageSize.Width - 80) * 0.05) 'sr no
            colWidth(1) = CSng((pdfDoc.PageSize.Width - 80) * 0.15) 'log date time
            colWidth(2) = CSng((pdfDoc.PageSize.Width - 80) * 0.08) 'Batch No
            colWidth(3) = CSng((pdfDoc.PageSize.Width - 80) * 0.1) 'equipment name
            colWidth(4) = CSng((pdfDoc.PageSize.Width - 80) * 0.2) 'alarm description
            colWidth(5) = CSng((pdfDoc.PageSize.Width - 80) * 0.15) 'ack date time
            colWidth(6) = CSng((pdfDoc.PageSize.Width - 80) * 0.1) 'login name
            colWidth(7) = CSng((pdfDoc.PageSize.Width - 80) * 0.2) 'comments
            pdftable.SetWidths(colWidth)
        Catch ex As Exception
            strReportError = "SETTING COLUMN WIDTHS" & vbNewLine & vbNewLine & ex.Message
            Exit Sub
        End Try

        lngProgress = 0

        intRowSpan = 0
        intColSpan = 0
        strProgress = "PROCESSING COLUMN HEADERS"
        pdftable.AddCell(SetCellText("Sr. No", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("Log Date Time", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("Batch No", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("Equipment Name", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("Alarm Description", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("Ack Date Time", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("Login Name", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("Comments", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))

        strProgress = "PROCESSING DATA"
        lngProgress = 0
        For i = 0 To MyTempDataTable.Rows.Count - 1
            Try
                UpdateProgressBar(i, MyTempDataTable.Rows.Count, objBackgroundWorker)
                pdftable.AddCell(SetCellText(i + 1, "C", ContentFont, Nothing, 0, 0, Rectangle.BOX))
                For CellCount = 0 To MyTempDataTable.Columns.Count - 1
                    Try
                        If MyTempDataTable.Columns(CellCount).ColumnName = "LogDateTime" Then
                            ' The log time here always uses the setup table's format. There is no
                            ' application-code override as in AlarmAuditTrail.
                            strData = FormatDateTime(MyTempDataTable.Rows(i).Item("LogDateTime"), MyApplicationSetupDataTable.Rows(0).Item("AuditDateTimeFormat"), "DTT", 0)
                            strAlign = "C"
                        ElseIf MyTempDataTable.Columns(CellCount).ColumnName = "AckDateTime" Then
                            ' IsDBNull is tested first and AndAlso stops there, so a NULL
                            ' acknowledgement time never reaches the comparison or FormatDateTime
                            ' and prints as a blank cell.
                            If Not IsDBNull(MyTempDataTable.Rows(i).Item("AckDateTime")) AndAlso MyTempDataTable.Rows(i).Item("AckDateTime") <> String.Empty Then
                                strData = FormatDateTime(MyTempDataTable.Rows(i).Item("AckDateTime"), MyApplicationSetupDataTable.Rows(0).Item("AuditDateTimeFormat"), "DTT", 0)
                            Else
                                strData = String.Empty
                            End If

                            strAlign = "C"
                        Else
                            ' Both branches give the value's text, so an empty or NULL value
                            ' yields a blank, left-aligned cell.
                            If MyTempDataTable.Rows(i).Item(CellCount).ToString <> String.Empty Then
                                strData = MyTempDataTable.Rows(i).Item(CellCount).ToString
                            Else
                                strData = String.Empty
                            End If
                            strAlign = "L"
                        End If
                        pdftable.AddCell(SetCellText(strData, strAlign, ContentFont, Nothing, 0, 0, Rectangle.BOX))

                    Catch ex As Exception
                        strReportError = "CREATING LOG TABLE FOR LOOP" & vbNewLine & vbNewLine & ex.Message
                    End Try
                Next
            Catch ex As Exception
                strReportError = "CREATING LOG TABLE" & vbNewLine & vbNewLine & ex.Message
            End Try
        Next

        ' The same closing sequence as the other trails: progress is reported around the single
        ' pdfDoc.Add that writes the whole table.
        strProgress = "BINDING DATA. PLEASE WAIT WILL TAKE TIME...."
        UpdateProgressBar(-1, 100, objBackgroundWorker)
        If Not pdftable Is Nothing Then
            pdfDoc.Add(pdftable)
        End If

        UpdateProgressBar(100, 100, objBackgroundWorker)
    End Sub

    ''' <summary>
    ''' Seven columns: the batch-wise layout without Batch No, so the data table must hold six
    ''' columns in header order.
    ''' </summary>
    Private Sub AlarmAuditTrail(MyTempDataTable As DataTable)
        '***********************************************************************************
        '   PURPOSE:      Creates the Alarm Audit Trail 
        '   PARAMETERS:   MyTempDataTable
        '   RETURNS:      Nothing
        '***********************************************************************************

        pdftable = New PdfPTable(7) 'declairing no of columns
        pdftable.TotalWidth = pdfDoc.PageSize.Width - 80
        pdftable.WidthPercentage = 90
        pdftable.HorizontalAlignment = Element.ALIGN_CENTER
        pdftable.LockedWidth = True
        pdftable.DefaultCell.Border = Rectangle.NO_BORDER
        pdftable.HeaderRows = 1

        strProgress = "PROCESSING COLUMNS WIDTHS"

        Try
            'setting width according to requirement take total_width in constructore fuction
            Dim colWidth As Single() = New Single(6) {}
            ' These shares sum to 1.04 and are scaled to TotalWidth. The description column gets
            ' 0.3 / 1.04 of the width, about 148.6 points on A4.
            colWidth(0) = CSng((pdfDoc.PageSize.Width - 80) * 0.05) 'sr no
            colWidth(1) = CSng((pdfDoc.PageSize.Width - 80) * 0.14) 'log date time
            colWidth(2) = CSng((pdfDoc.PageSize.Width - 80) * 0.1) 'equipment name
            colWidth(3) = CSng((pdfDoc.PageSize.Width - 80) * 0.3) 'alarm description
            colWidth(4) = CSng((pdfDoc.PageSize.Width - 80) * 0.15) 'ack date time
            colWidth(5) = CSng((pdfDoc.PageSize.Width - 80) * 0.1) 'login name
            colWidth(6) = CSng((pdfDoc.PageSize.Width - 80) * 0.2) 'comments
            pdftable.SetWidths(colWidth)
        Catch ex As Exception
            strReportError = "SETTING COLUMN WIDTHS" & vbNewLine & vbNewLine & ex.Message
            Exit Sub
        End Try

        lngProgress = 0

        intRowSpan = 0
        intColSpan = 0
        strProgress = "PROCESSING COLUMN HEADERS"
        pdftable.AddCell(SetCellText("Sr. No", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("Log Date Time", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("Equipment Name", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("Alarm Description", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("Ack Date Time", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("Login Name", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))
        pdftable.AddCell(SetCellText("Comments", "C", HeaderCellFont, New BaseColor(BgBackColor.R, BgBackColor.G, BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX))

        strProgress = "PROCESSING DATA"
        lngProgress = 0
        For i = 0 To MyTempDataTable.Rows.Count - 1
            Try
                UpdateProgressBar(i, MyTempDataTable.Rows.Count, objBackgroundWorker)
                pdftable.AddCell(SetCellText(i + 1, "C", ContentFont, Nothing, 0, 0, Rectangle.BOX))
                For CellCount = 0 To MyTempDataTable.Columns.Count - 1
                    Try
                        If MyTempDataTable.Columns(CellCount).ColumnName = "LogDateTime" Then
                            ' When strApplicationCode equals strQE_2_2, the log time uses the
                            ' fixed pattern dd-MM-yyyy HH:mm instead of the setup table's
                            ' AuditDateTimeFormat.
                            If strApplicationCode = strQE_2_2 Then
                                strData = FormatDateTime(MyTempDataTable.Rows(i).Item("LogDateTime"), "dd-MM-yyyy HH:mm", "DTT", 0)
                            Else
                                strData = FormatDateTime(MyTempDataTable.Rows(i).Item("LogDateTime"), MyApplicationSetupDataTable.Rows(0).Item("AuditDateTimeFormat"), "DTT", 0)
                            End If
                            strAlign = "C"
                        ElseIf MyTempDataTable.Columns(CellCount).ColumnName = "AckDateTime" Then
                            ' The acknowledgement time keeps the setup format for every
                            ' application code. Under the fixed log pattern above, the two time
                            ' columns can therefore be laid out differently.
                            If Not IsDBNull(MyTempDataTable.Rows(i).Item("AckDateTime")) AndAlso MyTempDataTable.Rows(i).Item("AckDateTime") <> String.Empty Then
                                strData = FormatDateTime(MyTempDataTable.Rows(i).Item("AckDateTime"), MyApplicationSetupDataTable.Rows(0).Item("AuditDateTimeFormat"), "DTT", 0)
                            Else
                                strData = String.Empty
                            End If

                            strAlign = "C"
                        Else
                            ' The DBNull check must come first: AndAlso skips the string
                            ' comparison for NULL values, which then print as blank cells.
                            If Not IsDBNull(MyTempDataTable.Rows(i).Item(CellCount)) AndAlso MyTempDataTable.Rows(i).Item(CellCount) <> String.Empty Then
                                ' The cell's object value is assigned to strData directly and
                                ' converted on assignment, rather than through ToString as in the
                                ' other trails.
                                strData = MyTempDataTable.Rows(i).Item(CellCount)
                            Else
                                strData = String.Empty
                            End If

                            strAlign = "L"
                        End If
                        pdftable.AddCell(SetCellText(strData, strAlign, ContentFont, Nothing, 0, 0, Rectangle.BOX))

                    Catch ex As Exception
                        strReportError = "CREATING LOG TABLE FOR LOOP" & vbNewLine & vbNewLine & ex.Message
                    End Try
                Next
            Catch ex As Exception
                strReportError = "CREATING LOG TABLE" & vbNewLine & vbNewLine & ex.Message
            End Try
        Next

        strProgress = "BINDING DATA. PLEASE WAIT WILL TAKE TIME...."
        UpdateProgressBar(-1, 100, objBackgroundWorker)
        If Not pdftable Is Nothing Then
            pdfDoc.Add(pdftable)
        End If

        ' Setting progress to 100 of 100 after the table is added marks this report section as
        ' finished.
        UpdateProgressBar(100, 100, objBackgroundWorker)

    End Sub

End Class
