''' <summary>
''' Holds program-wide state and helpers that the forms share: mode and wizard flags, file names,
''' bit masks for list box settings, download choices, and the bridge handle state. The bridge
''' handle is tracked through a private flag. SaveOpenHandleStatus must follow a successful open so
''' that CloseAndSaveHandleStatus later passes the handle to HidUart_Close. The input checks show a
''' message box on failure and return False, so callers only need to test the result.
''' </summary>
Module Module1
    Public CalledFromSiteSelect As Boolean = False
    Public EditFlag As Boolean = False
    ''' <summary>
    ''' AvTime4 reads this on Load to choose its button set, and its wizard Cancel resets it.
    ''' </summary>
    Public WizardFlag As Boolean = False

    Public SaveBinfilename As String
    Public SaveXlsfilename As String

    ' Working modes, as SelectedMode holds them
    Public Const Counter As Byte = &HFF
    ''' <summary>
    ''' SelectedMode holds &amp;HFF for counter mode and &amp;H00 for velocity mode.
    ''' </summary>
    Public Const Velocity As Byte = &H0

    ' List box constants

    Public Const BitMultipleCM As Byte = &H80
    ''' <summary>
    ''' Read in order, the values run from &amp;H80 down to &amp;H1 and then start again, so each
    ''' group of eight masks the bits of one byte. The same value therefore recurs in different
    ''' groups, e.g. BitNoOfcm1 and BitNoOfcm3 are both &amp;H1, and a mask only has meaning
    ''' together with the byte it is applied to.
    ''' </summary>
    Public Const BitCmMODE As Byte = &H40
    Public Const BitDate As Byte = &H20
    Public Const BitTime As Byte = &H10
    Public Const BitSiteRef As Byte = &H8
    Public Const BitRes1 As Byte = &H4
    Public Const BitRes2 As Byte = &H2
    Public Const BitNoOfcm1 As Byte = &H1
    Public Const BitEq1cm1 As Byte = &H80
    Public Const BitEq2cm1 As Byte = &H40
    Public Const BitEq3cm1 As Byte = &H20
    Public Const BitNoOfcm2 As Byte = &H10
    Public Const BitEq1cm2 As Byte = &H8
    Public Const BitEq2cm2 As Byte = &H4
    Public Const BitEq3cm2 As Byte = &H2
    Public Const BitNoOfcm3 As Byte = &H1
    Public Const BitEq1cm3 As Byte = &H80
    Public Const BitEq2cm3 As Byte = &H40
    Public Const BitEq3cm3 As Byte = &H20
    Public Const BitNoOfcm4 As Byte = &H10
    Public Const BitEq1cm4 As Byte = &H8
    Public Const BitEq2cm4 As Byte = &H4
    Public Const BitEq3cm4 As Byte = &H2
    Public Const BitNoOfcm5 As Byte = &H1
    Public Const BitEq1cm5 As Byte = &H80
    Public Const BitEq2cm5 As Byte = &H40
    Public Const BitEq3cm5 As Byte = &H20
    Public Const BitBLintensity As Byte = &H10
    Public Const BitBLtime As Byte = &H8
    Public Const BitLCDcontrast As Byte = &H4
    Public Const BitKeytone As Byte = &H2
    Public Const BitCMtone As Byte = &H1
    Public Const BitTestmem As Byte = &H80
    Public Const BitClearmem As Byte = &H40
    Public Const BitViewDelRecords As Byte = &H20
    ''' <summary>
    ''' The three download choices are numbered 1 to 3.
    ''' </summary>
    Public Const DOWNLOAD_ALL As Byte = 1
    Public Const DOWNLOAD_LAST As Byte = 2
    Public Const DOWNLOAD_DATESELECTIVE As Byte = 3
    Public StartDate As String
    Public EndDate As String

    ' Bridge state shared by NORBERELParameters, MainMDI and WizardEnd16.
    Public HID_UART_STATUS As Integer
    Public HID_UART_HANDLE As IntPtr
    Public HID_UART_SERIAL As String
    Public HID_UART_DESCRIPTION As String
    Public HID_UART_RxQBytes As Integer
    ''' <summary>
    ''' Only SaveOpenHandleStatus and CloseAndSaveHandleStatus change this flag, so repeated close
    ''' calls after the first do not reach the library.
    ''' </summary>
    Private HandleOpen As Boolean = False

    ''' <summary>
    ''' Tells the user which communication error a bridge status code means.
    ''' </summary>
    Public Sub ParseReturnCodes(ByVal status As Integer)
        ' Known codes get a fixed message, and any other code is shown in hex, e.g. 255 gives
        ' "Communication Error, Status Code: &HFF".
        Select Case status
            Case &H1 : MsgBox("Communication Error: Device Not Found")
            Case &H2 : MsgBox("Communication Error: Invalid Device Handle")
            Case &H12 : MsgBox("Communication Error: Read Timed Out")
            Case &H13 : MsgBox("Communication Error: Write Timed Out")
            Case Else : MsgBox("Communication Error, Status Code: &H" & Hex(status))
        End Select
    End Sub

    Public Sub SaveOpenHandleStatus()
        HandleOpen = True
    End Sub

    ''' <summary>
    ''' Closes the bridge handle through the library if it is open, and records that it is closed.
    ''' </summary>
    Public Sub CloseAndSaveHandleStatus()
        If HandleOpen Then HidUart_Close(HID_UART_HANDLE)
        ' The flag is reset whether or not a close was made.
        HandleOpen = False
    End Sub
    ''' <summary>
    ''' Returns True at the first character whose code is below 32 or above 127, e.g. "AB" &amp;
    ''' Chr(9) stops at position 3. An empty string never enters the loop and returns False.
    ''' </summary>
    Public Function checknonprintable(ByVal text As String) As Boolean
        Dim lCount As Integer
        For lCount = 1 To Len(text)
            If Asc(Mid(text, lCount, 1)) > 127 Or Asc(Mid(text, lCount, 1)) < 32 Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Both bounds are inclusive. With minimum 0 and maximum 10, "10.5" fails and the message shows
    ''' both bounds to four decimals.
    ''' </summary>
    Public Function CheckInputNumeric(ByVal value As String, ByVal minimum As Double, _
    ByVal maximum As Double, ByVal caller As String) As Boolean
        If IsNumeric(value) = False Then
            MsgBox("Only Numeric Values Can be Entred in " + caller)
            CheckInputNumeric = False
        ElseIf CDbl(value) < minimum Or CDbl(value) > maximum Then
            MsgBox("Only Value between  " + _
            FormatNumber(minimum, 4) + "  And  " + FormatNumber(maximum, 4) + _
            "  for  " & caller)
            CheckInputNumeric = False
        Else
            CheckInputNumeric = True
        End If
    End Function

    Public Function CheckInputNumericConstant(ByVal value As String, ByVal minimum As Double, _
    ByVal maximum As Double, ByVal caller As String) As Boolean

        If IsNumeric(value) = False Then
            MsgBox("Only Numeric Values Can be Entred in " + caller)
            CheckInputNumericConstant = False
        ElseIf Math.Abs(CDbl(value)) < minimum Or Math.Abs(CDbl(value)) > maximum Then
            MsgBox("Only Value between  +/- " + _
            FormatNumber(minimum, 4) + "  And  " + FormatNumber(maximum, 4) + _
            "  for  " & caller)
            CheckInputNumericConstant = False
        Else
            CheckInputNumericConstant = True
        End If
    End Function

End Module
