''' <summary>
''' The program's report window: it is given the rows, the report group and type, the paper
''' orientation, the page margins and the ApplicationSetup row of one PDF report.
''' </summary>
Public Class ReportViewer
    Inherits System.Windows.Forms.Form

    Public strPageMargin() As String
    Public MyDataTable As DataTable
    Public strReportType As String
    Public strReportGroup As String
    Public strPaperOrientation As String
    Public MyApplicationSetupDataTable As DataTable

    Public Sub New()
        Me.Text = "REPORT VIEWER"
        Me.Size = New Size(900, 650)
    End Sub
End Class
