Imports System.Text.RegularExpressions

''' <summary>
''' Date, text and list helpers shared by the forms and reports. The date and text functions are the
''' service's own (002_selneNorService modFunctions).
''' </summary>
Module modGeneralFunctions
    Public intBackDesigne As Integer

    ''' <summary>
    ''' Doubles single quotes for a '...' SQL literal or a DataTable.Select filter; no trim.
    ''' </summary>
    Public Function ReplaceStr1(ByVal strValue As Object) As String
        Return Replace(strValue & "", "'", "''")
    End Function

    ''' <summary>
    ''' Zero-padded "yyyy-MM-dd HH:mm:ss", the text form that SQLite date functions read. Its fixed
    ''' width also makes text order match time order.
    ''' </summary>
    Public Function TranslateDateTime(ByVal strValue As Object) As String
        Dim strTemp As String
        If Not IsDBNull(strValue) Then
            Dim dtValue As DateTime
            dtValue = CDate(strValue)
            strTemp = dtValue.Year.ToString
            If dtValue.Month.ToString.Length < 2 Then
                strTemp = strTemp & "-0" & dtValue.Month.ToString
            Else
                strTemp = strTemp & "-" & dtValue.Month.ToString
            End If
            If dtValue.Day.ToString.Length < 2 Then
                strTemp = strTemp & "-0" & dtValue.Day.ToString
            Else
                strTemp = strTemp & "-" & dtValue.Day.ToString
            End If
            If dtValue.Hour.ToString.Length < 2 Then
                strTemp = strTemp & " 0" & dtValue.Hour.ToString
            Else
                strTemp = strTemp & " " & dtValue.Hour.ToString
            End If
            If dtValue.Minute.ToString.Length < 2 Then
                strTemp = strTemp & ":0" & dtValue.Minute.ToString
            Else
                strTemp = strTemp & ":" & dtValue.Minute.ToString
            End If
            If dtValue.Second.ToString.Length < 2 Then
                strTemp = strTemp & ":0" & dtValue.Second.ToString
            Else
                strTemp = strTemp & ":" & dtValue.Second.ToString
            End If
            Return strTemp
        Else
            strTemp = "NUll"
            Return strTemp
        End If
    End Function


    ''' <summary>
    ''' Day-first "dd-MM-yyyy HH:mm:ss" for printed output.
    ''' </summary>
    Public Function TranslateDateTimeForPrint(ByVal strValue As Object) As String
        Dim strTemp As String
        If Not IsDBNull(strValue) Then
            Dim dtValue As DateTime
            dtValue = CDate(strValue)
            strTemp = ""
            If dtValue.Day.ToString.Length < 2 Then
                strTemp = strTemp & "0" & dtValue.Day.ToString
            Else
                strTemp = strTemp & dtValue.Day.ToString
            End If
            If dtValue.Month.ToString.Length < 2 Then
                strTemp = strTemp & "-0" & dtValue.Month.ToString
            Else
                strTemp = strTemp & "-" & dtValue.Month.ToString
            End If
            strTemp = strTemp & "-" & dtValue.Year.ToString
            If dtValue.Hour.ToString.Length < 2 Then
                strTemp = strTemp & " 0" & dtValue.Hour.ToString
            Else
                strTemp = strTemp & " " & dtValue.Hour.ToString
            End If
            If dtValue.Minute.ToString.Length < 2 Then
                strTemp = strTemp & ":0" & dtValue.Minute.ToString
            Else
                strTemp = strTemp & ":" & dtValue.Minute.ToString
            End If
            If dtValue.Second.ToString.Length < 2 Then
                strTemp = strTemp & ":0" & dtValue.Second.ToString
            Else
                strTemp = strTemp & ":" & dtValue.Second.ToString
            End If
            Return strTemp
        Else
            strTemp = "NUll"
            Return strTemp
        End If
    End Function

    ''' <summary>
    ''' Builds a date/time string by walking the tokens of strDateFormat. strType "DT" emits only
    ''' date tokens, "TT" only time tokens, and "DTT" and "DTS" both. Any other type, or an empty
    ''' format, yields an empty string. DBNull returns "NUll".
    ''' </summary>
    Public Function FormatDateTime(ByVal strValue As Object, Optional ByVal strDateFormat As String = "", Optional ByVal strType As String = "", Optional ByVal intTimeOffSet As Integer = 0) As String

        If IsDBNull(strValue) Then Return "NUll"
        Dim dtValue As DateTime, strSplit() As String, strChar, strDate, strMonth, strYear, strHour, strMin, strSec As String

        dtValue = CDate(strValue)
        '*****If offset is greater than 0 then adds offset
        If intTimeOffSet > 0 Then
            dtValue = DateAdd(DateInterval.Minute, intTimeOffSet, dtValue)
        End If

        '*****Gets dateformat to array to loop
        strSplit = strDateFormat.Split(New Char() {"/"c, " "c, "-"c, "."c, ":"c})
        ' Each branch writes a leading "0" into these part strings when needed and then appends
        ' the number.
        strChar = String.Empty
        strDate = String.Empty
        strMonth = String.Empty
        strYear = String.Empty
        strHour = String.Empty
        strMin = String.Empty
        strSec = String.Empty

        Dim dtDateTime As String = String.Empty

        '*****Gets datetimeformat
        If strDateFormat.ToString.Contains("/") Then
            strChar = "/"
        End If
        If strDateFormat.ToString.Contains("-") Then
            strChar = "-"
        End If
        If strDateFormat.ToString.Contains(".") Then
            strChar = "."
        End If

        '*Loop dateformat to format datetime
        For index As Integer = 0 To strSplit.Length - 1
            If (strType = "DT" Or strType = "DTT" Or strType = "DTS") Then
                If strSplit(index) = "dd" Then
                    If dtValue.Day.ToString.Length < 2 Then
                        strDate = "0"
                    End If
                    strDate = strDate & dtValue.Day.ToString
                    If dtDateTime <> String.Empty Then
                        dtDateTime = dtDateTime & strChar
                    End If
                    dtDateTime = dtDateTime & strDate

                ElseIf (strSplit(index) = "MM" And index <= 2) Or strSplit(index) = "MMM" Then
                    If strSplit(index) = "MM" Then
                        If dtValue.Month.ToString.Length < 2 Then
                            strMonth = "0"
                        End If
                        strMonth = strMonth & dtValue.Month.ToString
                    End If
                    If strSplit(index) = "MMM" Then
                        strMonth = strMonth & dtValue.ToString("MMM")
                    End If

                    If dtDateTime <> String.Empty Then
                        dtDateTime = dtDateTime & strChar
                    End If
                    dtDateTime = dtDateTime & strMonth
                ElseIf strSplit(index) = "yy" Or strSplit(index) = "yyyy" Then
                    If strSplit(index) = "yy" Then
                        strYear = dtValue.ToString("yy")
                    End If
                    If strSplit(index) = "yyyy" Then
                        strYear = dtValue.Year.ToString
                    End If

                    If dtDateTime <> String.Empty Then
                        dtDateTime = dtDateTime & strChar
                    End If
                    dtDateTime = dtDateTime & strYear
                End If
            End If
            If (strType = "TT" Or strType = "DTT" Or strType = "DTS") Then
                If strSplit(index) = "HH" Then
                    If dtValue.Hour.ToString.Length < 2 Then
                        strHour = "0"
                    End If
                    strHour = strHour & dtValue.Hour.ToString
                    If dtDateTime <> String.Empty Then
                        dtDateTime = dtDateTime & " "
                    End If
                    dtDateTime = dtDateTime & strHour

                ElseIf strSplit(index) = "hh" Then
                    If dtValue.Hour.ToString.Length < 2 Then
                        strHour = "0"
                    End If
                    strHour = strHour & dtValue.Hour.ToString
                    If dtDateTime <> String.Empty Then
                        dtDateTime = dtDateTime & " "
                    End If
                    dtDateTime = dtDateTime & strHour
                ElseIf strSplit(index) = "mm" And index >= 3 Then
                    If dtValue.Minute.ToString.Length < 2 Then
                        strMin = "0"
                    End If
                    strMin = strMin & dtValue.Minute.ToString
                    If dtDateTime <> String.Empty Then
                        dtDateTime = dtDateTime & ":"
                    End If
                    dtDateTime = dtDateTime & strMin
                ElseIf strSplit(index) = "ss" Then
                    If dtValue.Second.ToString.Length < 2 Then
                        strSec = "0"
                    End If
                    strSec = strSec & dtValue.Second.ToString
                    If dtDateTime <> String.Empty Then
                        dtDateTime = dtDateTime & ":"
                    End If
                    dtDateTime = dtDateTime & strSec
                End If
            End If
        Next

        Return dtDateTime
    End Function

    Public Function TranslateDate(ByVal strValue As Object) As String
        Dim strTemp As String
        If Not IsDBNull(strValue) Then
            Dim dtValue As DateTime
            dtValue = CDate(strValue)
            Return dtValue.Year & "/" & dtValue.Month & "/" & dtValue.Day
        Else
            strTemp = "NUll"
            Return strTemp
        End If
    End Function

    ''' <summary>
    ''' Unpadded H:m:s; with blnFlag the zero-padded HH:mm:ss that CDate reads back, as stored in
    ''' ApplicationSetup.BackupTime.
    ''' </summary>
    Public Function TranslateTime(ByVal strValue As Object, Optional ByVal blnFlag As Boolean = False) As String
        Dim strTemp As String
        If Not IsDBNull(strValue) Then
            Dim dtValue As DateTime
            dtValue = CDate(strValue)
            If blnFlag Then Return dtValue.ToString("HH:mm:ss")
            Return Hour(dtValue) & ":" & Minute(dtValue) & ":" & Second(dtValue)
        Else
            strTemp = "NUll"
            Return strTemp
        End If
    End Function

    Public Sub PopulateCommPortComboBox(ByVal cmbObj As ComboBox, Optional ByVal strCaption As String = "")
        Try
            cmbObj.Items.Clear()
            ' Item 0 is a "Select <caption>" placeholder left selected until the stored settings are
            ' loaded.
            cmbObj.Items.Add(New clsMyList(Trim("Select " & strCaption), 0))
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
            ' Parity items carry their names as values, and the port test matches these same texts
            ' "None", "Even" and "Odd".
            cmbObj.Items.Add(New clsMyList(Trim("Select " & strCaption), "0", ""))
            cmbObj.Items.Add(New clsMyList("None", "None", ""))
            cmbObj.Items.Add(New clsMyList("Even", "Even", ""))
            cmbObj.Items.Add(New clsMyList("Odd", "Odd", ""))
            cmbObj.SelectedIndex = "0"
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
        If MyDataTable Is Nothing Then Exit Sub
        Dim MyDataRow As DataRow = MyDataTable.NewRow
        MyDataRow(0) = 0
        MyDataRow(1) = "Select " & strCaption
        MyDataTable.Rows.InsertAt(MyDataRow, 0)
        cmbObj.ValueMember = MyDataTable.Columns(0).ColumnName
        cmbObj.DisplayMember = MyDataTable.Columns(1).ColumnName
        cmbObj.DataSource = MyDataTable
    End Sub

    Public Sub PopulateUserGroup(ByVal cmbObj As ComboBox, ByVal strActiveDB As String)
        cmbObj.ValueMember = "UserGroupId"
        cmbObj.DisplayMember = "GroupName"
        cmbObj.DataSource = GetDataTable("Select UserGroupId, GroupName From Users_Group Order By UserGroupId", strActiveDB)
        cmbObj.SelectedIndex = -1
    End Sub

    Public Sub PopulateUserLockCountComboBox(ByVal cmbObj As ComboBox)
        cmbObj.Items.Clear()
        cmbObj.Items.Add(New clsMyList("Select", 0))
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
            If Not Color.FromKnownColor(objColor).IsSystemColor Then cmbObj.Items.Add(objColor.ToString)
        Next
        cmbObj.DrawMode = DrawMode.OwnerDrawFixed
    End Sub

    ''' <summary>
    ''' An empty or unknown name leaves no selection.
    ''' </summary>
    Public Sub SelectColorComboItem(ByVal cmbObj As ComboBox, ByVal strColorName As String)
        cmbObj.SelectedIndex = If(strColorName & "" = "", -1, cmbObj.FindStringExact(strColorName))
    End Sub

    ''' <summary>
    ''' Selects the item shown as strText; with no such item the selection stays as it was.
    ''' </summary>
    Public Sub selectComboItem(ByVal cmbObj As ComboBox, ByVal strText As String)
        Dim intIndex As Integer = cmbObj.FindStringExact(strText)
        If intIndex >= 0 Then cmbObj.SelectedIndex = intIndex
    End Sub

    ''' <summary>
    ''' One address, with no comma, semicolon or blank, since the addresses are stored comma-joined.
    ''' </summary>
    Public Function IsValidEmailFormat(ByVal strEmail As String) As Boolean
        Return Regex.IsMatch(strEmail & "", "^[^@\s,;]+@[^@\s,;.]+(\.[^@\s,;.]+)+$")
    End Function

    ''' <summary>
    ''' A hidden font picker centred on the form, like AddPleaseWaitControl.
    ''' </summary>
    Public Function AddFontsUserControl(ByVal frmActive As Form) As ucFonts
        Dim ucFontSelector As New ucFonts
        frmActive.Controls.Add(ucFontSelector)
        ucFontSelector.Location = New Point((frmActive.ClientSize.Width - ucFontSelector.Width) / 2, (frmActive.ClientSize.Height - ucFontSelector.Height) / 2)
        ucFontSelector.Visible = False
        Return ucFontSelector
    End Function
End Module
