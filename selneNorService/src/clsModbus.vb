' Acts as a Modbus RTU master on one serial port: it opens and probes a slave, reads registers
' (functions 3 and 4) and coils (function 1), and writes coils (15), several registers (16) or one
' register (6). Each request is framed by BuildMessage, BuildCoilMessage or inline code, and
' GetCRC appends the CRC. The frame is sent with objComm.Write, and GetResponse reads back exactly
' as many bytes as the caller's reply buffer holds. CheckResponse accepts the reply when its
' trailing CRC matches. OpenConnection must succeed first, since every other request reports a
' closed port otherwise. Each call leaves its outcome in the shared strModBusMessage text, and the
' read calls also set the blnCommunicationStatus flag, where True means failure.
Option Strict Off
Option Explicit On

Imports System
Imports System.IO.Ports

Public Class clsModBus

    ''' <summary>
    ''' The one port every request uses; a reply is matched to its request only by being read right
    ''' after the write.
    ''' </summary>
    Dim objComm As SerialPort = New SerialPort
    Private shtRegValue() As Short

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Builds the port name from the number, so 3 gives "COM3". A parity string other than Even,
    ''' Odd or None leaves the port's current parity. With Option Strict Off the integer stop bits
    ''' map onto the StopBits enum, where 1 is One and 2 is Two. A setter that rejects a value
    ''' throws into the outer handler.
    ''' </summary>
    Public Function OpenConnection(ByVal intDeviceId As Integer, ByVal intPort As Integer, ByVal intBaudRate As Integer, ByVal strParity As String,
                                   ByVal intDataBit As Integer, ByVal intStopBit As Integer) As Boolean


        Try
            If Not (objComm.IsOpen) Then
                objComm.PortName = "COM" & intPort
                objComm.BaudRate = intBaudRate
                objComm.DataBits = intDataBit
                objComm.StopBits = intStopBit


                If strParity = "Even" Then
                    objComm.Parity = Parity.Even
                ElseIf strParity = "Odd" Then
                    objComm.Parity = Parity.Odd
                ElseIf strParity = "None" Then
                    objComm.Parity = Parity.None
                End If

                ' GetResponse reads byte by byte, so each byte may wait up to one second before
                ' the read gives up.
                objComm.ReadTimeout = 1000
                objComm.WriteTimeout = 1000

                Try
                    objComm.Open()

                    ' A slave that does not answer correctly closes the port again, so a later
                    ' OpenConnection can retry. The probe's message is kept.
                    If Not (CheckDeviceConnection(intDeviceId)) Then
                        CloseConection()
                        Return False
                    End If

                Catch exp As Exception
                    strModBusMessage = "ERROR OPENING COMM PORT " & intPort
                    Return False
                End Try

                OpenConnection = True
                strModBusMessage = "COMMUNICATION SUCCESSFUL"
            Else
                OpenConnection = False
                strModBusMessage = "ERROR COMM PORT ALREADY OPENED"
            End If
        Catch exp2 As Exception
            OpenConnection = False
            strModBusMessage = "ERROR COMM PORT SETTINGS NOT VALID"
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Returns True only when an open port was closed; a closed port or an error during Close gives
    ''' False.
    ''' </summary>
    Public Function CloseConection() As Boolean
        On Error GoTo CloseFailed
        If (objComm.IsOpen) Then
            objComm.Close()
            Return True
        End If
        Return False
