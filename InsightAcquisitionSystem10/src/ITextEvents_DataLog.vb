' Adds the page furniture to a generated PDF report through iTextSharp page events: a watermark, a
' header band with logos and titles, a filter and equipment summary, a footer, and "Page n of
' total" numbering. OnOpenDocument captures the writer's direct content and creates a small
' template that holds the total page count. OnStartPage reloads the logo images and rebuilds every
' font from row 0 of MyApplicationSetupDataTable. OnEndPage then draws the header, title, summary
' and footer with those fonts and reuses one shared HeaderTable field for each block.
' OnCloseDocument writes the final page count into the template, so every page shows the same
' total.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.IO
Public Class ITextEvents_DataLog
    Inherits PdfPageEventHelper

    ''' <summary>
    ''' Direct content layer, captured once in OnOpenDocument; OnEndPage draws the page-number text
    ''' through it, so OnOpenDocument must run before the first page ends.
    ''' </summary>
    Dim cb As PdfContentByte
    Dim headerTemplate As PdfTemplate
    ''' <summary>
    ''' Placeholder for the total page count: each page places it after "of " in OnEndPage, and
    ''' OnCloseDocument fills it in once, which updates every page that uses it.
    ''' </summary>
    Dim footerTemplate As PdfTemplate
    Dim template As PdfTemplate
    ''' <summary>
    ''' Times Roman fallback used in the page-number code whenever FooterFont carries no BaseFont,
    ''' so that text drawing and width measuring still have a font.
    ''' </summary>
    Private bf As BaseFont
    Private _header As String
    Private strTotalPages As String

    Private objParagraph As Paragraph

    Dim imgLogoRight As iTextSharp.text.Image = Nothing
    Dim imgLogoLeft As iTextSharp.text.Image = Nothing

    ''' <summary>
    ''' Shared scratch table: CreateHeader, ReportTitle and the summary block in OnEndPage each
    ''' replace it, so each one must be written out before the next builder runs.
    ''' </summary>
    Dim HeaderTable As PdfPTable
    Dim TableCellwidths() As Single

    Dim objHeaderPdfCell As PdfPCell
    Dim objHeaderParagraph As Paragraph

    Dim objLeftLogoCell As PdfPCell
    Dim objRightLogoCell As PdfPCell

    Public MyApplicationSetupDataTable As DataTable
    Public MyReportDataTable As DataTable

    'COMPANY NAME
    Dim CompanyNameFont As Font
    Dim objCompanyPhrase As Phrase
    'DEPARTMENT NAME
    Dim DeparmentFont As Font
    Dim objDeparmentPhrase As Phrase
    ' REPORT NAME
    Dim HeaderSectionFont As Font
    Dim objPhrase As Phrase
    'REPORT HEADER
    Dim HeaderFont As Font
    Dim objHeaderPhrase As Phrase
    'SECTION HEADER
    Dim HeaderSectionTextFont As Font
    'Report Name
    Dim ReportNameFont As Font

    Dim FontColor As System.Drawing.Color
    Dim intFontStyle As Integer

    Dim objPrintedByPdfCell As PdfPCell
    Dim objVerifiedByPdfCell As PdfPCell
    Dim objFoorterPdfCell As PdfPCell

    Dim FooterTable As PdfPTable
    Dim FooterBaseFont As BaseFont
    Dim FooterFont As Font

    Public strFromDate As String, strToDate As String, strFromTime As String, strtoTime As String

    Dim dblImageWidth As Double
    Dim dblAppNameWidth As Double
    ''' <summary>
    ''' Fields of one font setting after splitting on commas: family, size, "Bold" or any other
    ''' style text, then an HTML colour string.
    ''' </summary>
    Dim strFont() As String
    Dim strTemp As String


    ''' <summary>
    ''' Passed to UpdateProgressBar at the end of each page so that the running report can show
    ''' which page is being processed.
    ''' </summary>
    Public objBackgroundWorker As ComponentModel.BackgroundWorker


    Public Overloads Property Header() As String
        Get
            Return _header
        End Get
        Set(headerstring As String)
            _header = headerstring
        End Set
    End Property

    Public MyBatchDataTable As DataTable

    Public strReportType As String

    Public strReportGroup As String

    ''' <summary>
    ''' "P" selects the portrait layout; any other value, including the default "L", gets the
    ''' landscape widths and positions.
    ''' </summary>
    Public strPaperOrientation As String = "L"

    ''' <summary>
    ''' Runs before anything is drawn on each page. It draws the optional watermark, then reloads
    ''' logos and fonts so that OnEndPage sees current setup values. Nothing outside the watermark
    ''' block is wrapped in Try, so a missing setup row or a malformed font setting throws from
    ''' here.
    ''' </summary>
    Public Overloads Overrides Sub OnStartPage(writer As iTextSharp.text.pdf.PdfWriter, document As iTextSharp.text.Document)

        'ADDING NEW CONTENT ON START PAGE
        If strApplicationLicense = "NL" Then
            Dim strText As String = ""
            Dim intFontSize As Single = 50.0F
            Dim x As Single = 250.0F
            Dim y As Single = 300.0F
            Dim angle As Single = 45

            Try
                Dim cb As PdfContentByte = writer.DirectContentUnder

                Dim font As BaseFont = BaseFont.CreateFont(BaseFont.TIMES_ROMAN, BaseFont.CP1252, BaseFont.EMBEDDED)

                cb.BeginText()
                cb.SetColorFill(iTextSharp.text.BaseColor.LightGray)
                cb.SetFontAndSize(font, intFontSize)
                ' Portrait centres the text at (250, 300); any other orientation shifts it to
                ' (360, 250) to suit the wider, shorter page.
                If strPaperOrientation = "P" Then
                    cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, strText, x, y, angle)
                Else
                    cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, strText, x + 110, y - 50, angle)
                End If
                cb.EndText()


            Catch ex As Exception
                ' A watermark failure is only reported to the error stream, and the page still
                ' gets its header and footer.
                Console.Error.WriteLine(ex.Message)
            End Try
        End If


        'RIGHT LOGO
        If System.IO.File.Exists(Application.StartupPath & "\Logo\Logo_R.jpg") Then imgLogoRight = iTextSharp.text.Image.GetInstance(Application.StartupPath & "\Logo\Logo_R.jpg")
        'LEFT LOGO
        If System.IO.File.Exists(Application.StartupPath & "\Logo\Logo_L.jpg") Then imgLogoLeft = iTextSharp.text.Image.GetInstance(Application.StartupPath & "\Logo\Logo_L.jpg")


        ' Registers the system font directories so that the family names stored in the setup table
        ' can be resolved by FontFactory.GetFont.
        FontFactory.RegisterDirectories()

        ' Each setting must have at least four comma-separated fields. For example,
        ' "Arial,12,Bold,#1F3864" gives 12-point bold Arial with RGB colour 31,56,100, while an
        ' unreadable colour or size throws.
        strFont = MyApplicationSetupDataTable.Rows(0).Item("CompanyFont").ToString.Split(",")

        FontColor = Drawing.ColorTranslator.FromHtml(strFont(3))
        intFontStyle = Font.NORMAL
        ' Only the exact text "Bold" switches on bold; "bold" or "Italic" both fall back to
        ' normal.
        If strFont(2) = "Bold" Then intFontStyle = Font.BOLD
        CompanyNameFont = FontFactory.GetFont(strFont(0), CSng(Convert.ToDouble(strFont(1))), intFontStyle, New BaseColor(FontColor.R, FontColor.G, FontColor.B))

        strFont = MyApplicationSetupDataTable.Rows(0).Item("DeparmentFont").ToString.Split(",")
        FontColor = Drawing.ColorTranslator.FromHtml(strFont(3))
        intFontStyle = Font.NORMAL
        If strFont(2) = "Bold" Then intFontStyle = Font.BOLD
        DeparmentFont = FontFactory.GetFont(strFont(0), CSng(Convert.ToDouble(strFont(1))), intFontStyle, New BaseColor(FontColor.R, FontColor.G, FontColor.B))

        strFont = MyApplicationSetupDataTable.Rows(0).Item("ReportNameFont").ToString.Split(",")
        FontColor = Drawing.ColorTranslator.FromHtml(strFont(3))
        intFontStyle = Font.NORMAL
        If strFont(2) = "Bold" Then intFontStyle = Font.BOLD
        ReportNameFont = FontFactory.GetFont(strFont(0), CSng(Convert.ToDouble(strFont(1))), intFontStyle, New BaseColor(FontColor.R, FontColor.G, FontColor.B))

        strFont = MyApplicationSetupDataTable.Rows(0).Item("HeaderFont").ToString.Split(",")
        FontColor = Drawing.ColorTranslator.FromHtml(strFont(3))
        intFontStyle = Font.NORMAL
        If strFont(2) = "Bold" Then intFontStyle = Font.BOLD
        HeaderFont = FontFactory.GetFont(strFont(0), CSng(Convert.ToDouble(strFont(1))), intFontStyle, New BaseColor(FontColor.R, FontColor.G, FontColor.B))

        strFont = MyApplicationSetupDataTable.Rows(0).Item("HeaderSectionFont").ToString.Split(",")
        FontColor = Drawing.ColorTranslator.FromHtml(strFont(3))
        intFontStyle = Font.NORMAL
        If strFont(2) = "Bold" Then intFontStyle = Font.BOLD
        HeaderSectionFont = FontFactory.GetFont(strFont(0), CSng(Convert.ToDouble(strFont(1))), intFontStyle, New BaseColor(FontColor.R, FontColor.G, FontColor.B))
        ' The section font is built twice from the same setting: bold-capable for labels, and
        ' always normal for the values next to them.
        HeaderSectionTextFont = FontFactory.GetFont(strFont(0), CSng(Convert.ToDouble(strFont(1))), Font.NORMAL, New BaseColor(FontColor.R, FontColor.G, FontColor.B))

        strFont = MyApplicationSetupDataTable.Rows(0).Item("FooterFont").ToString.Split(",")
        FontColor = Drawing.ColorTranslator.FromHtml(strFont(3))
        intFontStyle = Font.NORMAL
        If strFont(2) = "Bold" Then intFontStyle = Font.BOLD
        FooterFont = FontFactory.GetFont(strFont(0), CSng(Convert.ToDouble(strFont(1))), intFontStyle, New BaseColor(FontColor.R, FontColor.G, FontColor.B))

    End Sub

    ''' <summary>
    ''' Sets up the shared drawing state once per document. Any DocumentException or IOException is
    ''' caught silently, which leaves bf, cb and the templates as Nothing and makes the later page
    ''' events fail.
    ''' </summary>
    Public Overloads Overrides Sub OnOpenDocument(writer As iTextSharp.text.pdf.PdfWriter, document As iTextSharp.text.Document)


        Try
            Dim dtNow As DateTime = DateTime.Now

            bf = BaseFont.CreateFont(BaseFont.TIMES_ROMAN, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)


            cb = writer.DirectContent

            headerTemplate = cb.CreateTemplate(100, 100)

            ' The 50 x 50 space only needs to hold the page-count digits written at close.
            footerTemplate = cb.CreateTemplate(50, 50)

        Catch de As DocumentException

        Catch ioe As IOException

        End Try

    End Sub

    ''' <summary>
    ''' Builds the top band into HeaderTable: the company, department and header-note lines stacked
    ''' in a centred, boxed cell that is 60 points tall, with a 60-point logo cell on either side
    ''' where one is available. intStep records the last stage reached and is shown in the message
    ''' box caption if anything throws.
    ''' </summary>
    Private Sub CreateHeader(document As Document)

        Dim intStep As Integer = 0
        '*********************REPORT HEADER************************

        Try
            '*********************LEFT LOGO************************
            objLeftLogoCell = New PdfPCell
            ' Without a left logo this cell stays as an empty cell, and the layout choice below
            ' leaves it out of the table.
            If imgLogoLeft IsNot Nothing Then
                objLeftLogoCell = New PdfPCell(imgLogoLeft)
                objLeftLogoCell.HorizontalAlignment = Element.ALIGN_CENTER
                objLeftLogoCell.VerticalAlignment = Element.ALIGN_MIDDLE
                objLeftLogoCell.FixedHeight = imgLogoLeft.Height
                objLeftLogoCell.Border = Rectangle.BOX
                objLeftLogoCell.FixedHeight = 60.0F
            End If
            intStep = 1
            '*********************REPORT HEADER************************
            objHeaderPdfCell = New PdfPCell

            objCompanyPhrase = New Phrase(MyApplicationSetupDataTable.Rows(0).Item("CompanyName"), CompanyNameFont)
            objDeparmentPhrase = New Phrase(MyApplicationSetupDataTable.Rows(0).Item("DepartmentName"), DeparmentFont)
            objHeaderPhrase = New Phrase(MyApplicationSetupDataTable.Rows(0).Item("HeaderNote"), HeaderFont)

            objHeaderParagraph = New Paragraph

            objHeaderParagraph.Add(objCompanyPhrase)
            If strPaperOrientation = "P" Then
                objHeaderParagraph.Add(New Phrase(vbNewLine))
            Else
                objHeaderParagraph.Add(New Phrase(vbNewLine))
            End If
            objHeaderParagraph.Add(objDeparmentPhrase)
            If strPaperOrientation = "P" Then
                objHeaderParagraph.Add(New Phrase(vbNewLine))
            Else
                objHeaderParagraph.Add(New Phrase(vbNewLine))
            End If
            objHeaderParagraph.Add(objHeaderPhrase)
            objHeaderParagraph.Alignment = Element.ALIGN_CENTER

            objHeaderPdfCell.AddElement(objHeaderParagraph)
            objHeaderPdfCell.VerticalAlignment = Element.ALIGN_MIDDLE
            objHeaderPdfCell.HorizontalAlignment = Element.ALIGN_CENTER
            objHeaderPdfCell.Border = Rectangle.BOX
            objHeaderPdfCell.FixedHeight = 60.0F

            intStep = 2
            '*********************RIGHT LOGO************************
            objRightLogoCell = New PdfPCell
            If imgLogoRight IsNot Nothing Then
                objRightLogoCell = New PdfPCell(imgLogoRight)
                objRightLogoCell.HorizontalAlignment = Element.ALIGN_CENTER
                objRightLogoCell.VerticalAlignment = Element.ALIGN_MIDDLE
                objRightLogoCell.Border = Rectangle.BOX
                objRightLogoCell.FixedHeight = 60.0F
            End If

            ' These are relative column weights, not points. In portrait with both logos the
            ' columns split 25:65:25, so each logo gets about 22% of the width. In landscape the
            ' split is 20:80:20.
            If strPaperOrientation = "P" Then
                dblImageWidth = 25 : dblAppNameWidth = 65
            Else
                dblImageWidth = 20 : dblAppNameWidth = 80
            End If

            intStep = 3
            ' Logos appear only when VisibleLogo is exactly "1". Otherwise, or when neither image
            ' loaded, the header cell fills a single column.
            If MyApplicationSetupDataTable.Rows(0).Item("VisibleLogo").ToString = "1" Then
                If imgLogoLeft Is Nothing And imgLogoRight Is Nothing Then
                    '*********************REPORT HEADER************************
                    HeaderTable = New PdfPTable(1)
                    HeaderTable.SetWidths(New Single() {100})
                    HeaderTable.AddCell(objHeaderPdfCell)
                ElseIf imgLogoLeft IsNot Nothing And imgLogoRight Is Nothing Then
                    '*********************LEFT LOGO************************
                    HeaderTable = New PdfPTable(2)
                    ' With a left logo only, the table uses two columns, such as 20:80 in
                    ' landscape; the right-only case mirrors this.
                    HeaderTable.SetWidths(New Single() {dblImageWidth, 100 - dblImageWidth})
                    HeaderTable.AddCell(objLeftLogoCell)
                    '*********************REPORT HEADER************************
                    HeaderTable.AddCell(objHeaderPdfCell)
                ElseIf imgLogoLeft Is Nothing And imgLogoRight IsNot Nothing Then
                    '*********************REPORT HEADER************************
                    '*********************RIGHT LOGO************************
                    HeaderTable = New PdfPTable(2)
                    HeaderTable.SetWidths(New Single() {100 - dblImageWidth, dblImageWidth})
                    '*********************REPORT HEADER************************
                    HeaderTable.AddCell(objHeaderPdfCell)
                    HeaderTable.AddCell(objRightLogoCell)
                ElseIf imgLogoLeft IsNot Nothing And imgLogoRight IsNot Nothing Then
                    '*********************LEFT LOGO************************
                    '*********************REPORT HEADER************************
                    '*********************RIGHT LOGO************************
                    HeaderTable = New PdfPTable(3)
                    HeaderTable.SetWidths(New Single() {dblImageWidth, dblAppNameWidth, dblImageWidth})
                    'REPORT HEADER
                    HeaderTable.AddCell(objLeftLogoCell)
                    HeaderTable.AddCell(objHeaderPdfCell)
                    HeaderTable.AddCell(objRightLogoCell)
                End If
            Else
                '*********************REPORT HEADER************************
                HeaderTable = New PdfPTable(1)
                HeaderTable.SetWidths(New Single() {100})
                HeaderTable.AddCell(objHeaderPdfCell)
            End If
            HeaderTable.DefaultCell.Padding = 4.0F
            HeaderTable.WidthPercentage = 100
            ' WriteSelectedRows needs an absolute width. The page width minus 80 matches the x
            ' offset of 40 used when writing, which leaves 40-point side margins; for a
            ' 595-point-wide page the table is 515 points wide.
            HeaderTable.TotalWidth = document.PageSize.Width - 80
            intStep = 4
            '*******************************************************

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "CREATE REPORT HEADER: - " & intStep.ToString)
        End Try

    End Sub


    ''' <summary>
    ''' Replaces HeaderTable with a single borderless, 20-point-tall row holding strReportName in
    ''' the report-name font, which OnEndPage writes just below the header band.
    ''' </summary>
    Private Sub ReportTitle(document As Document)

        Try

            objHeaderPdfCell = New PdfPCell

            objPhrase = New Phrase(strReportName, ReportNameFont)

            objHeaderParagraph = New Paragraph
            objHeaderParagraph.Add(objPhrase)
            objHeaderParagraph.Alignment = Element.ALIGN_CENTER
            objHeaderPdfCell.AddElement(objHeaderParagraph)

            objHeaderPdfCell.VerticalAlignment = Element.ALIGN_MIDDLE
            objHeaderPdfCell.HorizontalAlignment = Element.ALIGN_CENTER
            objHeaderPdfCell.Border = Rectangle.NO_BORDER
            objHeaderPdfCell.FixedHeight = 20.0F

            '*********************REPORT HEADER************************
            HeaderTable = New PdfPTable(1)
            HeaderTable.AddCell(objHeaderPdfCell)
            HeaderTable.SetWidths(New Single() {100})
            HeaderTable.DefaultCell.Padding = 4.0F
            HeaderTable.WidthPercentage = 100
            HeaderTable.TotalWidth = document.PageSize.Width - 80
            '*******************************************************


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "CREATE REPORT TITLE")
        End Try

    End Sub

    ''' <summary>
    ''' Builds a two-column footer. The first row is the FooterNote spanning both columns; the
    ''' second row is the printer name and time on the left and an empty boxed cell on the right.
    ''' </summary>
    Private Sub CreateFooter(writer As iTextSharp.text.pdf.PdfWriter, document As iTextSharp.text.Document)

        Dim intStep As Integer = 0

        Try


            objPrintedByPdfCell = New PdfPCell
            objPrintedByPdfCell.AddElement(New Phrase("Printed By :- " & strUserName & " On " & strPrinDateTime, FooterFont))
            objPrintedByPdfCell.FixedHeight = 20.0F
            objPrintedByPdfCell.VerticalAlignment = Element.ALIGN_MIDDLE
            objPrintedByPdfCell.HorizontalAlignment = Element.ALIGN_LEFT
            objPrintedByPdfCell.Border = Rectangle.BOX


            objFoorterPdfCell = New PdfPCell
            objFoorterPdfCell.AddElement(New Paragraph(New Phrase(MyApplicationSetupDataTable.Rows(0).Item("FooterNote"), FooterFont)))
            objFoorterPdfCell.FixedHeight = 20.0F
            objFoorterPdfCell.VerticalAlignment = Element.ALIGN_MIDDLE
            objFoorterPdfCell.HorizontalAlignment = Element.ALIGN_RIGHT
            objFoorterPdfCell.Border = Rectangle.BOX


            FooterTable = New PdfPTable(2)
            ' The span has to be set before AddCell so that the note fills the whole first row and
            ' the next two cells start the second row.
            objFoorterPdfCell.Colspan = 2
            FooterTable.AddCell(objFoorterPdfCell)
            FooterTable.AddCell(objPrintedByPdfCell)
            ' Completes the second row, because iTextSharp only writes rows whose columns are all
            ' filled.
            FooterTable.AddCell(New PdfPCell(New Phrase(String.Empty, FooterFont)) With {.HorizontalAlignment = Element.ALIGN_RIGHT})
            FooterTable.DefaultCell.Padding = 4.0F
            FooterTable.WidthPercentage = 100.0F
            FooterTable.TotalWidth = document.PageSize.Width - 80

        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' ENDING OF EACH PAGE
    ''' </summary>
    ''' <param name="writer"></param>
    ''' <param name="document"></param>
    ''' <remarks></remarks>
    Public Overloads Overrides Sub OnEndPage(writer As iTextSharp.text.pdf.PdfWriter, document As iTextSharp.text.Document)
        ' Draws the page in order from the top down: header band, title, summary, footer, page
        ' number. Fonts come from the preceding OnStartPage, and cb and the templates come from
        ' OnOpenDocument.
        MyBase.OnEndPage(writer, document)
        ' CreateHeader() CALL METHOD

        CreateHeader(document)
        ' The header is written from 10 points below the top edge and the title from 70 points
        ' below it, so the 60-point header band sits just above the title.
        HeaderTable.WriteSelectedRows(0, -1, 40, document.PageSize.Height - 10, writer.DirectContent)
        ReportTitle(document)
        HeaderTable.WriteSelectedRows(0, -1, 40, document.PageSize.Height - 70, writer.DirectContent)
        ' Every report type except "MBDL" gets a borderless four-column label/value summary that
        ' starts 90 points below the top edge.
        If strReportType <> "MBDL" Then
            Try

                If strPaperOrientation = "P" Then
                    ' Portrait uses 16:34:16:34 and landscape 15:35:15:35, so that two label/value
                    ' pairs fit per row. LockedWidth makes the table use the absolute width.
                    HeaderTable = New PdfPTable(New Single() {16, 34, 16, 34})
                Else
                    HeaderTable = New PdfPTable(New Single() {15, 35, 15, 35})
                End If

                HeaderTable.TotalWidth = document.PageSize.Width - 80.0F
                HeaderTable.LockedWidth = True

                HeaderTable.AddCell(New PdfPCell(New Phrase("Filter From", HeaderSectionFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER})


                HeaderTable.AddCell(New PdfPCell(New Phrase(": -  " & strFilterFromDate, HeaderSectionTextFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER})

                HeaderTable.AddCell(New PdfPCell(New Phrase("Filter To", HeaderSectionFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER})

                HeaderTable.AddCell(New PdfPCell(New Phrase(": -  " & strFilterToDate, HeaderSectionTextFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER})

                ' "IBDL" reports take their record range from the batch start and end times; all
                ' other types use the record dates.
                If strReportType = "IBDL" Then


                    HeaderTable.AddCell(New PdfPCell(New Phrase("Records From", HeaderSectionFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER})

                    HeaderTable.AddCell(New PdfPCell(New Phrase(": -  " & strReportBatchStartTime, HeaderSectionTextFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER})


                    HeaderTable.AddCell(New PdfPCell(New Phrase("Records To", HeaderSectionFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER})

                    HeaderTable.AddCell(New PdfPCell(New Phrase(": -  " & strReportBatchEndTime, HeaderSectionTextFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER})

                Else

                    HeaderTable.AddCell(New PdfPCell(New Phrase("Records From", HeaderSectionFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER})

                    HeaderTable.AddCell(New PdfPCell(New Phrase(": -  " & strRecordsFromDate, HeaderSectionTextFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER})

                    HeaderTable.AddCell(New PdfPCell(New Phrase("Records To", HeaderSectionFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER})

                    HeaderTable.AddCell(New PdfPCell(New Phrase(": -  " & strRecordsToDate, HeaderSectionTextFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER})

                End If

                'FOR MARKETING USER REPORT SHOWING EQUIPMENT NAME

                If strReportGroup = "MKT" Then

                    HeaderTable.AddCell(New PdfPCell(New Phrase("Equipment", HeaderSectionFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER})
                    HeaderTable.AddCell(New PdfPCell(New Phrase(": -  " & strEquipmentName, HeaderSectionTextFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER, .Colspan = 3})
                    HeaderTable.AddCell(New PdfPCell(New Phrase(String.Empty, HeaderSectionFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER, .Colspan = 4})
                End If

                'FOR DATA LOG USER REPORT SHOWING EQUIPMENT NAME AND RANGES 
                If strReportGroup = "DL" Then
                    HeaderTable.AddCell(New PdfPCell(New Phrase("Equipment", HeaderSectionFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER})
                    HeaderTable.AddCell(New PdfPCell(New Phrase(": -  " & strEquipmentName, HeaderSectionTextFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER, .Colspan = 3})
                    HeaderTable.AddCell(New PdfPCell(New Phrase(String.Empty, HeaderSectionFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER, .Colspan = 4})
                    HeaderTable.AddCell(New PdfPCell(New Phrase(String.Empty, HeaderSectionFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER, .Colspan = 4})

                    strTemp = String.Empty
                    Dim ParaName As String = String.Empty
                    ' The second limit pair is labelled Humidity for device code "HC" or any code
                    ' containing "PS", and Pressure for "TP". For any other code the label is
                    ' empty, so the text starts with " LL".
                    If strEquipmentDevice_Code = "HC" Or strEquipmentDevice_Code.Contains("PS") Then
                        ParaName = "Humidity"
                    ElseIf strEquipmentDevice_Code = "TP" Then
                        ParaName = "Pressure"
                    End If
                    ' Limits are left out for the six listed application codes. Otherwise, with
                    ' temperature 2 to 8, humidity 30 to 60 and code "HC", the line reads
                    ' "Temperature LL: -  2     Temperature UL: -  8     Humidity LL: -  30
                    ' Humidity UL: -  60"; an empty lower limit drops its pair.
                    If strApplicationCode <> strITH_1_0 And strApplicationCode <> strOSW_1_0 And strApplicationCode <> strMI_1_0 And strApplicationCode <> strKE_1_0 And strApplicationCode <> strQseal_1_0 And strApplicationCode <> strITH_1_0_1 Then
                        If strTempLL <> String.Empty Then
                            strTemp = "Temperature LL: -  " & strTempLL & "     Temperature UL: -  " & strTempUL
                        End If
                        If strHumidityLL <> String.Empty Then
                            If strTemp <> String.Empty Then
                                strTemp = strTemp & "     "
                            End If
                            strTemp = strTemp & ParaName & " LL: -  " & strHumidityLL & "     " & ParaName & " UL: -  " & strHumidityUL
                        End If
                    End If
                    HeaderTable.AddCell(New PdfPCell(New Phrase(strTemp, HeaderSectionFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER, .Colspan = 4, .VerticalAlignment = Element.ALIGN_MIDDLE})

                ElseIf strReportType = "IBDL" Then

                    ' Lays out two full rows: equipment plus cycle number, then batch number plus
                    ' a blank spanning two columns. A blank row spanning all four columns follows,
                    ' so no row is left partly filled and dropped.
                    HeaderTable.AddCell(New PdfPCell(New Phrase("Equipment", HeaderSectionFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER})
                    HeaderTable.AddCell(New PdfPCell(New Phrase(": -  " & strEquipmentName, HeaderSectionTextFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER})

                    HeaderTable.AddCell(New PdfPCell(New Phrase("Cycle Number", HeaderSectionFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER})
                    HeaderTable.AddCell(New PdfPCell(New Phrase(": -  " & strReportBatchNo, HeaderSectionTextFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER})

                    HeaderTable.AddCell(New PdfPCell(New Phrase("Batch Number", HeaderSectionFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER, .VerticalAlignment = Element.ALIGN_MIDDLE})
                    HeaderTable.AddCell(New PdfPCell(New Phrase(": -  " & strReportBatchPara, HeaderSectionTextFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER, .VerticalAlignment = Element.ALIGN_MIDDLE})

                    HeaderTable.AddCell(New PdfPCell(New Phrase("", HeaderSectionFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER, .Colspan = 2, .VerticalAlignment = Element.ALIGN_MIDDLE})
                    HeaderTable.AddCell(New PdfPCell(New Phrase("", HeaderSectionFont)) With {.HorizontalAlignment = Element.ALIGN_LEFT, .Border = Rectangle.NO_BORDER, .Colspan = 4, .VerticalAlignment = Element.ALIGN_MIDDLE})
                End If
                HeaderTable.WriteSelectedRows(0, -1, 40, document.PageSize.Height - 90, writer.DirectContent)

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Information, "FROM DATE TO DATE")
            End Try
        End If
        CreateFooter(writer, document)
        ' The footer's top edge is placed 45 points above the bottom. With two 20-point rows it
        ' ends about 5 points up, so the page-number text drawn at 10 points falls within its
        ' second row.
        FooterTable.WriteSelectedRows(0, -1, 40, document.PageSize.GetBottom(45), writer.DirectContent)
        '******************************************************
        ' PAGE NUMBER
        Dim RightMargin As Single = document.RightMargin
        ' Not read afterwards.
        Dim storelly As Double = writer.GetVerticalPosition(False)
        cb.BeginText()
        cb.SetFontAndSize(If(FooterFont.BaseFont, bf), FooterFont.Size)
        ' The text starts at the right edge minus the right margin and 110 points, at a height of
        ' 10 points, in the footer font's colour.
        cb.SetTextMatrix(document.PageSize.GetRight(RightMargin + 110), document.PageSize.GetBottom(10))
        cb.SetRGBColorFill(FooterFont.Color.R, FooterFont.Color.G, FooterFont.Color.B)
        cb.ShowText(strApplicationName & " Page " & writer.PageNumber & " of ")
        cb.EndText()
        ' The width is measured with the font the text was shown in. It decides where the
        ' total-count template lands after "of ".
        Dim linewidth As Single = If(FooterFont.BaseFont, bf).GetWidthPoint(strApplicationName & " Page " & writer.PageNumber & " of ", FooterFont.Size)

        cb.AddTemplate(footerTemplate, document.PageSize.GetRight(RightMargin + 110) + linewidth + 10, document.PageSize.GetBottom(10))
        cb.Stroke()
        ' The progress label names the page just finished before the progress update is raised
        ' through the background worker.
        strProgress = "PROCESSING PAGE: -" & writer.PageNumber

        UpdateProgressBar(-1, 100, objBackgroundWorker)
    End Sub
    ''' <summary>
    ''' Fills the shared count template after the last page. At close the writer's page number is
    ''' already one past the last page written, so subtracting one gives the total shown after "of "
    ''' on every page.
    ''' </summary>
    Public Overloads Overrides Sub OnCloseDocument(writer As iTextSharp.text.pdf.PdfWriter, document As iTextSharp.text.Document)
        ' SHOWING NUMBER OF PAGES
        MyBase.OnCloseDocument(writer, document)
        footerTemplate.BeginText()
        ' Uses the same font choice as the page text in OnEndPage, so the digits match the text
        ' they follow.
        footerTemplate.SetFontAndSize(If(FooterFont.BaseFont, bf), FooterFont.Size)
        footerTemplate.ShowText((writer.PageNumber - 1).ToString())
        footerTemplate.EndText()
    End Sub

End Class
