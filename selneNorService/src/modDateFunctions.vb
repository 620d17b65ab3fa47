''' <summary>
''' The date and time text forms of both programs: the service's own, which the program links.
''' </summary>
Module modDateFunctions
    ''' <summary>
    ''' Zero-padded "yyyy-MM-dd HH:mm:ss", the text form that SQLite date functions read. Its fixed
    ''' width also makes text order match time order.
    ''' </summary>
    Public Function TranslateDateTime_SQLite(ByVal strValue As Object) As String
        ' strTemp builds the result piece by piece. Each field below adds its own separator and,
        ' when the number has one digit, a "0". Example: month 3, day 5 at 9:05:07 gives "-03-05
        ' 09:05:07" after the year.
        Dim strTemp As String
        If Not IsDBNull(strValue) Then
            Dim dtValue As DateTime
            ' CDate passes a DateTime straight through and parses a string with the current
            ' culture. Only DBNull is tested above, so any other value goes to CDate.
            dtValue = CDate(strValue)
            ' The year is not padded, so the fixed width holds only for four-digit years.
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
                ' Hour is 0 to 23, so an afternoon hour such as 14 is written as it is.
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
            ' The DBNull result is the text "NUll", not a date, so callers must check for it
            ' before using the value as a date.
            Return "NUll"
        End If
    End Function

    ''' <summary>
    ''' Day-first "dd-MM-yyyy HH:mm:ss" for printed output.
    ''' </summary>
    Public Function TranslateDateTimeForPrint(ByVal strValue As Object) As String
        ' Same padding steps as TranslateDateTime_SQLite, but the day comes first and "-" joins
        ' the date. Example: day 5, month 3 at 14:07:09 gives "05-03-" plus the year, then "
        ' 14:07:09".
        Dim strTemp As String
        If Not IsDBNull(strValue) Then
            Dim dtValue As DateTime
            dtValue = CDate(strValue)
            ' The day is the first field, so no separator goes before it.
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
            ' The year is appended without padding.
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
            Return "NUll"
        End If
    End Function

    ''' <summary>
    ''' Builds a date/time string by walking the tokens of strDateFormat. strType "DT" emits only
    ''' date tokens, "TT" only time tokens, and "DTT" and "DTS" both. Any other type, or an empty
    ''' format, yields an empty string. DBNull returns "NUll".
    ''' </summary>
    Public Function FormatDateTime(ByVal strValue As Object, Optional ByVal strDateFormat As String = "", Optional ByVal strType As String = "", Optional ByVal intTimeOffSet As Integer = 0) As String

        ' DBNull returns before CDate and before the offset is added.
        If IsDBNull(strValue) Then Return "NUll"
        Dim dtValue As DateTime, strSplit() As String, strChar, strDate, strMonth, strYear, strHour, strMin, strSec As String

        dtValue = CDate(strValue)
        '*****If offset is greater than 0 then adds offset
        If intTimeOffSet > 0 Then
            ' Only a positive offset is added, in minutes. Zero or a negative offset leaves the
            ' value unchanged.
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

        Dim strDateTime As String = String.Empty

        '*****Gets datetimeformat
        If strDateFormat.Contains("/") Then
            ' These checks run in order and the last match wins, so "." beats "-" and "-" beats
            ' "/". That one character joins every date field.
            strChar = "/"
        End If
        If strDateFormat.Contains("-") Then
            strChar = "-"
        End If
        If strDateFormat.Contains(".") Then
            strChar = "."
        End If

        '*Loop dateformat to format datetime
        For index As Integer = 0 To strSplit.Length - 1
            ' Tokens are written in the order they appear in the format. Example: "dd/MM/yyyy
            ' HH:mm:ss" with "DTT" gives day, "/", month, "/", year, " ", hour, ":", minute, ":",
            ' second, such as "05/03/" plus the year, then " 14:07:09". "DTT" and "DTS" take the
            ' same path, and unknown tokens such as "d" or "tt" are skipped.
            If (strType = "DT" Or strType = "DTT" Or strType = "DTS") Then
                If strSplit(index) = "dd" Then
                    If dtValue.Day.ToString.Length < 2 Then
                        strDate = "0"
                    End If
                    strDate = strDate & dtValue.Day.ToString
                    If strDateTime <> String.Empty Then
                        strDateTime = strDateTime & strChar
                    End If
                    strDateTime = strDateTime & strDate

                ElseIf (strSplit(index) = "MM" And index <= 2) Or strSplit(index) = "MMM" Then
                    If strSplit(index) = "MM" Then
                        If dtValue.Month.ToString.Length < 2 Then
                            strMonth = "0"
                        End If
                        strMonth = strMonth & dtValue.Month.ToString
                    End If
                    If strSplit(index) = "MMM" Then
                        ' "MMM" writes the current culture's short month name.
                        strMonth = strMonth & dtValue.ToString("MMM")
                    End If

                    If strDateTime <> String.Empty Then
                        strDateTime = strDateTime & strChar
                    End If
                    strDateTime = strDateTime & strMonth
                ElseIf strSplit(index) = "yy" Or strSplit(index) = "yyyy" Then
                    If strSplit(index) = "yy" Then
                        ' "yy" gives the last two digits of the year, and "yyyy" gives the full
                        ' year.
                        strYear = dtValue.ToString("yy")
                    End If
                    If strSplit(index) = "yyyy" Then
                        strYear = dtValue.Year.ToString
                    End If

                    If strDateTime <> String.Empty Then
                        strDateTime = strDateTime & strChar
                    End If
                    strDateTime = strDateTime & strYear
                End If
            End If
            If (strType = "TT" Or strType = "DTT" Or strType = "DTS") Then
                ' Both "HH" and "hh" write the 24-hour value. "hh" gives no 12-hour form.
                If strSplit(index) = "HH" Then
                    If dtValue.Hour.ToString.Length < 2 Then
                        strHour = "0"
                    End If
                    strHour = strHour & dtValue.Hour.ToString
                    If strDateTime <> String.Empty Then
                        ' The hour always follows a space, and the minute and second a ":",
                        ' whatever separators the format uses. With "TT" the hour comes first, so
                        ' there is no leading space.
                        strDateTime = strDateTime & " "
                    End If
                    strDateTime = strDateTime & strHour

                ElseIf strSplit(index) = "hh" Then
                    If dtValue.Hour.ToString.Length < 2 Then
                        strHour = "0"
                    End If
                    strHour = strHour & dtValue.Hour.ToString
                    If strDateTime <> String.Empty Then
                        strDateTime = strDateTime & " "
                    End If
                    strDateTime = strDateTime & strHour
                ElseIf strSplit(index) = "mm" And index >= 3 Then
                    If dtValue.Minute.ToString.Length < 2 Then
                        strMin = "0"
                    End If
                    strMin = strMin & dtValue.Minute.ToString
                    If strDateTime <> String.Empty Then
                        strDateTime = strDateTime & ":"
                    End If
                    strDateTime = strDateTime & strMin
                ElseIf strSplit(index) = "ss" Then
                    If dtValue.Second.ToString.Length < 2 Then
                        strSec = "0"
                    End If
                    strSec = strSec & dtValue.Second.ToString
                    If strDateTime <> String.Empty Then
                        strDateTime = strDateTime & ":"
                    End If
                    strDateTime = strDateTime & strSec
                End If
            End If
        Next

        ' With an empty format, Split yields one empty token that matches nothing, so the result
        ' is "".
        Return strDateTime
    End Function

    Public Function TranslateDate(ByVal strValue As Object) As String
        If Not IsDBNull(strValue) Then
            Dim dtValue As DateTime
            dtValue = CDate(strValue)
            ' No padding: month 3, day 5 gives the year, then "/3/5".
            Return dtValue.Year & "/" & dtValue.Month & "/" & dtValue.Day
        Else
            Return "NUll"
        End If
    End Function

    ''' <summary>
    ''' Unpadded H:m:s; with blnFlag the zero-padded HH:mm:ss that CDate reads back, as stored in
    ''' ApplicationSetup.BackupTime.
    ''' </summary>
    Public Function TranslateTime(ByVal strValue As Object, Optional ByVal blnFlag As Boolean = False) As String
        If Not IsDBNull(strValue) Then
            Dim dtValue As DateTime
            dtValue = CDate(strValue)
            ' In a .NET custom format, ":" stands for the culture's time separator.
            If blnFlag Then Return dtValue.ToString("HH:mm:ss")
            ' Hour, Minute and Second are not padded, so 9:05:07 gives "9:5:7".
            Return Hour(dtValue) & ":" & Minute(dtValue) & ":" & Second(dtValue)
        Else
            Return "NUll"
        End If
    End Function
End Module
