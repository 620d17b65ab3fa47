' Lists completed batches for one chosen equipment and lets the logged-in user mark the checked
' ones as reviewed ("R") or approved ("A"). Load copies the mode from strAuditTrailhdnType into
' hdnType, builds the grid columns from a ProjectSearch row and fills the equipment combo. Picking
' an equipment calls BindGrid, which loads that mode's pending batches. The button handler checks
' the inputs and password, joins the checked BatchIds into one UPDATE, then clears the inputs and
' rebinds through the combo handler. The strQuery and MyDataTable fields are reused by every
' query.
Imports System.Data.SqlClient
Imports System.Data.SQLite
Imports System.Data


Public Class Data_Log
    Dim Equipmenttemp As New DataTable
    Private Isequipment As Boolean = False
    Private IsDateNow As Boolean = False
    Dim strQuery As String
    Dim strForm As String

    Dim MyDataTable As DataTable
    Private Sub RADatalog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Top = 0
            Me.Left = 0
            ' The second character of strFormAccess is compared with 0, so a "0" there disables
            ' the action button. Because the Catch below is empty, a failure at any step leaves
            ' the later steps undone without a message.
            If strFormAccess.Substring(1, 1) = 0 Then
                cmdRADataLog.Enabled = False
            End If


            InitializeGrid("ReviewMasterSearch")
            hdnType.Text = strAuditTrailhdnType
            ' Only approve mode relabels and resizes the button; review mode keeps the designer
            ' text.
            If strAuditTrailhdnType = "A" Then
                cmdRADataLog.Text = "Approve"
                cmdRADataLog.Size = New Size(110, 49)

            End If

            PopulateComboBox(cmbEquipmentName)
            txtLoginName.Text = strLoginName

        Catch ex As Exception

        End Try


    End Sub

    Public Sub PopulateComboBox(ByVal cmbObj As ComboBox)
        Try
            Dim dt As DataTable
            strQuery = "Select EquipmentId,EquipmentName from  EquipmentMaster where EquipmentStatus = 0 Order By EquipmentId"
            dt = GetDataTable(strQuery, strConfigDBName)
            cmbObj.Items.Clear()
            ' The placeholder sits at index 0, so the change handler treats index 0 as "no
            ' equipment" and only indexes above 0 as real equipment.
            cmbObj.Items.Add(New clsMyList("Select Equipment Name", 0))
            For i As Integer = 0 To dt.Rows.Count - 1
                ' Each entry carries the name from column 1 and the id from column 0; the change
                ' handler reads ItemData from it to filter batches.
                cmbObj.Items.Add(New clsMyListText(CType(dt.Rows(i)(1), String), CType(dt.Rows(i)(0), String)))
            Next
            If cmbObj.Items.Count > 0 Then cmbObj.SelectedIndex = 0
            dt.Dispose()

        Catch ex As Exception

        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Each comma-separated SearchColumns entry is split on "@" into field, header, type and width.
    ''' For example "BatchNo@Batch No@T@12" gives a read-only text column 120 pixels wide, and a
    ''' width of 0 gives a hidden column. An entry with fewer parts than needed throws and ends the
    ''' build.
    ''' </summary>
    Private Sub InitializeGrid(ByVal strSearchCode)
        Try
            strQuery = "Select * from ProjectSearch Where SearchCode='" & strSearchCode & "'"
            MyDataTable = GetDataTable(strQuery, strConfigDBName)
            gridDataLog.AutoGenerateColumns = False
            gridDataLog.AllowUserToAddRows = False
            gridDataLog.Columns.Clear()
            Dim dt As New DataTable

            ' The selection column is left unnamed, which is why the button handler reads each
            ' row's cell "".
            Dim MyDgvColumn As New DataGridViewCheckBoxColumn
            MyDgvColumn.HeaderText = ""
            MyDgvColumn.DataPropertyName = "btnCheck"
            gridDataLog.Columns.Add(MyDgvColumn)

            For k As Integer = 0 To MyDataTable.Rows.Count - 1

                Dim arrSearchColumns() = MyDataTable.Rows(k)("SearchColumns").ToString.Split(CType(",", Char))
                For i As Integer = 0 To UBound(arrSearchColumns)
                    Dim arrDatatype() = arrSearchColumns(i).Split(CType("@", Char))
                    dt.Columns.Add(New DataColumn(arrDatatype(0)))

                    Dim MyDgvColumnData As New DataGridViewColumn
                    ' Columns of type "C" go to grdSearch, not to gridDataLog.
                    If arrDatatype(2) = "C" Then
                        MyDgvColumnData = New DataGridViewCheckBoxColumn
                        MyDgvColumnData.HeaderText = arrDatatype(1)
                        MyDgvColumnData.DataPropertyName = arrDatatype(0)
                        MyDgvColumnData.Name = arrDatatype(0)
                        grdSearch.Columns.Add(MyDgvColumnData)
                    Else
                        MyDgvColumnData = New DataGridViewTextBoxColumn
                        MyDgvColumnData.HeaderText = arrDatatype(1)
                        MyDgvColumnData.DataPropertyName = arrDatatype(0)
                        MyDgvColumnData.Name = arrDatatype(0)
                        MyDgvColumnData.ReadOnly = True
                        If Val(arrDatatype(3)) > 0 Then
                            MyDgvColumnData.Visible = True
                            MyDgvColumnData.Width = arrDatatype(3) * 10
                        Else
                            MyDgvColumnData.Visible = False
                        End If
                        gridDataLog.Columns.Add(MyDgvColumnData)

                    End If
                Next
            Next
            ' Column 0 here is the unnamed selection checkbox added first.
            gridDataLog.Columns(0).Width = 30

            MyDataTable.Dispose()

        Catch ex As Exception

        Finally
            MyDataTable.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Review mode lists status-2 batches with no reviewer. Approve mode lists status-2 batches
    ''' that have a reviewer but no approver, so a batch can only be approved after it is reviewed.
    ''' </summary>
    Private Sub BindGrid(ByVal strtype As String, ByVal strEquipmntID As String)

        If strtype = "R" Then
            ' BatchDuration is split by /60 and %60. For example 135 gives "2 hours, 15 minutes.",
            ' 0 gives 0, and an empty value gives null.
            strQuery = "SELECT BatchId,strftime('%d/%m/%Y', BatchDate)as BatchDate,BatchNo,strftime('%d/%m/%Y %H:%M:%S', BatchStartTime) as BatchStartTime,strftime('%d/%m/%Y %H:%M:%S', BatchEndTime) as BatchEndTime,CASE WHEN BatchDuration <> '' then 
                        Case WHEN BatchDuration <> 0 THEN (BatchDuration/60) || ' hours, ' || (BatchDuration%60) ||' minutes.'
                        ELSE 0
                        END
                        ELSE null end as BatchDuration from BatchMaster where BatchStatus = 2 and (ReviewBy is NULL or ReviewBy = '') and EquipmentID = " & strEquipmntID & " order by BatchId"
        ElseIf strtype = "A" Then

            strQuery = "SELECT BatchId,strftime('%d/%m/%Y', BatchDate)as BatchDate,BatchNo,strftime('%d/%m/%Y %H:%M:%S', BatchStartTime) as BatchStartTime,strftime('%d/%m/%Y %H:%M:%S', BatchEndTime) as BatchEndTime,CASE WHEN BatchDuration != '' then Case WHEN BatchDuration <> 0 THEN (BatchDuration/60) || ' hours, ' || (BatchDuration%60) ||' minutes.' ELSE 0 END ELSE null end as BatchDuration from BatchMaster where BatchStatus = 2 And ReviewBy <> '' and (ApproveBy is NULL or ApproveBy = '') and EquipmentID = " & strEquipmntID & " order by BatchId"
        End If

        MyDataTable = GetDataTable(strQuery, strTransDBName)
        ' AutoGenerateColumns is off, so only columns built in InitializeGrid whose
        ' DataPropertyName matches these aliases show data.
        gridDataLog.DataSource = MyDataTable

    End Sub
    Private Sub cmbEquipmentName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbEquipmentName.SelectedIndexChanged
        If cmbEquipmentName.SelectedIndex > 0 Then
            BindGrid(hdnType.Text, CType(cmbEquipmentName.SelectedItem, clsMyListText).ItemData)
        Else
            gridDataLog.DataSource = Nothing
        End If
    End Sub

    Private Sub cmdRADataLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRADataLog.Click
        Try
            Dim strBatchId As String = Nothing
            Dim blnCheckBtn As Boolean
            Dim intNoCheck As Integer
            ' Checks run in this order: equipment, password, comment, then the credential check. A
            ' failed credential check exits without clearing anything.
            If Isequipment = True Then
                MsgBox("SELECT EQUIPMENT NAME".ToUpper, MsgBoxStyle.Information, strApplicationName)
                Me.cmbEquipmentName.Focus()
                Exit Sub
            End If
            If Trim(Me.txtPassword.Text) = String.Empty Then
                MsgBox("Please Enter Pasword", MsgBoxStyle.Information, strApplicationName)
                Exit Sub
            End If
            If Trim(Me.txtComments.Text) = String.Empty Then
                MsgBox("Please Enter Comment", MsgBoxStyle.Information, strApplicationName)
                Exit Sub
            End If
            
            If CheckLoginPassword(txtLoginName.Text.Trim, txtPassword.Text.Trim) Then
                intNoCheck = 0
                For Each row As DataGridViewRow In gridDataLog.Rows()
                    ' Convert.ToBoolean turns an untouched checkbox value of Nothing into False,
                    ' so unticked rows are skipped.
                    blnCheckBtn = Convert.ToBoolean(row.Cells("").Value)
                    If blnCheckBtn Then
                        ' For example, ticking ids 4 and 9 builds "4,9,"; the trailing comma is
                        ' trimmed below to give the IN list "4,9".
                        strBatchId = strBatchId & row.Cells("BatchId").Value & ","
                        intNoCheck = intNoCheck + 1
                    End If
                Next
                If intNoCheck = 0 Then
                    MsgBox("SELECT ATLEAST ONE RECORD", MsgBoxStyle.Information, strApplicationName)
                    Exit Sub
                End If

                strBatchId = strBatchId.TrimEnd(CType(",", Char))

                If hdnType.Text = "R" Then
                    ' Quotes are doubled so the text stays inside the SQL literal.
                    strQuery = "UPDATE BatchMaster set ReviewBy = '" & Replace(strUserName, "'", "''") & "', ReviewDateTime = '" & TranslateDateTime(Now) & "',ReviewComments = '" & Replace(txtComments.Text, "'", "''") & "' where BatchId in (" & strBatchId & ")"
                ElseIf hdnType.Text = "A" Then
                    ' Approve mode stamps the approver, time and comment the same way review mode
                    ' does, on every listed id in one statement.
                    strQuery = "UPDATE BatchMaster set ApproveBy = '" & Replace(strUserName, "'", "''") & "', ApproveDateTime = '" & TranslateDateTime(Now) & "',ApproveComments = '" & Replace(txtComments.Text, "'", "''") & "' where BatchId in (" & strBatchId & ")"
                End If

                ' Only a return value of exactly 1 is reported as success.
                If UpdateTabelQuery(strQuery, strTransDBName) = 1 Then
                    MsgBox("DATA " & If(hdnType.Text = "A", "APPROVED", "REVIEWED") & " SUCCESSFULLY", MsgBoxStyle.Information, strApplicationName)
                Else
                    MsgBox("DATA " & If(hdnType.Text = "A", "APPROVED", "REVIEWED") & " FAILED", MsgBoxStyle.Information, strApplicationName)
                End If
            Else
                Exit Sub
            End If
            ' After a passed credential check, the inputs are cleared and the grid is rebound
            ' whatever the result, so reviewed or approved batches drop out of the pending list.
            ClearControl()
            cmbEquipmentName_SelectedIndexChanged(sender, Nothing)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, strApplicationName)
        End Try

    End Sub

    Private Sub cmdClose_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        ' The sender is read late-bound; the close is skipped when its name matches the form's own
        ' name.
        If sender.name = Me.Name Then Exit Sub
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clearing the password and comment makes the user re-enter both before each further action.
    ''' </summary>
    Private Sub ClearControl()
        txtPassword.Text = String.Empty
        txtComments.Text = String.Empty
        IsDateNow = False
    End Sub
End Class