CloseFailed:
        Return False
    End Function

    ''' <summary>
    ''' Only an exception from Write reaches the inner handler, because GetResponse catches its own
    ''' read errors. A timed-out read leaves the buffer partly filled, and CheckResponse rejects it.
    ''' Any other exception ends in the empty handler with the default False.
    ''' </summary>
    Public Function CheckDeviceConnection(ByVal intSlaveAddress As Integer) As Boolean

        Try
            Dim ReadMessage(7) As Byte
            Dim ReadResponse(6) As Byte

            ' The probe is a function 3 read of one register at address 1; its 7-byte reply is
            ' judged only by its CRC.
            BuildMessage(intSlaveAddress, 3, 1, 1, ReadMessage)

            Try
                objComm.Write(ReadMessage, 0, ReadMessage.Length)
                GetResponse(ReadResponse)
                strModBusMessage = "COMMUNICATION SUCCESSFUL"
            Catch exp As Exception
                strModBusMessage = "READ EVENT ERROR"
                Return False
            End Try

            CheckDeviceConnection = (CheckResponse(ReadResponse))
            If CheckDeviceConnection = False Then strModBusMessage = "READ RESPONSE ERROR"
        Catch exp As Exception

        End Try
    End Function


    ''' <summary>
    ''' Sends function 3. The caller must pass regValues already sized for intRegisterNo values; it
    ''' is filled in place and also returned. Any failure sets it to Nothing.
    ''' </summary>
    Public Function ReadInputRegister(ByVal intSlaveAddress As Integer, ByVal intStartAddress As Integer,
                              ByVal intRegisterNo As Integer, ByRef regValues() As Short) As Short()

        Dim i As Integer
        If (objComm.IsOpen) Then

            Try
                objComm.DiscardOutBuffer()
                objComm.DiscardInBuffer()
            Catch exp As Exception
                strModBusMessage = "READ EVENT ERROR :" & UCase(Err.Description)
                blnCommunicationStatus = True
                regValues = Nothing
            End Try

            Dim ReadMessage(7) As Byte
            ' The reply holds 5 + 2n bytes: address, function, byte count, 2n data bytes and CRC.
            ' For n = 2 that is 9 bytes.
            Dim ReadResponse(4 + 2 * intRegisterNo) As Byte

            BuildMessage(intSlaveAddress, 3, intStartAddress, intRegisterNo, ReadMessage)

            Try
                objComm.Write(ReadMessage, 0, ReadMessage.Length)
                GetResponse(ReadResponse)
                strModBusMessage = "COMMUNICATION SUCCESSFUL"
                blnCommunicationStatus = False
            Catch exp As Exception
                strModBusMessage = "READ EVENT ERROR :" & UCase(Err.Description)
                blnCommunicationStatus = True
                regValues = Nothing
            End Try

            If CheckResponse(ReadResponse) = True Then
                ' The bound (Length - 5) / 2 - 1 works out to n - 1. Data starts at index 3, high
                ' byte first, so bytes 01 2C give 300. A high byte of 80 or more yields a negative
                ' Short.
                For i = 0 To (ReadResponse.Length - 5) / 2 - 1
                    regValues(i) = ReadResponse(2 * i + 3)
                    regValues(i) <<= 8
                    regValues(i) += ReadResponse(2 * i + 4)
                Next
            Else
                blnCommunicationStatus = True
                strModBusMessage = "READ RESPONSE ERROR"
                regValues = Nothing
            End If

        Else
            blnCommunicationStatus = True
            strModBusMessage = "ERROR IN READ EVENT PORT NOT OPEN"
            regValues = Nothing
        End If

        Return regValues

    End Function


    ''' <summary>
    ''' Same exchange with function 4. Unlike ReadInputRegister, a failure leaves regValues as
    ''' passed and returns it, and a failed CRC only sets the flag.
    ''' </summary>
    Public Function ReadInputRegister04(ByVal intSlaveAddress As Integer, ByVal intStartAddress As Integer,
                              ByVal intRegisterNo As Integer, ByRef regValues() As Short) As Short()


        Dim i As Integer
        If (objComm.IsOpen) Then

            Try
                objComm.DiscardOutBuffer()
                objComm.DiscardInBuffer()
            Catch exp As Exception
                strModBusMessage = "READ EVENT ERROR :" & UCase(Err.Description)
                blnCommunicationStatus = True
            End Try

            Dim ReadMessage(7) As Byte
            Dim ReadResponse(4 + 2 * intRegisterNo) As Byte

            BuildMessage(intSlaveAddress, 4, intStartAddress, intRegisterNo, ReadMessage)

            Try
                objComm.Write(ReadMessage, 0, ReadMessage.Length)
                GetResponse(ReadResponse)
                strModBusMessage = "COMMUNICATION SUCCESSFUL"

                blnCommunicationStatus = False

            Catch exp As Exception
                strModBusMessage = "READ EVENT ERROR :" & UCase(Err.Description)
                blnCommunicationStatus = True
            End Try

            If CheckResponse(ReadResponse) = True Then
                For i = 0 To (ReadResponse.Length - 5) / 2 - 1
                    regValues(i) = ReadResponse(2 * i + 3)
                    regValues(i) <<= 8
                    regValues(i) += ReadResponse(2 * i + 4)
                Next
                blnCommunicationStatus = False
            Else
                blnCommunicationStatus = True
            End If

        Else
            blnCommunicationStatus = True
            strModBusMessage = "ERROR IN READ EVENT PORT NOT OPEN"
        End If

        Return regValues

    End Function

    ''' <summary>
    ''' Sends function 1. The six-byte reply buffer holds address, function, byte count, one data
    ''' byte and CRC, so only a one-data-byte reply can pass CheckResponse.
    ''' </summary>
    Public Function ReadCoil(ByVal intSlaveAddress As Integer, ByVal intStartAddress As Integer,
                              ByVal intRegisterNo As Integer, ByVal regValues() As Short) As Short()

        Dim i As Integer
        Dim strBinary As String
        Dim d As String

        If (objComm.IsOpen) Then

            objComm.DiscardOutBuffer()
            objComm.DiscardInBuffer()

            Dim ReadMessage(7) As Byte
            d = intRegisterNo

            d = d \ 8 + IIf((d Mod 8 = 0), 0, 1)

            Dim ReadResponse(5) As Byte

            BuildCoilMessage(intSlaveAddress, 1, intStartAddress, intRegisterNo, ReadMessage)

            Try
                objComm.Write(ReadMessage, 0, ReadMessage.Length)
                GetResponse(ReadResponse)
            Catch exp As Exception
                strModBusMessage = "ERROR IN READ EVENT " & Err.Description
                blnCommunicationStatus = True
            End Try

            If CheckResponse(ReadResponse) = True Then
                blnCommunicationStatus = False
                ' Coil i is taken from the ith character from the end of the string
                ' DecimalToBinary returns, so coil 0 is the rightmost digit. Option Strict Off
                ' converts the character to a Short.
                If ReadResponse(2) = 1 Then
                    strBinary = DecimalToBinary(ReadResponse(3))
                    For i = 0 To intRegisterNo - 1
                        regValues(i) = Mid(strBinary, Len(strBinary) - i, 1)
                    Next
                ElseIf ReadResponse(2) = 2 Then

                End If
            Else
                blnCommunicationStatus = True
                strModBusMessage = "READ RESPONSE ERROR"
            End If
        Else
            blnCommunicationStatus = True
            strModBusMessage = "ERROR IN READ EVENT PORT NOT OPEN"
        End If

        Return regValues

    End Function

    ''' <summary>
    ''' Lays out the same header as BuildMessage but subtracts one from the start, so a coil number
    ''' of 1 goes out as address 0000.
    ''' </summary>
    Public Sub BuildCoilMessage(ByVal intSlaveAddress As Integer, ByVal bytRegisterType As Byte, ByVal intStartAddress As Integer,
                              ByVal intRegisterNo As Integer, ByVal message() As Byte)
        Dim CRC(1) As Byte
        Dim r As Byte()

        message(0) = intSlaveAddress
        message(1) = bytRegisterType

        r = BitConverter.GetBytes(CShort(intStartAddress - 1))

        message(2) = r(1)
        message(3) = r(0)

        ' The quantity goes out high byte first.
        message(4) = (intRegisterNo >> 8) ' Hi nOrder
        message(5) = intRegisterNo ' Low nOrder

        ' GetCRC covers all but the last two bytes, so message must be exactly the frame plus two
        ' CRC bytes, here eight.
        GetCRC(message, CRC)

        message(message.Length - 2) = CRC(0)
        message(message.Length - 1) = CRC(1)

    End Sub


    ''' <summary>
    ''' Sends function 15 with the start address unchanged, unlike BuildCoilMessage. With the port
    ''' closed it returns the default False. The False set in the handler can still be replaced by
    ''' the CheckResponse result below.
    ''' </summary>
    Public Function WriteCoils(ByVal intSlaveAddress As Integer, ByVal intStartAddress As Integer,
                               ByVal intRegisterNo As Integer, ByVal regValues() As Short) As Boolean

        Dim Weighted As Byte()

        If (objComm.IsOpen) Then

            objComm.DiscardOutBuffer()
            objComm.DiscardInBuffer()

            ' Function 15 frame is address, function, start (2), quantity (2), byte count, one byte
            ' per eight coils, CRC (2); the reply echoes start and quantity in 8 bytes.
            Dim WriteMessage(8 + (intRegisterNo + 7) \ 8) As Byte
            Dim ReadResponse(7) As Byte
            Dim CRC(1) As Byte

            WriteMessage(0) = intSlaveAddress
            WriteMessage(1) = &HF

            Weighted = BitConverter.GetBytes(CShort(intStartAddress))
            WriteMessage(2) = Weighted(1)
            WriteMessage(3) = Weighted(0)

            Weighted = BitConverter.GetBytes(CShort(intRegisterNo))
            WriteMessage(4) = Weighted(1)
            WriteMessage(5) = Weighted(0)

            ' The coils are the bits of regValues(0), the first coil in bit 0 of the low byte.
            WriteMessage(6) = (intRegisterNo + 7) \ 8
            ' Only regValues(0) supplies coil bits. With a byte count above two, the later data
            ' bytes stay zero.
            Weighted = BitConverter.GetBytes(regValues(0))
            WriteMessage(7) = Weighted(0)
            If WriteMessage(6) > 1 Then WriteMessage(8) = Weighted(1)

            GetCRC(WriteMessage, CRC)
            WriteMessage(WriteMessage.Length - 2) = CRC(0)
            WriteMessage(WriteMessage.Length - 1) = CRC(1)

            'writing Value to device
            Try
                objComm.Write(WriteMessage, 0, WriteMessage.Length)
                GetResponse(ReadResponse)
            Catch exp As Exception
                strModBusMessage = "ERROR IN WRITE EVENT " & Err.Description
                WriteCoils = False
            End Try

            If CheckResponse(ReadResponse) = True Then
                Return True
            Else
                Return False
            End If
        Else
            strModBusMessage = "ERROR IN READ EVENT PORT NOT OPEN"
        End If
    End Function

    ''' <summary>
    ''' Sends function 16. The result comes only from CheckResponse on the eight-byte reply, and a
    ''' closed port returns the default False.
    ''' </summary>
    Public Function WriteInputRegister(ByVal intSlaveAddress As Integer, ByVal intStartAddress As Integer,
                               ByVal intRegisterNo As Integer, ByVal regValues() As Short) As Boolean
        Dim i As Integer
        Dim Weighted As Byte()

        If (objComm.IsOpen) Then

            'clear in /out buffers

            objComm.DiscardOutBuffer()
            objComm.DiscardInBuffer()

            ' Function 16 frame is address, function, start (2), quantity (2), byte count, 2n data
            ' bytes, CRC (2); the array length is 9 + 2n, e.g. 13 bytes for two registers. The reply
            ' echoes start and quantity in 8 bytes.
            Dim WriteMessage(8 + 2 * intRegisterNo) As Byte
            Dim ReadResponse(7) As Byte
            WriteMessage(6) = intRegisterNo * 2
            ' Each register goes high byte first. The data must be in place before BuildMessage
            ' runs, since it computes the CRC over the whole frame and writes only bytes 0 to 5
            ' and the last two.
            For i = 0 To intRegisterNo - 1
                Weighted = BitConverter.GetBytes(regValues(i))
                WriteMessage(7 + 2 * i) = Weighted(1)
                WriteMessage(8 + 2 * i) = Weighted(0)
            Next


            'Function 16 Response

            BuildMessage(intSlaveAddress, 16, intStartAddress, intRegisterNo, WriteMessage)

            'writing Value to device
            Try
                objComm.Write(WriteMessage, 0, WriteMessage.Length)
                ' A failed read only sets the message; the CRC check below still decides the
                ' result.
                If GetResponse(ReadResponse) = False Then
                    strModBusMessage = "ERROR IN WRITE EVENT " & Err.Description
                    WriteInputRegister = False
                End If
            Catch exp As Exception
                strModBusMessage = "ERROR IN WRITE EVENT " & Err.Description
                WriteInputRegister = False
            End Try

            If CheckResponse(ReadResponse) = True Then
                Return True
            Else
                Return False
            End If

        Else
            strModBusMessage = "ERROR IN READ EVENT PORT NOT OPEN"
        End If

    End Function

    ''' <summary>
    ''' Sends function 6 with regValues(0), because i is never assigned; intRegisterNo is not used.
    ''' The frame is always eight bytes, and the reply echoes it. blnWriteSingleInputRegister
    ''' mirrors the return value.
    ''' </summary>
    Public Function WriteSingleInputRegister(ByVal intSlaveAddress As Integer, ByVal intStartAddress As Integer,
                               ByVal intRegisterNo As Integer, ByVal regValues() As Short) As Boolean
        Dim i As Integer

        If (objComm.IsOpen) Then
            'clear in /out buffers
            objComm.DiscardOutBuffer()
            objComm.DiscardInBuffer()

            Dim WriteMessage(7) As Byte
            Dim ReadResponse(7) As Byte
            Dim Weighted As Byte()
            Dim CRC(1) As Byte
            Dim Address As Byte()

            Weighted = BitConverter.GetBytes(regValues(i))

            WriteMessage(0) = intSlaveAddress
            WriteMessage(1) = 6

            Address = BitConverter.GetBytes(CShort(intStartAddress))

            WriteMessage(2) = Address(1)
            WriteMessage(3) = Address(0)

            WriteMessage(4) = Weighted(1)
            WriteMessage(5) = Weighted(0)


            GetCRC(WriteMessage, CRC)
            WriteMessage(6) = CRC(0)
            WriteMessage(7) = CRC(1)


            blnWriteSingleInputRegister = False

            'writing Value to device
            Try
                objComm.Write(WriteMessage, 0, WriteMessage.Length)
                If GetResponse(ReadResponse) = False Then
                    strModBusMessage = "ERROR IN WRITE EVENT " & Err.Description
                    WriteSingleInputRegister = False : blnWriteSingleInputRegister = False
                End If
            Catch exp As Exception
                strModBusMessage = "ERROR IN WRITE EVENT " & Err.Description
                WriteSingleInputRegister = False : blnWriteSingleInputRegister = False
            End Try

            If CheckResponse(ReadResponse) = True Then
                WriteSingleInputRegister = True : blnWriteSingleInputRegister = True : strModBusMessage = "COMMUNICATION SUCCESSFUL"
            Else
                WriteSingleInputRegister = False : blnWriteSingleInputRegister = False : strModBusMessage = "ERROR IN WRITE EVENT " & Err.Description
            End If

        Else
            WriteSingleInputRegister = False : strModBusMessage = "ERROR IN READ EVENT PORT NOT OPEN" : blnWriteSingleInputRegister = False
        End If

    End Function

    ''' <summary>
    ''' Serves functions 3, 4 and 16: slave, function, start address and quantity, both high byte
    ''' first, then the CRC in the last two bytes. intStartAddress must fit in a Short, or CShort
    ''' throws an OverflowException.
    ''' </summary>
    Public Sub BuildMessage(ByVal intSlaveAddress As Integer, ByVal bytRegisterType As Byte, ByVal intStartAddress As Integer,
                                ByVal intRegisterNo As Integer, ByVal message() As Byte)
        Dim CRC(1) As Byte
        Dim r As Byte()

        message(0) = intSlaveAddress
        message(1) = bytRegisterType

        r = BitConverter.GetBytes(CShort(intStartAddress))

        message(2) = r(1)
        message(3) = r(0)

        message(4) = (intRegisterNo >> 8) ' Hi nOrder
        message(5) = intRegisterNo ' Low nOrder

        GetCRC(message, CRC)

        message(message.Length - 2) = CRC(0)
        message(message.Length - 1) = CRC(1)

    End Sub

    ''' <summary>
    ''' Computes the Modbus CRC-16 with initial value FFFF and reflected polynomial A001. The result
    ''' is stored low byte first in CRC(0) and CRC(1), which callers place in that order at the
    ''' frame's end.
    ''' </summary>
    Public Sub GetCRC(ByVal message() As Byte, ByVal CRC() As Byte)
        Dim wk As Integer

        Dim index, last As Integer
        Dim crcchar As Char
        Dim crcword As UShort = &HFFFF

        ' The last two bytes are skipped because they are the CRC slots. A two-byte array runs no
        ' loop and leaves FFFF.
        last = message.Length - 3

        For index = 0 To last
            crcword = crcword Xor message(index)

            For wk = 0 To 7

                ' With Option Strict Off, the bit 0 or 1 becomes the text "0" or "1" and then a
                ' Char. This records the bit that the shift below drops.
                crcchar = Char.Parse(crcword And &H1)

                crcword = (crcword >> 1) And &H7FFFS

                If (crcchar = "1") Then
                    crcword = crcword Xor &HA001
                End If

            Next
        Next

        CRC(1) = CByte((crcword >> 8) And &HFF)
        CRC(0) = CByte(crcword And &HFF)
    End Sub

    ''' <summary>
    ''' Reads exactly Reponse.Length bytes. A timeout returns False, leaving earlier bytes filled
    ''' and the rest unchanged. Surplus bytes stay in the input buffer, which is why requests
    ''' discard both buffers before writing.
    ''' </summary>
    Public Function GetResponse(ByVal Reponse() As Byte) As Boolean
        Try
            Dim i As Integer

            For i = 0 To Reponse.Length - 1
                Reponse(i) = objComm.ReadByte()
            Next
            Return True
        Catch exp As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Checks only the CRC, not the address or function. An array too short to hold a CRC throws on
    ''' the index, and the handler returns False.
    ''' </summary>
    Public Function CheckResponse(ByVal Response() As Byte) As Boolean

        Try
            Dim CRC(1) As Byte

            GetCRC(Response, CRC)

            If ((CRC(0) = Response(Response.Length - 2)) And (CRC(1) = Response(Response.Length - 1))) Then
                Return True
            Else
                Return False
            End If
        Catch exp As Exception
            Return False
        End Try

    End Function

End Class
