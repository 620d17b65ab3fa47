''' <summary>
''' Shows the serial communication settings stored in the CommunicationParameter table of the config
''' database, lets the user pick new values, and writes them back. Load disables the form, shows the
''' wait control and starts Timer1. The timer tick fills the combos, reads the stored row and
''' re-enables the form. The values read in the tick are kept in fields, so Save can write audit
''' entries only for settings that changed. Save runs validation, a confirmation, a login dialog,
''' the update, the audit entries and RestartService in that order, and stops at the first step that
''' fails.
''' </summary>
Public Class CommPara

    Dim strQuery As String
    Dim myDataTable As DataTable
    ''' <summary>
    ''' These hold the first row as read in the tick; the port is held without its COM prefix.
    ''' </summary>
    Dim strOldCommPort As String
    Dim strOldParity As String
    Dim strOldBaudRate As String
    Dim strOldDataBits As String
    Dim strOldStopBits As String

    Private Sub CommPara_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Enabled = False : AddPleaseWaitControl(Me)
        If strApplicationCode = strOSW_1_1 And False Then FormSettings(Me, ToolTip1) : SetControls(Me)
        DisplayPleaseWaitControl(frmWait, True) : Delay(1)
        Me.Location = New Point(0, 0)
        ' A 0 as the second character of strFormAccess disables Save; any other character enables
        ' it.
        If strFormAccess.Substring(1, 1) = 0 Then
            cmdSave.Enabled = False
        Else
            cmdSave.Enabled = True
        End If
        ' The slow combo filling and table read run in the tick, so the form appears with the wait
        ' control first.
        Timer1.Enabled = True

    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' The timer is turned off at once so the tick's work runs only once.
        Timer1.Enabled = False
        Try
            With Me
                PopulateCommPortComboBox(cmbComPort, "Comm Port")
                PopulateParityComboBox(cmbParity, "Parity")
                PopulateBaudRateComboBox(cmbBaudRate, "Baud Rates")
                PopulateDataBitsComboBox(cmbDataBits, "Data Bits")
                PopulateStopBitsComboBox(cmbStopBits, "Stop Bits")
                cmbComPort.Focus()
                strQuery = "Select * from CommunicationParameter"
                myDataTable = GetDataTable(strQuery, strConfigDBName)
                If Not (IsNothing(myDataTable)) Then
                    ' With no row, the combos keep their populated state and the old-value fields
                    ' stay Nothing.
                    If myDataTable.Rows.Count > 0 Then
                        strOldCommPort = myDataTable.Rows(0)("CommunicationPort").ToString
                        strOldParity = myDataTable.Rows(0)("Parity").ToString
                        strOldBaudRate = myDataTable.Rows(0)("BaudRate").ToString
                        strOldDataBits = myDataTable.Rows(0)("DataBits").ToString
                        strOldStopBits = myDataTable.Rows(0)("StopBits").ToString
                        ' The table stores only the port number, so a stored 3 is matched against
                        ' the item COM3.
                        selectComboItem(cmbComPort, "COM" & strOldCommPort)
                        selectComboItem(cmbParity, strOldParity)
                        selectComboItem(cmbBaudRate, strOldBaudRate)
                        selectComboItem(cmbDataBits, strOldDataBits)
                        selectComboItem(cmbStopBits, strOldStopBits)
                    End If
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, strApplicationName)
        Finally
            ' This runs whether or not the load threw, so the form is never left disabled.
            Me.Enabled = True
            DisplayPleaseWaitControl(frmWait, False)
        End Try

    End Sub


    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Try
            If ValidateMe() = False Then Exit Sub
            If MsgBox("ARE YOU SURE YOU WANT TO SAVE RECORD", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
            LoginCheck.ShowDialog()
            ' A false login result returns before anything is written.
            If blnCheckLogin = False Then Exit Sub
            DisplayPleaseWaitControl(frmWait, True) : Delay(1)
            ' The UPDATE has no WHERE clause, so every row of the table gets these values. COM is
            ' stripped, so COM3 is saved as 3. Parity is quoted as text; the other values go in as
            ' bare numbers.
            strQuery = "Update CommunicationParameter Set CommunicationPort = " & Replace(cmbComPort.SelectedItem.Name, "COM", "") & ", " &
                "Parity='" & cmbParity.SelectedItem.Name & "',
            BaudRate=" & cmbBaudRate.SelectedItem.Name & ", DataBits=" & cmbDataBits.SelectedItem.Name & ", StopBits=" & cmbStopBits.SelectedItem.Name & ""
            ' A result of 0 counts as failure; Finally still hides the wait control.
            If UpdateTabelQuery(strQuery, strConfigDBName) = 0 Then
                MsgBox("DATA UPDATION FAIL", MsgBoxStyle.Information, strApplicationName)
                Exit Sub
            End If

            ' Each changed setting gets its own audit entry, e.g. a change from 3 to COM5 logs
            ' "Com Port Changed from COM3 to COM5". When no row was loaded, the old value is
            ' Nothing, so each setting compares as changed.
            If Replace(cmbComPort.SelectedItem.Name, "COM", "") <> strOldCommPort Then UpdateUserAuditTrail("Com Port Changed from COM" & strOldCommPort & " to " & cmbComPort.SelectedItem.Name)
            If cmbParity.SelectedItem.Name <> strOldParity Then UpdateUserAuditTrail("Parity Changed from " & strOldParity & " to " & cmbParity.SelectedItem.Name)
            If cmbBaudRate.SelectedItem.Name <> strOldBaudRate Then UpdateUserAuditTrail("Baud Rate Changed from " & strOldBaudRate & " to " & cmbBaudRate.SelectedItem.Name)
            If cmbDataBits.SelectedItem.Name <> strOldDataBits Then UpdateUserAuditTrail("Data Bit Changed from " & strOldDataBits & " to " & cmbDataBits.SelectedItem.Name)
            If cmbStopBits.SelectedItem.Name <> strOldStopBits Then UpdateUserAuditTrail("Stop Bit Changed from " & strOldStopBits & " to " & cmbStopBits.SelectedItem.Name)

            MsgBox("DATA SAVED SUCCESSFULLY", MsgBoxStyle.Information, strApplicationName)
            ' The service is restarted only after a successful update.
            RestartService()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, strApplicationName)
        Finally
            DisplayPleaseWaitControl(frmWait, False)
        End Try

    End Sub
    ''' <summary>
    ''' Index 0, or -1 when nothing is selected, fails the check, so the first item of each list can
    ''' never be saved. Checks run in screen order; the first failure shows a message, focuses that
    ''' combo and returns False.
    ''' </summary>
    Private Function ValidateMe() As Boolean
        ValidateMe = False
        If cmbComPort.SelectedIndex <= 0 Then MsgBox("PLEASE SELECT COMM PORT", MsgBoxStyle.Information, strApplicationName) : cmbComPort.Focus() : Exit Function
        If cmbParity.SelectedIndex <= 0 Then MsgBox("PLEASE SELECT PARITY", MsgBoxStyle.Information, strApplicationName) : cmbParity.Focus() : Exit Function
        If cmbBaudRate.SelectedIndex <= 0 Then MsgBox("PLEASE SELECT BAUD RATE", MsgBoxStyle.Information, strApplicationName) : cmbBaudRate.Focus() : Exit Function
        If cmbDataBits.SelectedIndex <= 0 Then MsgBox("PLEASE SELECT DATA BIT", MsgBoxStyle.Information, strApplicationName) : cmbDataBits.Focus() : Exit Function
        If cmbStopBits.SelectedIndex <= 0 Then MsgBox("PLEASE SELECT STOP BIT", MsgBoxStyle.Information, strApplicationName) : cmbStopBits.Focus() : Exit Function
        ValidateMe = True
    End Function

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

End Class
