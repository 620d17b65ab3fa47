' Writes two sections of a batch (cycle) PDF report with iTextSharp: a channel summary of Min, Max
' and Avg values headed by the cycle's sterilization settings, and a data log with one row per
' logged record. Each section builds its table in the shared pdftable field, fills it cell by cell
' and adds it to pdfDoc before returning, so the next call can safely replace it. Channel and
' column titles come from the MyGraphParameterDataTable parameters whose code does not start with
' BRP, sorted by EquipmentParameterId, so that order must match the data columns. Failures are not
' thrown: every Catch assigns rather than appends to strReportError, so it holds only the last
' error, while strProgress and UpdateProgressBar report progress through objBackgroundWorker.
' GetErrorMsg turns status codes into display text and sets isErrMsg, which the log loop reads
' right after to pick the error font.
Imports ZedGraph
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Data.SQLite

Partial Public Class clsData_Log

    ''' <summary>
    ''' Adds the cycle header and a Min/Max/Avg row per channel to pdfDoc. Errors go to
    ''' strReportError.
    ''' </summary>
    Private Sub Selnenor_BatchMinMax(ByVal TempParaData As System.Data.DataTable, ByVal MyTempDetails As DataTable, ByVal strBatchNo As String, ByVal intBatchIndex As Integer)
        Try

            pdftable = New PdfPTable(4)

            ' With LockedWidth set, TotalWidth (page width less 80 points) is the width iTextSharp
            ' uses, and WidthPercentage is not applied.
            pdftable.TotalWidth = pdfDoc.PageSize.Width - 80
            pdftable.WidthPercentage = 90
            pdftable.HorizontalAlignment = Element.ALIGN_CENTER
            pdftable.LockedWidth = True

            pdftable.DefaultCell.Border = Rectangle.NO_BORDER

            ' With no min/max rows, none of the headers are written and only the empty four-column
            ' table reaches pdfDoc.Add below.
            If Not MyTempMinMaxDataTable Is Nothing AndAlso MyTempMinMaxDataTable.Rows.Count > 0 Then
                strProgress = "PROCESSING COLUMNS WIDTHS"
                Dim colwid As Single()
                Try
                    colwid = New Single(3) {}
                    ' All four widths are shares of the same usable width: 20% for the channel
                    ' name, 15% each for Min and Max and 50% for Avg, summing to 100%.
                    colwid(0) = (pdfDoc.PageSize.Width - 80) * (0.2)
                    colwid(1) = (pdfDoc.PageSize.Width - 80) * (0.15)
                    colwid(2) = (pdfDoc.PageSize.Width - 80) * (0.15)
                    colwid(3) = (pdfDoc.PageSize.Width - 80) * (0.5)

                    pdftable.SetWidths(colwid)
                Catch ex As Exception
                    strReportError = "MIN MAX SETTING COLUMN WIDTHS" & vbCrLf & vbCrLf & ex.Message
                    ' Exit Sub here skips pdfDoc.Add, so the report gets no summary section at
                    ' all.
                    Exit Sub
                End Try

                lngProgress = 0

                ' TempParaData is replaced only when some non-BRP parameter exists; otherwise the
                ' caller's table, which may be Nothing, is used for names.
                If MyGraphParameterDataTable.Select("ParameterCode not like 'BRP%'").Length > 0 Then
                    TempParaData = MyGraphParameterDataTable.Select("ParameterCode not like 'BRP%'", "EquipmentParameterId").CopyToDataTable
                End If
                intRowSpan = 0
                intColSpan = 0

                pHeaderText = New Phrase
                pPhrase = New Chunk("Channel Summary", HeaderCellFont)
                pPhrase.SetUnderline(0.5F, -1.5F)
                pHeaderText.Add(pPhrase)

                ' With only a top border, this blank full-width cell draws a
                ' rule above the summary.
                pdftable.AddCell(New PdfPCell(New Phrase("", HeaderCellFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.TOP_BORDER, .Colspan = 4})
                pdftable.AddCell(New PdfPCell(pHeaderText) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER, .Colspan = 4})
                pdftable.AddCell(New PdfPCell(New Phrase("", HeaderCellFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER, .Colspan = 4})

                pHeaderText = New Phrase
                pPhrase = New Chunk("CYCLE NUMBER                              : ", HeaderCellFont)
                pHeaderText.Add(pPhrase)
                pPhrase = New Chunk(strBatchNo, HeaderCellFont)
                pHeaderText.Add(pPhrase)
                pdftable.AddCell(New PdfPCell(pHeaderText) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER, .Colspan = 4, .Padding = 5})
                ' Only the first row of MyTempDetails is read. An empty table throws here, and the
                ' outer Catch then drops the whole summary table and sets strReportError.
                pdftable.AddCell(New PdfPCell(New Phrase("STERILIZATION TEMPERATURE   : " & MyTempDetails.Rows(0)("TST1") & " ºC", HeaderCellFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER, .Colspan = 4, .Padding = 5})
                pdftable.AddCell(New PdfPCell(New Phrase("STERILIZATION HOLD TIME           : " & MyTempDetails.Rows(0)("BRP3") & " Mins", HeaderCellFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER, .Colspan = 4, .Padding = 5})
                pdftable.AddCell(New PdfPCell(New Phrase("", HeaderCellFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER, .Colspan = 4})

                pdftable.AddCell(SetCellText("Channel", "C", HeaderCellFont, Nothing, intRowSpan, intColSpan, Rectangle.NO_BORDER))
                pdftable.AddCell(SetCellText("Min", "L", HeaderCellFont, Nothing, intRowSpan, intColSpan, Rectangle.NO_BORDER))
                pdftable.AddCell(SetCellText("Max", "L", HeaderCellFont, Nothing, intRowSpan, intColSpan, Rectangle.NO_BORDER))
                pdftable.AddCell(SetCellText("Avg", "L", HeaderCellFont, Nothing, intRowSpan, intColSpan, Rectangle.NO_BORDER))

                strProgress = "PROCESSING MIN MAX"
                lngProgress = 0

                j = 0
                ' The min/max table holds three columns per channel, Min then Max then Avg, so 9
                ' columns give channels 0 to 2 and j walks 0, 3, 6 to the Min column of each
                ' triple.
                ReDim strTemperatureSensorNo(CInt(MyTempMinMaxDataTable.Columns.Count / 3 - 1))
                ' The bound Columns.Count / 3 - 1 is fractional when the count is not a multiple
                ' of 3; 10 columns still give channels 0 to 2, and the tenth column is not
                ' printed.
                For i = 0 To MyTempMinMaxDataTable.Columns.Count / 3 - 1

                    Try
                        UpdateProgressBar(i, MyTempMinMaxDataTable.Rows.Count, objBackgroundWorker)


                        Try
                            ' The sensor number is the Min column's name with "Min" removed; a
                            ' column named Min5 gives 5, and the fallback title below then reads
                            ' "CH 5".
                            strTemperatureSensorNo(i) = MyTempMinMaxDataTable.Columns(j).ColumnName.Replace("Min", String.Empty)
                            If Not IsNothing(TempParaData) AndAlso TempParaData.Rows.Count > i Then
                                ' Row i of the parameter table names channel i, so parameters
                                ' sorted by EquipmentParameterId must follow the same order as the
                                ' column triples. Channels beyond the parameter rows are named CH.
                                strTempString = TempParaData.Rows(i)("ParameterName").ToString
                            Else
                                strTempString = "CH " & MyTempMinMaxDataTable.Columns(j).ColumnName.Replace("Min", String.Empty)
                            End If

                            pdftable.AddCell(SetCellText(strTempString, "C", MinMaxFont, Nothing, intRowSpan, intColSpan, Rectangle.NO_BORDER))
                            ' Values are read from row intBatchIndex, so that index selects this
                            ' batch; an index past the last row throws, the inner Catch records it
                            ' and the loop moves on to the next channel.
                            strTempString = MyTempMinMaxDataTable.Rows(intBatchIndex).Item(j).ToString
                            pdftable.AddCell(SetCellText(strTempString, "L", MinMaxFont, Nothing, intRowSpan, intColSpan, Rectangle.NO_BORDER))
                            strTempString = MyTempMinMaxDataTable.Rows(intBatchIndex).Item(j + 1).ToString
                            pdftable.AddCell(SetCellText(strTempString, "L", MinMaxFont, Nothing, intRowSpan, intColSpan, Rectangle.NO_BORDER))
                            strTempString = MyTempMinMaxDataTable.Rows(intBatchIndex).Item(j + 2).ToString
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

            strProgress = "BINDING DATA. PLEASE WAIT WILL TAKE TIME...."
            UpdateProgressBar(-1, 100, objBackgroundWorker)

            If Not pdftable Is Nothing Then
                pdfDoc.Add(pdftable)
            End If

            UpdateProgressBar(100, 100, objBackgroundWorker)

        Catch ex As Exception
            strReportError = "CREATING TEMPERATURE MIN MAX AVG TABLE" & vbCrLf & vbCrLf & ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Builds the log table with two header rows, a blank spacer and the column titles, then one
    ''' row per record holding a serial number, the formatted log time and one cell per parameter.
    ''' </summary>
    Private Sub Selnenor_BatchDataLog(ByVal TempParaData As System.Data.DataTable, ByVal MyTempDataTable As DataTable)
        Try
            ' Declared outside the row loop, so the last numeric BRP1 value carries over to later
            ' rows whose BRP1 is not numeric; before any numeric value it is empty.
            Dim strCycleTime As String = ""
            ' If no parameter matches, the passed TempParaData is kept and must not be Nothing,
            ' because its row count sizes the table; a Nothing ends in the outer Catch with no
            ' table.
            If MyGraphParameterDataTable.Select("ParameterCode not like 'BRP%'").Length > 0 Then
                TempParaData = MyGraphParameterDataTable.Select("ParameterCode not like 'BRP%'", "EquipmentParameterId").CopyToDataTable
            End If

            ' Sr.No and Log Date Time are the two fixed columns ahead of one column per parameter.
            pdftable = New PdfPTable(TempParaData.Rows.Count + 2)

            pdftable.TotalWidth = pdfDoc.PageSize.Width - 80
            pdftable.WidthPercentage = 90
            pdftable.HorizontalAlignment = Element.ALIGN_CENTER
            pdftable.LockedWidth = True

            pdftable.DefaultCell.Border = Rectangle.NO_BORDER
            pdftable.SpacingBefore = 10
            ' HeaderRows = 2 repeats both the blank spacer row and the title row at the top of
            ' each page the table runs onto.
            pdftable.HeaderRows = 2
            intColSpan = 0
            intRowSpan = 0

            strProgress = "PROCESSING COLUMNS WIDTHS"

            Dim colwid As Single()

            Try
                colwid = New Single(TempParaData.Rows.Count + 1) {} '// number of columns
                ' This cell spans all NumberOfColumns, so it fills the first header row on its
                ' own.
                pdftable.AddCell(New PdfPCell(SetCellText("", "L", HeaderCellFont, Nothing, 0, pdftable.NumberOfColumns, Rectangle.NO_BORDER)) With {.Padding = 4})
                strTempString = "Sr.No"
                pdftable.AddCell(New PdfPCell(SetCellText(strTempString, "C", HeaderCellFont, New BaseColor(Me.BgBackColor.R, Me.BgBackColor.G, Me.BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX)) With {.Padding = 2})
                colwid(0) = (pdfDoc.PageSize.Width - 80) * (0.07)

                strTempString = "Log Date Time"
                pdftable.AddCell(New PdfPCell(SetCellText(strTempString, "C", HeaderCellFont, New BaseColor(Me.BgBackColor.R, Me.BgBackColor.G, Me.BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX)) With {.Padding = 2})
                colwid(1) = (pdfDoc.PageSize.Width - 80) * (0.19)
                For j As Integer = 0 To TempParaData.Rows.Count - 1
                    ' Parameters share 70% of the width equally after 7% for Sr.No and 19% for the
                    ' date; with 5 parameters each gets 14%, and since SetWidths takes relative
                    ' widths the 96% total is scaled to the full table width.
                    colwid(j + 2) = (pdfDoc.PageSize.Width - 80) * (0.7 / TempParaData.Rows.Count)
                    Try
                        strTempString = TempParaData.Rows(j)("ParameterName").ToString.ToUpper
                    Catch ex As Exception
                        strTempString = TempParaData.Rows(j)("ParameterName").ToString.ToUpper
                    End Try

                    pdftable.AddCell(New PdfPCell(SetCellText(strTempString, "C", HeaderCellFont, New BaseColor(Me.BgBackColor.R, Me.BgBackColor.G, Me.BgBackColor.B), intRowSpan, intColSpan, Rectangle.BOX)) With {.Padding = 2})
                Next

                pdftable.SetWidths(colwid)
            Catch ex As Exception
                strReportError = "SETTING COLUMN WIDTHS" & vbCrLf & vbCrLf & ex.Message
                ' Leaving here skips pdfDoc.Add, so the report has no log section.
                Exit Sub
            End Try

            lngProgress = 0

            strProgress = "PROCESSING DATA"
            lngProgress = 0

            ' The columns are removed from the caller's own DataTable object, so the caller sees
            ' it without BatchId and BRP2 to BRP5 afterwards; BRP1 stays because the cycle time is
            ' read from it.
            If MyTempDataTable.Columns.Contains("BatchId") Then
                MyTempDataTable.Columns.Remove("BatchId")
            End If

            If MyTempDataTable.Columns.Contains("BRP2") Then
                MyTempDataTable.Columns.Remove("BRP2")
            End If

            If MyTempDataTable.Columns.Contains("BRP3") Then
                MyTempDataTable.Columns.Remove("BRP3")
            End If

            If MyTempDataTable.Columns.Contains("BRP4") Then
                MyTempDataTable.Columns.Remove("BRP4")
            End If

            If MyTempDataTable.Columns.Contains("BRP5") Then
                MyTempDataTable.Columns.Remove("BRP5")
            End If

            MyTempDataTable.AcceptChanges()

            i = 0
            For i = 0 To MyTempDataTable.Rows.Count - 1
                Try
                    intColSpan = 0
                    intRowSpan = 0
                    UpdateProgressBar(i, MyTempDataTable.Rows.Count, objBackgroundWorker)

                    ' Every row must add as many cells as the table has columns: this serial cell
                    ' plus one per data column from 0 to Columns.Count - 2, so after the removals
                    ' the table must hold LogDateTime, one column per parameter and exactly one
                    ' more column last, which is never printed.
                    pdftable.AddCell(SetCellText(i + 1, "C", ContentFont, Nothing, 0, 0, Rectangle.BOX))
                    If IsNumeric(MyTempDataTable.Rows(CInt(i))("BRP1")) Then
                        strCycleTime = MyTempDataTable.Rows(CInt(i))("BRP1")
                    End If

                    For j As Integer = 0 To MyTempDataTable.Columns.Count - 2
                        Try
                            If MyTempDataTable.Columns(j).ColumnName = "LogDateTime" Then
                                ' The format comes from the first row of
                                ' MyApplicationSetupDataTable, so that table needs at least one
                                ' row.
                                strData = FormatDateTime(MyTempDataTable.Rows(CInt(i))("LogDateTime"), MyApplicationSetupDataTable.Rows(0).Item("LogDateTimeFormat"), "DTT", 0)
                                isErrMsg = False
                                strAlign = "C"
                            Else

                                If Not IsDBNull(MyTempDataTable.Rows(CInt(i)).Item(j)) AndAlso MyTempDataTable.Rows(CInt(i)).Item(j).ToString <> String.Empty Then
                                    ' The isErrMsg value set by this call is what picks ErrMsgFont
                                    ' or ContentFont below.
                                    strData = GetErrorMsg(MyTempDataTable.Rows(CInt(i)).Item(j))
                                    If strData.Contains("F0 VALUE") Then
                                        ' Only a status text containing F0 VALUE gets the cycle
                                        ' time appended; with BRP1 holding 12, "F0 VALUE" becomes
                                        ' "F0 VALUE = 12".
                                        strData = strData + " = " + strCycleTime
                                    End If

                                    If IsEvent(strData) Then
                                        ' For an event, j jumps to the loop's last index so Next
                                        ' ends the row, and the cell spans Columns.Count - 2
                                        ' columns; with 6 data columns and the event at j = 1, the
                                        ' row holds Sr.No, the j = 0 cell and a 4-column event
                                        ' cell, 6 in all, matching the table.
                                        j = MyTempDataTable.Columns.Count - 2
                                        intColSpan = MyTempDataTable.Columns.Count - 2
                                    End If
                                    strAlign = "C"
                                Else
                                    strAlign = "C"
                                    ' A DBNull or empty value still adds a bordered blank cell, so
                                    ' the row keeps its cell count.
                                    strData = String.Empty
                                End If
                            End If

                            If isErrMsg Then
                                pdftable.AddCell(SetCellText(strData, strAlign, ErrMsgFont, Nothing, intRowSpan, intColSpan, Rectangle.BOX))
                            Else
                                pdftable.AddCell(SetCellText(strData, strAlign, ContentFont, Nothing, intRowSpan, intColSpan, Rectangle.BOX))
                            End If
                        Catch ex As Exception
                            strReportError = "CREATING LOG TABLE For Loop" & vbCrLf & vbCrLf & ex.Message
                        End Try
                    Next

                Catch ex As Exception
                    ' A failure in one row is recorded and the loop goes on with the next row.
                    strReportError = "CREATING LOG TABLE" & vbCrLf & vbCrLf & ex.Message

                End Try
            Next

            strProgress = "BINDING DATA. PLEASE WAIT WILL TAKE TIME...."
            UpdateProgressBar(-1, 100, objBackgroundWorker)

            If Not pdftable Is Nothing Then
                pdfDoc.Add(pdftable)
            End If

            UpdateProgressBar(100, 100, objBackgroundWorker)

        Catch ex As Exception
            strReportError = "CREATING LOG TABLE" & vbCrLf & vbCrLf & ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Maps the logger's status codes to display text and sets the shared isErrMsg flag only for
    ''' them; any other value comes back unchanged with isErrMsg False. Matching is whole-value, so
    ''' a code with surrounding spaces passes through as plain data.
    ''' </summary>
    Private Function GetErrorMsg(ByVal strData As String) As String
        Try
            isErrMsg = False
            GetErrorMsg = strData

            If strData = "NC" Then
                ' NC keeps its text but is still flagged, so it prints in the error font.
                GetErrorMsg = "NC"
                isErrMsg = True
            ElseIf strData = "Open" Then
                GetErrorMsg = "SENSOR OPEN"
                isErrMsg = True
            ElseIf strData = "Over" Then
                GetErrorMsg = "HIGH VALUE"
                isErrMsg = True
            ElseIf strData = "Under" Then
                GetErrorMsg = "UNDER RANGE"
                isErrMsg = True
            ElseIf strData = "DO" Then
                GetErrorMsg = "DOOR OPEN"
                isErrMsg = True
            ElseIf strData = "LWL" Then
                GetErrorMsg = "LOW WATER LEVEL"
                isErrMsg = True
            End If

        Catch ex As Exception

        End Try
    End Function

End Class
