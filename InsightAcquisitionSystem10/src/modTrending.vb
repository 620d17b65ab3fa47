''' <summary>
''' Progress and time-span helpers of the report and chart code.
''' </summary>
Module modTrending

    ''' <summary>
    ''' Sets lngProgress to lngCurrent of lngTotal in percent, kept within 0 to 100 (-1 leaves it,
    ''' for a new strProgress only), and reports both to the worker when it reports progress.
    ''' </summary>
    Public Sub UpdateProgressBar(ByVal lngCurrent As Long, ByVal lngTotal As Long, ByVal objWorker As System.ComponentModel.BackgroundWorker)
        If lngCurrent >= 0 And lngTotal > 0 Then lngProgress = Math.Max(0, Math.Min(100, lngCurrent * 100 \ lngTotal))
        If objWorker IsNot Nothing AndAlso objWorker.WorkerReportsProgress Then objWorker.ReportProgress(CInt(lngProgress), strProgress)
    End Sub

    ''' <summary>
    ''' The calendar span from dtFrom to dtTo as whole years, months, days, hours and minutes.
    ''' </summary>
    Public Sub TimeSpanToDateParts(ByVal dtFrom As Date, ByVal dtTo As Date, ByRef intYears As Integer, ByRef intMonths As Integer, ByRef intDays As Integer, ByRef intHours As Integer, ByRef intMins As Integer)
        Dim intTotalMonths As Integer = (dtTo.Year - dtFrom.Year) * 12 + dtTo.Month - dtFrom.Month
        If dtFrom.AddMonths(intTotalMonths) > dtTo Then intTotalMonths -= 1
        If intTotalMonths < 0 Then intTotalMonths = 0
        Dim tsRest As TimeSpan = dtTo - dtFrom.AddMonths(intTotalMonths)
        intYears = intTotalMonths \ 12
        intMonths = intTotalMonths Mod 12
        intDays = Math.Max(0, tsRest.Days)
        intHours = Math.Max(0, tsRest.Hours)
        intMins = Math.Max(0, tsRest.Minutes)
    End Sub
End Module
