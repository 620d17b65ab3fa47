' Lets a user pick an equipment and a date range, lists that equipment's batches started in the
' range, and shows the acknowledged alarms of the checked batches in a ReportViewer. The Load
' handler takes the database type from strAuditTrailhdnType and starts tmrFormLoad. The timer tick
' sets default dates and button access, fills the equipment list, and loads the setup and
' report-layout tables. Picking an equipment or clicking search fills the batch checklist through
' PopulateBatch. cmdReport turns the checked BatchIds into BatchNos, queries EquipmentAlarmLog by
' those numbers and hands the rows to the viewer, so the timer tick must have loaded
' MyApplicationSetupDataTable and MyReportDataTable before it runs.
#Region "IMPORTS"
Imports System
Imports System.IO
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Drawing.Printing
#End Region

Public Class Batch_Alarm_Report
    ''' <summary>
    ''' Batch list bound to chkBatch by PopulateBatch; its BatchId column becomes ValueMember and
    ''' BatchNo becomes DisplayMember.
    ''' </summary>
    Dim MyDataTable As DataTable
    Dim strRAFromDateTime As String
    Dim strRAToDateTime As String
    Dim lngLogReviewApproveId As Long
    Dim intParameterNo As Integer
    Dim strQuery As String
    ''' <summary>
    ''' Comma-separated list of quoted BatchIds built in cmdView_Click; for example, checked ids 5
    ''' and 9 give '5','9' for the IN clause.
    ''' </summary>
    Dim strBatchIds As String

    Dim MyDataRowView As DataRowView
    Dim MyDataRow As DataRow

    Dim dblMinValue As String
    Dim dblMaxValue As String
    Dim dblAvgValue As String

    Dim objReportViewer As ReportViewer

    Dim intReviewApprove As Integer
    Dim IsViewed As Boolean = False
    Dim MyApplicationSetupDataTable As DataTable
    Dim MyReportDataTable As DataTable
    Dim MyBatchDataTable As DataTable
    Dim MyBatchDetailDataTable As DataTable
    Dim MyBatchAlarmDataTable As DataTable

    Dim MyReviewApproveDataTable As DataTable

    Dim MyEquipmentDataTable As DataTable
    Dim MyEquipmentParameterDataTable As DataTable

    Dim MyTempDataTable As DataTable
    Dim MyTempMinMaxDataTable As DataTable
    Dim MyHumMinMaxDataTable As DataTable

    Dim strReportType As String
    Dim strReportGroup As String
    ''' <summary>
    ''' Passed unchanged to the ReportViewer; nothing in this form changes it.
    ''' </summary>
    Dim strPaperOrientation As String = "L"

    Dim strTemp() As String
    ''' <summary>
    ''' Text before the first underscore of strAuditTrailhdnType; "C" selects strTransDBName and any
    ''' other value selects strTransArchiveDBName in every query here.
    ''' </summary>
    Dim strDBType As String

#Region "Button Click"
    Private Sub cmdSearchBatch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearchBatch.Click
        PopulateBatch()
    End Sub
#End Region

#Region "Form Load"
    ''' <summary>
    ''' The timer is switched off first so this setup runs once, and the form stays disabled behind
    ''' the wait control until the lookups finish.
    ''' </summary>
    Private Sub tmrFormLoad_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrFormLoad.Tick
        tmrFormLoad.Enabled = False
        Me.Enabled = False
        AddPleaseWaitControl(Me)
        Me.BringToFront()
        DisplayPleaseWaitControl(frmWait, True)
        Me.BringToFront()
        Delay(1)

        strReportName = "Batch Alarm Report"
        strReportGroup = "ALU"
        strReportType = "ALUD"

        ' For types D or VA under license NL, the start is fixed at midnight three days back and
        ' cannot be edited; for example, on the 10th it becomes the 7th 00:00:00. Otherwise it
        ' defaults to midnight one day back and stays editable.
        If (hdnType.Text = "D" Or hdnType.Text = "VA") And (strApplicationLicense = "NL") Then
            dtpFromDateTime.Value = DateAdd(DateInterval.Day, -3, Now).ToString("yyyy-MM-dd 00:00:00")
            dtpFromDateTime.Enabled = False
        Else
            dtpFromDateTime.Value = DateAdd(DateInterval.Day, -1, Now).ToString("yyyy-MM-dd 00:00:00")
        End If

        ' The end defaults to the last second of today, so the default range covers whole days.
        dtpToDateTime.Value = Now.ToString("yyyy-MM-dd 23:59:59")

        ' The fourth character of strFormAccess (index 3) controls the report button; "1" enables
        ' it, and a non-numeric character makes CDbl throw.
        If CDbl(strFormAccess.Substring(3, 1)) = 1 Then
            cmdReport.Enabled = True
        Else
            cmdReport.Enabled = False
        End If

        'Populate equipments
        PopulateDropDown("Select EquipmentId,EquipmentName from Equipments Order BY EquipmentName ", "Equipment", cmbEquipmentName, strConfigDBName)

        ' Index 0 is treated as "no equipment" by the handlers, so index 1 is chosen; this raises
        ' SelectedIndexChanged, which loads that equipment's batches at once.
        If cmbEquipmentName.Items.Count > 1 Then
            cmbEquipmentName.SelectedIndex = 1
        End If


        ' Only the first rows are read later: AuditDateTimeFormat from the setup table and
        ' PageMargin from the report row matching ALU/ALUD.
        MyApplicationSetupDataTable = GetDataTable("Select * from ApplicationSetup", strConfigDBName)
        MyReportDataTable = GetDataTable("Select * from Reports Where ReportGroup='" & strReportGroup & "' and ReportType='" & strReportType & "'", strConfigDBName)
        DisplayPleaseWaitControl(frmWait, False)
        Me.Enabled = True
    End Sub
#End Region

#Region "Form Activate"
    ''' <summary>
    ''' Any exception here is swallowed; if it happens before the last line, tmrFormLoad never
    ''' starts and none of the timer's setup runs.
    ''' </summary>
    Private Sub Log_Report_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            FormSettings(Me, ToolTip1)
            strTemp = strAuditTrailhdnType.Split(CChar("_"))

            ' Only the first segment is used; for example, "C_x" gives "C".
            hdnType.Text = strTemp(0)
            strDBType = hdnType.Text

            tmrFormLoad.Enabled = True
        Catch ex As Exception
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Checks that the chosen equipment has a row in Equipments, then reloads the batch list
    ''' without a second wait control, because this handler already shows one.
    ''' </summary>
    Private Sub cmbEquipmentName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbEquipmentName.SelectedIndexChanged
        Dim DerivedEquipmentId As String = ""
        Dim DerivedEquipmentName As String = ""

        ' Index 0 or -1 means no equipment is chosen, so the batch list is left unchanged.
        If cmbEquipmentName.SelectedIndex <= 0 Then
            Exit Sub
        End If

        Me.Enabled = False
        DisplayPleaseWaitControl(frmWait, True)
        Delay(1)

        MyEquipmentDataTable = GetDataTable("SELECT * FROM Equipments Where EquipmentId=" & cmbEquipmentName.SelectedValue, strConfigDBName)
        If MyEquipmentDataTable Is Nothing Then
            DisplayPleaseWaitControl(frmWait, False)
            Me.Enabled = True

            MsgBox("UNABLE TO GET EQUIPMENT CONFIGURATION", MsgBoxStyle.Information, strApplicationName)
            Exit Sub
        End If

        If MyEquipmentDataTable.Rows.Count = 0 Then
            DisplayPleaseWaitControl(frmWait, False)
            Me.Enabled = True

            MsgBox("EQUIPMENT IS NOT CONFIGURED", MsgBoxStyle.Information, strApplicationName)
            Exit Sub
        End If

        Me.Enabled = True
        PopulateBatch(False)
        DisplayPleaseWaitControl(frmWait, False)
    End Sub

    Private Sub txtFromHour_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Each of these KeyPress handlers drops any key that is neither a digit nor a control
        ' character, so Backspace still works.
        Dim myTextBox As TextBox = CType(sender, TextBox)
        'Check Numeric
        If (Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar)) = False Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtFromMinutes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim myTextBox As TextBox = CType(sender, TextBox)
        'Check Numeric
        If (Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar)) = False Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtToHour_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim myTextBox As TextBox = CType(sender, TextBox)
        'Check Numeric
        If (Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar)) = False Then
            e.Handled = True
        End If
    End Sub


    Private Sub txtToMinutes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim myTextBox As TextBox = CType(sender, TextBox)
        'Check Numeric
        If (Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar)) = False Then
            e.Handled = True
        End If
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        ' sender is late-bound; when its Name matches the form's own name, the close is skipped.
        If sender.name = Me.Name Then
            Exit Sub
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Needs a chosen equipment and at least one checked batch. It then reads the BatchMaster rows
    ''' for the checked ids, gets their acknowledged alarms and opens the report.
    ''' </summary>
    Private Sub cmdView_Click(sender As Object, e As EventArgs) Handles cmdReport.Click

        Dim intAppPageColumn As Integer = 0
        Dim intPageWidth As Integer = 0
        Dim strTextBatchIds = ""

        If cmbEquipmentName.SelectedIndex = 0 Then
            MsgBox("Please Select Equipment.".ToUpper, MsgBoxStyle.Information, strApplicationName)
            Exit Sub
        End If

        If chkBatch.Items.Count = 0 Then
            MsgBox("NO BATCH FOUND.", MsgBoxStyle.Information, strApplicationName)
            Exit Sub
        End If

        If chkBatch.CheckedItems.Count = 0 Then
            MsgBox("PLEASE SELECT AT LEAST ONE BATCH.", MsgBoxStyle.Information, strApplicationName)
            Exit Sub
        End If

        DisplayPleaseWaitControl(frmWait, True)
        Delay(1)

        Try

            strQuery = String.Empty
            strBatchIds = String.Empty
            ' Unchecked items are skipped only while something is checked; the check above
            ' guarantees that, so only checked items are added.
            For index = 0 To chkBatch.Items.Count - 1
                Try
                    If chkBatch.GetItemChecked(index) = False And chkBatch.CheckedItems.Count > 0 Then
                        Continue For
                    End If
                    MyDataRowView = CType(chkBatch.Items(index), DataRowView)
                    MyDataRow = MyDataRowView.Row
                    If strBatchIds <> String.Empty Then
                        strBatchIds = strBatchIds & ","
                    End If
                    strBatchIds = strBatchIds & "'" & MyDataRow.Item(chkBatch.ValueMember) & "'"

                Catch ex As Exception
                    DisplayPleaseWaitControl(frmWait, False)
                    MsgBox(ex.Message, MsgBoxStyle.Information, "TEMPERATURE QUERY")
                    Exit Sub
                End Try
            Next

            ' Fallback that takes every listed batch if the loop added none.
            If strBatchIds = String.Empty Then
                For index = 0 To chkBatch.Items.Count - 1
                    MyDataRowView = CType(chkBatch.Items(index), DataRowView)
                    MyDataRow = MyDataRowView.Row
                    If strBatchIds <> String.Empty Then
                        strBatchIds = strBatchIds & ","
                    End If
                    strBatchIds = strBatchIds & "'" & MyDataRow.Item(chkBatch.ValueMember) & "'"
                Next

            End If

            strQuery = "Select * FROM BatchMaster "

            If strBatchIds <> String.Empty Then
                strQuery = strQuery & " WHERE BatchId In (" & strBatchIds & ")"
            End If

            strQuery = strQuery & " Order By BatchDate"


            ' Re-reading BatchMaster gives the BatchNo of each chosen id, since the alarm log is
            ' matched by BatchNo.
            MyBatchDataTable = GetDataTable(strQuery, IIf(strDBType = "C", strTransDBName, strTransArchiveDBName))

            If MyBatchDataTable Is Nothing Then
                DisplayPleaseWaitControl(frmWait, False)
                MsgBox("UNABLE TO GET RECORDS FOR SELECTED BATCH", MsgBoxStyle.Information)
                Exit Sub
            End If

            If MyBatchDataTable.Rows.Count = 0 Then
                DisplayPleaseWaitControl(frmWait, False)
                MsgBox("NO RECORDS FOUND FOR SELECTED BATCH", MsgBoxStyle.Information)
                Exit Sub
            End If

            ' Quotes each returned BatchNo; for example, B1 and B2 give 'B1','B2'.
            For i As Integer = 0 To MyBatchDataTable.Rows.Count - 1
                If strTextBatchIds <> String.Empty Then
                    strTextBatchIds = strTextBatchIds & ","
                End If
                strTextBatchIds &= "'" + MyBatchDataTable.Rows(i).Item("BatchNo").ToString + "'"
            Next

            ' Only acknowledged alarms are kept (AckDateTime NOTNULL), and rows are ordered by
            ' BatchNo, not by time.
            strQuery = "SELECT LogDateTime,BatchNo,EquipmentName,AlarmEvent,AckDateTime,AckLoginName,AckComments FROM EquipmentAlarmLog " &
                            "WHERE AckDateTime NOTNULL AND BatchNo In (" & strTextBatchIds & ") ORDER By BatchNo "

            MyBatchAlarmDataTable = GetDataTable(strQuery, IIf(strDBType = "C", strTransDBName, strTransArchiveDBName))

            ' Unlike the batch query, this result is not tested for Nothing before Rows is read.
            If MyBatchAlarmDataTable.Rows.Count = 0 Then
                DisplayPleaseWaitControl(frmWait, False)
                MsgBox("NO ACKNOWLEDGED ALARMS FOUND FOR SELECTED BATCH", MsgBoxStyle.Information)
                Exit Sub
            End If

            objReportViewer = New ReportViewer
            strFilterFromDate = FormatDateTime(dtpFromDateTime.Value, MyApplicationSetupDataTable.Rows(0).Item("AuditDateTimeFormat"), "DTT", 0)
            strFilterToDate = FormatDateTime(dtpToDateTime.Value, MyApplicationSetupDataTable.Rows(0).Item("AuditDateTimeFormat"), "DTT", 0)

            ' The records range comes from the first and last rows as ordered by BatchNo, so it
            ' follows row order rather than the earliest and latest LogDateTime.
            strRecordsFromDate = FormatDateTime(MyBatchAlarmDataTable.Rows(0).Item("LogDateTime"), MyApplicationSetupDataTable.Rows(0).Item("AuditDateTimeFormat"), "DTT", 0)
            strRecordsToDate = FormatDateTime(MyBatchAlarmDataTable.Rows(MyBatchAlarmDataTable.Rows.Count - 1).Item("LogDateTime"), MyApplicationSetupDataTable.Rows(0).Item("AuditDateTimeFormat"), "DTT", 0)

            ' PageMargin is stored as comma-separated text and is passed to the viewer as a string
            ' array.
            objReportViewer.strPageMargin = MyReportDataTable.Rows(0).Item("PageMargin").ToString.Split(CChar(","))
            strReportName = "Alarm Audit Trail"
            objReportViewer.MyDataTable = MyBatchAlarmDataTable
            ' The viewer gets type ALUBW, while the margins came from the ALUD report row loaded
            ' at form load.
            objReportViewer.strReportType = "ALUBW"
            objReportViewer.strReportGroup = "ALU"
            objReportViewer.strPaperOrientation = strPaperOrientation
            objReportViewer.MyApplicationSetupDataTable = MyApplicationSetupDataTable

            DisplayPleaseWaitControl(frmWait, False)
            objReportViewer.Show()
            IsViewed = True

            ' The viewer keeps MyBatchAlarmDataTable, so only the batch table is released here.
            If MyBatchDataTable IsNot Nothing Then MyBatchDataTable.Dispose()
            If MyBatchDetailDataTable IsNot Nothing Then MyBatchDataTable.Dispose()


        Catch ex As Exception
            DisplayPleaseWaitControl(frmWait, False)
            MsgBox(ex.ToString.ToUpper, MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Releases the lookup tables this form kept for its whole lifetime.
    ''' </summary>
    Private Sub Log_Report_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If MyEquipmentDataTable IsNot Nothing Then MyEquipmentDataTable.Dispose()
        If MyApplicationSetupDataTable IsNot Nothing Then MyApplicationSetupDataTable.Dispose()
        If MyReportDataTable IsNot Nothing Then MyReportDataTable.Dispose()
    End Sub

    ''' <summary>
    ''' Fills chkBatch for the chosen equipment and date range; blnPlsWait is False when the caller
    ''' already shows the wait control.
    ''' </summary>
    Private Sub PopulateBatch(Optional blnPlsWait As Boolean = True)
        ' Archive mode needs the archive database file under strDBPath; without it the list is not
        ' refreshed.
        If strDBType <> "C" Then
            If Not System.IO.File.Exists(strDBPath & strTransArchiveDBName) Then
                MsgBox("ARCHIVE DATABASE IS NOT RESTORED PLEASE RESTORE ARCHIVE DB.", MsgBoxStyle.Information)
                Exit Sub
            End If
        End If

        If blnPlsWait = True Then
            DisplayPleaseWaitControl(frmWait, True)
            Delay(1)

        End If

        ' The equipment id is taken from the combo's SelectedValue, and the two pickers bound
        ' BatchStartTime after TranslateDateTime; rows are ordered by BatchDate.
        strQuery = "Select BatchId,BatchNo FROM BatchMaster WHERE EquipmentId=" & cmbEquipmentName.SelectedValue

        strQuery = strQuery & " AND BatchStartTime Between '" & TranslateDateTime(dtpFromDateTime.Value) & "' AND " &
            "'" & TranslateDateTime(dtpToDateTime.Value) & "'"
        strQuery = strQuery & " Order By BatchDate"

        MyDataTable = GetDataTable(strQuery, IIf(strDBType = "C", strTransDBName, strTransArchiveDBName))

        ' Clearing DataSource first drops the old items before the new table is bound; the display
        ' and value members are then set on the new binding.
        chkBatch.DataSource = Nothing
        chkBatch.DataSource = MyDataTable
        chkBatch.DisplayMember = "BatchNo"
        chkBatch.ValueMember = "BatchId"

        If blnPlsWait = True Then
            DisplayPleaseWaitControl(frmWait, False)
        End If
    End Sub
End Class
