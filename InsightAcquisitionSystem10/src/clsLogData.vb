' Turns a DataTable into an iTextSharp PdfPTable for a batch report, which the caller then adds to
' an open document. Callers fill the public column arrays first: strColHeader fixes the column
' count, and strColWith, strColAlign, strTempColHeader and strHumColHeader are read alongside it.
' LogData draws a two-row header whose grouping depends on the global TmpFlg and HumFlg. It then
' writes one cell per value, formatting dates and numbering rows. InRange decides for each value
' whether it lies strictly inside the global temperature or humidity limits, and values outside
' those limits print bold.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Linq
Imports iTextSharp.text.html
Imports System.Math
Imports System.Security.Cryptography
Imports System.Net.Mail

Public Class clsLogData
    Public strQuery As String
    Public MyFullBatchViewDataTable As DataTable
    ''' <summary>
    ''' These are the column captions, one per PDF column. Indexes 0 and 1 sit under the fixed
    ''' row-spanning Sr. No and Log Date Time cells, and index 2 onward forms the second header row.
    ''' A caption of "SV" also advances the limit set that InRange uses.
    ''' </summary>
    Public strColHeader() As String
    Public strColUnit() As String
    ''' <summary>
    ''' Each entry is a fraction of the usable width (page width minus 80 points), held as text and
    ''' converted to Single; for example, "0.1" on a 595-point page gives 51.5 points.
    ''' </summary>
    Public strColWith() As String
    ''' <summary>
    ''' Each entry is a per-column code of "C", "L" or "R"; any other value keeps iTextSharp's
    ''' default alignment.
    ''' </summary>
    Public strColAlign() As String
    Public strFromDate As String
    Public strToDate As String
    Public strRecordsFromDate As String
    Public strRecordsToDate As String
    ''' <summary>
    ''' Only the Length of this array and of strHumColHeader is read, as the colspan of the
    ''' Temperature and Humidity group headers.
    ''' </summary>
    Public strTempColHeader() As String
    Public strHumColHeader() As String
    Public intUpperHeaderColSpan As Integer
    Dim pCell As PdfPCell
    Dim pParagraph As Paragraph
    Dim strFontPath As String = Environment.GetEnvironmentVariable("SystemRoot") & "\fonts\Arial.ttf"
    ''' <summary>
    ''' Arial is embedded with Identity-H encoding when the Windows font file exists, which covers
    ''' characters such as the degree sign; otherwise the built-in Helvetica is used with CP1252 and
    ''' no embedding.
    ''' </summary>
    Dim objBaseFont As BaseFont = If(IO.File.Exists(strFontPath), BaseFont.CreateFont(strFontPath, BaseFont.IDENTITY_H, BaseFont.EMBEDDED), BaseFont.CreateFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED))
    Dim Headerdeatils As Font = New Font(objBaseFont, 10, Font.BOLD, BaseColor.BLACK)
    Dim TitleFont As Font
    Dim HeadertFont As Font
    Dim ValueFont As Font
    Dim ValueFontBold As Font
    Dim SymbolFont As Font
    Dim FromDateTimeFont As Font
    Private strUpperHeader As String
    Public strTitle As String = "FULL BATCH VIEW"
    ''' <summary>
    ''' These loop counters are fields, so after LogData returns they still hold the last cell
    ''' position it reached.
    ''' </summary>
    Private iCol As Integer
    Private iRow As Long




    Public Function LogData(ByVal pdfDoc As Document, ByVal MyDataTable As DataTable) As PdfPTable
        ' Any exception caught by the outer handler leaves the function without a Return, so the
        ' caller gets Nothing.
        Try
            Dim intUnitCounter As Integer = 0
            ' The column count comes from strColHeader alone, and cells wrap to a new row after
            ' every strColHeader.Length cells. After SrNo is added, the data table must therefore
            ' have the same number of columns, or values shift into the wrong rows.
            Dim pFullBatchViewTable As New PdfPTable(strColHeader.Length)
            Dim strFontPath As String = Environment.GetEnvironmentVariable("SystemRoot") & "\fonts\Arial.ttf"
            Dim objBaseFont As BaseFont = If(IO.File.Exists(strFontPath), BaseFont.CreateFont(strFontPath, BaseFont.IDENTITY_H, BaseFont.EMBEDDED), BaseFont.CreateFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED))
            TitleFont = New Font(objBaseFont, 12, Font.BOLD, BaseColor.BLACK)
            FromDateTimeFont = New Font(objBaseFont, 12, Font.BOLD, BaseColor.BLACK)
            HeadertFont = New Font(objBaseFont, 10, Font.BOLD, BaseColor.BLACK)
            ValueFont = New Font(objBaseFont, 10, Font.NORMAL, BaseColor.BLACK)
            ValueFontBold = New Font(objBaseFont, 10, Font.BOLD, BaseColor.BLACK)
            SymbolFont = New Font(objBaseFont, 10, Font.BOLD, BaseColor.BLACK)


            ' With LockedWidth set, TotalWidth (page width minus 80) governs the table size and
            ' WidthPercentage has no effect.
            pFullBatchViewTable.TotalWidth = pdfDoc.PageSize.Width - 80
            pFullBatchViewTable.WidthPercentage = 90
            pFullBatchViewTable.HorizontalAlignment = Element.ALIGN_CENTER
            pFullBatchViewTable.LockedWidth = True
            pFullBatchViewTable.DefaultCell.Border = Rectangle.NO_BORDER

            ' The two header rows repeat at the top of every page the table spans.
            pFullBatchViewTable.HeaderRows = 2
            ' When both flags are 1, the split header further down is used instead. When both are
            ' 0, neither branch runs, and strUpperHeader and intUpperHeaderColSpan keep whatever
            ' they held before.
            If TmpFlg = 1 And HumFlg = 0 Then
                strUpperHeader = "Temperature(°C)"
                intUpperHeaderColSpan = strTempColHeader.Length
            ElseIf TmpFlg = 0 And HumFlg = 1 Then
                strUpperHeader = "Humidity"
                intUpperHeaderColSpan = strHumColHeader.Length
            End If

            ' A missing DataTable still yields a table with the layout settings above, but it has
            ' no header or data cells.
            If MyDataTable Is Nothing Then Return pFullBatchViewTable
            Dim floatW(strColHeader.Length - 1) As Single
            For ipx As Integer = 0 To (strColHeader.Length - 1)
                floatW(ipx) = (pdfDoc.PageSize.Width - 80) * strColWith(ipx)
            Next
            pFullBatchViewTable.SetWidths(floatW)
            pCell = New PdfPCell()
            pParagraph = New Paragraph()
            pParagraph.Add(New Phrase("Sr. No", Headerdeatils))
            pParagraph.Alignment = Element.ALIGN_CENTER
            pCell.AddElement(pParagraph)
            pCell.HorizontalAlignment = Element.ALIGN_CENTER
            pCell.VerticalAlignment = Element.ALIGN_TOP
            pCell.BackgroundColor = New BaseColor(221, 221, 221)
            ' This cell spans both header rows, so the second row starts filling at column 2.
            pCell.Rowspan = 2
            ' BOX draws all four borders.
            pCell.Border = Rectangle.BOX
            pFullBatchViewTable.AddCell(pCell)

            pCell = New PdfPCell()
            pParagraph = New Paragraph()
            pParagraph.Add(New Phrase("Log Date Time", Headerdeatils))
            pParagraph.Alignment = Element.ALIGN_CENTER
            pCell.AddElement(pParagraph)
            pCell.HorizontalAlignment = Element.ALIGN_CENTER
            pCell.VerticalAlignment = Element.ALIGN_TOP
            pCell.BackgroundColor = New BaseColor(221, 221, 221)
            pCell.Rowspan = 2
            pCell.Border = Rectangle.BOX
            pFullBatchViewTable.AddCell(pCell)
            ' The upper header row holds either separate Temperature and Humidity group cells or
            ' one cell for the single enabled measurement. Their colspans must add up to
            ' strColHeader.Length minus 2 for the row to close.
            If TmpFlg = 1 And HumFlg = 1 Then
                pCell = New PdfPCell()
                pParagraph = New Paragraph()
                pParagraph.Add(New Phrase("Temperature", Headerdeatils))
                pParagraph.Alignment = Element.ALIGN_CENTER
                pCell.AddElement(pParagraph)
                pCell.HorizontalAlignment = Element.ALIGN_CENTER
                pCell.VerticalAlignment = Element.ALIGN_MIDDLE
                pCell.Border = Rectangle.BOX
                pCell.Colspan = strTempColHeader.Length
                pCell.BackgroundColor = New BaseColor(221, 221, 221)
                pFullBatchViewTable.AddCell(pCell)

                pCell = New PdfPCell()
                pParagraph = New Paragraph()
                pParagraph.Add(New Phrase("Humidity", Headerdeatils))
                pParagraph.Alignment = Element.ALIGN_CENTER
                pCell.AddElement(pParagraph)
                pCell.HorizontalAlignment = Element.ALIGN_CENTER
                pCell.VerticalAlignment = Element.ALIGN_MIDDLE
                pCell.Border = Rectangle.BOX
                pCell.Colspan = strHumColHeader.Length
                pCell.BackgroundColor = New BaseColor(221, 221, 221)
                pFullBatchViewTable.AddCell(pCell)
                'Header Make for wise
            Else
                pCell = New PdfPCell()
                pParagraph = New Paragraph()
                pParagraph.Add(New Phrase(strUpperHeader, Headerdeatils))
                pParagraph.Alignment = Element.ALIGN_CENTER
                pCell.AddElement(pParagraph)
                pCell.HorizontalAlignment = Element.ALIGN_CENTER
                pCell.VerticalAlignment = Element.ALIGN_MIDDLE
                pCell.Border = Rectangle.BOX
                pCell.Colspan = intUpperHeaderColSpan
                pCell.BackgroundColor = New BaseColor(221, 221, 221)
                pFullBatchViewTable.AddCell(pCell)
            End If
            ' The second header row starts at index 2 because the row-spanning cells already cover
            ' the first two columns.
            For iHeaderCounter As Integer = 2 To strColHeader.Length - 1
                pCell = New PdfPCell()
                pParagraph = New Paragraph()
                Dim pChunk1 As New Chunk(strColHeader(iHeaderCounter), HeadertFont)
                Dim combine As Phrase = New Phrase()
                combine.Add(pChunk1)
                combine.Add(New Chunk(Environment.NewLine))
                pParagraph.Add(combine)
                pParagraph.Alignment = Element.ALIGN_CENTER
                pCell.AddElement(pParagraph)
                pCell.HorizontalAlignment = Element.ALIGN_CENTER
                pCell.VerticalAlignment = Element.ALIGN_TOP
                pCell.BackgroundColor = New BaseColor(221, 221, 221)
                pFullBatchViewTable.AddCell(pCell)
            Next


            ' An empty SrNo column is added at the front so the DataTable columns line up with
            ' strColHeader. This changes the caller's table, and a second call on the same table
            ' throws on the duplicate name, which the outer Catch turns into Nothing.
            MyDataTable.Columns.Add("SrNo").SetOrdinal(0)
            For iRow = 0 To MyDataTable.Rows.Count - 1
                ' The counter resets for each row and increments at each "SV" caption. Cells from
                ' the first SV column onward use the temperature limits, and cells from the second
                ' SV onward use the humidity limits. Numeric cells before any SV get 0, so they
                ' print bold.
                intUnitCounter = 0
                For iCol = 0 To MyDataTable.Columns.Count - 1
                    Try
                        pParagraph = New Paragraph()
                        ' Numeric values are excluded here so that a reading is never printed as a
                        ' date.
                        If IsDate(MyDataTable.Rows(iRow)(iCol)) AndAlso Not IsNumeric(MyDataTable.Rows(iRow)(iCol)) Then
                            ' Dates in the year 1900 print as a blank cell.
                            If Convert.ToDateTime(MyDataTable.Rows(iRow)(iCol)).Year = 1900 Then
                                pParagraph.Add(New Phrase(String.Empty, ValueFont))
                            Else
                                pParagraph.Add(New Phrase(modDateFunctions.TranslateDateTimeForPrint(MyDataTable.Rows(iRow)(iCol)), ValueFont))
                            End If
                        ElseIf strColHeader(iCol).Contains("Sr NO.") Then
                            pParagraph.Add(New Phrase((iRow + 1).ToString, ValueFont))
                        Else
                            If strColHeader(iCol) = "SV" Then intUnitCounter = intUnitCounter + 1
                            If InRange(MyDataTable.Rows(iRow)(iCol).ToString, intUnitCounter) Then
                                pParagraph.Add(New Phrase(MyDataTable.Rows(iRow)(iCol).ToString, ValueFont))
                            Else
                                pParagraph.Add(New Phrase(MyDataTable.Rows(iRow)(iCol).ToString, ValueFontBold))
                            End If
                        End If
                        ' In composite mode (AddElement), iTextSharp positions the text by the
                        ' paragraph's Alignment, so both the paragraph and the cell take their
                        ' alignment from the same code.
                        If strColAlign(iCol) = "C" Then
                            pParagraph.Alignment = Element.ALIGN_CENTER
                        ElseIf strColAlign(iCol) = "L" Then
                            pParagraph.Alignment = Element.ALIGN_LEFT
                        ElseIf strColAlign(iCol) = "R" Then
                            pParagraph.Alignment = Element.ALIGN_RIGHT
                        End If
                        pCell = New PdfPCell()
                        pCell.AddElement(pParagraph)
                        If strColAlign(iCol) = "C" Then
                            pCell.HorizontalAlignment = Element.ALIGN_CENTER
                        ElseIf strColAlign(iCol) = "L" Then
                            pCell.HorizontalAlignment = Element.ALIGN_LEFT
                        ElseIf strColAlign(iCol) = "R" Then
                            pCell.HorizontalAlignment = Element.ALIGN_RIGHT
                        End If
                        pFullBatchViewTable.AddCell(pCell)
                    Catch ex As Exception
                        Return Nothing
                    End Try
                Next
            Next
            Return pFullBatchViewTable
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Returns True when a value should print in the normal font. Empty or non-numeric text counts
    ''' as in range. For counter 1 the test is strRptTempLL &lt; value &lt; strRptTempUL, and for
    ''' counter 2 it is strRptHumLL &lt; value &lt; strRptHumUL, both applied after CInt rounding.
    ''' For example, with limits 20 and 30, "29.6" rounds to 30 and returns False. Any other
    ''' counter, or a conversion error caught below, returns the Boolean default False.
    ''' </summary>
    Private Function InRange(ByVal strValue As String, ByVal intCheckCounter As Integer) As Boolean
        Try : If strValue = String.Empty OrElse Not IsNumeric(strValue) Then
                : Return True '//return true if value null
            Else
                If intCheckCounter = 1 Then
                    If CInt(strRptTempLL) < CInt(strValue) AndAlso CInt(strValue) < CInt(strRptTempUL) Then
                        Return True
                    Else
                        Return False
                    End If
                ElseIf intCheckCounter = 2 Then
                    If CInt(strRptHumLL) < CInt(strValue) AndAlso CInt(strValue) < CInt(strRptHumUL) Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Function
End Class
