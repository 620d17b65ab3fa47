Imports System.ComponentModel
Imports iTextSharp.text
Imports iTextSharp.text.pdf

''' <summary>
''' The viewer's work: in a BackgroundWorker it writes the chosen report group into a PDF under
''' Reports\ in the program's folder, framed by ITextEvents_DataLog, while the window shows the
''' progress; then it opens the PDF with the system's viewer.
''' </summary>
Partial Public Class ReportViewer

    ''' <summary>Tables and the equipment some groups read (DL, BDL, MKT); empty by default.</summary>
    Public MyTempMinMaxDataTable As New DataTable
    Public MyHumMinMaxDataTable As New DataTable
    Public MyReviewApproveDataTable As New DataTable
    Public MyBatchDataTable As New DataTable
    Public strEquipmentId As String

    ''' <summary>The PDF written by the last run.</summary>
    Public strFileName As String

    Private WithEvents objWorker As New BackgroundWorker With {.WorkerReportsProgress = True}
    Private ReadOnly pbProgress As New ProgressBar With {.Dock = DockStyle.Top, .Height = 24}
    Private ReadOnly lblProgress As New Label With {.Dock = DockStyle.Top, .Height = 40, .TextAlign = ContentAlignment.MiddleCenter}

    Private Sub ReportViewer_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ClientSize = New Size(640, 64)
        Controls.Add(pbProgress)
        Controls.Add(lblProgress)
        lblProgress.Text = "PLEASE WAIT..."
        objWorker.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Writes the report and returns the PDF's path. The document and the file are closed even
    ''' when LogData fails; its error is left in strReportError.
    ''' </summary>
    Public Function BuildPdf(ByVal objBackgroundWorker As BackgroundWorker) As String
        Dim strFolder As String = IO.Path.Combine(Application.StartupPath, "Reports")
        IO.Directory.CreateDirectory(strFolder)
        strFileName = IO.Path.Combine(strFolder, strReportGroup & "_" & strReportType & "_" & Now.ToString("yyyyMMdd_HHmmss_fff") & ".pdf")

        Dim pdfDoc As New Document(If(strPaperOrientation = "P", PageSize.A4, PageSize.A4.Rotate()), CSng(strPageMargin(0)), CSng(strPageMargin(1)), CSng(strPageMargin(2)), CSng(strPageMargin(3)))
        Using fs As New IO.FileStream(strFileName, IO.FileMode.Create)
            Try
                Dim writer As PdfWriter = PdfWriter.GetInstance(pdfDoc, fs)
                writer.PageEvent = New ITextEvents_DataLog With {.MyApplicationSetupDataTable = MyApplicationSetupDataTable, .strReportType = strReportType, .strReportGroup = strReportGroup, .strPaperOrientation = strPaperOrientation, .objBackgroundWorker = objBackgroundWorker}
                strPrinDateTime = FormatDateTime(Now, MyApplicationSetupDataTable.Rows(0).Item("AuditDateTimeFormat"), "DTT", 0)
                strReportError = String.Empty
                pdfDoc.Open()
                Dim objDataLog As New clsData_Log With {.pdfDoc = pdfDoc, .MyApplicationSetupDataTable = MyApplicationSetupDataTable, .MyDataTable = MyDataTable,
                    .strReportType = strReportType, .strReportGroup = strReportGroup, .strPaperOrientation = strPaperOrientation, .objBackgroundWorker = objBackgroundWorker,
                    .strEquipmentId = strEquipmentId, .MyTempMinMaxDataTable = MyTempMinMaxDataTable, .MyHumMinMaxDataTable = MyHumMinMaxDataTable,
                    .MyReviewApproveDataTable = MyReviewApproveDataTable, .MyBatchDataTable = MyBatchDataTable}
                objDataLog.LogData()
            Catch ex As Exception
                strReportError = ex.Message
            Finally
                If pdfDoc.IsOpen Then pdfDoc.Close()
            End Try
        End Using
        Return strFileName
    End Function

    Private Sub objWorker_DoWork(sender As Object, e As DoWorkEventArgs) Handles objWorker.DoWork
        BuildPdf(objWorker)
    End Sub

    Private Sub objWorker_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles objWorker.ProgressChanged
        pbProgress.Value = Math.Max(0, Math.Min(100, e.ProgressPercentage))
        lblProgress.Text = CStr(e.UserState)
    End Sub

    Private Sub objWorker_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles objWorker.RunWorkerCompleted
        pbProgress.Value = 100
        If e.Error IsNot Nothing Then strReportError = e.Error.Message
        If strReportError <> String.Empty Then MsgBox(strReportError, MsgBoxStyle.Information, strApplicationName)
        lblProgress.Text = "REPORT SAVED AT " & strFileName
        Try
            Process.Start(New ProcessStartInfo(strFileName) With {.UseShellExecute = True})
        Catch ex As Exception
            lblProgress.Text = "NO PDF VIEWER COULD BE OPENED. THE REPORT IS SAVED AT " & strFileName
        End Try
    End Sub
End Class
