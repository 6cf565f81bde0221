' Talks to a data logger over a USB HID-to-UART bridge and turns its memory into workbook sheets.
' Each command is framed with a '$', a 16-bit additive checksum and a carriage return, then sent
' through WriteCommandToUSB. Each reply must start with '*', end with a carriage return and carry
' a matching checksum before fields are read out of the shared UartInBuffer. GetParameters and
' PutParameters read and write the device's 256-byte settings block. DownloadData copies 256-byte
' memory packets into a binary file behind an 8-byte pointer header, and CreateExcel parses that
' file into 16-byte records, one sheet per meter and record kind. Connect must run first, and
' GetParameters must run before DownloadData and CreateExcel, because the memory pointers and site
' names they use come from it.
Imports System.Text
Imports System.IO
Imports System.Timers

Public Class NORBERELParameters

    Public MenuMaskFlags As ULong   '88 bits
    ''' <summary>
    ''' Fields from SelectedCM through FirmwareVersion are filled by GetParameters from fixed
    ''' offsets of its reply. PutParameters sends the same set of values, but reads them from
    ''' MainMDI.norberel.
    ''' </summary>
    Public SelectedCM As Byte, AveragingTime As UInt16, SelectedSite, SelectedMode, NoOfCM As Byte
    Public NoOfEquationsCM1, NoOfEquationsCM2, NoOfEquationsCM3, NoOfEquationsCM4, NoOfEquationsCM5 As Byte
    Public BacklightIntensity, BacklightONTime, LcdContrast, KeytoneFlag, CMToneFlag, CounterMode As Byte, CounterSetTime, CounterSetRev As UInt16
    ''' <summary>
    ''' Byte addresses in the device's record memory, read as 24-bit values. DownloadData turns them
    ''' into 256-byte packet numbers by shifting right by 8.
    ''' </summary>
    Public MemoryPointerLastDownload, MemoryPointerCurrent As UInt32

    Public Multiplier1ForCM1 As UInt16, Constant1ForCM1 As Int16, Multiplier2ForCM1 As UInt16, Constant2ForCM1 As Int16
    Public Multiplier3ForCM1 As UInt16, Constant3ForCM1 As Int16, Limit1CM1, Limit2CM1 As UInt16
    Public Multiplier1ForCM2 As UInt16, Constant1ForCM2 As Int16, Multiplier2ForCM2 As UInt16, Constant2ForCM2 As Int16
    Public Multiplier3ForCM2 As UInt16, Constant3ForCM2 As Int16, Limit1CM2, Limit2CM2 As UInt16
    Public Multiplier1ForCM3 As UInt16, Constant1ForCM3 As Int16, Multiplier2ForCM3 As UInt16, Constant2ForCM3 As Int16
    Public Multiplier3ForCM3 As UInt16, Constant3ForCM3 As Int16, Limit1CM3, Limit2CM3 As UInt16
    Public Multiplier1ForCM4 As UInt16, Constant1ForCM4 As Int16, Multiplier2ForCM4 As UInt16, Constant2ForCM4 As Int16
    Public Multiplier3ForCM4 As UInt16, Constant3ForCM4 As Int16, Limit1CM4, Limit2CM4 As UInt16
    Public Multiplier1ForCM5 As UInt16, Constant1ForCM5 As Int16, Multiplier2ForCM5 As UInt16, Constant2ForCM5 As Int16
    Public Multiplier3ForCM5 As UInt16, Constant3ForCM5 As Int16, Limit1CM5, Limit2CM5 As UInt16
    ''' <summary>
    ''' Eight 16-character names kept exactly as received, padding included. GetSite picks one of
    ''' them with the site byte of each record.
    ''' </summary>
    Public SiteName1, SiteName2, SiteName3, SiteName4, SiteName5, SiteName6, SiteName7, SiteName8 As String
    Public SiteName1Arr, SiteName2Arr, SiteName3Arr, SiteName4Arr As Char()
    ''' <summary>
    ''' Byte 259 of the GPR reply. PutParameters writes it back unchanged as the last byte of the
    ''' block.
    ''' </summary>
    Public FirmwareVersion As Byte
    ''' <summary>
    ''' Disabled before each read in WriteCommandToUSB; TimeoutHandler sets TimeoutFlag when it
    ''' elapses.
    ''' </summary>
    Private TimeoutTimer As New System.Timers.Timer
    Private TempStringData As String
    Private Property TimeoutFlag As Boolean
    ''' <summary>
    ''' Holds the most recent verified reply, one byte per character, as written by
    ''' SendStringToBufferAndVerifyChecksum. Each reader parses it right after its own command,
    ''' because the next command overwrites it. The largest reply expected here is 265 bytes.
    ''' </summary>
    Private UartInBuffer(512) As Byte
    Private UartOutBuffer(512) As Char
    ''' <summary>
    ''' Indexed by the meter number taken from byte 8 of a record, 0 through 5. ReadParseBinFile
    ''' sets these flags, and CreateExcel uses them to decide which sheets to create.
    ''' </summary>
    Private SheetFlagsVelocity(5) As Boolean
    Private SheetFlagsCounter(5) As Boolean
    Private DataStartPointer, DataEndPointer As UInt32
    ''' <summary>
    ''' Parsed records from the binary file, cleared and refilled by each ReadParseBinFile call.
    ''' </summary>
    Private DataRecords As New List(Of NorberelData)
    ''' <summary>
    ''' Next free row of each sheet kind, per meter. sheetRow holds the row that GetSheetName handed
    ''' out last.
    ''' </summary>
    Private nextVelocityRow(5), nextCounterRow(5), sheetRow As Integer

    ''' <summary>
    ''' Returns the sheet name for a record. As a side effect it puts that sheet's next free row in
    ''' sheetRow and advances it. type True means velocity.
    ''' </summary>
    Private Function GetSheetName(ByVal type As Boolean, ByVal no As Byte) As String
        If type = True Then
            GetSheetName = "CM" & no & "Velocity"
            sheetRow = nextVelocityRow(no)
            nextVelocityRow(no) += 1
            Exit Function
        End If
        GetSheetName = "CM" & no & "Counter"
        sheetRow = nextCounterRow(no)
        nextCounterRow(no) += 1
    End Function

    ''' <summary>
    ''' Parses the downloaded binary file and builds a workbook with a two-row header on each sheet.
    ''' It then appends each record, in file order, to the sheet named for its kind and meter. It
    ''' returns True after the loop even when no record was parsed and nothing was saved. Any
    ''' runtime error jumps to errhandler, shows a message and returns False.
    ''' </summary>
    Public Function CreateExcel(ByVal filename As String) As Boolean
        Dim book As New C1.C1Excel.C1XLBook
        Dim nVelocitySheet, nCounterSheet As Integer
        Dim sheet As C1.C1Excel.XLSheet
        On Error GoTo errhandler
        nVelocitySheet = 0
        nCounterSheet = 0
        ReadParseBinFile()
        ' A new workbook starts with a default sheet; removing it leaves only the meter sheets
        ' added below.
        If book.Sheets.Count >= 1 Then book.Sheets.RemoveAt(0) 'remove the first sheet
        ' Sheets are created only for meter numbers 1 to 5, and only for the record kinds that
        ' actually appeared in the parsed data.
        For i = 1 To 5
            If SheetFlagsVelocity(i) = True Then
                nVelocitySheet += 1
                book.Sheets.Add("CM" & i & "Velocity")
                sheet = book.Sheets("CM" & i & "Velocity")
                sheet(0, 0).Value = "Date & Time"
                sheet(0, 1).Value = "C.M. No."
                sheet(0, 2).Value = "Velocity"
                sheet(0, 3).Value = "Battery Voltage"
                sheet(0, 4).Value = "Site Name"
                sheet(1, 0).Value = "DD/MM/YY - HH:MM:SS"
                sheet(1, 1).Value = " "
                sheet(1, 2).Value = "mtrs/sec"
                sheet(1, 3).Value = "Volts"
                sheet(1, 4).Value = " "
            End If
            If SheetFlagsCounter(i) = True Then
                nCounterSheet += 1
                book.Sheets.Add("CM" & i & "Counter")
                sheet = book.Sheets("CM" & i & "Counter")
                sheet(0, 0).Value = "Date & Time"
                sheet(0, 1).Value = "C.M. No."
                sheet(0, 2).Value = "Mode"
                sheet(0, 3).Value = "Rev."
                sheet(0, 4).Value = "Time"
                sheet(0, 5).Value = "Battery Voltage"
                sheet(0, 6).Value = "Site Name"
                sheet(1, 0).Value = "DD/MM/YY - HH:MM:SS"
                sheet(1, 1).Value = " "
                sheet(1, 2).Value = " "
                sheet(1, 3).Value = " "
                sheet(1, 4).Value = "secs"
                sheet(1, 5).Value = "Volts"
                sheet(1, 6).Value = " "
            End If
        Next
        ' Data starts at row 2 because rows 0 and 1 hold the heading and units rows written above.
        ' The reset also covers index 0, which never gets a sheet.
        For x = 0 To 5
            nextVelocityRow(x) = 2
            nextCounterRow(x) = 2
        Next
        For i As Integer = 0 To DataRecords.Count - 1
            ' GetSheetName both returns the name and sets sheetRow, so it must be called exactly
            ' once per record, before the cells below are written.
            sheet = book.Sheets(GetSheetName(DataRecords(i).RecordType, DataRecords(i).RecordSelectedCM))
            If DataRecords(i).RecordType = True Then
                sheet(sheetRow, 0).Value = DataRecords(i).RecordTime
                sheet(sheetRow, 1).Value = DataRecords(i).RecordSelectedCM
                sheet(sheetRow, 2).Value = DataRecords(i).RecordVelRev
                sheet(sheetRow, 3).Value = DataRecords(i).RecordBatery
                sheet(sheetRow, 4).Value = Trim(DataRecords(i).RecordSite)
            Else
                sheet(sheetRow, 0).Value = DataRecords(i).RecordTime
                sheet(sheetRow, 1).Value = DataRecords(i).RecordSelectedCM
                ' RecordTimeRev is True when the record's last byte was 255.
                If DataRecords(i).RecordTimeRev = True Then
                    sheet(sheetRow, 2).Value = "Set-Rev."
                Else
                    sheet(sheetRow, 2).Value = "Set-Time"
                End If
                sheet(sheetRow, 3).Value = DataRecords(i).RecordVelRev
                sheet(sheetRow, 4).Value = DataRecords(i).RecordAVTime
                sheet(sheetRow, 5).Value = DataRecords(i).RecordBatery
                sheet(sheetRow, 6).Value = Trim(DataRecords(i).RecordSite)

            End If
        Next
        ' The workbook is written to SaveXlsfilename, and only when at least one record was
        ' parsed.
        If DataRecords.Count > 0 Then book.Save(SaveXlsfilename)
        Return True
errhandler:
        MsgBox("Error While Creating Excel!")
    End Function

    ''' <summary>
    ''' Fills bytes 0..4 of the parameter block with a menu mask, from bit 7 of byte 0 onward, using
    ''' values from MainMDI.norberel. Some bits are always set. Per-meter bits, one to three per meter
    ''' depending on its equation count, are set only in mode 0. Example: one meter, mode 0, one
    ''' equation gives 7F 80 00 1F E0.
    ''' </summary>
    Private Function CalcMenuMaskFlags(ByRef maskflags() As Byte) As Boolean
        ' Clears bytes 0..4 so the result depends only on the current settings, not on what the
        ' array held before.
        For i = 0 To 4
            maskflags(i) = 0
        Next
        maskflags(0) = maskflags(0) Or BitDate Or BitTime Or BitSiteRef Or BitRes1 Or BitRes2
        ' This bit is set for two or more meters, whatever the mode.
        If MainMDI.norberel.NoOfCM > 1 Then maskflags(0) = maskflags(0) Or BitMultipleCM       'set first bit 1 , second cm
        ' All per-meter bits sit inside this mode test. In any other mode, bytes 1 and 2 stay zero
        ' and byte 3 carries only the display bits added after the block.
        If MainMDI.norberel.SelectedMode = Velocity Then 'timeset 
            maskflags(0) = maskflags(0) Or BitCmMODE Or BitNoOfcm1
            maskflags(1) = maskflags(1) Or BitEq1cm1                             'cm1 time
            If MainMDI.norberel.NoOfEquationsCM1 > 1 Then maskflags(1) = maskflags(1) Or BitEq2cm1       'cm 1 time   h2 m1
            If MainMDI.norberel.NoOfEquationsCM1 > 2 Then maskflags(1) = maskflags(1) Or BitEq3cm1      'h3 m2
            ' The meter tests are cumulative: NoOfCM = 3 sets the groups for meters 1, 2 and 3.
            ' Each extra equation bit is added when the count exceeds 1 or 2, so a count above 3
            ' behaves as 3.
            If MainMDI.norberel.NoOfCM >= 2 Then
                maskflags(1) = maskflags(1) Or BitNoOfcm2 Or BitEq1cm2      'cm2 time h1 m2
                If MainMDI.norberel.NoOfEquationsCM2 > 1 Then maskflags(1) = maskflags(1) Or BitEq2cm2   'h2 m2
                If MainMDI.norberel.NoOfEquationsCM2 > 2 Then maskflags(1) = maskflags(1) Or BitEq3cm2   'h3 m3
            End If
            If MainMDI.norberel.NoOfCM >= 3 Then
                maskflags(1) = maskflags(1) Or BitNoOfcm3
                maskflags(2) = maskflags(2) Or BitEq1cm3                              'cm3 time h1 m3
                If MainMDI.norberel.NoOfEquationsCM3 > 1 Then maskflags(2) = maskflags(2) Or BitEq2cm3       'cm3 time h2 m3
                If MainMDI.norberel.NoOfEquationsCM3 > 2 Then maskflags(2) = maskflags(2) Or BitEq3cm3       'h3 m4
            End If
            If MainMDI.norberel.NoOfCM >= 4 Then
                maskflags(2) = maskflags(2) Or BitNoOfcm4 Or BitEq1cm4      'cm4  h1 m4
                If MainMDI.norberel.NoOfEquationsCM4 > 1 Then maskflags(2) = maskflags(2) Or BitEq2cm4       'h2 m4
                If MainMDI.norberel.NoOfEquationsCM4 > 2 Then maskflags(2) = maskflags(2) Or BitEq3cm4   'h3 m5
            End If
            ' This test needs an exact match. A count above 5 still gets the meter 4 bits, but
            ' none of these.
            If MainMDI.norberel.NoOfCM = 5 Then
                maskflags(2) = maskflags(2) Or BitNoOfcm5
                maskflags(3) = maskflags(3) Or BitEq1cm5                            'cm5 time  h1 m5
                If MainMDI.norberel.NoOfEquationsCM5 > 1 Then maskflags(3) = maskflags(3) Or BitEq2cm5      'cm5 time h2 m5
                If MainMDI.norberel.NoOfEquationsCM5 > 2 Then maskflags(3) = maskflags(3) Or BitEq3cm5      'h3 m6
            End If

        End If
        ' These display and memory bits are set in every mode and for any meter count.
        maskflags(3) = maskflags(3) Or BitBLintensity Or BitBLtime Or BitLCDcontrast Or BitKeytone Or BitCMtone
        maskflags(4) = maskflags(4) Or BitTestmem Or BitClearmem Or BitViewDelRecords
        Return True
    End Function

    ''' <summary>
    ''' Turns a string of decimal digits into packed BCD, one output character per digit pair, with
    ''' the tens digit in the high nibble. Example: "4712" gives pair 47, then (4 &lt;&lt; 4) + 7 =
    ''' 0x47, and pair 12, then 0x12. An odd trailing digit becomes a byte with a zero high nibble.
    ''' A pair that Val cannot read as a number gives 0.
    ''' </summary>
    Public Function CreatePackedBCD(ByVal digits As String) As String
        'create 2 digit packed bcd
        CreatePackedBCD = ""
        Dim tens, ones As Byte
        Dim bcddata As Byte
        For i = 1 To Len(digits) Step 2
            tens = Val(Mid(digits, i, 2))
            ones = tens Mod 10
            tens = tens \ 10
            bcddata = ((tens << 4) + ones)
            CreatePackedBCD = CreatePackedBCD & Chr(bcddata)
        Next
    End Function

    ''' <summary>
    ''' Reads six packed-BCD bytes, from loc through loc+5, and returns them as "DD/MM/YY -
    ''' HH:MM:SS". This is the same byte order SyncDateandTime packs. Each byte becomes two decimal
    ''' digits: 0x47 gives 4 * 10 + 7 = 47, written "47". The array must hold at least loc + 6
    ''' bytes.
    ''' </summary>
    Public Function DecodePackedBCD(ByRef dataarray() As Byte, ByVal loc As UInt16) As String
        Dim i As UInt16
        Dim tens, ones As Byte
        Dim data As Byte
        DecodePackedBCD = ""
        i = 0
        Do
            data = dataarray(loc + i)
            tens = (data >> 4) * 10
            ones = data And &HF
            data = tens + ones
            DecodePackedBCD = DecodePackedBCD & Format(data, "00")
            i += 1
        Loop Until i > 5
        ' The twelve digits are cut into fixed pairs and joined with separators. The device must
        ' therefore send day, month, year, hour, minute and second in that order.
        DecodePackedBCD = Mid(DecodePackedBCD, 1, 2) & "/" & Mid(DecodePackedBCD, 3, 2) & "/" & Mid(DecodePackedBCD, 5, 2) & " - " & Mid(DecodePackedBCD, 7, 2) & _
                          ":" & Mid(DecodePackedBCD, 9, 2) & ":" & Mid(DecodePackedBCD, 11, 2)
    End Function

    ''' <summary>
    ''' Asks for one 256-byte memory packet and leaves the verified reply in UartInBuffer, where
    ''' DownloadData copies the data from offset 6. It makes up to five tries while the checksum
    ''' check fails. A transport failure reported as "ERROR" ends at once with False, and a runtime
    ''' error shows a message and returns False.
    ''' </summary>
    Private Function DownloadPacket(ByVal packetno As UInt16) As Boolean
        'returns false if read error
        Dim cmdlen, datalen As UInt16
        Dim bytearr(8) As Byte
        Dim packetstr As String
        Dim downloadstring As String
        Dim datacopied As Boolean
        On Error GoTo errhandler
        For i As Integer = 0 To 4
            If datacopied = True Then Exit For
            ' The packet number goes high byte first: packet 300 is 0x012C, sent as Chr(1) and
            ' then Chr(44).
            bytearr = BitConverter.GetBytes(packetno)
            packetstr = CalculateChecksumandReturnString("DLP" & Chr(bytearr(1)) & Chr(bytearr(0)), cmdlen)
            ' 265 bytes are expected: six bytes ahead of the data, the 256 data bytes, two
            ' checksum bytes and the carriage return.
            downloadstring = WriteCommandToUSB(packetstr, 256 + 9)
            If downloadstring = "ERROR" Then Return False
            datacopied = SendStringToBufferAndVerifyChecksum(downloadstring, UartInBuffer)
            If datacopied = True Then
                Return True
            End If
        Next i
        Return False
errhandler:
        MsgBox("Error While Downloading Data")
    End Function

    ''' <summary>
    ''' Asks the device which memory span matches the StartDate to EndDate range and returns the two
    ''' 24-bit byte pointers through the ByRef arguments. A reply counts only when its checksum
    ''' verifies and it contains "DLD". After five failures it returns False, and the arguments keep
    ''' their earlier values.
    ''' </summary>
    Private Function GetDataRange(ByRef startPointer As UInt32, ByRef endPointer As UInt32) As Boolean
        Dim cmdlen As UInt16
        Dim datastr, dataread As String
        Dim datacopied As Boolean
        On Error GoTo errhandler
        For i As Integer = 0 To 4
            If datacopied = True Then Exit For
            datastr = CalculateChecksumandReturnString("DLD" & StartDate & EndDate, cmdlen)
            ' 13 bytes are expected: '*', the three command letters, two 3-byte pointers at
            ' offsets 4 and 7, the checksum pair and CR.
            dataread = WriteCommandToUSB(datastr, (5 + 8))
            datacopied = SendStringToBufferAndVerifyChecksum(dataread, UartInBuffer)
            If datacopied = True And dataread.Contains("DLD") Then
                startPointer = BytesToUinteger24bit(UartInBuffer, 4)
                endPointer = BytesToUinteger24bit(UartInBuffer, 7)
                Return True
            End If
        Next i
        Return False
errhandler:
        MsgBox("Error While Reading Data Range")
    End Function

    ''' <summary>
    ''' Sends "SPT" and succeeds on a verified "OK" reply within five tries. DownloadData calls it
    ''' after a full or incremental download, but not after a date-selective one.
    ''' </summary>
    Private Function SaveMemoryPointer() As Boolean
        Dim cmdlen As UInt16
        Dim datastr, dataread As String
        Dim datacopied As Boolean
        On Error GoTo errhandler
        For i As Integer = 0 To 4
            If datacopied = True Then Exit For
            datastr = CalculateChecksumandReturnString("SPT", cmdlen)
            ' Six bytes are expected: '*', "OK", two checksum bytes and CR.
            dataread = WriteCommandToUSB(datastr, 5 + 1)
            datacopied = SendStringToBufferAndVerifyChecksum(dataread, UartInBuffer)
            If datacopied = True And dataread.Contains("OK") Then
                Return True
            End If
        Next i
        Return False
errhandler:
        MsgBox("Error While Saving Memory Pointer!")
    End Function

    ''' <summary>
    ''' Reads the device clock and returns it as formatted by DecodePackedBCD, starting at reply
    ''' offset 4. After five unverified replies it returns "ERROR", the same word WriteCommandToUSB
    ''' uses for a transport failure, so callers must test for that text.
    ''' </summary>
    Public Function GetDateandTime() As String
        Dim cmdlen As UInt16
        Dim datastr, dataread, parsereaddata As String
        Dim datacopied As Boolean
        On Error GoTo errhandler
        For i As Integer = 0 To 4
            If datacopied = True Then Exit For
            datastr = CalculateChecksumandReturnString("GDT", cmdlen)
            ' 13 bytes are expected: '*' and "GDT", six BCD bytes, two checksum bytes and CR.
            dataread = WriteCommandToUSB(datastr, 3 + 7 + 3)
            datacopied = SendStringToBufferAndVerifyChecksum(dataread, UartInBuffer)
            If datacopied = True And dataread.Contains("GDT") Then
                parsereaddata = DecodePackedBCD(UartInBuffer, 4)
                Return parsereaddata
            End If
        Next i
        Return "ERROR"
