' Form for choosing serial communication settings (port, parity, baud rate, data bits, stop bits)
' and the equipment they apply to, driven by a shared toolbar control. Load creates the toolbar,
' hooks its buttons to this form's handlers, then fills the combos and the equipment list.
' txtRecordId holds the current record id and is shared state: navigation writes it from the
' toolbar's dataset, delete reads it, and clearing the form empties it. Save runs ValidateMe, then
' a modal login check, before showing a wait indicator.
Imports System.Data.OleDb
Imports System.Data.SqlClient

Public Class CommPara1

    Friend frmtoolBar As ucToolBar

    Private Sub CommPara_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        FormSettings(Me, ToolTip1)

        '' Create an instance 

        frmtoolBar = New ucToolBar
        frmtoolBar.strAccess = strFormAccess
        frmtoolBar.Name = "objtoolBar"

        Me.Controls.Add(frmtoolBar)
        ' Pins the toolbar to the right edge with a 25 pixel margin; for a form 800 wide and a
        ' toolbar 300 wide, X is 800 - 300 - 25 = 475.
        frmtoolBar.Location = New System.Drawing.Point(Me.Width - frmtoolBar.Width - 25, Me.Top + 3)
        frmtoolBar.BringToFront()
        lblFormName.Text = "Communication Parameter"
        ' An empty record id means no record is loaded, which cmdDelete_Click refuses to act on.
        txtRecordId.Text = String.Empty

        AddHandler frmtoolBar.cmdAdd.Click, AddressOf cmdAdd_Click
        AddHandler frmtoolBar.cmdSave.Click, AddressOf cmdSave_Click
        AddHandler frmtoolBar.cmdDelete.Click, AddressOf cmdDelete_Click
        AddHandler frmtoolBar.cmdFind.Click, AddressOf cmdFind_Click
        AddHandler frmtoolBar.cmdRefresh.Click, AddressOf cmdRefresh_Click

        ' All four navigation buttons share one handler, which reads whatever row index the
        ' toolbar currently holds.
        AddHandler frmtoolBar.cmdFirst.Click, AddressOf Navigation_Click
        AddHandler frmtoolBar.cmdPrevious.Click, AddressOf Navigation_Click
        AddHandler frmtoolBar.cmdNext.Click, AddressOf Navigation_Click
        AddHandler frmtoolBar.cmdLast.Click, AddressOf Navigation_Click

        ' ValidateMe rejects SelectedIndex 0 as well as -1, so the first entry of each combo
        ' counts as no choice.
        PopulateCommPortComboBox(cmbComPort, "Comm Port")
        PopulateParityComboBox(cmbParity, "Parity")
        PopulateBaudRateComboBox(cmbBaudRate, "Baud Rates")
        PopulateDataBitsComboBox(cmbDataBits, "Data Bits")
        PopulateStopBitsComboBox(cmbStopBits, "Stop Bits")
        PopulateListBox(lstAccessibleDevice)
        cmbComPort.Focus()
    End Sub

