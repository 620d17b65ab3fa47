''' <summary>
''' Lets a user choose, for one piece of equipment, which of its device alarms send SMS and which
''' send email, and saves those choices with an audit trail. A one-shot timer fills the equipment
''' drop-down, selects index 1 when there is one, and then builds the grid's five bound columns.
''' Selecting an equipment loads its matching alarms and lays the stored statuses over them, keeping
''' the stored records in MyEquipmentSMSEmailTable. Save compares each grid row with that table and
''' sends one semicolon-joined batch of insert, update and delete statements. Audit entries, a
''' reload and a service restart follow only when the batch succeeds.
''' </summary>
Public NotInheritable Class Email_SMS_Config
    Dim strQuery As String
    Dim MyDataSet As DataSet
    Dim MyDataTable As DataTable
    Dim Str1 As String
    Dim strDeviceParaName As String
    Public intFormReSize As Integer
    Dim ucParameter() As uc_Parameter
    Dim intTimerStopEvent As Integer
    Dim MyAlarmCodeDataTable As DataTable
    Dim MyEquipmentDataTable As DataTable
    Dim MyEquipmentSMSEmailTable As DataTable

    ''' <summary>
    ''' Applies the shared form settings, then sets Save's access from strFormAccess: only a "1" at
    ''' index 1 (the second character) enables the Save button.
    ''' </summary>
    Private Sub Equipments_Parameter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        FormSettings(Me, ToolTip1)

        If strApplicationCode = strOSW_1_1 And False Then
            SetControls(Me)
            grdAlarmCode.BackgroundColor = System.Drawing.Color.FromArgb(83, 65, 63)
        End If

        If strFormAccess.Substring(1, 1) = 1 Then
            cmdSave.Enabled = True
        Else
            cmdSave.Enabled = False
        End If

    End Sub

    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub cmbMachineName_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Asc(e.KeyChar) = Keys.Enter Then
        End If
    End Sub

    Private Sub cmbJobMode_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Asc(e.KeyChar) = Keys.Enter Then
        End If
    End Sub

    ''' <summary>
    ''' Saving walks every grid row by column position (0 lookup id, 1 alarm code, 2 description, 3
    ''' SMS, 4 Email), so it depends on the column order built in InitializeGrid.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' The login dialog must leave a comment in strComment, and an empty comment cancels the
        ' save before any row is read; the same comment goes into every audit entry.
        LoginCheck.ShowDialog()
        If strComment = "" Then Exit Sub
        txtComments.Text = strComment
        Dim strFinalQuery As String = ""
        Dim strSMSStatus As String = String.Empty
        Dim strEmailStatus As String = String.Empty
        Dim intAuditCount As Integer = 0
        Dim stralarmlookupid As String = ""
        ' These arrays have 2 * RowCount + 1 slots, room for an SMS and an Email entry on every row.
        ' Slots that are never filled stay Nothing, and the audit loop below stops at the first one.
        Dim straudittrailsAlarmDescription() As String = New String(2 * grdAlarmCode.RowCount) {}
        Dim straudittrailsNewValue() As String = New String(2 * grdAlarmCode.RowCount) {}
        Dim straudittrailsoldvalue() As String = New String(2 * grdAlarmCode.RowCount) {}
        Try
            intAuditCount = 0

            ' Each row turns its two check box cells into "0" or "1" strings that are used in the
            ' SQL, then checks for a stored record for this equipment and alarm.
            For R As Integer = 0 To grdAlarmCode.RowCount - 1
                stralarmlookupid = grdAlarmCode.Rows(R).Cells(0).Value.ToString
                ' An empty cell counts as off, the same as False.
                If grdAlarmCode.Rows(R).Cells(3).Value.ToString = String.Empty Then
                    strSMSStatus = "0"
                ElseIf grdAlarmCode.Rows(R).Cells(3).Value.ToString = "False" Then
                    strSMSStatus = "0"
                ElseIf grdAlarmCode.Rows(R).Cells(3).Value.ToString = "True" Then
                    strSMSStatus = "1"
                End If

                If grdAlarmCode.Rows(R).Cells(4).Value.ToString = String.Empty Then
                    strEmailStatus = "0"
                ElseIf grdAlarmCode.Rows(R).Cells(4).Value.ToString = "False" Then
                    strEmailStatus = "0"
                ElseIf grdAlarmCode.Rows(R).Cells(4).Value.ToString = "True" Then
                    strEmailStatus = "1"
                End If

                Try


                    ' CopyToDataTable raises an exception when Select matches no rows, so the
                    ' catch turns "no stored record" into Nothing.
                    MyDataTable = MyEquipmentSMSEmailTable.Select("EquipmentId=" & cmbEquipmentName.SelectedValue & " And AlarmLookupId=" & stralarmlookupid).CopyToDataTable
                Catch ex As Exception
                    MyDataTable = Nothing
                End Try
                ' A stored record exists, so only real changes between its status and the cell are
                ' audited, and the record is then updated or deleted.
                If IsNothing(MyDataTable) = False AndAlso MyDataTable.Rows.Count > 0 Then 'OLD RECORD EXISTS
                    ' Example: stored SMSStatus "1" and an unticked cell give one audit entry with
                    ' old value "SMS Enabled", description "SMS Disabled" and the alarm
                    ' description as the new value.
                    If MyDataTable.Rows(0)("SMSStatus").ToString = "1" And (grdAlarmCode.Rows(R).Cells(3).Value.ToString = "" Or grdAlarmCode.Rows(R).Cells(3).Value.ToString = "False") Then
                        straudittrailsNewValue(intAuditCount) = grdAlarmCode.Rows(R).Cells(2).Value.ToString
                        straudittrailsoldvalue(intAuditCount) = "SMS Enabled"
                        straudittrailsAlarmDescription(intAuditCount) = "SMS Disabled"
                        intAuditCount += 1
                    ElseIf (MyDataTable.Rows(0)("SMSStatus").ToString = "0" Or MyDataTable.Rows(0)("SMSStatus").ToString = "") And grdAlarmCode.Rows(R).Cells(3).Value.ToString = "True" Then
                        straudittrailsNewValue(intAuditCount) = grdAlarmCode.Rows(R).Cells(2).Value.ToString
                        straudittrailsoldvalue(intAuditCount) = ""
                        straudittrailsAlarmDescription(intAuditCount) = "SMS Enabled"
                        intAuditCount += 1
                    End If
                    ' Email changes are audited by the same rules as SMS, in their own slot, so
                    ' one row can add up to two entries.
                    If MyDataTable.Rows(0)("EmailStatus").ToString = "1" And (grdAlarmCode.Rows(R).Cells(4).Value.ToString = "" Or grdAlarmCode.Rows(R).Cells(4).Value.ToString = "False") Then
                        straudittrailsNewValue(intAuditCount) = grdAlarmCode.Rows(R).Cells(2).Value.ToString
                        straudittrailsoldvalue(intAuditCount) = "Email Enabled"
                        straudittrailsAlarmDescription(intAuditCount) = "Email Disabled"
                        intAuditCount += 1
                    ElseIf (MyDataTable.Rows(0)("EmailStatus").ToString = "0" Or MyDataTable.Rows(0)("EmailStatus").ToString = "") And grdAlarmCode.Rows(R).Cells(4).Value.ToString = "True" Then
                        straudittrailsNewValue(intAuditCount) = grdAlarmCode.Rows(R).Cells(2).Value.ToString
                        straudittrailsoldvalue(intAuditCount) = ""
                        straudittrailsAlarmDescription(intAuditCount) = "Email Enabled"
                        intAuditCount += 1
                    End If
                    ' Statements are joined with ";" into one batch. The separator is added only
                    ' once something is already in it.
                    If strFinalQuery <> String.Empty Then
                        strFinalQuery += ";"
                    End If
                    ' When both boxes are off, the stored record is deleted rather than kept with
                    ' two zeros. Otherwise both columns are overwritten; for example, SMS ticked
                    ' and Email empty gives SMSStatus = 1,EmailStatus = 0.
                    If (grdAlarmCode.Rows(R).Cells(3).Value.ToString = "" Or grdAlarmCode.Rows(R).Cells(3).Value.ToString = "False") And (grdAlarmCode.Rows(R).Cells(4).Value.ToString = "" Or grdAlarmCode.Rows(R).Cells(4).Value.ToString = "False") Then
                        strFinalQuery = strFinalQuery + "Delete from Equipment_SMS_Email where EquipmentId=" & cmbEquipmentName.SelectedValue & " and AlarmLookupId=" & stralarmlookupid
                    Else
                        strFinalQuery = strFinalQuery + "Update Equipment_SMS_Email set SMSStatus = " & strSMSStatus & ",EmailStatus = " & strEmailStatus & " where EquipmentId=" & cmbEquipmentName.SelectedValue & " and AlarmLookupId=" & stralarmlookupid
                    End If
                Else
                    ' With no stored record, each ticked box is audited as newly enabled, with an
                    ' empty old value.
                    If grdAlarmCode.Rows(R).Cells(3).Value.ToString = "True" Then
                        straudittrailsNewValue(intAuditCount) = grdAlarmCode.Rows(R).Cells(2).Value.ToString
                        straudittrailsoldvalue(intAuditCount) = ""
                        straudittrailsAlarmDescription(intAuditCount) = "SMS Enabled"
                        intAuditCount += 1
                    End If
                    If grdAlarmCode.Rows(R).Cells(4).Value.ToString = "True" Then
                        straudittrailsNewValue(intAuditCount) = grdAlarmCode.Rows(R).Cells(2).Value.ToString
                        straudittrailsoldvalue(intAuditCount) = ""
                        straudittrailsAlarmDescription(intAuditCount) = "Email Enabled"
                        intAuditCount += 1
                    End If
                    ' A row with no stored record and both boxes off adds no statement at all.
                    If grdAlarmCode.Rows(R).Cells(3).Value.ToString = "True" Or grdAlarmCode.Rows(R).Cells(4).Value.ToString = "True" Then
                        'New Record
                        If strFinalQuery <> String.Empty Then
                            strFinalQuery += ";"
                        End If
                        ' Quotes in the alarm code are doubled so it fits inside the SQL string.
                        ' Convert.ToInt32 raises an exception on a non-numeric lookup id, which
                        ' ends the whole save in the outer catch before anything is sent.
                        strFinalQuery = strFinalQuery + "Insert Into Equipment_SMS_Email(EquipmentId,AlarmLookupId,AlarmCode,SMSStatus,EmailStatus) Values(
                                    '" & cmbEquipmentName.SelectedValue & "',
                                    '" & System.Convert.ToInt32(stralarmlookupid) & "',
                                    '" & grdAlarmCode.Rows(R).Cells(1).Value.ToString.Replace("'", "''") & "',
                                    '" & strSMSStatus & "',
                                    '" & strEmailStatus & "')"
                    End If
                End If
            Next
            ' When no row produced a statement, nothing is sent and no message is shown.
            If strFinalQuery <> String.Empty Then

                ' Only a return value of 1 counts as success. Any other result skips the audit
                ' entries, the reload, the restart and the message without telling the user.
                If UpdateTabelQuery(strFinalQuery, strConfigDBName) = 1 Then
                    For i1 As Integer = 0 To straudittrailsNewValue.Length - 1
                        If straudittrailsNewValue(i1) Is Nothing Then Exit For
                        ' Each audit entry records the equipment's id and displayed name with the
                        ' alarm description, old value, change description and login comment.
                        Call InsertEquipmentAuditTrails(cmbEquipmentName.SelectedValue, cmbEquipmentName.Text, straudittrailsNewValue(i1), straudittrailsoldvalue(i1), straudittrailsAlarmDescription(i1), strComment)
                    Next
                    ' Reloads the saved records, so a second save on the open screen compares with them.
                    Call PopulateParameterList()
                    RestartService() 'Service Need To Be Restarted for updating Changes
                    MsgBox("DATA SAVE SUCCESSFULLY", vbOKOnly + vbInformation)
                End If
            End If
        Catch ex As Exception
            ' Any exception during the row walk or the batch is shown to the user as a message
            ' box.
            MsgBox(ex.Message, vbOKOnly + vbInformation)
        End Try
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Loads the selected equipment, then its alarms, then its stored statuses, in that order,
    ''' because each query uses the result of the one before. Any error ends the load silently and
    ''' leaves the grid as it was.
    ''' </summary>
    Public Sub PopulateParameterList()
        Try
            Try
                ' The equipment row supplies DeviceTypeGroup for the alarm query. An unknown id
                ' stops the load here without binding the grid.
                strQuery = "Select * from Equipments Where EquipmentId=" & cmbEquipmentName.SelectedValue
                MyEquipmentDataTable = GetDataTable(strQuery, strConfigDBName)
                If MyEquipmentDataTable.Rows.Count = 0 Then
                    Exit Sub
                End If

                ' Commas are added around DeviceTypeGroup so the whole list can be searched. For
                ' example, "A,B" becomes ",A,B," and matches an equipment group of "B". Both
                ' statuses are Boolean columns (a check box cell shows only a Boolean as ticked),
                ' empty and so unticked until the saved values are laid over them.
                strQuery = "SELECT AlarmLookupId,AlarmCode,AlarmDescription FROM DeviceAlarmLookUp " & " WHERE ',' || DeviceTypeGroup || ',' LIKE '%" & MyEquipmentDataTable.Rows(0)("DeviceTypeGroup").ToString.Replace("'", "''") & "%' ORDER BY AlarmDescription"
                ' Alarms come from the device database, while equipment and stored statuses come
                ' from the config database.
                MyAlarmCodeDataTable = GetDataTable(strQuery, strDeviceDBName)
                MyAlarmCodeDataTable.Columns.Add("SMSStatus", GetType(Boolean))
                MyAlarmCodeDataTable.Columns.Add("EmailStatus", GetType(Boolean))

                strQuery = " SELECT * FROM Equipment_SMS_Email WHERE EquipmentId=" & cmbEquipmentName.SelectedValue
                ' The stored records are kept in a field because Save later compares every grid
                ' row with them.
                MyEquipmentSMSEmailTable = GetDataTable(strQuery, strConfigDBName)

                Dim MyRows() As DataRow
                ' Each stored record's statuses are copied onto the alarm row with the same lookup
                ' id. If an alarm has no match, MyRows(0) raises an exception and the catch below
                ' ends the load before the grid is bound.
                For R As Integer = 0 To MyEquipmentSMSEmailTable.Rows.Count - 1
                    MyRows = MyAlarmCodeDataTable.Select("AlarmLookupId='" & MyEquipmentSMSEmailTable.Rows(R)("AlarmLookupId") & "'")
                    MyRows(0)("SMSStatus") = MyEquipmentSMSEmailTable.Rows(R)("SMSStatus")
                    MyRows(0)("EmailStatus") = MyEquipmentSMSEmailTable.Rows(R)("EmailStatus")
                Next
                ' Marks the laid-over statuses as unchanged, so the bound table starts with no
                ' pending row edits.
                MyAlarmCodeDataTable.AcceptChanges()
                grdAlarmCode.ClearSelection()
                ' The old binding is dropped before the new table is attached.
                grdAlarmCode.DataSource = Nothing
                grdAlarmCode.DataSource = MyAlarmCodeDataTable

                ' Disposing a DataTable does not empty its rows, so the bound grid and Save's
                ' later Select still read the same data.
                MyEquipmentDataTable.Dispose()
                MyEquipmentSMSEmailTable.Dispose()
                MyAlarmCodeDataTable.Dispose()
            Catch ex As Exception

            End Try
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Handles the form's BindingContextChanged. It exits when the sender is the form itself;
    ''' otherwise it copies the sender check box's Checked value to each ucParameter check box whose
    ''' Tag matches.
    ''' </summary>
    Private Sub chkParameter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.BindingContextChanged

        Dim intIndex As Integer = 0

        If sender.name = Me.Name Then Exit Sub
        For intIndex = 0 To UBound(ucParameter) - 1
            If CType(sender, System.Windows.Forms.CheckBox).Tag.ToString = ucParameter(intIndex).chkParameter.Tag.ToString Then
                ucParameter(intIndex).chkParameter.Checked = CType(sender, System.Windows.Forms.CheckBox).Checked
            End If
        Next
    End Sub

    ''' <summary>
    ''' Index 0 counts as no equipment and only clears the grid. A real selection shows the wait
    ''' control while the old binding is dropped and the list is reloaded. Check All is reset after
    ''' either case.
    ''' </summary>
    Private Sub cmbDeviceName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbEquipmentName.SelectedIndexChanged
        If cmbEquipmentName.SelectedIndex > 0 Then
            Call DisplayPleaseWaitControl(frmWait, True)
            Call Delay(1)
            Call DisposeComponent()
            Call PopulateParameterList()
            Call DisplayPleaseWaitControl(frmWait, False)
        Else
            Call DisposeComponent()
        End If
        chkAll.Checked = False
    End Sub

    ''' <summary>
    ''' Unbinds the grid only when a control whose name contains "grdAlarmCode" sits directly in the
    ''' form's Controls. Errors are ignored.
    ''' </summary>
    Private Sub DisposeComponent()
        Try
            grdAlarmCode.ClearSelection()
            Dim vControl As Control
            Dim MyGroup As GroupBox
            MyGroup = Nothing
            For Each vControl In Me.Controls
                If vControl.Name.Contains("grdAlarmCode") Then
                    grdAlarmCode.DataSource = Nothing
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns Nothing for a container with no children; otherwise it returns a list of its direct
    ''' children. Every child that itself has children is disposed as it is added to the list.
    ''' </summary>
    Public Function FindAllChildren(ByRef StartingContainer As Control) As List(Of Control)
        Dim FoundControls As New List(Of Control)()   'define a list to store control

        Dim ctlChild As Control
        If Not StartingContainer.HasChildren Then
            Return Nothing
        Else
            For Each ctlChild In StartingContainer.Controls
                FoundControls.Add(ctlChild)
                If ctlChild.HasChildren Then
                    ctlChild.Dispose() 'used to release all children controls
                End If
            Next
        End If
        Return FoundControls
    End Function

    ''' <summary>
    ''' The timer disables itself first so the drop-down fill and grid setup run only once. Setting
    ''' SelectedIndex to 1 fires the selection handler, so that equipment loads before
    ''' InitializeGrid builds the columns.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Me.Timer1.Enabled = False
        Call PopulateDropDown("Select EquipmentId,EquipmentName from Equipments Order BY EquipmentName ", "Equipment", cmbEquipmentName, strConfigDBName)
        If cmbEquipmentName.Items.Count > 1 Then
            cmbEquipmentName.SelectedIndex = 1
        End If
        Call InitializeGrid()
    End Sub

    ''' <summary>
    ''' The label shows the next action, and every ucParameter check box in the loop range follows
    ''' chkAll. Errors are ignored.
    ''' </summary>
    Private Sub chkAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAll.CheckedChanged
        Dim intIndex As Integer = 0
        If chkAll.Checked Then
            chkAll.Text = "UnCheck All"
        Else
            chkAll.Text = "Check All"
        End If
        Try
            For intIndex = 0 To UBound(ucParameter) - 1
                ucParameter(intIndex).chkParameter.Checked = chkAll.Checked
            Next
        Catch ex As Exception

        End Try
    End Sub


    Private Sub cmdSave_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.MouseHover
        ToolTip1.SetToolTip(cmdSave, "SAVE SETTINGS")
    End Sub


    Private Sub cmdClose_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.MouseHover
        ToolTip1.SetToolTip(cmdClose, "CLOSE")
    End Sub


    ''' <summary>
    ''' With AutoGenerateColumns off, the grid shows only these five bound columns, in the positions
    ''' Save reads by index. With AllowUserToAddRows off, RowCount counts only bound rows, so Save
    ''' never reads the empty new-row cells.
    ''' </summary>
    Sub InitializeGrid()
        Try
            Me.grdAlarmCode.AutoGenerateColumns = False
            Me.grdAlarmCode.AllowUserToAddRows = False
            Call Me.grdAlarmCode.Columns.Clear()

            Dim textboxcolm As DataGridViewColumn

            ' The lookup id and alarm code are hidden but still bound, because Save reads them
            ' from cells 0 and 1.
            textboxcolm = New DataGridViewTextBoxColumn
            textboxcolm.HeaderText = ""
            textboxcolm.DataPropertyName = "AlarmLookupId"
            textboxcolm.Visible = False
            Call grdAlarmCode.Columns.Add(textboxcolm)

            textboxcolm = New DataGridViewTextBoxColumn
            textboxcolm.HeaderText = ""
            textboxcolm.DataPropertyName = "AlarmCode"
            textboxcolm.Visible = False
            Call grdAlarmCode.Columns.Add(textboxcolm)

            textboxcolm = New DataGridViewTextBoxColumn
            textboxcolm.HeaderText = "Alarm Description"
            textboxcolm.DataPropertyName = "AlarmDescription"
            textboxcolm.Visible = True
            textboxcolm.Width = 350
            textboxcolm.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            textboxcolm.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Call grdAlarmCode.Columns.Add(textboxcolm)

            ' Checkbox columns are bound to Boolean values. Save compares the cell text with
            ' "True", "False" or "" to decide the status.
            textboxcolm = New DataGridViewCheckBoxColumn
            textboxcolm.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            textboxcolm.HeaderText = "SMS Status"
            textboxcolm.DataPropertyName = "SMSStatus"
            ' Naming the status columns lets them be found by name as well as by the positions
            ' Save uses.
            textboxcolm.Name = "SMSStatus"
            textboxcolm.Visible = True
            textboxcolm.Width = 120
            textboxcolm.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            textboxcolm.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            Call grdAlarmCode.Columns.Add(textboxcolm)

            textboxcolm = New DataGridViewCheckBoxColumn
            textboxcolm.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            textboxcolm.HeaderText = "Email Status"
            textboxcolm.DataPropertyName = "EmailStatus"
            textboxcolm.Name = "EmailStatus"
            textboxcolm.Visible = True
            textboxcolm.Width = 120
            textboxcolm.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            textboxcolm.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            Call grdAlarmCode.Columns.Add(textboxcolm)
        Catch ex As Exception

        End Try
    End Sub
End Class
