Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Linq
Imports iTextSharp.text.html

Imports System.Security
Imports System.Security.Cryptography
Imports System.Net.Mail

''' <summary>
''' Builds the review and approval table. Callers set strColHeader, strColWith and strColAlign with
''' one entry per column, serial column included.
''' </summary>
Public Class clsReviewApprovePDF

    ''' <summary>
    ''' Its length sets the table's column count, and index 0 is the serial column: a data cell
    ''' becomes a row number only when its header contains "Sr No", so a header spelled "Sr. No"
    ''' there prints an empty cell instead. Heading text is printed only from index 1 on.
    ''' </summary>
    Public strColHeader As String()
    ''' <summary>
    ''' Each entry is text that is converted to a number when it is multiplied by the width. Text
    ''' that is not a number throws, and LogData returns Nothing.
    ''' </summary>
    Public strColWith As String()
    ''' <summary>
    ''' Codes are "C", "L" and "R", one per column, and they are read for every data cell.
    ''' </summary>
    Public strColAlign As String()
    Public strSubColHeader As String()
    Public strTypeReport As String
    Private MyReviewDataTable As DataTable
    Private MyApproveDatatable As DataTable
    ''' <summary>
    ''' These fonts are rebuilt from a fresh base font on each LogData call.
    ''' </summary>
    Private TitleFont As Font
    Private HeadertFont As Font
    Private ValueFont As Font
    Private FromDateTimeFont As Font
    ''' <summary>
    ''' Arial from the Windows fonts folder is embedded with Identity-H encoding when the file
    ''' exists. Otherwise Helvetica with CP1252 encoding is used and is not embedded.
    ''' </summary>
    Dim strFontPath As String = Environment.GetEnvironmentVariable("SystemRoot") & "\fonts\Arial.ttf"
    Dim objBaseFont As BaseFont = If(IO.File.Exists(strFontPath), BaseFont.CreateFont(strFontPath, BaseFont.IDENTITY_H, BaseFont.EMBEDDED), BaseFont.CreateFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED))
    ''' <summary>
    ''' Built once when the object is created, from the field base font rather than the one LogData
    ''' makes. It is used for the rule rows and the group headings.
    ''' </summary>
    Dim Headerdeatils As Font = New Font(objBaseFont, 10, Font.BOLD, BaseColor.BLACK)
    Dim pCell As PdfPCell
    Dim pParagraph As Paragraph
    ''' <summary>
    ''' Returns the table, or Nothing when any step throws.
    ''' </summary>
    Public Function LogData(ByVal pdfDoc As Document, ByVal strReportType As String, ByVal MyDataTable As DataTable) As PdfPTable
        Try
            Dim pFullBatchViewTable As New PdfPTable(strColHeader.Length)
            Dim strFontPath As String = Environment.GetEnvironmentVariable("SystemRoot") & "\fonts\Arial.ttf"
            Dim objBaseFont As BaseFont = If(IO.File.Exists(strFontPath), BaseFont.CreateFont(strFontPath, BaseFont.IDENTITY_H, BaseFont.EMBEDDED), BaseFont.CreateFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED))
            TitleFont = New Font(objBaseFont, 12, Font.BOLD, BaseColor.BLACK)
            FromDateTimeFont = New Font(objBaseFont, 12, Font.BOLD, BaseColor.BLACK)
            HeadertFont = New Font(objBaseFont, 10, Font.BOLD, BaseColor.BLACK)
            ValueFont = New Font(objBaseFont, 10, Font.NORMAL, BaseColor.BLACK)

            ' On a 595 point wide page the table is 515 points wide, and because LockedWidth is
            ' set, this width wins over the 90 percent.
            pFullBatchViewTable.TotalWidth = pdfDoc.PageSize.Width - 80
            pFullBatchViewTable.WidthPercentage = 90
            pFullBatchViewTable.HorizontalAlignment = Element.ALIGN_CENTER
            pFullBatchViewTable.LockedWidth = True
            pFullBatchViewTable.DefaultCell.Border = Rectangle.NO_BORDER

            ' Only the blank top row counts as a header, so only that row repeats on later pages.
            pFullBatchViewTable.HeaderRows = 1
            ' The array has one entry per column, so SetWidths gets the length it requires. The
            ' values are relative: with entries "0.1" and "0.2" on a 515 point table, the second
            ' column is twice as wide.
            Dim floatW(strColHeader.Length - 1) As Single
            For ipx As Integer = 0 To (strColHeader.Length - 1)
                floatW(ipx) = (pdfDoc.PageSize.Width - 80) * strColWith(ipx)
            Next
            pFullBatchViewTable.SetWidths(floatW)

            ' A blank full-width row with only a bottom border draws a rule above the headings.
            pCell = New PdfPCell()
            pParagraph = New Paragraph()
            pParagraph.Add(New Phrase("", Headerdeatils))
            pParagraph.Alignment = Element.ALIGN_CENTER
            pCell.AddElement(pParagraph)
            pCell.HorizontalAlignment = Element.ALIGN_CENTER
            pCell.VerticalAlignment = Element.ALIGN_MIDDLE
            ' Spanning every column keeps this rule row to a single row.
            pCell.Colspan = strColHeader.Length
            pCell.Border = Rectangle.BOTTOM_BORDER
            pFullBatchViewTable.AddCell(pCell)


            ' Sr. No spans the group row and the column row, so the column loop starts at index 1.
            ' Record, Review and Approve span two columns each, so the group row fills seven
            ' columns; any other length shifts later cells.
            pCell = New PdfPCell()
            pParagraph = New Paragraph()
            pParagraph.Add(New Phrase("Sr. No", Headerdeatils))
            pParagraph.Alignment = Element.ALIGN_CENTER
            pCell.AddElement(pParagraph)
            pCell.HorizontalAlignment = Element.ALIGN_CENTER
            pCell.VerticalAlignment = Element.ALIGN_MIDDLE
            pCell.BackgroundColor = New BaseColor(221, 221, 221)
            ' Covers both the group row and the column heading row, so the next row gets one cell
            ' fewer.
            pCell.Rowspan = 2
            ' Only the left edge is drawn.
            pCell.Border = Rectangle.LEFT_BORDER
            pFullBatchViewTable.AddCell(pCell)

            pCell = New PdfPCell()
            pParagraph = New Paragraph()
            pParagraph.Add(New Phrase("Record", Headerdeatils))
            pParagraph.Alignment = Element.ALIGN_CENTER
            pCell.AddElement(pParagraph)
            pCell.HorizontalAlignment = Element.ALIGN_CENTER
            pCell.VerticalAlignment = Element.ALIGN_MIDDLE
            pCell.Border = Rectangle.BOX
            ' The three two-column groups plus Sr. No fill seven columns in the group row.
            pCell.Colspan = 2
            pCell.BackgroundColor = New BaseColor(221, 221, 221)
            pFullBatchViewTable.AddCell(pCell)

            pCell = New PdfPCell()
            pParagraph = New Paragraph()
            pParagraph.Add(New Phrase("Review", Headerdeatils))
            pParagraph.Alignment = Element.ALIGN_CENTER
            pCell.AddElement(pParagraph)
            pCell.HorizontalAlignment = Element.ALIGN_CENTER
            pCell.VerticalAlignment = Element.ALIGN_MIDDLE
            pCell.Border = Rectangle.BOX
            pCell.Colspan = 2
            pCell.BackgroundColor = New BaseColor(221, 221, 221)
            pFullBatchViewTable.AddCell(pCell)

            pCell = New PdfPCell()
            pParagraph = New Paragraph()
            pParagraph.Add(New Phrase("Approve", Headerdeatils))
            pParagraph.Alignment = Element.ALIGN_CENTER
            pCell.AddElement(pParagraph)
            pCell.HorizontalAlignment = Element.ALIGN_CENTER
            pCell.VerticalAlignment = Element.ALIGN_MIDDLE
            pCell.Border = Rectangle.BOX
            pCell.Colspan = 2
            pCell.BackgroundColor = New BaseColor(221, 221, 221)
            pFullBatchViewTable.AddCell(pCell)

            ' With seven columns this adds six cells, which fit under the three groups next to the
            ' spanned Sr. No cell.
            For iHeaderCounter As Integer = 1 To strColHeader.Length - 1
                pCell = New PdfPCell()
                pParagraph = New Paragraph()
                Dim pChunk1 As New Chunk(strColHeader(iHeaderCounter), HeadertFont)
                Dim combine As Phrase = New Phrase()
                combine.Add(pChunk1)
                ' The trailing new line gives each column heading an extra line of height.
                combine.Add(New Chunk(Environment.NewLine))
                pParagraph.Add(combine)
                pParagraph.Alignment = Element.ALIGN_CENTER
                pCell.AddElement(pParagraph)
                pCell.HorizontalAlignment = Element.ALIGN_CENTER
                pCell.VerticalAlignment = Element.ALIGN_TOP
                ' Unlike the Sr. No cell, every column heading is boxed on all four sides.
                pCell.Border = Rectangle.BOX
                pCell.BackgroundColor = New BaseColor(221, 221, 221)
                pFullBatchViewTable.AddCell(pCell)
            Next


            ' A missing data table returns the headings only.
            If MyDataTable Is Nothing Then Return pFullBatchViewTable
            ' An empty data table gets one blank full-width row with a top border instead of data
            ' rows.
            If MyDataTable.Rows.Count = 0 Then
                pCell = New PdfPCell()
                pParagraph = New Paragraph()
                pParagraph.Add(New Phrase("", Headerdeatils))
                pParagraph.Alignment = Element.ALIGN_CENTER
                pCell.AddElement(pParagraph)
                pCell.HorizontalAlignment = Element.ALIGN_CENTER
                pCell.VerticalAlignment = Element.ALIGN_MIDDLE
                pCell.Colspan = strColHeader.Length
                ' The top border closes the heading box, since no data row follows. The SrNo
                ' column is still added below, and the row loop does not run.
                pCell.Border = Rectangle.TOP_BORDER
                pFullBatchViewTable.AddCell(pCell)
            End If

            ' Adds an empty column at the front of the caller's table so data indexes match
            ' strColHeader. Calling again on the same table throws on the duplicate name and
            ' returns Nothing.
            MyDataTable.Columns.Add("SrNo").SetOrdinal(0)
            ' Columns are walked by index, so after the SrNo column is inserted the data must have
            ' exactly strColHeader.Length columns. With more, strColAlign(j) throws and Nothing is
            ' returned. With fewer, cells carry over and fill the next row.
            For i As Integer = 0 To MyDataTable.Rows.Count - 1
                For j As Integer = 0 To MyDataTable.Columns.Count - 1
                    Try
                        pParagraph = New Paragraph()
                        ' The new SrNo column holds DBNull, which is not a date, so it reaches the
                        ' serial check. Numeric values are skipped here even when they could parse
                        ' as dates.
                        If IsDate(MyDataTable.Rows(i)(j)) AndAlso Not IsNumeric(MyDataTable.Rows(i)(j)) Then
                            ' Any date in the year 1900 prints as blank text rather than as a
                            ' date.
                            If Convert.ToDateTime(MyDataTable.Rows(i)(j)).Year = 1900 Then
                                pParagraph.Add(New Phrase(String.Empty, ValueFont))
                            Else
                                ' The raw cell value, not a parsed date, is handed to the print
                                ' formatter.
                                pParagraph.Add(New Phrase(modDateFunctions.TranslateDateTimeForPrint(MyDataTable.Rows(i)(j)), ValueFont))
                            End If
                        ElseIf strColHeader(j).Contains("Sr No") Then
                            ' Numbering starts at 1: the third data row shows 3. Nothing is read
                            ' from the data column itself.
                            pParagraph.Add(New Phrase((i + 1).ToString, ValueFont))
                        Else
                            ' Null values turn into empty text through ToString.
                            pParagraph.Add(New Phrase(MyDataTable.Rows(i)(j).ToString, ValueFont))
                        End If
                        ' Alignment goes on the paragraph because, with AddElement, the
                        ' paragraph's alignment lays out the text.
                        If strColAlign(j) = "C" Then
                            pParagraph.Alignment = Element.ALIGN_CENTER
                        ElseIf strColAlign(j) = "L" Then
                            pParagraph.Alignment = Element.ALIGN_LEFT
                        ElseIf strColAlign(j) = "R" Then
                            pParagraph.Alignment = Element.ALIGN_RIGHT
                        End If
                        pCell = New PdfPCell()
                        pCell.AddElement(pParagraph)
                        ' The cell alignment is set as well, with the same codes as the paragraph;
                        ' any other code leaves both at their defaults.
                        If strColAlign(j) = "C" Then
                            pCell.HorizontalAlignment = Element.ALIGN_CENTER
                        ElseIf strColAlign(j) = "L" Then
                            pCell.HorizontalAlignment = Element.ALIGN_LEFT
                        ElseIf strColAlign(j) = "R" Then
                            pCell.HorizontalAlignment = Element.ALIGN_RIGHT
                        End If
                        pFullBatchViewTable.AddCell(pCell)
                    Catch ex As Exception
                        ' One failing cell discards the whole table.
                        Return Nothing
                    End Try
                Next
            Next
            ' Reached only when every cell was added. An exception before the row loop lands in
            ' the outer handler, and the function then returns its default of Nothing.
            Return pFullBatchViewTable
        Catch ex As Exception
        End Try
    End Function

End Class
