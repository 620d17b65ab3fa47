' Stands in for the SMS web gateway the service calls when SMS_Settings.SMSType is not "G".
'   mono out/SmsGateway.exe <port> <reply text> <messages file>
' Listens on 127.0.0.1:<port>. For each request it appends one line to the file: the query's
' parameters as name=value, decoded and joined by tabs, CR and LF written as \r and \n; it answers
' 200 with the reply text (SMS_Settings.SMSResponse) as the body.
Module SmsGateway
    Sub Main(ByVal args() As String)
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        listener.Start()
        Do
            Using client As TcpClient = listener.AcceptTcpClient()
                Dim stream As NetworkStream = client.GetStream()
                Dim reader As New StreamReader(stream, Encoding.ASCII)
                Dim strRequest As String = reader.ReadLine()
                Do While Not String.IsNullOrEmpty(reader.ReadLine())
                Loop
                If strRequest Is Nothing Then Continue Do
                Dim strTarget As String = strRequest.Split(" "c)(1)
                Dim strQuery As String = If(strTarget.Contains("?"), strTarget.Substring(strTarget.IndexOf("?") + 1), "")
                Dim fields = strQuery.Split("&"c).Select(Function(p) Uri.UnescapeDataString(p.Replace("+", " ")).Replace(vbCr, "\r").Replace(vbLf, "\n"))
                File.AppendAllText(args(2), String.Join(vbTab, fields) & vbLf)
                Console.WriteLine(strRequest)
                Dim body() As Byte = Encoding.UTF8.GetBytes(args(1))
                Dim header() As Byte = Encoding.ASCII.GetBytes("HTTP/1.1 200 OK" & vbCrLf & "Content-Type: text/plain" & vbCrLf & "Content-Length: " & body.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                stream.Write(header, 0, header.Length)
                stream.Write(body, 0, body.Length)
            End Using
        Loop
    End Sub
End Module
