Public Class clsIdleTime

    Public Function GetInactiveTime() As TimeSpan?
        Dim plii As New LASTINPUTINFO()
        ' GetLastInputInfo needs cbSize set to the structure's size before the call.
        plii.cbSize = Convert.ToUInt32(Runtime.InteropServices.Marshal.SizeOf(plii))
        If GetLastInputInfo(plii) Then
            ' Both values count milliseconds since system start on 32 bits, wrapping after 49.7 days
            ' (TickCount turns negative after 24.9), so their difference taken on 32 bits is the
            ' idle time.
            Return TimeSpan.FromMilliseconds((Environment.TickCount - CType(plii.dwTime, Long)) And &HFFFFFFFFL)
        Else
            Return Nothing
        End If
    End Function

    <Runtime.InteropServices.DllImport("user32.dll")> _
    Private Shared Function GetLastInputInfo(ByRef plii As LASTINPUTINFO) As Boolean
    End Function

    Structure LASTINPUTINFO
        Public cbSize As UInt32
        Public dwTime As UInt32
    End Structure
End Class