#Region "PopulateListBox"
    ''' <summary>
    ''' Bound as the list's DataSource, so each list item is a DataRowView, which ValidateMe relies
    ''' on when it reads selected items.
    ''' </summary>
    Private EquipmentDataTable As DataTable
    Private strQuery As String
    ''' <summary>
    ''' The DataSource is cleared first and rebound only when rows exist, so with no equipment of
    ''' status 0, or on any exception, the list stays empty.
    ''' </summary>
    Private Sub PopulateListBox(ByVal lstBox As ListBox)
        Try
            lstBox.DataSource = Nothing
            strQuery = "Select * from Equipments where EquipmentStatus = 0"
            EquipmentDataTable = GetDataTable(strQuery, strConfigDBName)

            If EquipmentDataTable.Rows.Count > 0 Then
                lstBox.DisplayMember = "EquipmentName"
                lstBox.ValueMember = "EquipmentId"
                lstBox.DataSource = EquipmentDataTable
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "Navigation Button & Tool Bar button Click"

    ''' <summary>
    ''' Refresh reuses Add, including its discard confirmation, passing Nothing for sender and e.
    ''' </summary>
    Private Sub cmdRefresh_Click(ByVal sender As Object, ByVal e As EventArgs)
        Call cmdAdd_Click(Nothing, Nothing)
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As Object, ByVal e As EventArgs)
        If MsgBox("ARE YOU SURE YOU WANT TO DISCARD CHANGES", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If
        Call ClearControls(Me)
        cmbComPort.Focus()
    End Sub

    ''' <summary>
    ''' The record is cleared and audited only when exactly one row is reported deleted; any other
    ''' count leaves the form unchanged with no message.
    ''' </summary>
    Private Sub cmdDelete_Click(ByVal sender As Object, ByVal e As EventArgs)
        If txtRecordId.Text = String.Empty Then
            MsgBox("PLEASE SELECT RECORD FOR DELETION", MsgBoxStyle.Information)
            Exit Sub
        End If
        If MsgBox("ARE YOU SURE YOU WANT TO DELETE RECORD", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If
        If ExecuteParameterQuery("DELETE FROM CommunicationParameter WHERE CommunicationParameterId = @p0", strConfigDBName, txtRecordId.Text) = 1 Then
            Call UpdateUserAuditTrail("Communication Parameter " & txtRecordId.Text & " Deleted")
            MsgBox("RECORD DELETED SUCCESSFULLY", MsgBoxStyle.Information)
            Call ClearControls(Me)
        End If
    End Sub

    Private Sub Navigation_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Takes the first column of the row at the toolbar's lngRecordIndex in its first table as
        ' the record id.
        txtRecordId.Text = frmtoolBar.myDataSet.Tables(0).Rows(frmtoolBar.lngRecordIndex).Item(0).ToString
    End Sub

    Private Sub cmdFind_Click(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If Not ValidateMe() Then Exit Sub

            ' Validation runs before the login prompt, so nobody is asked to log in for input that
            ' would be rejected. blnCheckLogin is read only after the modal dialog closes.
            LoginCheck.ShowDialog()

            If blnCheckLogin = False Then
                Exit Sub
            End If

            ' The Finally block hides the wait indicator even when the method leaves early after
            ' failed validation or login, before it was ever shown.
            DisplayPleaseWaitControl(frmWait, True)
            Delay(1)
            If txtRecordId.Text = String.Empty Then
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, strApplicationName)
        Finally
            DisplayPleaseWaitControl(frmWait, False)
        End Try
    End Sub

#End Region

#Region "Validation Check"
    Private Function ValidateMe() As Boolean
        ValidateMe = False

        ' Checks run in screen order and stop at the first failure, focusing that control so only
        ' one message appears per save attempt.
        If cmbComPort.SelectedIndex <= 0 Then
            MsgBox("PLEASE SELECT COMM PORT", MsgBoxStyle.Information, strApplicationName)
            cmbComPort.Focus()
            Return False
        End If

        If cmbParity.SelectedIndex <= 0 Then
            MsgBox("PLEASE SELECT PARITY", MsgBoxStyle.Information, strApplicationName)
            cmbParity.Focus()
            Return False
        End If

        If cmbBaudRate.SelectedIndex <= 0 Then
            MsgBox("PLEASE SELECT BAUD RATE", MsgBoxStyle.Information, strApplicationName)
            cmbBaudRate.Focus()
            Return False
        End If

        If cmbDataBits.SelectedIndex <= 0 Then
            MsgBox("PLEASE SELECT DATA BIT", MsgBoxStyle.Information, strApplicationName)
            cmbDataBits.Focus()
            Return False
        End If

        If cmbStopBits.SelectedIndex <= 0 Then
            MsgBox("PLEASE SELECT STOP BIT", MsgBoxStyle.Information, strApplicationName)
            cmbStopBits.Focus()
            Return False
        End If

        If lstAccessibleDevice.SelectedItems.Count <= 0 Then
            MsgBox("PLEASE SELECT DEVICE", MsgBoxStyle.Information, strApplicationName)
            lstAccessibleDevice.Focus()
            Return False
        End If

        ' Each selected device is looked up by id; id 7 yields IN ('7'), matching rows whose
        ' EquipmentIds is exactly that text, and any match blocks the save.
        For I = 0 To lstAccessibleDevice.Items.Count() - 1
            If lstAccessibleDevice.GetSelected(I) Then
                MyDataRowView = lstAccessibleDevice.Items(I)
                MyDataRow = MyDataRowView.Row
                myDataTable = GetDataTable("Select * from CommunicationParameter where EquipmentIds IN ('" & MyDataRow.Item(lstAccessibleDevice.ValueMember).ToString().Replace("'", "''") & "')", strConfigDBName)

                If myDataTable.Rows.Count > 0 Then
                    MsgBox("DEVICE ALREADY USED", MsgBoxStyle.Information, strApplicationName)
                    lstAccessibleDevice.Focus()
                    Return False
                End If
            End If
        Next

        Return True
    End Function

#End Region


    ''' <summary>
    ''' Scratch fields reused by ValidateMe's loop and overwritten for every selected device.
    ''' </summary>
    Private myDataTable As DataTable
    Private MyDataRowView As DataRowView
    Private MyDataRow As DataRow

End Class
