' Fills combo boxes for the program's forms, either with fixed serial-port settings or with rows
' from a database query, and then lets a form select an item by its shown text. Most lists begin
' with a "Select <caption>" placeholder at index 0 that carries the number 0; the parity list
' carries the string "0" instead. The other helpers escape text for SQL literals, check one e-mail
' address and place a hidden font picker on a form.
Imports System.Text.RegularExpressions

''' <summary>
''' Text and list helpers shared by the forms and reports; the date functions are the service's
''' (selneNorService modDateFunctions, linked).
''' </summary>
Module modGeneralFunctions
    Public intBackDesigne As Integer

    ''' <summary>
    ''' Doubles single quotes for a '...' SQL literal or a DataTable.Select filter; no trim.
    ''' </summary>
    Public Function ReplaceStr1(ByVal strValue As Object) As String
        ' Concatenating with "" turns Nothing or DBNull into an empty string before the replace,
        ' so it's becomes it''s and a null value gives "".
        Return Replace(strValue & "", "'", "''")
    End Function

    ''' <summary>
    ''' The program's name for the service's TranslateDateTime_SQLite: "yyyy-MM-dd HH:mm:ss".
    ''' </summary>
    Public Function TranslateDateTime(ByVal strValue As Object) As String
        Return TranslateDateTime_SQLite(strValue)
    End Function

    Public Sub PopulateCommPortComboBox(ByVal cmbObj As ComboBox, Optional ByVal strCaption As String = "")
        ' Any exception while filling is swallowed without a message, here and in the four
        ' port-setting lists after this one.
        Try
            cmbObj.Items.Clear()
            ' Item 0 is a "Select <caption>" placeholder left selected until the stored settings are
            ' loaded.
            cmbObj.Items.Add(New clsMyList(Trim("Select " & strCaption), 0))
            ' Each port's value is its number, so COM12 carries 12 and no port shares the
            ' placeholder's 0.
            cmbObj.Items.Add(New clsMyList("COM1", 1))
            cmbObj.Items.Add(New clsMyList("COM2", 2))
            cmbObj.Items.Add(New clsMyList("COM3", 3))
            cmbObj.Items.Add(New clsMyList("COM4", 4))
            cmbObj.Items.Add(New clsMyList("COM5", 5))
            cmbObj.Items.Add(New clsMyList("COM6", 6))
            cmbObj.Items.Add(New clsMyList("COM7", 7))
            cmbObj.Items.Add(New clsMyList("COM8", 8))
            cmbObj.Items.Add(New clsMyList("COM9", 9))
            cmbObj.Items.Add(New clsMyList("COM10", 10))
            cmbObj.Items.Add(New clsMyList("COM11", 11))
            cmbObj.Items.Add(New clsMyList("COM12", 12))
            cmbObj.Items.Add(New clsMyList("COM13", 13))
            cmbObj.Items.Add(New clsMyList("COM14", 14))
            cmbObj.Items.Add(New clsMyList("COM15", 15))
            cmbObj.Items.Add(New clsMyList("COM16", 16))
            cmbObj.Items.Add(New clsMyList("COM17", 17))
            cmbObj.Items.Add(New clsMyList("COM18", 18))
            cmbObj.Items.Add(New clsMyList("COM19", 19))
            cmbObj.Items.Add(New clsMyList("COM20", 20))
            cmbObj.Items.Add(New clsMyList("COM21", 21))
            cmbObj.Items.Add(New clsMyList("COM22", 22))
            cmbObj.Items.Add(New clsMyList("COM23", 23))
            cmbObj.Items.Add(New clsMyList("COM24", 24))
            cmbObj.Items.Add(New clsMyList("COM25", 25))
            ' Clear has already dropped any earlier choice, and selecting index 0 shows the
            ' placeholder again.
            cmbObj.SelectedIndex = 0
        Catch ex As Exception
        End Try
    End Sub
    Public Sub PopulateBaudRateComboBox(ByVal cmbObj As ComboBox, Optional ByVal strCaption As String = "")
        Try
            cmbObj.Items.Clear()
            cmbObj.Items.Add(New clsMyList(Trim("Select " & strCaption), 0))
            cmbObj.Items.Add(New clsMyList("2400", 2400))
            cmbObj.Items.Add(New clsMyList("4800", 4800))
            cmbObj.Items.Add(New clsMyList("9600", 9600))
            cmbObj.Items.Add(New clsMyList("14400", 14400))
            cmbObj.Items.Add(New clsMyList("19200", 19200))
            cmbObj.Items.Add(New clsMyList("38400", 38400))
            cmbObj.Items.Add(New clsMyList("57600", 57600))
            cmbObj.Items.Add(New clsMyList("115200", 115200))
            cmbObj.Items.Add(New clsMyList("230400", 230400))
            cmbObj.Items.Add(New clsMyList("468000", 468000))
            cmbObj.Items.Add(New clsMyList("921600", 921600))
            cmbObj.SelectedIndex = 0
        Catch ex As Exception
        End Try
    End Sub
    Public Sub PopulateParityComboBox(ByVal cmbObj As ComboBox, Optional ByVal strCaption As String = "")
        Try
            cmbObj.Items.Clear()
            ' Parity items use the three-argument clsMyList form with the text itself as the
            ' value, so this placeholder carries the string "0" while the other lists here carry
            ' the number 0.
            cmbObj.Items.Add(New clsMyList(Trim("Select " & strCaption), "0", ""))
            cmbObj.Items.Add(New clsMyList("None", "None", ""))
            cmbObj.Items.Add(New clsMyList("Even", "Even", ""))
            cmbObj.Items.Add(New clsMyList("Odd", "Odd", ""))
            cmbObj.SelectedIndex = 0
        Catch ex As Exception
        End Try
    End Sub
    Public Sub PopulateDataBitsComboBox(ByVal cmbObj As ComboBox, Optional ByVal strCaption As String = "")
        Try
            cmbObj.Items.Clear()
            cmbObj.Items.Add(New clsMyList(Trim("Select " & strCaption), 0))
            cmbObj.Items.Add(New clsMyList("4", 4))
            cmbObj.Items.Add(New clsMyList("5", 5))
            cmbObj.Items.Add(New clsMyList("6", 6))
            cmbObj.Items.Add(New clsMyList("7", 7))
            cmbObj.Items.Add(New clsMyList("8", 8))
            cmbObj.SelectedIndex = 0
        Catch ex As Exception
        End Try
    End Sub
    Public Sub PopulateStopBitsComboBox(ByVal cmbObj As ComboBox, Optional ByVal strCaption As String = "")
        Try
            cmbObj.Items.Clear()
            cmbObj.Items.Add(New clsMyList(Trim("Select " & strCaption), 0))
            cmbObj.Items.Add(New clsMyList("1", 1))
            cmbObj.Items.Add(New clsMyList("2", 2))
            cmbObj.SelectedIndex = 0
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Binds the query's rows (column 0 the value, column 1 the text) after a "Select <caption>"
    ''' row with value 0 at index 0.
    ''' </summary>
    Public Sub PopulateDropDown(ByVal strQuery As String, ByVal strCaption As String, ByVal cmbObj As ComboBox, ByVal strActiveDB As String)
        Dim MyDataTable As DataTable = GetDataTable(strQuery, strActiveDB)
        ' When GetDataTable gives Nothing, the box keeps whatever items or binding it already had.
        If MyDataTable Is Nothing Then Exit Sub
        Dim MyDataRow As DataRow = MyDataTable.NewRow
        ' Column 0 must accept the number 0 and column 1 the caption text, or these assignments
        ' throw; InsertAt puts the placeholder first whatever order the query sorts by.
        MyDataRow(0) = 0
        MyDataRow(1) = "Select " & strCaption
        MyDataTable.Rows.InsertAt(MyDataRow, 0)
        cmbObj.ValueMember = MyDataTable.Columns(0).ColumnName
        cmbObj.DisplayMember = MyDataTable.Columns(1).ColumnName
        ' The whole table is bound, placeholder included, so SelectedValue is 0 while the
        ' placeholder is chosen.
        cmbObj.DataSource = MyDataTable
    End Sub

    Public Sub PopulateUserGroup(ByVal cmbObj As ComboBox, ByVal strActiveDB As String)
        cmbObj.ValueMember = "UserGroupId"
        cmbObj.DisplayMember = "GroupName"
        cmbObj.DataSource = GetDataTable("Select UserGroupId, GroupName From Users_Group Order By UserGroupId", strActiveDB)
        ' There is no placeholder row here; binding selects the first group, and setting -1
        ' afterwards leaves the box empty until a group is picked.
        cmbObj.SelectedIndex = -1
    End Sub

    Public Sub PopulateUserLockCountComboBox(ByVal cmbObj As ComboBox)
        cmbObj.Items.Clear()
        cmbObj.Items.Add(New clsMyList("Select", 0))
        ' Values 1 to 10 equal their text and follow a "Select" item with value 0 and no caption.
        For intCount As Integer = 1 To 10
            cmbObj.Items.Add(New clsMyList(intCount.ToString, intCount))
        Next
        cmbObj.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Named colours (no system colours) as text items, drawn as swatches by the owner's DrawItem.
    ''' </summary>
    Public Sub PopulateColor(ByVal cmbObj As ComboBox)
        cmbObj.Items.Clear()
        For Each objColor As KnownColor In [Enum].GetValues(GetType(KnownColor))
            ' KnownColor also lists system colours such as the window and control colours;
            ' IsSystemColor drops them, so only fixed named colours remain, in enum order.
            If Not Color.FromKnownColor(objColor).IsSystemColor Then cmbObj.Items.Add(objColor.ToString)
        Next
        ' With OwnerDrawFixed the box does not draw its items itself, so each item appears only
        ' through the form's DrawItem handler.
        cmbObj.DrawMode = DrawMode.OwnerDrawFixed
    End Sub

    ''' <summary>
    ''' An empty or unknown name leaves no selection.
    ''' </summary>
    Public Sub SelectColorComboItem(ByVal cmbObj As ComboBox, ByVal strColorName As String)
        ' FindStringExact ignores case, so "red" selects "Red"; an unknown name gives -1, which
        ' clears the selection.
        cmbObj.SelectedIndex = If(strColorName & "" = "", -1, cmbObj.FindStringExact(strColorName))
    End Sub

    ''' <summary>
    ''' Selects the item shown as strText; with no such item the selection stays as it was.
    ''' </summary>
    Public Sub selectComboItem(ByVal cmbObj As ComboBox, ByVal strText As String)
        ' Unlike SelectColorComboItem, a text that is not found keeps the old selection rather
        ' than clearing it.
        Dim intIndex As Integer = cmbObj.FindStringExact(strText)
        If intIndex >= 0 Then cmbObj.SelectedIndex = intIndex
    End Sub

    ''' <summary>
    ''' One address, with no comma, semicolon or blank, since the addresses are stored comma-joined.
    ''' </summary>
    Public Function IsValidEmailFormat(ByVal strEmail As String) As Boolean
        ' Nothing becomes "" and fails. The part before @ and each dot-separated domain label need
        ' at least one character, and the domain needs at least one dot, so a host without a dot
        ' or with two dots in a row fails.
        Return Regex.IsMatch(strEmail & "", "^[^@\s,;]+@[^@\s,;.]+(\.[^@\s,;.]+)+$")
    End Function

    ''' <summary>
    ''' A hidden font picker centred on the form, like AddPleaseWaitControl.
    ''' </summary>
    Public Function AddFontsUserControl(ByVal frmActive As Form) As ucFonts
        Dim ucFontSelector As New ucFonts
        frmActive.Controls.Add(ucFontSelector)
        ' "/" gives a Double that is rounded to an Integer for the Point; when the control is
        ' larger than the form, for example 400 wide on a 300-wide form, the left edge lands at
        ' -50.
        ucFontSelector.Location = New Point((frmActive.ClientSize.Width - ucFontSelector.Width) / 2, (frmActive.ClientSize.Height - ucFontSelector.Height) / 2)
        ucFontSelector.Visible = False
        Return ucFontSelector
    End Function
End Module