errhandler:
        MsgBox("Error While Reading Date & Time")
    End Function

    ''' <summary>
    ''' Writes the PC clock to the device as six packed-BCD bytes after "PDT". It succeeds on a
    ''' verified "OK" reply within five tries.
    ''' </summary>
    Public Function SyncDateandTime() As Boolean
        Dim cmdlen As UInt16
        Dim datastr, dataread, parsereaddata As String
        Dim datacopied As Boolean
        On Error GoTo errhandler
        datacopied = False
        ' The time is taken once, before the loop, so every retry sends the same value. Its twelve
        ' digits are packed into six bytes that DecodePackedBCD reads back in the same order.
        parsereaddata = Format(Now, "ddMMyyHHmmss")
        For i As Integer = 0 To 4
            If datacopied = True Then Exit For
            datastr = CalculateChecksumandReturnString("PDT" & CreatePackedBCD(parsereaddata), cmdlen)
            dataread = WriteCommandToUSB(datastr, 6)
            datacopied = SendStringToBufferAndVerifyChecksum(dataread, UartInBuffer)
            If datacopied = True And dataread.Contains("OK") Then
                Return True
            End If
        Next i
        Return False
errhandler:
        MsgBox("Error While Updating Date & Time")
    End Function

    ''' <summary>
    ''' Reads the device's settings block and unpacks it field by field from fixed offsets of
    ''' UartInBuffer, with up to three tries. Fields change only after a reply passes the checksum
    ''' and framing checks; the command name in the reply is not checked here. It returns whether a
    ''' reply was unpacked. A runtime error shows a message and returns False.
    ''' </summary>
    Public Function GetParameters() As Boolean
        Dim datastr, dataread As String
        Dim cmdlen As UInt16
        Dim datacopied As Boolean
        On Error GoTo errhandler
        datacopied = False
        For i As Integer = 0 To 2
            If datacopied = True Then Exit For
            datastr = CalculateChecksumandReturnString("GPR", cmdlen)
            ' 263 bytes are expected: four bytes before the 256-byte block, so block byte n sits
            ' at buffer index n + 4, followed by two checksum bytes and CR. The mask bytes, at
            ' indexes 4..8, are not unpacked.
            dataread = WriteCommandToUSB(datastr, 3 + 7 + 253)

            datacopied = SendStringToBufferAndVerifyChecksum(dataread, UartInBuffer)
            If datacopied = True Then
                SelectedCM = UartInBuffer(9)
                AveragingTime = BytesToUshort(UartInBuffer, 10)
                SelectedSite = UartInBuffer(12)
                SelectedMode = UartInBuffer(13)
                NoOfCM = UartInBuffer(14)
                NoOfEquationsCM1 = UartInBuffer(15)
                NoOfEquationsCM2 = UartInBuffer(16)
                NoOfEquationsCM3 = UartInBuffer(17)
                NoOfEquationsCM4 = UartInBuffer(18)
                NoOfEquationsCM5 = UartInBuffer(19)
                BacklightIntensity = UartInBuffer(20)
                BacklightONTime = UartInBuffer(21)
                LcdContrast = UartInBuffer(22)
                KeytoneFlag = UartInBuffer(23)
                CMToneFlag = UartInBuffer(24)
                CounterMode = UartInBuffer(25)
                CounterSetTime = BytesToUshort(UartInBuffer, 26)
                CounterSetRev = BytesToUshort(UartInBuffer, 28)
                ' Both pointers are three bytes, high first. DownloadData's packet counts depend
                ' on them.
                MemoryPointerLastDownload = BytesToUinteger24bit(UartInBuffer, 30)
                MemoryPointerCurrent = BytesToUinteger24bit(UartInBuffer, 33)
                Multiplier1ForCM1 = BytesToUshort(UartInBuffer, 36)
                ' Signed constants pass through BytesToshort, so a two's-complement pair such as
                ' FF FE reads as -2.
                Constant1ForCM1 = BytesToshort(UartInBuffer, 38)
                Multiplier2ForCM1 = BytesToUshort(UartInBuffer, 40)
                Constant2ForCM1 = BytesToshort(UartInBuffer, 42)
                Multiplier3ForCM1 = BytesToUshort(UartInBuffer, 44)
                Constant3ForCM1 = BytesToshort(UartInBuffer, 46)
                Limit1CM1 = BytesToUshort(UartInBuffer, 48)
                Limit2CM1 = BytesToUshort(UartInBuffer, 50)
                Multiplier1ForCM2 = BytesToUshort(UartInBuffer, 52)
                Constant1ForCM2 = BytesToshort(UartInBuffer, 54)
                Multiplier2ForCM2 = BytesToUshort(UartInBuffer, 56)
                Constant2ForCM2 = BytesToshort(UartInBuffer, 58)
                Multiplier3ForCM2 = BytesToUshort(UartInBuffer, 60)
                Constant3ForCM2 = BytesToshort(UartInBuffer, 62)
                Limit1CM2 = BytesToUshort(UartInBuffer, 64)
                Limit2CM2 = BytesToUshort(UartInBuffer, 66)
                Multiplier1ForCM3 = BytesToUshort(UartInBuffer, 68)
                Constant1ForCM3 = BytesToshort(UartInBuffer, 70)
                Multiplier2ForCM3 = BytesToUshort(UartInBuffer, 72)
                Constant2ForCM3 = BytesToshort(UartInBuffer, 74)
                Multiplier3ForCM3 = BytesToUshort(UartInBuffer, 76)
                Constant3ForCM3 = BytesToshort(UartInBuffer, 78)
                Limit1CM3 = BytesToUshort(UartInBuffer, 80)
                Limit2CM3 = BytesToUshort(UartInBuffer, 82)
                Multiplier1ForCM4 = BytesToUshort(UartInBuffer, 84)
                Constant1ForCM4 = BytesToshort(UartInBuffer, 86)
                Multiplier2ForCM4 = BytesToUshort(UartInBuffer, 88)
                Constant2ForCM4 = BytesToshort(UartInBuffer, 90)
                Multiplier3ForCM4 = BytesToUshort(UartInBuffer, 92)
                Constant3ForCM4 = BytesToshort(UartInBuffer, 94)
                Limit1CM4 = BytesToUshort(UartInBuffer, 96)
                Limit2CM4 = BytesToUshort(UartInBuffer, 98)
                Multiplier1ForCM5 = BytesToUshort(UartInBuffer, 100)
                Constant1ForCM5 = BytesToshort(UartInBuffer, 102)
                Multiplier2ForCM5 = BytesToUshort(UartInBuffer, 104)
                Constant2ForCM5 = BytesToshort(UartInBuffer, 106)
                Multiplier3ForCM5 = BytesToUshort(UartInBuffer, 108)
                Constant3ForCM5 = BytesToshort(UartInBuffer, 110)
                Limit1CM5 = BytesToUshort(UartInBuffer, 112)
                Limit2CM5 = BytesToUshort(UartInBuffer, 114)
                ' Eight names of 16 bytes each, at indexes 116 through 243.
                SiteName1 = ReadStringFromByteArray(UartInBuffer, 116, 16)
                SiteName2 = ReadStringFromByteArray(UartInBuffer, 132, 16)
                SiteName3 = ReadStringFromByteArray(UartInBuffer, 148, 16)
                SiteName4 = ReadStringFromByteArray(UartInBuffer, 164, 16)
                SiteName5 = ReadStringFromByteArray(UartInBuffer, 180, 16)
                SiteName6 = ReadStringFromByteArray(UartInBuffer, 196, 16)
                SiteName7 = ReadStringFromByteArray(UartInBuffer, 212, 16)
                SiteName8 = ReadStringFromByteArray(UartInBuffer, 228, 16)
                ' Index 259 is block byte 255, which PutParameters sends back unchanged.
                FirmwareVersion = UartInBuffer(259)
                datacopied = True
            End If
        Next i
        Return datacopied
