Imports System.Data.SqlClient
Public Class BatchAnalysis
    Dim fileDateTime As String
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
        ' Setting AutomaticDelay resets the other tooltip delays, so AutoPopDelay and InitialDelay
        ' must be set after it to keep their values.
        ToolTip1.AutomaticDelay = 0
        ToolTip1.AutoPopDelay = 5000
        ToolTip1.InitialDelay = 500

        ' The default range runs from yesterday 00:00:00 to today 23:59:59.
        fileDateTime = Date.Now.ToString("yyyy-MM-dd") & " 00:00:00"
        txtFromDate.Value = DateAdd(DateInterval.Day, -1, Convert.ToDateTime(fileDateTime))
        fileDateTime = Date.Now.ToString("yyyy-MM-dd") & " 23:59:59"
        txtToDate.Value = fileDateTime

        'Populate EquipmentName combobox
        PopulateComboBox(cmbEquipmentName, 2)

        LoginCheck.strFormName = String.Empty
    End Sub
    Public Sub PopulateComboBox(ByVal cmbObj As ComboBox, ByVal strWhere As String)
        Try
            Dim datTable As New DataTable
            ' With strWhere "2" the filter reads "(2=2 or EquipmentStatus=2)", which is always
            ' true, so every equipment row is listed; any other value keeps only rows whose
            ' EquipmentStatus equals it.
            strQuery = "SELECT EquipmentId, EquipmentName FROM EquipmentMaster Where (" & strWhere & "=2 or EquipmentStatus=" & strWhere & ") ORDER BY  EquipmentName"
            datTable = GetDataTable(strQuery, strConfigDBName)

            cmbObj.Items.Clear()
            'Add select Equipment comboItem to list
            cmbObj.Items.Add(New clsMyList("Select Equipment Name", 0))

            For intIndex As Integer = 0 To datTable.Rows.Count - 1
                ' Column 1 (EquipmentName) is the shown text and column 0 (EquipmentId) is the
                ' ItemData passed on to the batch query.
                cmbObj.Items.Add(New clsMyListText(datTable.Rows(intIndex).Item(1), datTable.Rows(intIndex).Item(0)))
            Next
            If cmbObj.Items.Count > 0 Then
                cmbObj.SelectedIndex = 0
            End If
            datTable.Dispose()
        Catch expErr As Exception
        Finally
        End Try
    End Sub
    Private Sub PopulateBatchList(ByVal lstBox As ListBox, ByVal strFrom As String, ByVal strTo As String, _
                               ByVal strEuqipId As String)
        Dim datTable As DataTable = Nothing
        Try
            'Get all batches of selected equipment from BatchMaster table
            strQuery = "select BatchId,EquipmentId,BatchNo,BatchStartTime,BatchEndTime,BatchComments,BatchLastLogTime,LogRate,BatchStatus from BatchMaster "
            ' BETWEEN includes both ends, so batches starting exactly at either bound are listed.
            strQuery &= "where BatchStartTime between '" & strFrom & "' and '" & strTo & "' "
            strQuery &= "and (" & strEuqipId & "='' or EquipmentId in (" & strEuqipId & ")) "
            ' Only rows with BatchStatus 0 are listed, sorted by BatchNo.
            strQuery &= "and BatchStatus=0 order by BatchNo"

            datTable = GetDataTable(strQuery, strTransDBName)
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
            If datTable IsNot Nothing Then datTable.Dispose()
        End Try
    End Sub
    Private Sub cmbEquipmentName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbEquipmentName.SelectedIndexChanged
        Try
            ' Choosing the placeholder leaves the current batch list unchanged.
            If cmbEquipmentName.SelectedIndex > 0 Then
                ' ItemData is late-bound on SelectedItem, so every item past index 0 must expose
                ' it.
                PopulateBatchList(lstBatchNo, TranslateDateTime(txtFromDate.Value).Replace("/", "-"), _
                                  TranslateDateTime(txtToDate.Value).Replace("/", "-"), cmbEquipmentName.SelectedItem.ItemData.ToString)
            End If
        Catch expErr As Exception
        End Try
    End Sub

    Private Sub BtnReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnReport.Click

    End Sub
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
    Private Sub cmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearch.Click
        If cmbEquipmentName.SelectedIndex <= 0 Then
            MsgBox("PLEASE SELECT EQUIPMENT", vbInformation)
            cmbEquipmentName.Focus()
            Exit Sub
        End If
        PopulateBatchList(lstBatchNo, TranslateDateTime(txtFromDate.Value).Replace("/", "-"), _
                               TranslateDateTime(txtToDate.Value).Replace("/", "-"), cmbEquipmentName.SelectedItem.ItemData.ToString)
    End Sub

    Private Sub BtnAlarmLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAlarmLog.Click
        Dim Conn As SqlConnection = New SqlConnection
        Dim OAlarmConn As SqlConnection
        OAlarmConn = New SqlConnection
        Dim strBatchIds As String
        strBatchIds = ""
        ' Joins the BatchId of every selected item with commas, e.g. ids 4 and 9 give "4,9"; with
        ' nothing selected the result is an empty string.
        For i As Integer = 0 To lstBatchNo.Items.Count - 1
            If (lstBatchNo.GetSelected(i)) Then
                Dim myItem As clsMyList = CType(lstBatchNo.Items(i), clsMyList)
                strBatchIds &= myItem.ItemData & ","
            End If
        Next
        BatchId.Text = strBatchIds.TrimEnd(",")

        Try
            Conn.ConnectionString = strConnectionString
            Conn.Open()
            MyDataSet = New DataSet()
            MyDataSet = GetDataSet("AlarmAuditTrail_rpt", strTransDBName)
            MyDataTable = MyDataSet.Tables(0)

            If MyDataSet.Tables(0).Rows.Count > 0 Then

            Else
                MsgBox("No Records Found..".ToUpper, vbInformation)
            End If
            Conn.Close()
            MyDataSet.Dispose()
            MyDataTable.Dispose()
        Catch ex As Exception
        Finally
            ' Close on an already closed connection does nothing, so repeating it here is
            ' harmless.
            Conn.Close()
        End Try

    End Sub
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
