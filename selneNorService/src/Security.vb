Imports System.IO
Imports System.Text

Namespace Security

    ''' <summary>
    ''' A fixed identity of this machine, as upper-case hex in groups of four joined by "-". It is
    ''' read from the operating system's machine id where there is one, else from the machine name,
    ''' so it needs no WMI.
    ''' </summary>
    Public Class FingerPrint
        Public Shared Function Value() As String
            Dim strSource As String = Environment.MachineName
            If File.Exists("/etc/machine-id") Then strSource = File.ReadAllText("/etc/machine-id").Trim
            Dim bytHash() As Byte = System.Security.Cryptography.MD5.Create().ComputeHash(Encoding.UTF8.GetBytes(strSource))
            Dim strHex As String = BitConverter.ToString(bytHash).Replace("-", "")
            Dim strGroups As New List(Of String)
            For intIndex As Integer = 0 To 16 Step 4
                strGroups.Add(strHex.Substring(intIndex, 4))
            Next
            Return String.Join("-", strGroups)
        End Function
    End Class

    ''' <summary>
    ''' Base-36 numbers, and the serial that an activation key of a machine must equal.
    ''' </summary>
    Public Class CConvert
        Private Const strDigits As String = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ"

        Public Shared Function FromBase36(ByVal strValue As String) As Long
            Dim lngValue As Long = 0
            For Each chrDigit As Char In strValue.ToUpperInvariant
                Dim intDigit As Integer = strDigits.IndexOf(chrDigit)
                If intDigit < 0 Then Throw New FormatException("NOT A BASE 36 NUMBER: " & strValue)
                lngValue = lngValue * 36 + intDigit
            Next
            Return lngValue
        End Function

        Public Shared Function ToBase36(ByVal lngValue As Long) As String
            Dim strValue As String = String.Empty
            Do
                strValue = strDigits(CInt(lngValue Mod 36)) & strValue
                lngValue \= 36
            Loop While lngValue > 0
            Return strValue
        End Function

        ''' <summary>
        ''' Four groups of four base-36 digits, each group a different mix of the number.
        ''' </summary>
        Public Shared Function SerialFromKey(ByVal lngKey As Long) As String
            Dim lngModulus As Long = 36L ^ 4
            Dim strGroups(3) As String
            Dim lngValue As Long = lngKey
            For intGroup As Integer = 0 To 3
                lngValue = (lngValue * 7919 + 104729 + intGroup * 65537) Mod lngModulus
                strGroups(intGroup) = ToBase36(lngValue).PadLeft(4, "0"c)
            Next
            Return String.Join("-", strGroups)
        End Function
    End Class

End Namespace
