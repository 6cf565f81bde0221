' Stand-in for Silicon Labs' HID-to-UART bridge library and the NORBEREL logger on the cable.
' The logger is attached when NORBEREL_DEVICE names an existing device image: bytes 0..255 hold
' the parameter block, the logging memory follows from byte 256 (memory address 0). Commands
' arrive framed as "$", payload, 16-bit checksum (high, low), CR; replies go back as "*",
' payload, checksum, CR. See the README for how to make a device image.
Imports System.IO
Imports System.Text

Public Module SLABHIDTOUART
    Public Const HID_UART_GET_SERIAL_STR As Integer = 3
    Public Const HID_UART_GET_PRODUCT_STR As Integer = 2
    Public Const HID_UART_DATA_BITS_8 As Byte = 3
    Public Const HID_UART_NO_PARITY As Byte = 0
    Public Const HID_UART_NO_FLOW_CONTROL As Byte = 0

    Private Const StatusDeviceNotFound As Integer = &H1
    Private Const StatusInvalidHandle As Integer = &H2
    Private Const StatusReadTimedOut As Integer = &H12
    Private Const LoggerVid As UShort = &H10C4
    Private Const LoggerPid As UShort = &H89AE
    Private Const MemoryStart As Integer = 256

    Private OpenHandle As IntPtr = IntPtr.Zero
    Private ReplyQueue As New List(Of Byte)
    Private ClockOffset As TimeSpan = TimeSpan.Zero

    Private Function ImagePath() As String
        Dim p As String = Environment.GetEnvironmentVariable("NORBEREL_DEVICE")
        If String.IsNullOrEmpty(p) OrElse Not File.Exists(p) Then Return Nothing
        Return p
    End Function

    Private Function IsLogger(ByVal deviceNum As UInt32, ByVal vid As UShort, ByVal pid As UShort) As Boolean
        Return ImagePath() IsNot Nothing AndAlso deviceNum = 0 AndAlso vid = LoggerVid AndAlso pid = LoggerPid
    End Function

    ''' <summary>
    ''' The device count here comes only from the NORBEREL_DEVICE image and the vid/pid pair, not
    ''' from USB devices actually attached, as it would with the real library.
    ''' </summary>
    Public Function HidUart_GetNumDevices(ByRef numDevices As UInt32, ByVal vid As UShort, ByVal pid As UShort) As Integer
        numDevices = If(IsLogger(0, vid, pid), 1UI, 0UI)
        Return 0
    End Function

    ''' <summary>
    ''' This gives fixed strings: one for the serial option and the other for every other option,
    ''' where the real library reads the requested string from the device.
    ''' </summary>
    Public Function HidUart_GetString(ByVal deviceNum As UInt32, ByVal vid As UShort, ByVal pid As UShort, ByVal deviceString As StringBuilder, ByVal options As Integer) As Integer
        If Not IsLogger(deviceNum, vid, pid) Then Return StatusDeviceNotFound
        deviceString.Clear()
        deviceString.Append(If(options = HID_UART_GET_SERIAL_STR, "K20-0001", "NORBEREL-K20"))
        Return 0
    End Function

    Public Function HidUart_Open(ByRef device As IntPtr, ByVal deviceNum As UInt32, ByVal vid As UShort, ByVal pid As UShort) As Integer
        If Not IsLogger(deviceNum, vid, pid) Then Return StatusDeviceNotFound
        OpenHandle = New IntPtr(1)
        device = OpenHandle
        ReplyQueue.Clear()
        Return 0
    End Function

    Public Function HidUart_Close(ByVal device As IntPtr) As Integer
        If device = IntPtr.Zero OrElse device <> OpenHandle Then Return StatusInvalidHandle
        OpenHandle = IntPtr.Zero
        Return 0
    End Function

    Private Function Status(ByVal device As IntPtr) As Integer
        If device = IntPtr.Zero OrElse device <> OpenHandle Then Return StatusInvalidHandle
        If ImagePath() Is Nothing Then Return StatusDeviceNotFound
        Return 0
    End Function

    Public Function HidUart_FlushBuffers(ByVal device As IntPtr, ByVal flushTransmit As Integer, ByVal flushReceive As Integer) As Integer
        Dim result As Integer = Status(device)
        If result = 0 And flushReceive <> 0 Then ReplyQueue.Clear()
        Return result
    End Function

    ''' <summary>
    ''' Baud rate, data bits, parity, stop bits and flow control are all ignored here, while the
    ''' real call configures the bridge's UART with them.
    ''' </summary>
    Public Function HidUart_SetUartConfig(ByVal device As IntPtr, ByVal baudRate As UInt32, ByVal dataBits As Byte, ByVal parity As Byte, ByVal stopBits As Byte, ByVal flowControl As Byte) As Integer
        Return Status(device)
    End Function

    Public Function HidUart_SetUartEnable(ByVal device As IntPtr, ByVal enable As Integer) As Integer
        Return Status(device)
    End Function

    ''' <summary>
    ''' Both timeouts are ignored, so HidUart_Read below never waits, unlike the real library, which
    ''' waits up to the read timeout.
    ''' </summary>
    Public Function HidUart_SetTimeouts(ByVal device As IntPtr, ByVal readTimeout As UInt32, ByVal writeTimeout As UInt32) As Integer
        Return Status(device)
    End Function

    Public Sub Sleep(ByVal milliseconds As Integer)
        Threading.Thread.Sleep(milliseconds)
    End Sub

    ''' <summary>
    ''' Takes one command frame and queues the logger's reply. A frame with a wrong checksum, or a
    ''' command the logger does not know, gets no reply.
    ''' </summary>
    Public Function HidUart_Write(ByVal device As IntPtr, ByVal buffer As Byte(), ByVal numBytesToWrite As Integer, ByRef numBytesWritten As Integer) As Integer
        Dim result As Integer = Status(device)
        If result <> 0 Then Return result
        ' This reports every byte as written even for a frame that is dropped below, and the reply
        ' is queued during the write itself rather than arriving later over the UART.
        numBytesWritten = numBytesToWrite
        If numBytesToWrite < 7 OrElse buffer(0) <> Asc("$") OrElse buffer(numBytesToWrite - 1) <> 13 Then Return 0
        Dim payload(numBytesToWrite - 5) As Byte
        Array.Copy(buffer, 1, payload, 0, payload.Length)
        If Checksum(payload) <> buffer(numBytesToWrite - 3) * 256 + buffer(numBytesToWrite - 2) Then Return 0
        Dim reply As Byte() = Answer(Encoding.ASCII.GetString(payload, 0, 3), payload)
        If reply Is Nothing Then Return 0
        ReplyQueue.Add(Asc("*"))
        ReplyQueue.AddRange(reply)
        Dim sum As Integer = Checksum(reply)
        ReplyQueue.Add(CByte(sum >> 8))
        ReplyQueue.Add(CByte(sum And &HFF))
        ReplyQueue.Add(13)
        Return 0
    End Function

    Public Function HidUart_Read(ByVal device As IntPtr, ByVal buffer As Byte(), ByVal numBytesToRead As Integer, ByRef numBytesRead As Integer) As Integer
        Dim result As Integer = Status(device)
        numBytesRead = 0
        If result <> 0 Then Return result
        ' This returns at once with whatever is queued; the real read waits for the missing bytes
        ' until its timeout before it gives the timed-out status.
        numBytesRead = Math.Min(numBytesToRead, ReplyQueue.Count)
        ReplyQueue.CopyTo(0, buffer, 0, numBytesRead)
        ReplyQueue.RemoveRange(0, numBytesRead)
        Return If(numBytesRead = numBytesToRead, 0, StatusReadTimedOut)
    End Function

    Private Function Checksum(ByVal data As Byte()) As Integer
        Dim sum As Integer = 0
        For Each b As Byte In data
            sum = (sum + b) And &HFFFF
        Next
        Return sum
    End Function

    Private Function Answer(ByVal command As String, ByVal payload As Byte()) As Byte()
        Dim image As Byte() = File.ReadAllBytes(ImagePath())
        If image.Length < MemoryStart Then ReDim Preserve image(MemoryStart - 1)
        Dim reply As New List(Of Byte)(Encoding.ASCII.GetBytes(command))
        Select Case command
            Case "GPR"
                reply.AddRange(image.Take(MemoryStart))
            Case "PPR"
                If payload.Length <> 3 + MemoryStart Then Return Nothing
                Array.Copy(payload, 3, image, 0, MemoryStart)
                File.WriteAllBytes(ImagePath(), image)
                Return Encoding.ASCII.GetBytes("OK")
            Case "SPT"
                Array.Copy(image, 29, image, 26, 3)
                File.WriteAllBytes(ImagePath(), image)
                Return Encoding.ASCII.GetBytes("OK")
            Case "GDT"
                reply.AddRange(ToBcd(Now + ClockOffset))
            Case "PDT"
                If payload.Length <> 9 Then Return Nothing
                Dim d As Integer() = FromBcd(payload, 3, 6)
                ClockOffset = New DateTime(2000 + d(2), d(1), d(0), d(3), d(4), d(5)) - Now
                Return Encoding.ASCII.GetBytes("OK")
            Case "DLP"
                If payload.Length <> 5 Then Return Nothing
                Dim address As Integer = (payload(3) * 256 + payload(4)) * 256
                reply.AddRange(payload.Skip(3))
                For i As Integer = 0 To 255
                    reply.Add(If(MemoryStart + address + i < image.Length, image(MemoryStart + address + i), CByte(0)))
                Next
            Case "DLD"
                If payload.Length <> 9 Then Return Nothing
                Dim first, past As Integer
                DateRange(image, DateKey(FromBcd(payload, 3, 3)), DateKey(FromBcd(payload, 6, 3)), first, past)
                reply.AddRange({CByte(first >> 16), CByte((first >> 8) And &HFF), CByte(first And &HFF)})
                reply.AddRange({CByte(past >> 16), CByte((past >> 8) And &HFF), CByte(past And &HFF)})
            Case Else
                Return Nothing
        End Select
        Return reply.ToArray()
    End Function

    ''' <summary>
    ''' The address of the first record dated on or after startKey, and the address just past the
    ''' last record dated on or before endKey; both the same when no record falls in the range.
    ''' </summary>
    Private Sub DateRange(ByVal image As Byte(), ByVal startKey As Integer, ByVal endKey As Integer, ByRef first As Integer, ByRef past As Integer)
        Dim current As Integer = (image(29) * 256 + image(30)) * 256 + image(31)
        Dim length As Integer = Math.Min(current, image.Length - MemoryStart)
        first = length
        past = 0
        For address As Integer = 0 To length - 16 Step 16
            If image(MemoryStart + address) <> Asc("*") Then Continue For
            Dim key As Integer = DateKey(FromBcd(image, MemoryStart + address + 2, 3))
            If key >= startKey And address < first Then first = address
            If key <= endKey Then past = address + 16
        Next
        If past < first Then past = first
    End Sub

    Private Function DateKey(ByVal dayMonthYear As Integer()) As Integer
        Return dayMonthYear(2) * 10000 + dayMonthYear(1) * 100 + dayMonthYear(0)
    End Function

    Private Function FromBcd(ByVal data As Byte(), ByVal start As Integer, ByVal count As Integer) As Integer()
        Dim values(count - 1) As Integer
        For i As Integer = 0 To count - 1
            values(i) = (data(start + i) >> 4) * 10 + (data(start + i) And &HF)
        Next
        Return values
    End Function

    Private Function ToBcd(ByVal t As DateTime) As Byte()
        Return {t.Day, t.Month, t.Year Mod 100, t.Hour, t.Minute, t.Second}.Select(Function(v) CByte((v \ 10) * 16 + v Mod 10)).ToArray()
    End Function
End Module
