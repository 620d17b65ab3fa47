' Lets the user pick an equipment and a date range, lists that equipment's batches with
' BatchStatus 0 that started in the range, and builds report viewers from the batches selected in
' the list. Loading fills the equipment combo; choosing an equipment or pressing search refills
' the batch list. The report, graph and alarm buttons collect the selected BatchIds, build a
' ReportViewer through BatchReport or AlarmReport, and show it, or a "no records" message when
' Nothing comes back. Both builders set shared report values such as strReportName before
' NewReportViewer reads the form's date pickers and fills the filter and record date ranges.
Imports System.Data.SqlClient
Public Class BatchAnalysis
    ''' <summary>
    ''' Scratch text used only while Load builds the default range.
    ''' </summary>
    Dim strDateTime As String
#Region "Variable Declaration"
    Dim Conn As SqlConnection
    Dim strQuery As String

    Dim myReader As SqlDataReader
    Dim myCommand As SqlCommand
    Dim MyDataSet As DataSet
    Dim MyDataTable As DataTable
    Dim MyDataAdapter As SqlDataAdapter
    Dim strEquipmentTypeParameter() As String
#End Region
    Private Sub BatchAnalysis_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Top = 0 : Me.Left = 0

        ToolTip1.ShowAlways = True
        ToolTip1.ReshowDelay = 50
        ToolTip1.AutomaticDelay = 0
        ' These two delays are set after AutomaticDelay because setting AutomaticDelay
        ' recalculates the other tooltip delays.
        ToolTip1.AutoPopDelay = 5000
        ToolTip1.InitialDelay = 500

        ' The default range runs from midnight of the day before the current date to 23:59:59 of
        ' the current date.
        strDateTime = Date.Now.ToString("yyyy-MM-dd") & " 00:00:00"
        txtFromDate.Value = DateAdd(DateInterval.Day, -1, Convert.ToDateTime(strDateTime))
        strDateTime = Date.Now.ToString("yyyy-MM-dd") & " 23:59:59"
        ' A string is assigned to the picker's DateTime Value, which compiles only through VB's
        ' implicit conversion.
        txtToDate.Value = strDateTime

        'Populate EquipmentName combobox
        PopulateComboBox(cmbEquipmentName, 2)

        LoginCheck.strFormName = String.Empty
    End Sub
    ''' <summary>
    ''' strWhere is spliced into the condition twice. With 2 it reads (2=2 or EquipmentStatus=2),
    ''' which is true for every row, so all equipment is listed. Any other n gives (n=2 or
    ''' EquipmentStatus=n), which keeps only rows with status n. Item 0 is always a placeholder,
    ''' which is why the handlers act only on SelectedIndex &gt; 0.
    ''' </summary>
    Public Sub PopulateComboBox(ByVal cmbObj As ComboBox, ByVal strWhere As String)
        Try
            Dim datTable As DataTable
            strQuery = "SELECT EquipmentId, EquipmentName FROM EquipmentMaster Where (" & strWhere & "=2 or EquipmentStatus=" & strWhere & ") ORDER BY  EquipmentName"
            datTable = GetDataTable(strQuery, strConfigDBName)

            cmbObj.Items.Clear()
            'Add select Equipment comboItem to list
            cmbObj.Items.Add(New clsMyList("Select Equipment Name", 0))

            For intIndex As Integer = 0 To datTable.Rows.Count - 1
                ' Column 1 (EquipmentName) is the display text and column 0 (EquipmentId) is the
                ' item data that the handlers read back as ItemData.
                cmbObj.Items.Add(New clsMyListText(datTable.Rows(intIndex).Item(1), datTable.Rows(intIndex).Item(0)))
            Next
            ' Setting index 0 raises SelectedIndexChanged, which the handler ignores because the
            ' placeholder is at index 0.
            If cmbObj.Items.Count > 0 Then
                cmbObj.SelectedIndex = 0
            End If
            datTable.Dispose()
        Catch expErr As Exception
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' strFrom and strTo go into the query inside quotes, but strEuqipId goes in unquoted, both in
    ''' the '' comparison and inside the IN list. For id 5 the condition is (5='' or EquipmentId in
    ''' (5)). Each item holds BatchNo as text and BatchId as data, so the list stays ordered by
    ''' BatchNo.
    ''' </summary>
    Private Sub PopulateBatchList(ByVal lstBox As ListBox, ByVal strFrom As String, ByVal strTo As String, _
                               ByVal strEuqipId As String)
        Dim datTable As DataTable = Nothing
        Try
            'Get all batches of selected equipment from BatchMaster table
            strQuery = "select BatchId,EquipmentId,BatchNo,BatchStartTime,BatchEndTime,BatchComments,BatchLastLogTime,LogRate,BatchStatus from BatchMaster "
            strQuery &= "where BatchStartTime between '" & strFrom & "' and '" & strTo & "' "
            strQuery &= "and (" & strEuqipId & "='' or EquipmentId in (" & strEuqipId & ")) "
            strQuery &= "and BatchStatus=0 order by BatchNo"

            datTable = GetDataTable(strQuery, strTransDBName)
            ' The list is cleared before the row check, so a range with no batches leaves it empty
            ' instead of keeping the previous equipment's batches.
            lstBox.Items.Clear()
            If IsNothing(datTable) = False Then
                If datTable.Rows.Count > 0 Then
                    For intIndex As Integer = 0 To datTable.Rows.Count - 1
                        lstBox.Items.Add(New clsMyList(datTable.Rows(intIndex).Item("BatchNo"), datTable.Rows(intIndex).Item("BatchId")))
                    Next
                End If
            End If
        Catch expErr As Exception
        Finally
            ' Disposal is in Finally, so the table is released on both the success and the error
            ' path.
            If datTable IsNot Nothing Then datTable.Dispose()
        End Try
    End Sub
    Private Sub cmbEquipmentName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbEquipmentName.SelectedIndexChanged
        Try
            ' Dates pass through TranslateDateTime, and slashes are replaced by dashes before the
            ' values go into the query.
            If cmbEquipmentName.SelectedIndex > 0 Then
                PopulateBatchList(lstBatchNo, TranslateDateTime(txtFromDate.Value).Replace("/", "-"), _
                                  TranslateDateTime(txtToDate.Value).Replace("/", "-"), cmbEquipmentName.SelectedItem.ItemData.ToString)
            End If
        Catch expErr As Exception
        End Try
    End Sub

    Private Sub BtnReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnReport.Click
        ' Report and graph share BatchReport and differ only in the flags it copies to IsReport
        ' and IsGraph.
        ShowReport(BatchReport(SelectedBatchIds(), True, False))
    End Sub
    Private Sub cmdPlotGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPlotGraph.Click
        ShowReport(BatchReport(SelectedBatchIds(), False, True))
    End Sub

    ''' <summary>
    ''' The selected BatchIds, also shown joined with commas in BatchId, e.g. ids 4 and 9 give "4,9".
    ''' </summary>
    Private Function SelectedBatchIds() As Object()
        Dim lstIds As New List(Of Object)
        For i As Integer = 0 To lstBatchNo.Items.Count - 1
            ' Items are walked in list order (BatchNo), so the ids keep that order. Every item is
            ' cast to clsMyList, as PopulateBatchList adds them.
            If (lstBatchNo.GetSelected(i)) Then lstIds.Add(CType(lstBatchNo.Items(i), clsMyList).ItemData)
        Next
        ' This runs on every call, so an empty selection blanks the text.
        BatchId.Text = String.Join(",", lstIds)
        Return lstIds.ToArray
    End Function

    ''' <summary>"@p0,@p1,..." for an IN list of intCount values.</summary>
    Private Function InList(ByVal intCount As Integer) As String
        ' For 3 this gives "(@p0,@p1,@p2)", numbered to match the order of the values passed with
        ' the query. For 0 it gives "()", which the callers never build because they return early.
        Return "(" & String.Join(",", Enumerable.Range(0, intCount).Select(Function(i) "@p" & i)) & ")"
    End Function

    Private Sub ShowReport(ByVal objReportViewer As ReportViewer)
        ' The builders return Nothing both for an empty selection and when no rows were found.
        If objReportViewer Is Nothing Then
            MsgBox("No Records Found..".ToUpper, vbInformation)
        Else
            objReportViewer.Show()
        End If
    End Sub

    ''' <summary>
    ''' A viewer for one report group and type, with the page margins of its Reports row, the
    ''' application setup and the picked range as the filter.
    ''' </summary>
    Private Function NewReportViewer(ByVal strGroup As String, ByVal strType As String, ByVal MyDataTable As DataTable) As ReportViewer
        Dim MyApplicationSetupDataTable As DataTable = GetDataTable("Select * from ApplicationSetup", strConfigDBName)
        Dim strFormat As String = MyApplicationSetupDataTable.Rows(0).Item("AuditDateTimeFormat").ToString
        ' All four strings use the first ApplicationSetup row's AuditDateTimeFormat. The filter
        ' range comes from the pickers, and the record range comes from the first and last rows of
        ' the table.
        strFilterFromDate = FormatDateTime(txtFromDate.Value, strFormat, "DTT", 0)
        strFilterToDate = FormatDateTime(txtToDate.Value, strFormat, "DTT", 0)
        ' This needs at least one row, which both callers guarantee. For the alarm table, which is
        ' sorted by BatchNo, these are the times of the first and last rows in that order.
        strRecordsFromDate = FormatDateTime(MyDataTable.Rows(0).Item("LogDateTime"), strFormat, "DTT", 0)
        strRecordsToDate = FormatDateTime(MyDataTable.Rows(MyDataTable.Rows.Count - 1).Item("LogDateTime"), strFormat, "DTT", 0)
        ' PageMargin is looked up by group and type as parameters and split on commas, so
        ' "10,10,20,20" becomes four strings.
        Return New ReportViewer With {.strReportGroup = strGroup, .strReportType = strType, .strPaperOrientation = "L", .MyDataTable = MyDataTable,
            .MyApplicationSetupDataTable = MyApplicationSetupDataTable,
            .strPageMargin = GetDataTable("Select PageMargin from Reports Where ReportGroup=@p0 and ReportType=@p1", strConfigDBName, strGroup, strType).Rows(0).Item("PageMargin").ToString.Split(CChar(","))}
    End Function

    ''' <summary>
    ''' The batch report (group BDL, type IBDL) of the batches, or Nothing when they logged no rows.
    ''' BatchMasterDetail rows become one column per parameter code: BatchId, LogDateTime, the
    ''' channels in parameter order, then BRP2-BRP5 and BRP1 last, as the report reads them. An event
    ''' row's text goes into the first channel. The min/max/avg table has one row per batch.
    ''' </summary>
    Friend Function BatchReport(ByVal objBatchIds() As Object, ByVal blnReport As Boolean, ByVal blnGraph As Boolean) As ReportViewer
        If objBatchIds.Length = 0 Then Return Nothing
        ' Batches are ordered by BatchDate. That order fixes the min/max/avg row order and makes
        ' row 0 the source of the EquipmentId.
        Dim MyBatchDataTable As DataTable = GetDataTable("SELECT * FROM BatchMaster WHERE BatchId IN " & InList(objBatchIds.Length) & " ORDER BY BatchDate", strTransDBName, objBatchIds)
        ' BatchMasterDetailId breaks ties between rows logged at the same time, so their order is
        ' stable.
        Dim MyDetailDataTable As DataTable = GetDataTable("SELECT * FROM BatchMasterDetail WHERE BatchId IN " & InList(objBatchIds.Length) & " ORDER BY LogDateTime, BatchMasterDetailId", strTransDBName, objBatchIds)
        ' Returning here also ensures that NewReportViewer's Rows(0) exists.
        If MyDetailDataTable.Rows.Count = 0 Then Return Nothing
        ' Channels come from the first batch's equipment only, in EquipmentParameterId order, with
        ' codes starting BRP left out.
        Dim lstChannels As List(Of String) = GetDataTable("SELECT ParameterCode FROM Equipments_Parameter WHERE EquipmentId=@p0 AND ParameterCode NOT LIKE 'BRP%' ORDER BY EquipmentParameterId",
            strConfigDBName, MyBatchDataTable.Rows(0).Item("EquipmentId")).AsEnumerable.Select(Function(r) r("ParameterCode").ToString).ToList

        Dim MyLogDataTable As New DataTable
        MyLogDataTable.Columns.Add("BatchId", GetType(Long))
        ' For channels A and B the columns are BatchId, LogDateTime, A, B, BRP2, BRP3, BRP4, BRP5,
        ' BRP1. Index 2 is the first channel, or BRP2 when the equipment has no channels.
        For Each strColumn In {"LogDateTime"}.Concat(lstChannels).Concat({"BRP2", "BRP3", "BRP4", "BRP5", "BRP1"})
            MyLogDataTable.Columns.Add(strColumn, GetType(String))
        Next
        For Each MyDetailRow As DataRow In MyDetailDataTable.Rows
            ' Only the first two columns are filled here; the rest stay DBNull until a slot
            ' matches them.
            Dim MyLogRow As DataRow = MyLogDataTable.Rows.Add(MyDetailRow("BatchId"), MyDetailRow("LogDateTime"))
            If MyDetailRow("ParameterCode1").ToString = String.Empty Then MyLogRow(2) = MyDetailRow("ParameterValue1")
            For intSlot = 1 To 20
                ' Each of the 20 slots whose code names a column writes its value there, and codes
                ' that match no column are dropped. An empty code never matches, so an event row's
                ' text at index 2 survives. A later slot with the same code overwrites an earlier
                ' one.
                If MyLogDataTable.Columns.Contains(MyDetailRow("ParameterCode" & intSlot).ToString) Then MyLogRow(MyDetailRow("ParameterCode" & intSlot).ToString) = MyDetailRow("ParameterValue" & intSlot)
            Next
        Next

        Dim MyMinMaxDataTable As New DataTable
        For Each strChannel In lstChannels
            ' Channel A gives AMin, AMax and AAvg. These columns are untyped, so they default to
            ' String and the numbers are stored as text.
            MyMinMaxDataTable.Columns.AddRange({New DataColumn(strChannel & "Min"), New DataColumn(strChannel & "Max"), New DataColumn(strChannel & "Avg")})
        Next
        For Each MyBatchRow As DataRow In MyBatchDataTable.Rows
            Dim lstValues As New List(Of Object)
            For Each strChannel In lstChannels
                ' The BatchId filter compares numbers because that column is Long. Only numeric
                ' cells count, so an event row's text is skipped. Values "1.5", "2" and text give
                ' min 1.5, max 2 and avg 1.75.
                Dim dblValues = MyLogDataTable.Select("BatchId=" & MyBatchRow("BatchId")).Where(Function(r) IsNumeric(r(strChannel))).Select(Function(r) CDbl(r(strChannel))).ToList
                ' A channel with no numeric value in the batch reports 0 as its min, max and
                ' average.
                If dblValues.Count = 0 Then dblValues.Add(0)
                lstValues.AddRange({dblValues.Min, dblValues.Max, Math.Round(dblValues.Average, 2)})
            Next
            ' The row has no BatchId, so it matches MyBatchDataTable only by position.
            MyMinMaxDataTable.Rows.Add(lstValues.ToArray)
        Next

        IsReport = blnReport
        IsGraph = blnGraph
        strReportName = "Batch Report"
        ' These shared values must be set before the viewer is created, and the equipment name is
        ' taken from the combo text.
        strEquipmentName = cmbEquipmentName.Text
        Dim objReportViewer As ReportViewer = NewReportViewer("BDL", "IBDL", MyLogDataTable)
        objReportViewer.MyBatchDataTable = MyBatchDataTable
        objReportViewer.MyTempMinMaxDataTable = MyMinMaxDataTable
        objReportViewer.strEquipmentId = MyBatchDataTable.Rows(0).Item("EquipmentId").ToString
        Return objReportViewer
    End Function

    ''' <summary>
    ''' The acknowledged alarms of the batches as the "Alarm Audit Trail" (group ALU, type ALUBW),
    ''' built as Batch_Alarm_Report builds it, or Nothing when there are none.
    ''' </summary>
    Friend Function AlarmReport(ByVal objBatchIds() As Object) As ReportViewer
        If objBatchIds.Length = 0 Then Return Nothing
        ' The alarm log is matched by BatchNo, so the selected ids are first turned into batch
        ' numbers.
        Dim objBatchNos() As Object = GetDataTable("SELECT BatchNo FROM BatchMaster WHERE BatchId IN " & InList(objBatchIds.Length) & " ORDER BY BatchDate", strTransDBName, objBatchIds).AsEnumerable.Select(Function(r) r("BatchNo")).ToArray
        If objBatchNos.Length = 0 Then Return Nothing
        ' The sort by BatchNo groups alarms per batch and also decides which rows give the record
        ' date range.
        Dim MyAlarmDataTable As DataTable = GetDataTable("SELECT LogDateTime,BatchNo,EquipmentName,AlarmEvent,AckDateTime,AckLoginName,AckComments FROM EquipmentAlarmLog " &
            "WHERE AckDateTime NOTNULL AND BatchNo IN " & InList(objBatchNos.Length) & " ORDER By BatchNo", strTransDBName, objBatchNos)
        If MyAlarmDataTable.Rows.Count = 0 Then Return Nothing
        ' IsReport and IsGraph are not set here, so they keep the values from the last batch
        ' report.
        strReportName = "Alarm Audit Trail"
        Return NewReportViewer("ALU", "ALUBW", MyAlarmDataTable)
    End Function
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
    Private Sub cmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearch.Click
        ' Index 0 is the placeholder, so searching needs a real equipment. Searching repeats the
        ' combo refresh and picks up date changes made after the equipment was chosen.
        If cmbEquipmentName.SelectedIndex <= 0 Then
            MsgBox("PLEASE SELECT EQUIPMENT", vbInformation)
            cmbEquipmentName.Focus()
            Exit Sub
        End If
        PopulateBatchList(lstBatchNo, TranslateDateTime(txtFromDate.Value).Replace("/", "-"), _
                               TranslateDateTime(txtToDate.Value).Replace("/", "-"), cmbEquipmentName.SelectedItem.ItemData.ToString)
    End Sub

    Private Sub BtnAlarmLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAlarmLog.Click
        ShowReport(AlarmReport(SelectedBatchIds()))
    End Sub
    ''' <summary>
    ''' The tooltip text is assigned on each hover, using the delays set in Load.
    ''' </summary>
    Private Sub BtnReport_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnReport.MouseHover
        ToolTip1.SetToolTip(BtnReport, "VIEW BATCH REPORT")
    End Sub
    Private Sub BtnAlarmLog_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnAlarmLog.MouseHover
        ToolTip1.SetToolTip(BtnAlarmLog, "VIEW ALARM REPORT")
    End Sub

    Private Sub cmdClose_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.MouseHover
        ToolTip1.SetToolTip(cmdClose, "CLOSE")
    End Sub
    Private Sub cmdSearch_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSearch.MouseHover
        ToolTip1.SetToolTip(cmdSearch, "SEARCH")
    End Sub

End Class
