' Stands in for the GSM modem the service sends SMS through (SMS_Settings.SMSType "G").
' Run it on the far end of a pseudo-terminal, its standard input and output being the modem line:
'   socat pty,raw,echo=0,link=out/COM8 EXEC:"mono out/GsmModem.exe <messages file>"
' It answers AT and AT+CMGF=1 with OK, AT+CMGS="<number>" with the "> " prompt, the text ended by
' Ctrl-Z with +CMGS: <n> and OK, and anything else with ERROR. Each message is appended to the file
' as one line: number, a tab, then the text with CR and LF written as \r and \n. Every command it
' gets is traced on standard error.
Module GsmModem
    Sub Main(ByVal args() As String)
        Dim input As Stream = Console.OpenStandardInput()
        Dim output As Stream = Console.OpenStandardOutput()
        Dim latin As Encoding = Encoding.GetEncoding("iso-8859-1")
        Dim line As New StringBuilder
        Dim strNumber As String = Nothing
        Dim intSent As Integer = 0
        Dim buffer(4095) As Byte
        Do
            Dim n As Integer = input.Read(buffer, 0, buffer.Length)
            If n <= 0 Then Exit Do
            For Each c As Char In latin.GetString(buffer, 0, n)
                Dim strReply As String = Nothing
                If strNumber IsNot Nothing Then
                    ' Text mode after AT+CMGS: everything up to Ctrl-Z is the message.
                    If c <> ChrW(26) Then line.Append(c) : Continue For
                    intSent += 1
                    File.AppendAllText(args(0), strNumber & vbTab & line.ToString.Replace(vbCr, "\r").Replace(vbLf, "\n") & vbLf)
                    Console.Error.WriteLine("BODY to " & strNumber & ": " & line.ToString.Replace(vbCr, "\r").Replace(vbLf, "\n"))
                    strReply = vbCrLf & "+CMGS: " & intSent & vbCrLf & vbCrLf & "OK" & vbCrLf
                    strNumber = Nothing
                    line.Clear()
                ElseIf c = vbCr Then
                    Dim strCommand As String = line.ToString.Trim(ChrW(10), " "c)
                    line.Clear()
                    If strCommand = "" Then Continue For
                    Console.Error.WriteLine(strCommand)
                    If strCommand.ToUpper = "AT" OrElse strCommand.ToUpper = "AT+CMGF=1" Then
                        strReply = vbCrLf & "OK" & vbCrLf
                    ElseIf strCommand.ToUpper.StartsWith("AT+CMGS=""") AndAlso strCommand.EndsWith("""") AndAlso strCommand.Length > 10 Then
                        strNumber = strCommand.Substring(9, strCommand.Length - 10)
                        strReply = vbCrLf & "> "
                    Else
                        strReply = vbCrLf & "ERROR" & vbCrLf
                    End If
                Else
                    line.Append(c) : Continue For
                End If
                Dim bytes() As Byte = latin.GetBytes(strReply)
                output.Write(bytes, 0, bytes.Length)
                output.Flush()
            Next
        Loop
    End Sub
End Module