errhandler:
        MsgBox("Error!!! , While Reading Parameters...")
    End Function

    ''' <summary>
    ''' Sends the 256-byte parameter block built from MainMDI.norberel. Its layout matches the GPR reply
    ''' from index 4 onward: mask at 0..4 here and 4..8 there, SelectedCM at 5 here and 9 there. A
    ''' field moved in one must move in the other. Multi-byte values go high byte first.
    ''' </summary>
    Public Function PutParameters() As Boolean
        Dim bytearr(8) As Byte
        Dim packetstr As String
        Dim cmdlen As UInt16
        Dim packetdata As String
        Dim tries As UInt16
        Dim sitechararray(32) As Char
        ' The array has indexes 0..256, but only 0..255 are sent. Any byte not assigned below
        ' stays zero.
        Dim partialdata(256) As Byte

        tries = 0
        ' Fills bytes 0..4; its result is always True, so it is not checked.
        CalcMenuMaskFlags(partialdata)
        partialdata(5) = MainMDI.norberel.SelectedCM
        ' On a little-endian host, BitConverter puts the low byte at index 0. Storing index 1 and
        ' then index 0 therefore sends the high byte first, as BytesToUshort expects on the way
        ' back.
        bytearr = BitConverter.GetBytes(MainMDI.norberel.AveragingTime)
        partialdata(6) = bytearr(1)
        partialdata(7) = bytearr(0)
        partialdata(8) = MainMDI.norberel.SelectedSite
        partialdata(9) = MainMDI.norberel.SelectedMode
        partialdata(10) = MainMDI.norberel.NoOfCM
        partialdata(11) = MainMDI.norberel.NoOfEquationsCM1
        partialdata(12) = MainMDI.norberel.NoOfEquationsCM2
        partialdata(13) = MainMDI.norberel.NoOfEquationsCM3
        partialdata(14) = MainMDI.norberel.NoOfEquationsCM4
        partialdata(15) = MainMDI.norberel.NoOfEquationsCM5
        partialdata(16) = MainMDI.norberel.BacklightIntensity
        partialdata(17) = MainMDI.norberel.BacklightONTime
        partialdata(18) = MainMDI.norberel.LcdContrast
        partialdata(19) = MainMDI.norberel.KeytoneFlag
        partialdata(20) = MainMDI.norberel.CMToneFlag
        partialdata(21) = MainMDI.norberel.CounterMode
        bytearr = BitConverter.GetBytes(MainMDI.norberel.CounterSetTime)
        partialdata(22) = bytearr(1)
        partialdata(23) = bytearr(0)
        bytearr = BitConverter.GetBytes(MainMDI.norberel.CounterSetRev)
        partialdata(24) = bytearr(1)
        partialdata(25) = bytearr(0)
        ' Pointers go out as three bytes, high first. The top byte of the UInt32 is dropped, so
        ' only values up to 0xFFFFFF round-trip.
        bytearr = BitConverter.GetBytes(MainMDI.norberel.MemoryPointerLastDownload)
        partialdata(26) = bytearr(2)
        partialdata(27) = bytearr(1)
        partialdata(28) = bytearr(0)
        bytearr = BitConverter.GetBytes(MainMDI.norberel.MemoryPointerCurrent)
        partialdata(29) = bytearr(2)
        partialdata(30) = bytearr(1)
        partialdata(31) = bytearr(0)
        bytearr = BitConverter.GetBytes(MainMDI.norberel.Multiplier1ForCM1)
        partialdata(32) = bytearr(1)
        partialdata(33) = bytearr(0)
        ' Signed values use their two's-complement bytes: -2 is sent as FF FE, and BytesToshort
        ' turns 0xFFFE (65534) back into -2.
        bytearr = BitConverter.GetBytes(MainMDI.norberel.Constant1ForCM1)
        partialdata(34) = bytearr(1)
        partialdata(35) = bytearr(0)
        bytearr = BitConverter.GetBytes(MainMDI.norberel.Multiplier2ForCM1)
        partialdata(36) = bytearr(1)
        partialdata(37) = bytearr(0)
        bytearr = BitConverter.GetBytes(MainMDI.norberel.Constant2ForCM1)
        partialdata(38) = bytearr(1)
        partialdata(39) = bytearr(0)
        bytearr = BitConverter.GetBytes(MainMDI.norberel.Multiplier3ForCM1)
        partialdata(40) = bytearr(1)
        partialdata(41) = bytearr(0)
        bytearr = BitConverter.GetBytes(MainMDI.norberel.Constant3ForCM1)
        partialdata(42) = bytearr(1)
        partialdata(43) = bytearr(0)
        bytearr = BitConverter.GetBytes(MainMDI.norberel.Limit1CM1)
        partialdata(44) = bytearr(1)
        partialdata(45) = bytearr(0)
        bytearr = BitConverter.GetBytes(MainMDI.norberel.Limit2CM1)
        partialdata(46) = bytearr(1)
        partialdata(47) = bytearr(0)

        bytearr = BitConverter.GetBytes(MainMDI.norberel.Multiplier1ForCM2)
        partialdata(48) = bytearr(1)
        partialdata(49) = bytearr(0)
        bytearr = BitConverter.GetBytes(MainMDI.norberel.Constant1ForCM2)
        partialdata(50) = bytearr(1)
        partialdata(51) = bytearr(0)
        bytearr = BitConverter.GetBytes(MainMDI.norberel.Multiplier2ForCM2)
        partialdata(52) = bytearr(1)
        partialdata(53) = bytearr(0)
        bytearr = BitConverter.GetBytes(MainMDI.norberel.Constant2ForCM2)
        partialdata(54) = bytearr(1)
        partialdata(55) = bytearr(0)
        bytearr = BitConverter.GetBytes(MainMDI.norberel.Multiplier3ForCM2)
        partialdata(56) = bytearr(1)
        partialdata(57) = bytearr(0)
        bytearr = BitConverter.GetBytes(MainMDI.norberel.Constant3ForCM2)
        partialdata(58) = bytearr(1)
        partialdata(59) = bytearr(0)
        bytearr = BitConverter.GetBytes(MainMDI.norberel.Limit1CM2)
        partialdata(60) = bytearr(1)
        partialdata(61) = bytearr(0)
        bytearr = BitConverter.GetBytes(MainMDI.norberel.Limit2CM2)
        partialdata(62) = bytearr(1)
        partialdata(63) = bytearr(0)

        bytearr = BitConverter.GetBytes(MainMDI.norberel.Multiplier1ForCM3)
        partialdata(64) = bytearr(1)
        partialdata(65) = bytearr(0)
        bytearr = BitConverter.GetBytes(MainMDI.norberel.Constant1ForCM3)
        partialdata(66) = bytearr(1)
        partialdata(67) = bytearr(0)
        bytearr = BitConverter.GetBytes(MainMDI.norberel.Multiplier2ForCM3)
        partialdata(68) = bytearr(1)
        partialdata(69) = bytearr(0)
        bytearr = BitConverter.GetBytes(MainMDI.norberel.Constant2ForCM3)
        partialdata(70) = bytearr(1)
        partialdata(71) = bytearr(0)
        bytearr = BitConverter.GetBytes(MainMDI.norberel.Multiplier3ForCM3)
        partialdata(72) = bytearr(1)
        partialdata(73) = bytearr(0)
        bytearr = BitConverter.GetBytes(MainMDI.norberel.Constant3ForCM3)
        partialdata(74) = bytearr(1)
        partialdata(75) = bytearr(0)
        bytearr = BitConverter.GetBytes(MainMDI.norberel.Limit1CM3)
        partialdata(76) = bytearr(1)
        partialdata(77) = bytearr(0)
        bytearr = BitConverter.GetBytes(MainMDI.norberel.Limit2CM3)
        partialdata(78) = bytearr(1)
        partialdata(79) = bytearr(0)

        bytearr = BitConverter.GetBytes(MainMDI.norberel.Multiplier1ForCM4)
        partialdata(80) = bytearr(1)
        partialdata(81) = bytearr(0)
        bytearr = BitConverter.GetBytes(MainMDI.norberel.Constant1ForCM4)
        partialdata(82) = bytearr(1)
        partialdata(83) = bytearr(0)
        bytearr = BitConverter.GetBytes(MainMDI.norberel.Multiplier2ForCM4)
        partialdata(84) = bytearr(1)
        partialdata(85) = bytearr(0)
        bytearr = BitConverter.GetBytes(MainMDI.norberel.Constant2ForCM4)
        partialdata(86) = bytearr(1)
        partialdata(87) = bytearr(0)
        bytearr = BitConverter.GetBytes(MainMDI.norberel.Multiplier3ForCM4)
        partialdata(88) = bytearr(1)
        partialdata(89) = bytearr(0)
        bytearr = BitConverter.GetBytes(MainMDI.norberel.Constant3ForCM4)
        partialdata(90) = bytearr(1)
        partialdata(91) = bytearr(0)
        bytearr = BitConverter.GetBytes(MainMDI.norberel.Limit1CM4)
        partialdata(92) = bytearr(1)
        partialdata(93) = bytearr(0)
        bytearr = BitConverter.GetBytes(MainMDI.norberel.Limit2CM4)
        partialdata(94) = bytearr(1)
        partialdata(95) = bytearr(0)
        bytearr = BitConverter.GetBytes(MainMDI.norberel.Multiplier1ForCM5)
        partialdata(96) = bytearr(1)
        partialdata(97) = bytearr(0)
        bytearr = BitConverter.GetBytes(MainMDI.norberel.Constant1ForCM5)
        partialdata(98) = bytearr(1)
        partialdata(99) = bytearr(0)
        bytearr = BitConverter.GetBytes(MainMDI.norberel.Multiplier2ForCM5)
        partialdata(100) = bytearr(1)
        partialdata(101) = bytearr(0)
        bytearr = BitConverter.GetBytes(MainMDI.norberel.Constant2ForCM5)
        partialdata(102) = bytearr(1)
        partialdata(103) = bytearr(0)
        bytearr = BitConverter.GetBytes(MainMDI.norberel.Multiplier3ForCM5)
        partialdata(104) = bytearr(1)
        partialdata(105) = bytearr(0)
        bytearr = BitConverter.GetBytes(MainMDI.norberel.Constant3ForCM5)
        partialdata(106) = bytearr(1)
        partialdata(107) = bytearr(0)
        bytearr = BitConverter.GetBytes(MainMDI.norberel.Limit1CM5)
        partialdata(108) = bytearr(1)
        partialdata(109) = bytearr(0)
        bytearr = BitConverter.GetBytes(MainMDI.norberel.Limit2CM5)
        partialdata(110) = bytearr(1)
        partialdata(111) = bytearr(0)
        ' Each site name must have at least 16 characters, and exactly the first 16 are sent as
        ' their Asc codes. A shorter string makes the index go out of range, and this method has
        ' no error handler to catch that.
        sitechararray = MainMDI.norberel.SiteName1.ToCharArray
        For i As Integer = 0 To 15
            partialdata(i + 112) = Asc(sitechararray(i))
        Next
        sitechararray = MainMDI.norberel.SiteName2.ToCharArray
        For i As Integer = 0 To 15
            partialdata(i + 128) = Asc(sitechararray(i))
        Next
        sitechararray = MainMDI.norberel.SiteName3.ToCharArray
        For i As Integer = 0 To 15
            partialdata(i + 144) = Asc(sitechararray(i))
        Next
        sitechararray = MainMDI.norberel.SiteName4.ToCharArray
        For i As Integer = 0 To 15
            partialdata(i + 160) = Asc(sitechararray(i))
        Next
        sitechararray = MainMDI.norberel.SiteName5.ToCharArray
        For i As Integer = 0 To 15
            partialdata(i + 176) = Asc(sitechararray(i))
        Next
        sitechararray = MainMDI.norberel.SiteName6.ToCharArray
        For i As Integer = 0 To 15
            partialdata(i + 192) = Asc(sitechararray(i))
        Next
        sitechararray = MainMDI.norberel.SiteName7.ToCharArray
        For i As Integer = 0 To 15
            partialdata(i + 208) = Asc(sitechararray(i))
        Next
        sitechararray = MainMDI.norberel.SiteName8.ToCharArray
        For i As Integer = 0 To 15
            partialdata(i + 224) = Asc(sitechararray(i))
        Next
        ' Bytes 240..254 are sent as zeros.
        For i As Integer = 0 To 14
            partialdata(i + 240) = 0
        Next
        ' Taken from this instance, as last read by GetParameters, not from MainMDI.norberel.
        partialdata(255) = Me.FirmwareVersion   '256th byte is kept frimware version

        ' The 256 bytes become a 256-character string, one Chr per byte, so the block travels
        ' inside the same text framing as the other commands.
        packetdata = ""
        For i As Integer = 0 To 255
            packetdata = packetdata & Chr(partialdata(i))
        Next
        ' At most three tries are made. Each try first flushes both bridge buffers, so bytes left
        ' over from an earlier exchange are not read as this reply.
        Do
            packetstr = CalculateChecksumandReturnString("PPR" & packetdata, cmdlen)
            HID_UART_STATUS = HidUart_FlushBuffers(HID_UART_HANDLE, 1, 1)
            ' Six bytes are expected, the same "*OK" reply shape that SaveMemoryPointer gets.
            Dim reply As String = WriteCommandToUSB(packetstr, 6)
            ' An empty reply skips verification and counts as a failed try. An "ERROR" reply
            ' reaches the check and fails it, because its last character is not CR.
            If Len(reply) = 0 Then GoTo NextTry
            If SendStringToBufferAndVerifyChecksum(reply, UartInBuffer) And reply.Contains("OK") Then
                Return True
            End If
NextTry:
            tries += 1
        Loop Until tries > 2
        Return False
    End Function

    ''' <summary>
    ''' Writes an 8-byte header holding the start and end byte pointers, then the 256 data bytes of
    ''' each packet in order, to SaveBinfilename, where ReadParseBinFile reads them back. The file
    ''' is created, replacing earlier content, before the download type is checked. A packet that
    ''' still fails after DownloadPacket's retries jumps to errhandler, which closes the file, shows
    ''' a message and returns False.
    ''' </summary>
    Public Function DownloadData(ByVal downloadtype As Byte) As Boolean
        'download type =  1 = From Start
        '                2 = From last download memory location
        '                3 = From start to end of specified date

        'this function downloads data into a binary file meant for processing
        Dim startPointer, endPointer As UInt32
        Dim nop As UInt32 'number of packets
        Dim pn As UInt32    'packet number
        Dim firstPacket As UInt16
        On Error GoTo errhandler
        Dim bw As New BinaryWriter(File.Open(SaveBinfilename, FileMode.Create))
        If downloadtype = DOWNLOAD_ALL Then

            ' The count runs through the packet that holds the current pointer. A pointer of 600
            ' gives 600 >> 8 = 2, so packets 0, 1 and 2 (bytes 0..767) are read. A pointer of zero
            ' means there is no data, and the method returns False.
            If MemoryPointerCurrent > 0 Then
                nop = (MemoryPointerCurrent >> 8) + 1
            Else
                nop = 0
                bw.Close()
                Return False
            End If
            MainMDI.pbdownload.Minimum = 0
            MainMDI.pbdownload.Maximum = nop
            MainMDI.pbdownload.Value = 0
            ' Writes Integer 0 as four bytes, the start pointer of a full download, so the header
            ' stays two 4-byte values.
            bw.Write(0)
            bw.Write(MemoryPointerCurrent)
            For pn = 0 To nop - 1
                If DownloadPacket(pn) = True Then
                    MainMDI.pbdownload.Value += 1
                    ' Lets the window repaint the progress bar while this loop holds the UI
                    ' thread.
                    Application.DoEvents()
                    ' Offset 6 skips the reply header. Writing exactly 256 bytes per packet keeps
                    ' file offsets in step with memory offsets from the first packet on.
                    bw.Write(UartInBuffer, 6, 256)
                Else
                    GoTo errhandler
                End If
            Next pn
            bw.Close()
            If SaveMemoryPointer() Then Return True
        End If
        If downloadtype = DOWNLOAD_LAST Then
            'start is last download pointer , end is present pointer
            'calculate number of packets
            If (MemoryPointerCurrent - MemoryPointerLastDownload) > 0 Then
                ' The count runs from the packet holding the last-download pointer to the packet
                ' holding the current pointer. Last 300 and current 600 give 2 - 1 + 1 = 2
                ' packets, starting at packet 1. Equal pointers mean nothing new, and the method
                ' returns False.
                nop = (MemoryPointerCurrent >> 8) - (MemoryPointerLastDownload >> 8) + 1
            Else
                nop = 0
                bw.Close()
                Return False
            End If
            MainMDI.pbdownload.Minimum = 0
            MainMDI.pbdownload.Maximum = nop
            MainMDI.pbdownload.Value = 0
            bw.Write(MemoryPointerLastDownload)
            bw.Write(MemoryPointerCurrent)
            ' A 24-bit pointer shifted right by 8 always fits the 16-bit packet number.
            firstPacket = MemoryPointerLastDownload >> 8 'changed from bytes to packets
            For pn = 0 To nop - 1
                If DownloadPacket(firstPacket + pn) Then
                    MainMDI.pbdownload.Value += 1
                    Application.DoEvents()
                    bw.Write(UartInBuffer, 6, 256)
                Else
                    GoTo errhandler
                End If
            Next pn
            bw.Close()
            If SaveMemoryPointer() Then Return True
        End If
        If downloadtype = DOWNLOAD_DATESELECTIVE Then
            ' Here the pointers come from the device's answer for the date range, not from
            ' GetParameters.
            If Not GetDataRange(startPointer, endPointer) Then bw.Close() : Return False

            If (endPointer - startPointer) > 0 Then
                nop = (endPointer >> 8) - (startPointer >> 8) + 1
            Else
                nop = 0
                bw.Close()
                Return False
            End If
            MainMDI.pbdownload.Minimum = 0
            MainMDI.pbdownload.Maximum = nop
            MainMDI.pbdownload.Value = 0
            ' The header keeps the exact byte pointers, so ReadParseBinFile can skip into the
            ' first packet up to the starting record.
            bw.Write(startPointer)
            bw.Write(endPointer)
            firstPacket = startPointer >> 8 'changed from bytes to packets
            For pn = 0 To nop - 1
                If DownloadPacket(firstPacket + pn) Then
                    MainMDI.pbdownload.Value += 1
                    Application.DoEvents()
                    bw.Write(UartInBuffer, 6, 256)
                Else
                    GoTo errhandler
                End If
            Next pn
            bw.Close()
        End If
        bw.Close()
        Return True
