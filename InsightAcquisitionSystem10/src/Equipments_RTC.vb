' Lets the user pick active equipment from a checked list, queue an RTC write request for each
' picked unit in the Equipments_Write table of the config database, and then poll that table to
' report the outcome. The sync button checks the selection, requires the login dialog, clears this
' user's earlier RTC rows, inserts one row per checked unit and builds a quoted id list in
' strEquipmentIds. The timer tick reuses that list to count rows marked 'D', retries once after
' ten seconds, and reports success only when the D count matches the number of queued ids. The
' form stays disabled behind the wait control from the click until the tick shows its final
' message.
Imports System.Management
Imports System.IO.Ports
Imports System.Data.OleDb
Imports System.Data.SQLite

Public NotInheritable Class Equipments_RTC
    Dim strQuery As String
    ''' <summary>
    ''' Shared by the load and tick code; reassigning it in the tick leaves the list bound to the
    ''' table it was given at load.
    ''' </summary>
    Dim MyDataTable As DataTable
    ''' <summary>
    ''' Quoted, comma-separated ids of the units whose insert succeeded, such as "'3','7'", dropped
    ''' into the IN clause of each tick query.
    ''' </summary>
    Dim strEquipmentIds As String
    ''' <summary>
    ''' Split of strEquipmentIds; its length is the number of units that must reach D.
    ''' </summary>
    Dim strEquipmetId() As String
    Dim j As Integer
    ''' <summary>
    ''' 1 on the first tick, 2 once the single retry has been scheduled.
    ''' </summary>
    Dim intReattempt As Integer
    Private Sub cmdSyncRTC_Click(sender As Object, e As EventArgs) Handles cmdSyncRTC.Click
        'Checking Equipment list
        If (chkEquipmentName.Items.Count = 0) Then
            MsgBox("THERE ARE NO EQUIPMENTS IN LIST", vbInformation)
            chkEquipmentName.Focus()
            Exit Sub
        End If
        If chkEquipmentName.Items.Count > 0 Then
            If chkEquipmentName.CheckedItems.Count = 0 Then
                MsgBox("PLEASE SELECT EQUIPMENTS", vbInformation)
                chkEquipmentName.Focus()
                Exit Sub
            End If
        Else
            MsgBox("NO EQUIPMENT FOUND", vbInformation)
            chkEquipmentName.Focus()
            Exit Sub
        End If
        'Login check
        My.Forms.LoginCheck.ShowDialog()
        If blnCheckLogin = False Then
            Exit Sub
        End If
        'Delete all equipment write command
        strQuery = "DELETE FROM Equipments_Write Where UserId=" & intUserId.ToString & " And ActionType='RTC'"
        UpdateTabelQuery(strQuery, strConfigDBName)
        'Insert Command
        strEquipmentIds = String.Empty
        For i As Integer = 0 To chkEquipmentName.Items.Count - 1
            If chkEquipmentName.GetItemChecked(i) = True Then
                ' Items are DataRowViews because the list is bound to a DataTable; column 0 is
                ' EquipmentId and column 1 EquipmentName, in the order of the load query.
                Dim drv As DataRowView = CType(chkEquipmentName.Items(i), DataRowView)
                Dim rowView As DataRow = drv.Row
                'Insert Query
                strQuery = " INSERT INTO Equipments_Write  (ActionType,EquipmentId,UserId)VALUES (" & _
                            "'" & "RTC" & "','" & rowView(0).ToString & _
                            "','" & intUserId & _
                            "')"
                ' Only units whose row was inserted join the id list, so the tick counts against
                ' units actually queued.
                If InsertRecordQuery(strQuery, strConfigDBName) > 0 Then
                    'RTC submitted
                    InsertEquipmentAuditTrails(rowView(0).ToString, rowView(1).ToString, "RTC", String.Empty, String.Empty, strComment)
                    ' After ids 3 and 7 the list reads "'3','7'".
                    If strEquipmentIds <> String.Empty Then
                        strEquipmentIds = strEquipmentIds & ","
                    End If
                    strEquipmentIds = strEquipmentIds & "'" & rowView(0).ToString & "'"
                End If
            End If
        Next
        ' With no row queued (each failed insert has shown its error) there is nothing to wait for.
        If strEquipmentIds = String.Empty Then
            MsgBox("UNABLE TO SYNC RTC, PLEASE TRY AGAIN", MsgBoxStyle.Information)
            Exit Sub
        End If
        'RTC Intiated Successfully
        MsgBox("RTC SYNC COMMAND INTIALISED", MsgBoxStyle.Information)
        'Allow User to Wait
        Me.Enabled = False
        DisplayPleaseWaitControl(frmWait, True)
        Delay(1)
        ' The first tick uses the timer's configured interval; any retry waits 10000 ms.
        intReattempt = 1
        tmrWriteStatus.Enabled = True
    End Sub

    Private Sub tmrWriteStatus_Tick(sender As Object, e As EventArgs) Handles tmrWriteStatus.Tick
        ' Stopped at once so a slow query cannot overlap another tick; only the retry branches
        ' turn it back on.
        tmrWriteStatus.Enabled = False
        'Get Data from Table if it Failed or Passed or Deleted
        strQuery = "SELECT * FROM Equipments_Write Where UserId=" & intUserId.ToString & " And EquipmentId in (" & strEquipmentIds & ") And WriteStatus='D' And ActionType='RTC'"
        MyDataTable = GetDataTable(strQuery, strConfigDBName)
        ' Splitting "'3','7'" on the comma gives two elements, one per queued unit.
        strEquipmetId = strEquipmentIds.Split(",")
        ' A Nothing table gets the same single retry as an empty one, then a failure message.
        If MyDataTable Is Nothing Then
            If intReattempt = 1 Then
                'Retry
                tmrWriteStatus.Interval = 10000
                tmrWriteStatus.Enabled = True
                intReattempt = intReattempt + 1
            Else
                Me.Enabled = True
                DisplayPleaseWaitControl(frmWait, False)
                MsgBox("UNABLE TO SYNC RTC, PLEASE TRY AGAIN", MsgBoxStyle.Information)
            End If
            Exit Sub
        End If
        ' No unit has reached D yet; after the retry, F or P rows, or none at all, are reported as a
        ' failure.
        If MyDataTable.Rows.Count = 0 Then
            If intReattempt = 1 Then
                'Retry
                tmrWriteStatus.Interval = 10000
                tmrWriteStatus.Enabled = True
                intReattempt = intReattempt + 1
            Else
                'Get Data from Table if it Failed or Passed
                strQuery = "SELECT * FROM Equipments_Write Where UserId=" & intUserId.ToString & " And EquipmentId in (" & strEquipmentIds & ") And WriteStatus in ('F','P') And ActionType='RTC' "
                MyDataTable = GetDataTable(strQuery, strConfigDBName)
                'Check if any of them have Failed Status
                If MyDataTable IsNot Nothing AndAlso MyDataTable.Rows.Count > 0 Then
                    Me.Enabled = True
                    DisplayPleaseWaitControl(frmWait, False)
                    MsgBox("UNABLE TO SYNC RTC, PLEASE TRY AGAIN", MsgBoxStyle.Information)
                Else
                    'UNEXPECTED PROBLEM
                    Me.Enabled = True
                    DisplayPleaseWaitControl(frmWait, False)
                    MsgBox("FAILED TO SYNC RTC, PLEASE TRY AGAIN", MsgBoxStyle.Information)
                End If
            End If
            Exit Sub
        End If
        ' With two units queued, two D rows mean success, while one D row falls through to the
        ' failure message.
        If (MyDataTable.Rows.Count = strEquipmetId.Length) Then
            ' Equipment Audit Trail 
            For i As Integer = 0 To chkEquipmentName.Items.Count - 1
                If chkEquipmentName.GetItemChecked(i) = True Then
                    Dim drv As DataRowView = CType(chkEquipmentName.Items(i), DataRowView)
                    Dim rowView As DataRow = drv.Row
                    InsertEquipmentAuditTrails(rowView(0).ToString, rowView(1).ToString, "RTC Sync", String.Empty, String.Empty, strComment)
                End If
            Next
            Me.Enabled = True
            DisplayPleaseWaitControl(frmWait, False)
            MsgBox("RTC SYNC SUCCESSFULL", MsgBoxStyle.Information)

        Else
            Me.Enabled = True
            DisplayPleaseWaitControl(frmWait, False)
            MsgBox("FAILED TO SYNC RTC, PLEASE TRY AGAIN", MsgBoxStyle.Information)
        End If
    End Sub
    Private Sub AuditTrail_Load(sender As Object, e As EventArgs) Handles Me.Load
        FormSettings(Me, ToolTip1)
        PopulateListBox(chkEquipmentName)
        ' The character at index 1 of strFormAccess must be 1 for the sync button to be usable.
        If CDbl(strFormAccess.Substring(1, 1)) = 1 Then
            cmdSyncRTC.Enabled = True
        Else
            cmdSyncRTC.Enabled = False
        End If
    End Sub
    'Populating Combo-Box
    Private Sub PopulateListBox(ByVal cmbObj As ListBox)
        strQuery = "SELECT EquipmentId, EquipmentName FROM Equipments WHERE EquipmentStatus=0 ORDER BY  EquipmentName"
        MyDataTable = GetDataTable(strQuery, strConfigDBName)
        ' Items are cleared before binding so nothing from an earlier fill remains alongside the
        ' new rows.
        cmbObj.Items.Clear()
        cmbObj.DataSource = MyDataTable
        cmbObj.DisplayMember = "EquipmentName"
        cmbObj.ValueMember = "EquipmentId"
        ' An empty result leaves nothing selected, which the click handler reports as an empty
        ' list.
        If cmbObj.Items.Count > 0 Then cmbObj.SelectedIndex = 0
    End Sub
    Private Sub cmdClose_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub
    Private Sub cmdClose_Click_1(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Refreshes the clock label on every tick of this separate timer.
        lblTime.Text = TranslateDateTime(Now)
    End Sub
End Class
