' Renders the minimum, maximum and average reading of each logged channel as a four-column table
' in the PDF report being built. Both routines work on shared class state: the open pdfDoc, the
' pdftable field, the fonts, and single-row data tables in which each channel takes three
' consecutive columns read as min, max and avg. The first column of each group is named with the
' channel number plus Min, for example 5Min. Each routine fills a temperature section and then a
' humidity or pressure section into one table and adds it to the document once at the end.
' Progress goes through UpdateProgressBar and errors through strReportError.
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class clsData_Log

#Region "PRINT MIN MAX AVG DATA"
    ''' <summary>
    ''' Requires pdfDoc to be open, because the table is added to it directly. Replaces whatever
    ''' pdftable held and rebuilds strTemperatureSensorNo and strHumiditySensorNo, which stay filled
    ''' for the rest of the class.
    ''' </summary>
    Private Sub MinMaxAvg()
        ' Four columns: channel label, min, max and avg. Width is the page width less 80 points.
        pdftable = New PdfPTable(4)
        pdftable.TotalWidth = pdfDoc.PageSize.Width - 80
        pdftable.WidthPercentage = 90
        pdftable.HorizontalAlignment = (Element.ALIGN_CENTER)
        ' With LockedWidth set, iTextSharp sizes the table by TotalWidth rather than by
        ' WidthPercentage.
        pdftable.LockedWidth = True

        pdftable.DefaultCell.Border = PdfPCell.NO_BORDER

        ' Both checks must pass or the temperature section is skipped, including the custom column
        ' widths. Values are read only from row 0, so any further rows are ignored.
        If MyTempMinMaxDataTable IsNot Nothing Then
            If MyTempMinMaxDataTable.Rows.Count > 0 Then
                strProgress = "PROCESSING COLUMNS WIDTHS"
                Try
                    Dim columnWidths(3) As Single
                    ' Splits the usable width 20/15/15/50 percent. On a page 595 points wide, the
                    ' usable 515 gives 103, 77.25, 77.25 and 257.5. SetWidths treats these as
                    ' relative widths.
                    columnWidths(0) = (pdfDoc.PageSize.Width - 80) * (20 / 100)
                    columnWidths(1) = (pdfDoc.PageSize.Width - 80) * (15 / 100)
                    columnWidths(2) = (pdfDoc.PageSize.Width - 80) * (15 / 100)
                    columnWidths(3) = (pdfDoc.PageSize.Width - 80) * (50 / 100)
                    pdftable.SetWidths(columnWidths)
                Catch ex As Exception
                    ' A width failure abandons the whole table: the method returns before
                    ' pdfDoc.Add, so neither section reaches the document.
                    strReportError = "MIN MAX SETTING COLUMN WIDTHS" & vbCrLf & vbCrLf & ex.Message
                    Exit Sub
                End Try
                lngProgress = 0
                intRowSpan = 0
                intColSpan = 0
                ' These application codes get a generic Channel Summary heading, and every other
                ' code is labelled as temperature. The heading spans all four columns and draws
                ' only a top rule to separate it from earlier content.
                If strApplicationCode = strITH_1_0 Or strApplicationCode = strOSW_1_0 Or strApplicationCode = strMI_1_0 Or strApplicationCode = strKE_1_0 Or strApplicationCode = _
                    strQseal_1_0 Or strApplicationCode = strITH_1_0_1 Then
                    Dim Header = New PdfPCell(New Phrase("Channel Summary", HeaderCellFont))
                    Header.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                    Header.Border = PdfPCell.TOP_BORDER
                    Header.Colspan = 4
                    pdftable.AddCell(Header)
                Else
                    Dim Header = New PdfPCell(New Phrase("Temperature ( º C )", HeaderCellFont))
                    Header.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                    Header.Border = PdfPCell.TOP_BORDER
                    Header.Colspan = 4
                    pdftable.AddCell(Header)
                End If
                ' Column heading row. intRowSpan and intColSpan were reset to 0 just above and are
                ' passed to SetCellText for every cell in the section.
                pdftable.AddCell(SetCellText("Channel", "C", HeaderCellFont, Nothing, intRowSpan, intColSpan, Rectangle.NO_BORDER))
                pdftable.AddCell(SetCellText("Min", "L", HeaderCellFont, Nothing, intRowSpan, intColSpan, Rectangle.NO_BORDER))
                pdftable.AddCell(SetCellText("Max", "L", HeaderCellFont, Nothing, intRowSpan, intColSpan, Rectangle.NO_BORDER))
                pdftable.AddCell(SetCellText("Avg", "L", HeaderCellFont, Nothing, intRowSpan, intColSpan, Rectangle.NO_BORDER))

                strProgress = "PROCESSING MIN MAX"
                lngProgress = 0

                j = 0
                ' One entry per three-column group. 12 columns give an upper bound of 12 / 3 - 1 =
                ' 3, so four channels, i = 0 to 3. VB's / yields a Double that is rounded to form
                ' the bound, so the column count is expected to be a multiple of three.
                ReDim strTemperatureSensorNo(MyTempMinMaxDataTable.Columns.Count / 3 - 1)
                For i = 0 To (MyTempMinMaxDataTable.Columns.Count / 3 - 1)
                    Try
                        UpdateProgressBar(i, MyTempMinMaxDataTable.Rows.Count, objBackgroundWorker)
                        Try
                            ' j walks the columns in steps of three while i counts channels.
                            ' Column 5Min becomes sensor 5 and label CH 5.
                            strTemperatureSensorNo(i) = MyTempMinMaxDataTable.Columns(j).ColumnName.Replace("Min", String.Empty)
                            strTempString = "CH " & MyTempMinMaxDataTable.Columns(j).ColumnName.Replace("Min", String.Empty)
                            pdftable.AddCell(SetCellText(strTempString, "C", MinMaxFont, Nothing, intRowSpan, intColSpan, Rectangle.NO_BORDER))
                            ' Values are printed as stored, without numeric formatting, from
                            ' offsets j, j+1 and j+2 of row 0 under Min, Max and Avg.
                            strTempString = MyTempMinMaxDataTable.Rows(0)(j).ToString
                            pdftable.AddCell(SetCellText(strTempString, "L", MinMaxFont, Nothing, intRowSpan, intColSpan, Rectangle.NO_BORDER))
                            strTempString = MyTempMinMaxDataTable.Rows(0)(j + 1).ToString
                            pdftable.AddCell(SetCellText(strTempString, "L", MinMaxFont, Nothing, intRowSpan, intColSpan, Rectangle.NO_BORDER))
                            strTempString = MyTempMinMaxDataTable.Rows(0)(j + 2).ToString
                            pdftable.AddCell(SetCellText(strTempString, "L", MinMaxFont, Nothing, intRowSpan, intColSpan, Rectangle.NO_BORDER))
                            j = j + 3
                        Catch ex As Exception
                            ' A failed group only records its message, and the loop carries on
                            ' with the next i. Each failure overwrites strReportError, so only the
                            ' last message remains.
                            strReportError = "CREATING TEMPERATURE MIN MAX AVG TABLE FOR LOOP" & vbCrLf & vbCrLf & ex.Message
                        End Try
                    Catch ex As Exception
                        strReportError = "CREATING TEMPERATURE MIN MAX AVG TABLE" & vbCrLf & vbCrLf & ex.Message
                    End Try
                Next
            End If
        End If


        ' These rows are appended to the same table under the temperature rows. If the temperature
        ' section was skipped, SetWidths never ran and the four columns keep iTextSharp's default
        ' equal widths.
        If MyHumMinMaxDataTable IsNot Nothing Then
            If MyHumMinMaxDataTable.Rows.Count > 0 Then
                intRowSpan = 0
                intColSpan = 0

                ' Only device codes HC and TP get a section heading. For any other code, the
                ' Channel/Min/Max/Avg row follows the temperature rows directly.
                If strEquipmentDevice_Code = "HC" Then
                    Dim Header = New PdfPCell(New Phrase("Humidity ( % RH )", HeaderCellFont))
                    Header.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                    Header.Border = PdfPCell.TOP_BORDER
                    Header.Colspan = 4
                    pdftable.AddCell(Header)
                ElseIf strEquipmentDevice_Code = "TP" Then
                    Dim Header = New PdfPCell(New Phrase("Pressure ( mBar )", HeaderCellFont))
                    Header.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                    Header.Border = PdfPCell.TOP_BORDER
                    Header.Colspan = 4
                    pdftable.AddCell(Header)
                End If
                pdftable.AddCell(SetCellText("Channel", "C", HeaderCellFont, Nothing, intRowSpan, intColSpan, Rectangle.NO_BORDER))
                pdftable.AddCell(SetCellText("Min", "L", HeaderCellFont, Nothing, intRowSpan, intColSpan, Rectangle.NO_BORDER))
                pdftable.AddCell(SetCellText("Max", "L", HeaderCellFont, Nothing, intRowSpan, intColSpan, Rectangle.NO_BORDER))
                pdftable.AddCell(SetCellText("Avg", "L", HeaderCellFont, Nothing, intRowSpan, intColSpan, Rectangle.NO_BORDER))

                strProgress = "PROCESSING MIN MAX"
                lngProgress = 0

                j = 0
                ReDim strHumiditySensorNo(MyHumMinMaxDataTable.Columns.Count / 3 - 1)
                For i = 0 To (MyHumMinMaxDataTable.Columns.Count / 3 - 1)
                    Try
                        UpdateProgressBar(i, MyHumMinMaxDataTable.Rows.Count, objBackgroundWorker)
                        Try
                            strHumiditySensorNo(i) = MyHumMinMaxDataTable.Columns(j).ColumnName.Replace("Min", String.Empty)
                            ' The comparison and subtraction convert the text to a number
                            ' implicitly, so sensor 11 is stored back as 1 and the array holds the
                            ' reduced channel number as text.
                            If strHumiditySensorNo(i) > 10 Then
                                strHumiditySensorNo(i) = strHumiditySensorNo(i) - 10
                            End If
                            ' The printed label is worked out separately from the raw column name
                            ' with Val: 12Min gives Val of 12 minus 10 = 2, printed as CH 2.
                            strTempString = "CH " & (Val(MyHumMinMaxDataTable.Columns(j).ColumnName.Replace("Min", String.Empty)) - 10).ToString
                            pdftable.AddCell(SetCellText(strTempString, "C", MinMaxFont, Nothing, intRowSpan, intColSpan, Rectangle.NO_BORDER))
                            strTempString = MyHumMinMaxDataTable.Rows(0)(j).ToString
                            pdftable.AddCell(SetCellText(strTempString, "L", MinMaxFont, Nothing, intRowSpan, intColSpan, Rectangle.NO_BORDER))
                            strTempString = MyHumMinMaxDataTable.Rows(0)(j + 1).ToString
                            pdftable.AddCell(SetCellText(strTempString, "L", MinMaxFont, Nothing, intRowSpan, intColSpan, Rectangle.NO_BORDER))
                            strTempString = MyHumMinMaxDataTable.Rows(0)(j + 2).ToString
                            pdftable.AddCell(SetCellText(strTempString, "L", MinMaxFont, Nothing, intRowSpan, intColSpan, Rectangle.NO_BORDER))
                            j = j + 3
                        Catch ex As Exception
                            strReportError = "CREATING HUMIDITY MIN MAX AVG TABLE FOR LOOP" & vbCrLf & vbCrLf & ex.Message
                        End Try
                    Catch ex As Exception
                        strReportError = "CREATING HUMIDITY MIN MAX AVG TABLE" & vbCrLf & vbCrLf & ex.Message
                    End Try
                Next
            End If
        End If


        strProgress = "BINDING DATA. PLEASE WAIT WILL TAKE TIME...."
        ' This call and the one after pdfDoc.Add bracket the step that lays out the whole table at
        ' once, which the status text warns may be slow.
        UpdateProgressBar(-1, 100, objBackgroundWorker)

        ' The table is added even when both sections were skipped and it holds no rows.
        If pdftable IsNot Nothing Then
            pdfDoc.Add(pdftable)
        End If
        UpdateProgressBar(100, 100, objBackgroundWorker)

    End Sub
#End Region
#Region "PRINT SELNENOR MIN MAX AVG DATA"
    ''' <summary>
    ''' Same layout and data flow as MinMaxAvg, except that the temperature heading is fixed and
    ''' each temperature channel can be labelled with a parameter name instead of CH n.
    ''' </summary>
    Private Sub SelnenorMinMaxAvg()
        Dim MyGraphParameterFilteredDatafilter As DataRow()
        ' Starts as Nothing and stays Nothing for every channel when no parameter code begins with
        ' TST, so every label then falls back to CH n.
        Dim MyGraphParameterFilteredDataTable As DataTable = Nothing
        pdftable = New PdfPTable(4)
        pdftable.TotalWidth = pdfDoc.PageSize.Width - 80
        pdftable.WidthPercentage = 90
        pdftable.HorizontalAlignment = (Element.ALIGN_CENTER)
        pdftable.LockedWidth = True

        pdftable.DefaultCell.Border = PdfPCell.NO_BORDER

        If MyTempMinMaxDataTable IsNot Nothing Then
            If MyTempMinMaxDataTable.Rows.Count > 0 Then
                strProgress = "PROCESSING COLUMNS WIDTHS"
                Try
                    Dim columnWidths(3) As Single
                    columnWidths(0) = (pdfDoc.PageSize.Width - 80) * (20 / 100)
                    columnWidths(1) = (pdfDoc.PageSize.Width - 80) * (15 / 100)
                    columnWidths(2) = (pdfDoc.PageSize.Width - 80) * (15 / 100)
                    columnWidths(3) = (pdfDoc.PageSize.Width - 80) * (50 / 100)
                    pdftable.SetWidths(columnWidths)
                Catch ex As Exception
                    strReportError = "MIN MAX SETTING COLUMN WIDTHS" & vbCrLf & vbCrLf & ex.Message
                    Exit Sub
                End Try
                lngProgress = 0
                intRowSpan = 0
                intColSpan = 0
                ' No application-code check here: the heading is always Channel Summary.
                Dim Header = New PdfPCell(New Phrase("Channel Summary", HeaderCellFont))
                Header.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                Header.Border = PdfPCell.TOP_BORDER
                Header.Colspan = 4
                pdftable.AddCell(Header)
                pdftable.AddCell(SetCellText("Channel", "C", HeaderCellFont, Nothing, intRowSpan, intColSpan, Rectangle.NO_BORDER))
                pdftable.AddCell(SetCellText("Min", "L", HeaderCellFont, Nothing, intRowSpan, intColSpan, Rectangle.NO_BORDER))
                pdftable.AddCell(SetCellText("Max", "L", HeaderCellFont, Nothing, intRowSpan, intColSpan, Rectangle.NO_BORDER))
                pdftable.AddCell(SetCellText("Avg", "L", HeaderCellFont, Nothing, intRowSpan, intColSpan, Rectangle.NO_BORDER))

                strProgress = "PROCESSING MIN MAX"
                lngProgress = 0

                j = 0
                ' Rebuilt on each call, one sensor-number entry per three-column group, as in
                ' MinMaxAvg.
                ReDim strTemperatureSensorNo(MyTempMinMaxDataTable.Columns.Count / 3 - 1)
                For i = 0 To (MyTempMinMaxDataTable.Columns.Count / 3 - 1)
                    Try
                        UpdateProgressBar(i, MyTempMinMaxDataTable.Rows.Count, objBackgroundWorker)
                        Try
                            strTemperatureSensorNo(i) = MyTempMinMaxDataTable.Columns(j).ColumnName.Replace("Min", String.Empty)
                            ''MERGE TEMPERATURE SENSOR NAME AND CALIBRATION NUMBER CHANGE
                            If MyGraphParameterDataTable.Select("ParameterCode like 'TST%'").Length > 0 Then
                                ' Matches the parameter whose code is T followed by the sensor
                                ' number, so sensor 3 matches ParameterCode T3. A match is copied
                                ' into a table so that ParameterName can be read from its first
                                ' row. No match resets the table to Nothing, so the previous
                                ' channel's name is not carried over.
                                MyGraphParameterFilteredDatafilter = MyGraphParameterDataTable.Select("ParameterCode IN ('" & "T" & strTemperatureSensorNo(i) & "')")
                                If MyGraphParameterFilteredDatafilter.Length > 0 Then
                                    MyGraphParameterFilteredDataTable = MyGraphParameterFilteredDatafilter.CopyToDataTable
                                Else
                                    MyGraphParameterFilteredDataTable = Nothing
                                End If
                            End If
                            ' A matched parameter name replaces the generic label. When several
                            ' rows match, only the first is used.
                            If IsNothing(MyGraphParameterFilteredDataTable) = False AndAlso MyGraphParameterFilteredDataTable.Rows.Count > 0 Then
                                strTempString = MyGraphParameterFilteredDataTable.Rows(0)("ParameterName").ToString
                            Else
                                strTempString = "CH " & MyTempMinMaxDataTable.Columns(j).ColumnName.Replace("Min", String.Empty)
                            End If
                            pdftable.AddCell(SetCellText(strTempString, "C", MinMaxFont, Nothing, intRowSpan, intColSpan, Rectangle.NO_BORDER))
                            strTempString = MyTempMinMaxDataTable.Rows(0)(j).ToString
                            pdftable.AddCell(SetCellText(strTempString, "L", MinMaxFont, Nothing, intRowSpan, intColSpan, Rectangle.NO_BORDER))
                            strTempString = MyTempMinMaxDataTable.Rows(0)(j + 1).ToString
                            pdftable.AddCell(SetCellText(strTempString, "L", MinMaxFont, Nothing, intRowSpan, intColSpan, Rectangle.NO_BORDER))
                            strTempString = MyTempMinMaxDataTable.Rows(0)(j + 2).ToString
                            pdftable.AddCell(SetCellText(strTempString, "L", MinMaxFont, Nothing, intRowSpan, intColSpan, Rectangle.NO_BORDER))
                            j = j + 3
                        Catch ex As Exception
                            strReportError = "CREATING TEMPERATURE MIN MAX AVG TABLE FOR LOOP" & vbCrLf & vbCrLf & ex.Message
                        End Try
                    Catch ex As Exception
                        strReportError = "CREATING TEMPERATURE MIN MAX AVG TABLE" & vbCrLf & vbCrLf & ex.Message
                    End Try
                Next
            End If
        End If

        ' Humidity and pressure handling is the same as in MinMaxAvg: the same HC and TP headings,
        ' the same minus-10 channel renumbering, and rows appended under the temperature section.
        If MyHumMinMaxDataTable IsNot Nothing Then
            If MyHumMinMaxDataTable.Rows.Count > 0 Then
                intRowSpan = 0
                intColSpan = 0

                If strEquipmentDevice_Code = "HC" Then
                    Dim Header = New PdfPCell(New Phrase("Humidity ( % RH )", HeaderCellFont))
                    Header.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                    Header.Border = PdfPCell.TOP_BORDER
                    Header.Colspan = 4
                    pdftable.AddCell(Header)
                ElseIf strEquipmentDevice_Code = "TP" Then
                    Dim Header = New PdfPCell(New Phrase("Pressure ( mBar )", HeaderCellFont))
                    Header.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                    Header.Border = PdfPCell.TOP_BORDER
                    Header.Colspan = 4
                    pdftable.AddCell(Header)
                End If
                pdftable.AddCell(SetCellText("Channel", "C", HeaderCellFont, Nothing, intRowSpan, intColSpan, Rectangle.NO_BORDER))
                pdftable.AddCell(SetCellText("Min", "L", HeaderCellFont, Nothing, intRowSpan, intColSpan, Rectangle.NO_BORDER))
                pdftable.AddCell(SetCellText("Max", "L", HeaderCellFont, Nothing, intRowSpan, intColSpan, Rectangle.NO_BORDER))
                pdftable.AddCell(SetCellText("Avg", "L", HeaderCellFont, Nothing, intRowSpan, intColSpan, Rectangle.NO_BORDER))

                strProgress = "PROCESSING MIN MAX"
                lngProgress = 0

                j = 0
                ReDim strHumiditySensorNo(MyHumMinMaxDataTable.Columns.Count / 3 - 1)
                For i = 0 To (MyHumMinMaxDataTable.Columns.Count / 3 - 1)
                    Try
                        UpdateProgressBar(i, MyHumMinMaxDataTable.Rows.Count, objBackgroundWorker)
                        Try
                            strHumiditySensorNo(i) = MyHumMinMaxDataTable.Columns(j).ColumnName.Replace("Min", String.Empty)
                            If strHumiditySensorNo(i) > 10 Then
                                strHumiditySensorNo(i) = strHumiditySensorNo(i) - 10
                            End If
                            strTempString = "CH " & (Val(MyHumMinMaxDataTable.Columns(j).ColumnName.Replace("Min", String.Empty)) - 10).ToString
                            pdftable.AddCell(SetCellText(strTempString, "C", MinMaxFont, Nothing, intRowSpan, intColSpan, Rectangle.NO_BORDER))
                            strTempString = MyHumMinMaxDataTable.Rows(0)(j).ToString
                            pdftable.AddCell(SetCellText(strTempString, "L", MinMaxFont, Nothing, intRowSpan, intColSpan, Rectangle.NO_BORDER))
                            strTempString = MyHumMinMaxDataTable.Rows(0)(j + 1).ToString
                            pdftable.AddCell(SetCellText(strTempString, "L", MinMaxFont, Nothing, intRowSpan, intColSpan, Rectangle.NO_BORDER))
                            strTempString = MyHumMinMaxDataTable.Rows(0)(j + 2).ToString
                            pdftable.AddCell(SetCellText(strTempString, "L", MinMaxFont, Nothing, intRowSpan, intColSpan, Rectangle.NO_BORDER))
                            j = j + 3
                        Catch ex As Exception
                            strReportError = "CREATING HUMIDITY MIN MAX AVG TABLE FOR LOOP" & vbCrLf & vbCrLf & ex.Message
                        End Try
                    Catch ex As Exception
                        strReportError = "CREATING HUMIDITY MIN MAX AVG TABLE" & vbCrLf & vbCrLf & ex.Message
                    End Try
                Next
            End If
        End If


        strProgress = "BINDING DATA. PLEASE WAIT WILL TAKE TIME...."
        ' As in MinMaxAvg, the finished table is added to pdfDoc once, after both sections,
        ' between the two progress updates.
        UpdateProgressBar(-1, 100, objBackgroundWorker)

        If pdftable IsNot Nothing Then
            pdfDoc.Add(pdftable)
        End If
        UpdateProgressBar(100, 100, objBackgroundWorker)

    End Sub
#End Region
End Class