errhandler:
        If bw IsNot Nothing Then bw.Close()
        MsgBox("Error While Downloading Data!")
    End Function

    ''' <summary>
    ''' Uses the last enumerated bridge with the IDs below. If more than one is attached it warns
    ''' and still uses the last. The port is opened only when the product string contains "NORBEREL".
    ''' Settings: 19200 baud, 8 data bits, no parity, 1 stop bit, no flow control, and 2000 ms read
    ''' and write timeouts.
    ''' </summary>
    Public Function Connect() As Boolean
        Dim numDevices As UInt32
        Dim devstring As New StringBuilder(256)
        CloseAndSaveHandleStatus()
        HID_UART_STATUS = HidUart_GetNumDevices(numDevices, &H10C4, &H89AE)
        If (HID_UART_STATUS) <> 0 Then
            ParseReturnCodes(HID_UART_STATUS)
            Return False
        End If
        ' With several bridges attached it only warns and carries on. Every later call uses device
        ' index numDevices - 1.
        If numDevices > 1 Then
            MsgBox("More than 1 Devices ConnectedNumber of Devices Connected: " + numDevices.ToString)
        ElseIf (numDevices <= 0) Then
            MsgBox("No Device Connected")
            Return (False)
        End If
        ' The serial and product strings are stored in shared globals. The product string decides
        ' below whether the port is opened.
        HID_UART_STATUS = HidUart_GetString(numDevices - 1, &H10C4, &H89AE, devstring, HID_UART_GET_SERIAL_STR)
        If (HID_UART_STATUS) <> 0 Then
            ParseReturnCodes(HID_UART_STATUS)
            Return False
        End If
        HID_UART_SERIAL = devstring.ToString
        HID_UART_STATUS = HidUart_GetString(numDevices - 1, &H10C4, &H89AE, devstring, HID_UART_GET_PRODUCT_STR)
        If (HID_UART_STATUS) <> 0 Then
            ParseReturnCodes(HID_UART_STATUS)
            Return False
        Else
            HID_UART_DESCRIPTION = devstring.ToString
            If HID_UART_DESCRIPTION.Contains("NORBEREL") Then
                HID_UART_STATUS = HidUart_Open(HID_UART_HANDLE, numDevices - 1, &H10C4, &H89AE)
                If (HID_UART_STATUS) <> 0 Then
                    ParseReturnCodes(HID_UART_STATUS)
                    Return (False)
                End If
            End If
        End If
        SaveOpenHandleStatus()
        ' Each following step reports a nonzero status through ParseReturnCodes and ends with
        ' False. A True return therefore means the flush, UART settings, enable and timeouts all
        ' succeeded.
        HID_UART_STATUS = HidUart_FlushBuffers(HID_UART_HANDLE, 1, 1)
        If (HID_UART_STATUS) <> 0 Then
            ParseReturnCodes(HID_UART_STATUS)
            Return False
        End If
        HID_UART_STATUS = HidUart_SetUartConfig(HID_UART_HANDLE, 19200, HID_UART_DATA_BITS_8, HID_UART_NO_PARITY, 1, HID_UART_NO_FLOW_CONTROL)
        If (HID_UART_STATUS) <> 0 Then
            ParseReturnCodes(HID_UART_STATUS)
            Return False
        End If
        HID_UART_STATUS = HidUart_SetUartEnable(HID_UART_HANDLE, 1)

        If (HID_UART_STATUS) <> 0 Then
            ParseReturnCodes(HID_UART_STATUS)
            Return False
        End If
        HID_UART_STATUS = HidUart_SetTimeouts(HID_UART_HANDLE, 2000, 2000)
        If (HID_UART_STATUS) <> 0 Then
            ParseReturnCodes(HID_UART_STATUS)
            Return False
        End If
        Return (True)

    End Function

    ''' <summary>
    ''' Frames a command as '$', the command text, its 16-bit checksum high byte first, and CR. The
    ''' checksum sums the Asc codes of the command text only, not the '$'. Example: "GPR" gives 71 +
    ''' 80 + 82 = 233 = 0x00E9, so the frame ends with Chr(0), Chr(233), Chr(13). cmdlen receives
    ''' the frame length, which is the command length plus 4.
    ''' </summary>
    Private Function CalculateChecksumandReturnString(ByVal command As String, ByRef cmdlen As UInt16) As String
        Dim checksumbytearray As Byte()
        Dim pktsize As Integer
        Dim cmdarray As Char()
        'After calculating returns command length
        'Takes command string as input and returns checksum added string
        pktsize = Len(command)
        cmdarray = command.ToCharArray
        Dim commandchecksum As UInt16
        commandchecksum = 0
        For Each c As Char In cmdarray
            commandchecksum = commandchecksum + Asc(c)
        Next
        checksumbytearray = BitConverter.GetBytes(commandchecksum)
        cmdlen = pktsize + 4
        CalculateChecksumandReturnString = "$" & command & Chr(checksumbytearray(1)) & Chr(checksumbytearray(0)) & Chr(13)
    End Function

    Private Sub TimeoutHandler(sender As Object, e As ElapsedEventArgs)
        TimeoutFlag = True
    End Sub

    ''' <summary>
    ''' Sends a framed command and reads a reply of up to expectedbytes bytes, returned as a string
    ''' of one character per byte. A failed write returns "ERROR" at once. A failed read repeats the
    ''' whole write and read, up to three attempts in all, then shows a message and returns "ERROR".
    ''' The reply is returned unchecked; callers verify it with SendStringToBufferAndVerifyChecksum.
    ''' </summary>
    Private Function WriteCommandToUSB(ByVal cmd As String, expectedbytes As Integer) As String
        Dim bytesread As Integer
        Dim byteswritten As Integer
        Dim outdata(1024) As Byte
        Dim indata(1024) As Byte
        Dim commandsuccess As Boolean
        Dim tryi As Integer
        tryi = 0
        commandsuccess = False
        ' Each character becomes its Asc code. Checksums, packet numbers and packed BCD travel as
        ' characters, so this step turns them back into raw bytes.
        For i As Integer = 1 To Len(cmd)
            outdata(i - 1) = Asc(Mid(cmd, i, 1))
        Next
        Do
            HID_UART_STATUS = HidUart_Write(HID_UART_HANDLE, outdata, Len(cmd), byteswritten)
            If (HID_UART_STATUS) <> 0 Then
                ParseReturnCodes(HID_UART_STATUS)
                Return "ERROR"
            Else
                HID_UART_RxQBytes = 0
                TimeoutTimer.Enabled = False
                ' On a zero status, only the bytesread bytes actually received are turned into the
                ' returned string, even when that is fewer than expectedbytes.
                HID_UART_STATUS = HidUart_Read(HID_UART_HANDLE, indata, expectedbytes, bytesread)
                If (HID_UART_STATUS) <> 0 Then
                    ParseReturnCodes(HID_UART_STATUS)
                    tryi += 1
                Else
                    commandsuccess = True
                    'read data OK begin parse 
                    TempStringData = ""
                    For i As Integer = 0 To bytesread - 1
                        TempStringData = TempStringData & Chr(indata(i))
                    Next
                End If
            End If

        Loop Until tryi = 3 Or commandsuccess = True
        If commandsuccess = True Then
            Return TempStringData
        Else
            MsgBox("Error in Communication, Received Less/More Bytes Than Expected " & bytesread)
            Return "ERROR"
        End If
    End Function

    ''' <summary>
    ''' Copies the reply into InBuffer from index 0, one byte per character, then accepts it only if
    ''' it has at least three characters, ends with CR and starts with '*' (0x2A). The two bytes
    ''' before the CR, read high first, must also equal the sum of every byte from index 1 up to the
    ''' checksum. Example: "*OK" plus checksum and CR is six bytes, and the sum covers 'O' and 'K',
    ''' 79 + 75 = 154. The buffer is overwritten even when the check fails.
    ''' </summary>
    Private Function SendStringToBufferAndVerifyChecksum(ByRef datastring As String, ByRef InBuffer() As Byte) As Boolean

        Dim cmdarray As Char()
        Dim commandchecksum As UInt16
        Dim commandchecksumcalculted As UInt16
        Dim counter As Integer
        cmdarray = datastring.ToCharArray
        counter = 0
        For Each c As Char In cmdarray
            InBuffer(counter) = Asc(cmdarray(counter))
            counter += 1
        Next
        counter = counter - 1
        If counter < 2 Then Return (False)
        ' The "ERROR" text from WriteCommandToUSB fails here, because it does not end in CR.
        If (InBuffer(counter) <> 13) Then Return (False)
        commandchecksum = BytesToUshort(InBuffer, counter - 2)
        commandchecksumcalculted = 0
        ' counter now indexes the last payload byte, the one just before the checksum pair.
        counter = counter - 3
        For i As Integer = 1 To counter
            commandchecksumcalculted += InBuffer(i)
        Next
        If (commandchecksum <> commandchecksumcalculted) Then Return (False)
        If (InBuffer(0) <> &H2A) Then Return (False)
        Return True
    End Function

    ''' <summary>
    ''' Example: bytes 01 2C give 1 * 256 + 44 = 300.
    ''' </summary>
    Private Function BytesToUshort(ByRef bytearray As Byte(), ByVal startloc As UInt16) As UInt16
        'big-endian MSB first bytearray should contain the bytes
        Dim a1 As UInt16 = bytearray(startloc) * 256
        Dim a2 As UInt16 = bytearray(startloc + 1)
        Return a1 + a2
    End Function
    ''' <summary>
    ''' Reads the pair as BytesToUshort does, then maps 32768..65535 to negatives by subtracting
    ''' 65536. Example: 0xFFFE (65534) gives -(65536 - 65534) = -2, while 0x012C stays 300.
    ''' </summary>
    Private Function BytesToshort(ByRef bytearray As Byte(), ByVal startloc As UInt16) As Short
        'big-endian MSB first bytearray should contain the bytes
        Dim a1 As UInt16 = bytearray(startloc) * 256
        Dim a2 As UInt16 = bytearray(startloc + 1)
        Dim a3 As UInt16
        Dim a4 As Short
        a3 = a1 + a2
        If a3 >= 32768 Then
            a4 = (65536 - a3) * -1
        Else
            a4 = a3
        End If
        Return a4
    End Function

    ''' <summary>
    ''' Four bytes, high first: 00 01 00 00 gives 65536.
    ''' </summary>
    Private Function BytesToUinteger(ByRef bytearray As Byte(), ByVal startloc As UInt16) As UInt32
        'big-endian MSB first bytearray should contain the bytes
        Dim a1 As UInt32 = bytearray(startloc) * (2 ^ 24)
        Dim a2 As UInt32 = bytearray(startloc + 1) * (2 ^ 16)
        Dim a3 As UInt32 = bytearray(startloc + 2) * (2 ^ 8)
        Dim a4 As UInt32 = bytearray(startloc + 3)
        Return (a1 + a2 + a3 + a4)
    End Function

    ''' <summary>
    ''' Three bytes, high first: 01 02 03 gives 65536 + 512 + 3 = 66051. The pointers in the GPR and
    ''' DLD replies are read this way.
    ''' </summary>
    Private Function BytesToUinteger24bit(ByRef bytearray As Byte(), ByVal startloc As UInt16) As UInt32
        'big-endian MSB first bytearray should contain the bytes
        Dim a1 As UInt32 = bytearray(startloc + 0) * (2 ^ 16)
        Dim a2 As UInt32 = bytearray(startloc + 1) * (2 ^ 8)
        Dim a3 As UInt32 = bytearray(startloc + 2)
        Return (a1 + a2 + a3)
    End Function

    ''' <summary>
    ''' Five bytes, high first, into a 64-bit value, with the top byte weighted by 2^32.
    ''' </summary>
    Private Function BytesToUlong40bit(ByRef bytearray As Byte(), ByVal startloc As UInt16) As UInt64
        Dim a1 As UInt64 = bytearray(startloc) * (2 ^ 32)
        Dim a2 As UInt64 = bytearray(startloc + 1) * (2 ^ 24)
        Dim a3 As UInt64 = bytearray(startloc + 2) * (2 ^ 16)
        Dim a4 As UInt64 = bytearray(startloc + 3) * (2 ^ 8)
        Dim a5 As UInt64 = bytearray(startloc + 4)
        Return (a1 + a2 + a3 + a4 + a5)
    End Function

    ''' <summary>
    ''' Builds a string with one Chr per byte from startloc onward and no trimming, so padding bytes
    ''' stay in the result. CreateExcel trims site names when it writes them.
    ''' </summary>
    Private Function ReadStringFromByteArray(ByRef InBuffer As Byte(), ByVal startloc As Integer, ByVal length As Integer) As String
        If (length < 1) Then Return 1
        Dim i As Integer
        ReadStringFromByteArray = ""
        For i = 0 To length - 1
            ReadStringFromByteArray = ReadStringFromByteArray + Chr(InBuffer(startloc + i))
        Next
    End Function

    ''' <summary>
    ''' Reads the file that DownloadData wrote: two 4-byte pointers, then 256-byte packets holding
    ''' 16-byte records. Only records that start with '*' are kept; they fill DataRecords and the
    ''' sheet flags that CreateExcel uses. It returns False when the file is shorter than the header
    ''' plus one packet.
    ''' </summary>
    Private Function ReadParseBinFile() As Boolean
        'reads the bin file , parses the data , and loads it in to datarecord list
        'converts the data to proper metric units form
        'fill the memory data structures with the data
        Dim bytedata(16) As Byte
        Dim datarecordlengthinbytes, datarecordstartoffset As UInt32
        DataRecords.Clear()
        DataRecords.Capacity = 100
        Dim tempdata As NorberelData
        Using br As New BinaryReader(File.Open(SaveBinfilename, FileMode.Open))

            If br.BaseStream.Length < 256 + 8 Then Return False
            DataStartPointer = br.ReadUInt32
            ' This is the start pointer's offset inside its packet. The file's first packet begins
            ' at that packet's boundary, so a start pointer of 300 puts the first record 44 bytes
            ' into the data.
            datarecordstartoffset = DataStartPointer Mod 256
            DataEndPointer = br.ReadInt32
            datarecordlengthinbytes = DataEndPointer - DataStartPointer
            ' From position 8, just past the header, this skips ahead to the first record.
            br.BaseStream.Seek(datarecordstartoffset, SeekOrigin.Current)
            ' Reading stops at end of file, or at the file position matching the end pointer:
            ' offset plus span plus the 8 header bytes. With start 300 and end 600, reading begins
            ' at position 52 and continues while the position is below 352.
            Do While br.BaseStream.Position < br.BaseStream.Length And br.BaseStream.Position < datarecordstartoffset + datarecordlengthinbytes + 8
                tempdata = New NorberelData
                bytedata = br.ReadBytes(16)
                ' Blocks that do not start with '*' are skipped, while the position still advances
                ' by 16.
                If Chr(bytedata(0)) = "*" Then
                    ' A 'V' marks a velocity record; any other second byte is taken as a counter
                    ' record.
                    If Chr(bytedata(1)) = "V" Then
                        tempdata.RecordType = True 'Velocity
                    Else
                        tempdata.RecordType = False 'Counter
                    End If
                    ' Bytes 2..7 hold the timestamp in packed BCD, decoded to the same text format
                    ' GetDateandTime returns.
                    tempdata.RecordTime = DecodePackedBCD(bytedata, 2)
                    tempdata.RecordSelectedCM = bytedata(8)
                    If tempdata.RecordType = True Then
                        ' The meter byte indexes arrays sized 0..5.
                        SheetFlagsVelocity(tempdata.RecordSelectedCM) = True
                    Else
                        SheetFlagsCounter(tempdata.RecordSelectedCM) = True
                    End If

                    If tempdata.RecordType = True Then
                        ' Velocity is stored in hundredths, so a signed value of 300 (01 2C)
                        ' becomes 3. Counter records keep the raw revolution count.
                        tempdata.RecordVelRev = BytesToshort(bytedata, 9) / 100
                    Else
                        tempdata.RecordVelRev = BytesToshort(bytedata, 9)
                    End If
                    tempdata.RecordAVTime = BytesToUshort(bytedata, 11)
                    tempdata.RecordSite = GetSite(bytedata(13))
                    ' Battery voltage is stored in tenths, so 123 becomes 12.3.
                    tempdata.RecordBatery = bytedata(14) / 10.0F
                    ' A value of 255 selects the set-revolution mode that CreateExcel shows; any
                    ' other value means set-time.
                    If bytedata(15) = 255 Then
                        tempdata.RecordTimeRev = True
                    Else : tempdata.RecordTimeRev = False
                    End If
                    DataRecords.Add(tempdata)
                End If

            Loop
        End Using
        Return True
    End Function

    ''' <summary>
    ''' Maps a record's site byte, 0 through 7, to the names GetParameters read, so GetParameters
    ''' must have run for real names to appear. Any other value gives "UNKNOWN".
    ''' </summary>
    Private Function GetSite(ByVal data As Byte) As String
        Select Case data
            Case 0 : Return SiteName1
            Case 1 : Return SiteName2
            Case 2 : Return SiteName3
            Case 3 : Return SiteName4
            Case 4 : Return SiteName5
            Case 5 : Return SiteName6
            Case 6 : Return SiteName7
            Case 7 : Return SiteName8
        End Select
        Return "UNKNOWN"
    End Function

End Class
