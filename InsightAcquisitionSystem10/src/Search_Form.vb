''' <summary>
''' The modal search of a master form: strSearchQuery's rows, filtered by a LIKE on the chosen
''' column and ordered by strSearchOrderBy, fill the grid; picking a row (double-click or Select)
''' calls the caller's DisplayOperation(id, result set, row index) and closes.
''' </summary>
Public Class Search_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' strFilterParameter holds the names listed in cmbFilter, and strFilterParameterColumn holds
    ''' the SQL column at the same index.
    ''' </summary>
    Public strFilterParameter() As String
    Public strFilterParameterColumn() As String
    ''' <summary>
    ''' Holds one width per grid column. A value that Val reads as 0 or less hides that column.
    ''' </summary>
    Public strColWidth() As String
    Public strSearchQuery As String
    Public strDeleteQuery As String
    Public StrDBName As String
    ''' <summary>
    ''' The form must have a public DisplayOperation that accepts (Long, DataSet, Long), because
    ''' cmdSelect_Click calls it by name.
    ''' </summary>
    Public frmActiveForm As Form
    Public strSearchOrderBy As String
    ''' <summary>
    ''' This is kept from the last FillGrid so that a picked grid row can be mapped back to its
    ''' table row index.
    ''' </summary>
    Private MySearchDataSet As DataSet

    Friend WithEvents cmbFilter As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(12, 12), .Width = 160}
    Friend WithEvents txtFilter As New TextBox With {.Location = New Point(180, 12), .Width = 240}
    Friend WithEvents cmdSearch As New Button With {.Text = "Search", .Location = New Point(430, 10), .Width = 80}
    Friend WithEvents pnlDate As New Panel With {.Location = New Point(12, 40), .Size = New Size(500, 30)}
    Friend WithEvents grdSearch As New DataGridView With {.Location = New Point(12, 76), .Size = New Size(760, 330), .ReadOnly = True, .AllowUserToAddRows = False,
                                                          .AllowUserToDeleteRows = False, .MultiSelect = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect}
    Friend WithEvents cmdSelect As New Button With {.Text = "Select", .Location = New Point(606, 414), .Width = 80}
    Friend WithEvents cmdClose As New Button With {.Text = "Close", .Location = New Point(692, 414), .Width = 80, .DialogResult = DialogResult.Cancel}
    Friend WithEvents Timer1 As New Timer With {.Interval = 100}

    Public Sub New()
        Me.Controls.AddRange(New Control() {cmbFilter, txtFilter, cmdSearch, pnlDate, grdSearch, cmdSelect, cmdClose})
        Me.Text = "SEARCH"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.AcceptButton = cmdSearch
        Me.CancelButton = cmdClose
        Me.ClientSize = New Size(784, 446)
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Disabling first makes this tick run once each time the timer is enabled.
        Timer1.Enabled = False
        ' Clearing first keeps a second tick from listing the filter names twice.
        cmbFilter.Items.Clear()
        cmbFilter.Items.AddRange(strFilterParameter)
        If cmbFilter.Items.Count > 0 Then cmbFilter.SelectedIndex = 0
        FillGrid()
    End Sub

    Private Sub cmdSearch_Click(sender As Object, e As EventArgs) Handles cmdSearch.Click
        FillGrid()
    End Sub

    Public Sub FillGrid()
        Dim strQuery As String = strSearchQuery
        ' Only the column name is pasted into the SQL; the text is passed as a value. For example,
        ' "SELECT * FROM T WHERE A=1" becomes "SELECT * FROM T WHERE A=1 AND Name LIKE @p0".
        If txtFilter.Text.Trim <> String.Empty And cmbFilter.SelectedIndex >= 0 Then
            strQuery = strQuery & If(strQuery.ToUpper.Contains(" WHERE "), " AND ", " WHERE ") & strFilterParameterColumn(cmbFilter.SelectedIndex) & " LIKE @p0"
        End If
        ' Appending "" turns a Nothing order-by into "", so no ORDER BY is added.
        If strSearchOrderBy & "" <> String.Empty Then strQuery = strQuery & " ORDER BY " & strSearchOrderBy
        ' Wrapping the text in % makes LIKE match anywhere, so "ab" becomes "%ab%".
        Dim MyDataTable As DataTable = GetDataTable(strQuery, StrDBName, "%" & txtFilter.Text.Trim & "%")
        ' When no table comes back, the grid keeps its previous rows.
        If MyDataTable Is Nothing Then Exit Sub
        MySearchDataSet = MyDataTable.DataSet
        grdSearch.DataSource = MyDataTable
        For intColumn As Integer = 0 To grdSearch.Columns.Count - 1
            If strColWidth IsNot Nothing AndAlso intColumn < strColWidth.Length Then
                ' For example, {"0", "120"} hides column 0 and makes column 1 120 wide. Columns
                ' past the array's end keep their default width.
                grdSearch.Columns(intColumn).Visible = Val(strColWidth(intColumn)) > 0
                If Val(strColWidth(intColumn)) > 0 Then grdSearch.Columns(intColumn).Width = Val(strColWidth(intColumn))
            End If
        Next
    End Sub

    ''' <summary>
    ''' A double-click on a cell and the Select button take the same path.
    ''' </summary>
    Private Sub cmdSelect_Click(sender As Object, e As EventArgs) Handles cmdSelect.Click, grdSearch.CellDoubleClick
        If grdSearch.CurrentRow Is Nothing Then Exit Sub
        ' Mapping through the bound row gives the table index even after the user re-sorts the
        ' grid.
        Dim intRow As Integer = MySearchDataSet.Tables(0).Rows.IndexOf(CType(grdSearch.CurrentRow.DataBoundItem, DataRowView).Row)
        ' The first column is passed as the id, so it must convert to Long.
        CallByName(frmActiveForm, "DisplayOperation", CallType.Method, CLng(MySearchDataSet.Tables(0).Rows(intRow).Item(0)), MySearchDataSet, CLng(intRow))
        Me.Close()
    End Sub
End Class
