''' <summary>
''' Edits how each parameter of an equipment is shown: name, code, unit, graph color, axis and
''' resolution. Timer1 fills the equipment list once and selects the first real entry. That fires
''' the selection handler, which clears the parameter panel and builds one uc_Parameter row per
''' displayed parameter, keeping the loaded rows in MyDataTable. On save, checked rows are validated
''' and a comment is taken through LoginCheck. Each checked row is then updated, each changed field
''' is audited against MyDataTable, and the list is rebuilt. Row controls and MyDataTable rows share
''' the same index i throughout.
''' </summary>
Public NotInheritable Class Equipments_Parameter
    Dim strQuery As String
    Dim MyDataSet As DataSet
    ''' <summary>
    ''' Rows as loaded for the selected equipment; SaveOperation compares the edited controls
    ''' against these to decide which changes to audit.
    ''' </summary>
    Dim MyDataTable As DataTable
    ''' <summary>
    ''' Every Equipments row, read once in Timer1_Tick; PopulateParameterList looks up the selected
    ''' equipment's DeviceTypeGroup here.
    ''' </summary>
    Dim MyEquipmentDataTable As DataTable
    Dim Str1 As String
    Dim strDeviceParaName As String
    Public intFormReSize As Integer
    ''' <summary>
    ''' Holds one slot per loaded row plus one extra empty slot, so every loop stops at UBound - 1;
    ''' slot i shows MyDataTable.Rows(i).
    ''' </summary>
    Dim ucParameter() As uc_Parameter
    Dim intTimerStopEvent As Integer
    Private Sub Equipments_Parameter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormSettings(Me, ToolTip1)
        If strApplicationCode = strOSW_1_1 And 0 Then
            SetControls(Me)
        End If
        ' The second character of the access string decides whether saving is allowed; "1" enables
        ' cmdSave.
        If strFormAccess.Substring(1, 1) = 1 Then
            cmdSave.Enabled = True
        Else
            cmdSave.Enabled = False
        End If
    End Sub
    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        Me.Close()
    End Sub
    Private Sub cmbMachineName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Asc(e.KeyChar) = Keys.Enter Then
        End If

    End Sub
    Private Sub cmbJobMode_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If Asc(e.KeyChar) = Keys.Enter Then
        End If
    End Sub
    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSave.Click
        ' A comment is asked for only after validation passes, and it is written into every audit
        ' entry of this save.
        If ValidateMe() = True Then
            LoginCheck.ShowDialog()
            ' strComment is filled by the LoginCheck dialog; when it is empty, nothing is written.
            If strComment = "" Then Exit Sub
            txtComments.Text = strComment
            If SaveOperation() = False Then
                MsgBox("FAILED TO UPDATE RECORDS", vbInformation)
            End If
        End If
    End Sub
    Private Function ValidateMe() As Boolean
        Dim i = 0
        ValidateMe = False
        ' Index 0 is not a real equipment, matching the checks in cmbDeviceName_SelectedIndexChanged
        ' and Timer1_Tick.
        If cmbEquipmentName.SelectedIndex <= 0 Then
            cmbEquipmentName.Focus()
            MsgBox("PLEASE SELECT EQUIPMENT NAME.".ToUpper, vbInformation)
            Return False
        End If
        ' A row counts only when checked; one checked row with a blank name rejects the whole
        ' save, and at least one checked row is required.
        For i = 0 To UBound(ucParameter) - 1
            If ucParameter(i).chkParameter.Checked Then
                ValidateMe = True
                If ucParameter(i).txtParameterName.Text.Trim = String.Empty Then
                    MsgBox("PLEASE ENTER PARAMETER NAME.".ToUpper, vbInformation)
                    ucParameter(i).txtParameterName.Focus()
                    Return False
                End If
            End If
        Next
        If ValidateMe = False Then
            MsgBox("SELECT ATLEAST ONE RECORD".ToUpper, vbInformation)
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Returns True once every checked row is saved and audited; a row that throws stops the save
    ''' at that row, as a failed update does.
    ''' </summary>
    Function SaveOperation() As Boolean
        Dim updateSuccess As Boolean = False 'Boolean
        Dim i As Integer = 0
        Try
            ' Rows are written one at a time without a transaction, so rows updated before a
            ' failing row stay updated even though False is returned.
            For i = 0 To UBound(ucParameter) - 1
                If ucParameter(i).chkParameter.Checked Then
                    Try
                        ' Single quotes in the text fields are doubled for the SQL literal, and
                        ' the axis text is stored as a code: "Primary" becomes P, "Secondary"
                        ' becomes S, anything else NA.
                        strQuery = ("UPDATE Equipments_Parameter SET  ParameterName ='" & ucParameter(i).txtParameterName.Text.Replace("'", "''") & "',ParameterCode='" & ucParameter(i).txtParameterCode.Text.Replace("'", "''") & "', ParameterResolution='" & ucParameter(i).cmbParameterResolution.SelectedItem.ItemData.ToString & "'  ,ParameterUnit='" & ucParameter(i).txtParameterUnit.Text.Replace("'", "''") & "',   ParameterColor='" & ucParameter(i).cmbParameterColor.Text.Replace("'", "''") & "',   ParameterAxis='" & IIf(ucParameter(i).cmbParameterAxis.Text = "Primary", "P", IIf(ucParameter(i).cmbParameterAxis.Text = "Secondary", "S", "NA")) & "'" & "   Where EquipmentParameterId =  " & ucParameter(i).lblEquipmentsDeviceParameterId.Text & "")
                        ' A result of 0 from UpdateTabelQuery counts as failure and ends the save
                        ' at this row.
                        If UpdateTabelQuery(strQuery, strConfigDBName) = 0 Then
                            Return False
                        End If
                        ' Each field below is audited only when it differs from the loaded value,
                        ' using the loaded parameter name as the label even if the name itself
                        ' changed.
                        If Not MyDataTable.Rows(i)("ParameterName").ToString = ucParameter(i).txtParameterName.Text Then
                            InsertEquipmentAuditTrails(cmbEquipmentName.SelectedValue, cmbEquipmentName.SelectedItem.Item(1), "" & MyDataTable.Rows(i)("ParameterName").ToString & " Parameter Name Change", MyDataTable.Rows(i)("ParameterName").ToString, ucParameter(i).txtParameterName.Text, strComment)
                        End If
                        If Not MyDataTable.Rows(i)("ParameterColor").ToString = ucParameter(i).cmbParameterColor.Text Then
                            InsertEquipmentAuditTrails(cmbEquipmentName.SelectedValue, cmbEquipmentName.SelectedItem.Item(1), "" & MyDataTable.Rows(i)("ParameterName").ToString & " Parameter Graph Color Change", MyDataTable.Rows(i)("ParameterColor").ToString, ucParameter(i).cmbParameterColor.Text, strComment)
                        End If
                        If Not MyDataTable.Rows(i)("ParameterAxis").ToString = IIf(ucParameter(i).cmbParameterAxis.Text = "Primary", "P", IIf(ucParameter(i).cmbParameterAxis.Text = "Secondary", "S", "NA")) Then
                            ' Stored axis codes are turned back into words, so the audit shows
                            ' e.g. "Primary" to "Secondary" rather than P to S.
                            Dim strPrevousValue As String = IIf(MyDataTable.Rows(i)("ParameterAxis").ToString = "P", "Primary", IIf(MyDataTable.Rows(i)("ParameterAxis").ToString = "S", "Secondary", "NA"))
                            Dim strCurrentValue As String = ucParameter(i).cmbParameterAxis.Text
                            InsertEquipmentAuditTrails(cmbEquipmentName.SelectedValue, cmbEquipmentName.SelectedItem.Item(1), "" & MyDataTable.Rows(i)("ParameterName").ToString & " Parameter Axis Change", strPrevousValue, strCurrentValue, strComment)
                        End If
                        If Not MyDataTable.Rows(i)("ParameterUnit").ToString = ucParameter(i).txtParameterUnit.Text Then
                            InsertEquipmentAuditTrails(cmbEquipmentName.SelectedValue, cmbEquipmentName.SelectedItem.Item(1), "" & MyDataTable.Rows(i)("ParameterName").ToString & " Parameter Unit Change", MyDataTable.Rows(i)("ParameterUnit").ToString, ucParameter(i).txtParameterUnit.Text, strComment)
                        End If
                        If Not MyDataTable.Rows(i)("ParameterResolution").ToString = ucParameter(i).cmbParameterResolution.SelectedItem.ItemData.ToString Then
                            ' The stored resolution is used as an index into the combo items, so
                            ' both old and new values are audited as item text rather than
                            ' numbers.
                            InsertEquipmentAuditTrails(cmbEquipmentName.SelectedValue, cmbEquipmentName.SelectedItem.Item(1), "" & MyDataTable.Rows(i)("ParameterName").ToString & " Parameter Resolution Change", ucParameter(i).cmbParameterResolution.Items.Item(MyDataTable.Rows(i)("ParameterResolution").ToString).ToString, ucParameter(i).cmbParameterResolution.SelectedItem.ToString, strComment)
                        End If


                    Catch ex As Exception
                        MsgBox(ex.Message, vbInformation)
                        Return False
                    End Try
                End If
            Next
            MsgBox("Record Updated Successfully".ToUpper, vbInformation)
            ' Reloading refreshes MyDataTable from the database, so the next save audits against
            ' the values just written; the old rows are removed first, as on a change of equipment.
            Call DisposeComponent()
            Call PopulateParameterList()
            updateSuccess = True
        Catch ex As Exception
            MsgBox("Record Updation Failed,Please Try Again...".ToUpper, vbInformation)
        End Try
        Return updateSuccess
    End Function
    ''' <summary>
    ''' Lets only digits and control keys such as Backspace through; any other key is marked handled
    ''' and dropped.
    ''' </summary>
    Private Sub txtFromHour_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim txt As TextBox = CType(sender, TextBox)
        If Not (Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar)) Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtFromMinutes_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim txt As TextBox = CType(sender, TextBox)
        If Not (Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar)) Then
            e.Handled = True
        End If
    End Sub
    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
    Sub PopulateParameterList()
        Dim strDeviceType As String = ""
        Try
            ' Only parameters flagged ParameterDisplay='Y' are listed, so the row count and the
            ' indices both follow this filtered query.
            strQuery = "Select * From Equipments_Parameter WHere EquipmentId=" & cmbEquipmentName.SelectedValue.ToString & " AND ParameterDisplay='Y'"
            MyDataTable = GetDataTable(strQuery, strConfigDBName)
            Try
                If Not MyEquipmentDataTable Is Nothing Then
                    If MyEquipmentDataTable.Rows.Count > 0 Then
                        ' Any failure in this lookup, such as no matching equipment row, is
                        ' swallowed and leaves strDeviceType empty.
                        strDeviceType = MyEquipmentDataTable.Select("EquipmentId=" & cmbEquipmentName.SelectedValue)(0)("DeviceTypeGroup")
                    End If
                End If
            Catch ex As Exception
            End Try
            If Not MyDataTable.Rows.Count <= 0 Then
                Dim intY = 5
                Dim ParamType As String
                ParamType = 0
                pnlHeading.Visible = True
                pnlHeading.BringToFront()
                Dim i As Integer
                ' ReDim with the row count makes Count + 1 slots; for 3 rows, slots 0 to 3 exist,
                ' rows fill 0 to 2 and slot 3 stays Nothing.
                ReDim ucParameter(MyDataTable.Rows.Count)
                For i = 0 To MyDataTable.Rows.Count - 1
                    ucParameter(i) = New uc_Parameter
                    ucParameter(i).Name = "ucParameter" & i.ToString
                    pnlParameter.Controls.Add(ucParameter(i))
                    ' Rows stack downward 40 pixels apart from y = 5, so three rows sit at 5, 45
                    ' and 85.
                    ucParameter(i).Location = New Point(pnlParameter.Left + 5, intY)
                    ucParameter(i).lblEquipmentsDeviceParameterId.Text = MyDataTable.Rows(i)("EquipmentParameterId").ToString
                    ucParameter(i).txtDeviceName.Text = cmbEquipmentName.Text
                    ucParameter(i).txtParameterName.Text = MyDataTable.Rows(i)("ParameterName").ToString
                    ucParameter(i).txtParameterCode.Text = MyDataTable.Rows(i)("ParameterCode").ToString
                    ucParameter(i).txtParameterUnit.Text = MyDataTable.Rows(i)("ParameterUnit").ToString
                    If strApplicationCode = strMEA_1_0 Then
                        ucParameter(i).txtParameterUnit.ReadOnly = False
                    End If
                    ' Under these application codes the parameter name becomes editable; further
                    ' down, the same codes lock the resolution.
                    If strApplicationCode = strITH_1_0 Or strApplicationCode = strOSW_1_0 Or strApplicationCode = strMI_1_0 Or strApplicationCode = strKE_1_0 Or strApplicationCode = strQseal_1_0 Or strApplicationCode = strITH_1_0_1 Then
                        ucParameter(i).txtParameterName.ReadOnly = False
                    End If
                    If MyDataTable.Rows(i)("ParameterUnit").ToString = "NA" Then
                        ucParameter(i).txtParameterUnit.Enabled = False
                    End If
                    ' A stored "NA" color is passed as an empty string, and an "NA" or empty color
                    ' disables the color combo.
                    SelectColorComboItem(ucParameter(i).cmbParameterColor, IIf(MyDataTable.Rows(i)("ParameterColor").ToString = "NA", "", MyDataTable.Rows(i)("ParameterColor")))
                    If MyDataTable.Rows(i)("ParameterColor").ToString = "NA" Or MyDataTable.Rows(i)("ParameterColor").ToString = String.Empty Then
                        ucParameter(i).cmbParameterColor.Enabled = False
                    End If
                    If MyDataTable.Rows(i)("ParameterAxis").ToString = "P" Then
                        ucParameter(i).cmbParameterAxis.Text = "Primary"
                    ElseIf MyDataTable.Rows(i)("ParameterAxis").ToString = "S" Then
                        ucParameter(i).cmbParameterAxis.Text = "Secondary"
                    ElseIf MyDataTable.Rows(i)("ParameterAxis").ToString = "NA" Then
                        ucParameter(i).cmbParameterAxis.Text = "NA"
                    End If
                    If MyDataTable.Rows(i)("ParameterAxis").ToString = "NA" Then
                        ucParameter(i).cmbParameterAxis.Enabled = False
                    End If
                    If strApplicationCode = strITH_1_0 Or strApplicationCode = strOSW_1_0 Or strApplicationCode = strMI_1_0 Or strApplicationCode = strKE_1_0 Or strApplicationCode = strQseal_1_0 Or strApplicationCode = strITH_1_0_1 Then
                        ucParameter(i).cmbParameterResolution.Enabled = False
                    End If

                    ' The stored resolution string is converted to the combo's SelectedIndex, so
                    ' it must be a valid item index; a value of "5" also locks the combo.
                    ucParameter(i).cmbParameterResolution.SelectedIndex = MyDataTable.Rows(i)("ParameterResolution").ToString
                    If MyDataTable.Rows(i)("ParameterResolution").ToString = "5" Then
                        ucParameter(i).cmbParameterResolution.Enabled = False
                    End If
                    ' The checkbox is named by its row index and tagged with the parameter id,
                    ' which chkParameter_CheckedChanged matches on.
                    ucParameter(i).chkParameter.Name = i.ToString
                    ucParameter(i).chkParameter.Tag = MyDataTable.Rows(i)("EquipmentParameterId").ToString
                    AddHandler ucParameter(i).chkParameter.CheckedChanged, AddressOf chkParameter_CheckedChanged
                    intY = intY + 40
                Next
            Else
                ' No rows: an empty list, so a save reads none of the previous equipment's rows.
                ReDim ucParameter(0)
            End If
            MyDataTable.Dispose()
        Catch ex As Exception
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Also bound to the form's BindingContextChanged; when the sender is the form itself, the name
    ''' check returns at once.
    ''' </summary>
    Private Sub chkParameter_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.BindingContextChanged
        Dim i = 0
        If sender.name = Me.Name Then
            Exit Sub
        End If
        For i = 0 To UBound(ucParameter) - 1
            ' Every row whose checkbox tag matches the sender's parameter id gets the sender's
            ' checked state.
            If CType(sender, CheckBox).Tag.ToString = ucParameter(i).chkParameter.Tag.ToString Then
                ucParameter(i).chkParameter.Checked = CType(sender, CheckBox).Checked
            End If
        Next
    End Sub
    Private Sub cmbDeviceName_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbEquipmentName.SelectedIndexChanged
        ' Index 0 is skipped, as in ValidateMe; any other choice shows the wait display while the
        ' old rows are disposed and new ones built.
        If cmbEquipmentName.SelectedIndex > 0 Then
            DisplayPleaseWaitControl(frmWait, True)
            Delay(1)
            Call DisposeComponent()
            Call PopulateParameterList()
            DisplayPleaseWaitControl(frmWait, False)
        Else
            Call DisposeComponent()
        End If
        ' Unchecking chkAll resets the Check All text, so a newly loaded list starts with nothing
        ' selected.
        chkAll.Checked = False
    End Sub
    Private Sub DisposeComponent()
        Try
            Dim ctl As Control
            Dim ctlChild As Control = Nothing
            For Each ctl In Me.Controls
                If ctl.Name.Contains("pnlParameter") Then
                    ' The loop runs backward because disposing a child control removes it from its
                    ' parent's collection, which would shift the forward indices.
                    For i = ctl.Controls.Count - 1 To 0 Step -1
                        ctl.Controls(i).Dispose()
                    Next
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Looks only at direct children; a child that has its own children is still added to the
    ''' returned list after it is disposed.
    ''' </summary>
    Public Function FindAllChildren(ByRef StartingContainer As Control) As List(Of Control)
        Dim lcontrols As New List(Of Control)
        Dim c As Control
        'First check the control you have passed in has any child controls.
        If StartingContainer.HasChildren = False Then
            Return Nothing
        Else
            'It has children so loop through them
            For Each c In StartingContainer.Controls
                'Add this child to the list
                lcontrols.Add(c)
                If c.HasChildren = True Then
                    'This child itself has children, so dispose this child
                    'and any children it may have.
                    c.Dispose()
                End If
            Next
            'Return the list of child controls.
            Return lcontrols
        End If
    End Function
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        ' Disabling the timer first makes this load run once per start of the timer.
        Timer1.Enabled = False
        PopulateDropDown("Select EquipmentId,EquipmentName from Equipments Order BY EquipmentName ", "Equipment", cmbEquipmentName, strConfigDBName)
        MyEquipmentDataTable = GetDataTable("Select * from Equipments", strConfigDBName)
        ' Selecting index 1 fires cmbDeviceName_SelectedIndexChanged, which builds the parameter
        ' rows for that equipment.
        If cmbEquipmentName.Items.Count > 1 Then
            cmbEquipmentName.SelectedIndex = 1
        End If
    End Sub

    Private Sub chkAll_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkAll.CheckedChanged
        Dim i = 0
        If chkAll.Checked = True Then
            ' The caption shows the action the next click will take.
            chkAll.Text = "UnCheck All"
        Else
            chkAll.Text = "Check All"
        End If
        Try
            ' Before any list is loaded ucParameter is Nothing and UBound throws; the empty Catch
            ' absorbs that.
            For i = 0 To UBound(ucParameter) - 1
                ucParameter(i).chkParameter.Checked = chkAll.Checked
            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cmdSave_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSave.MouseHover
        ' The tooltip text is set when the mouse hovers over the button, not when the form loads.
        ToolTip1.SetToolTip(cmdSave, "SAVE SETTINGS")
    End Sub

    Private Sub cmdClose_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.MouseHover
        ToolTip1.SetToolTip(cmdClose, "CLOSE")
    End Sub
End Class
