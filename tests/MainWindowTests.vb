''' <summary>
''' Drives the main MDI window and its Operations menu by clicking menu items in code, then checks
''' the caption, whether Operations is enabled, the values read into MainMDI.norberel and the bytes
''' written back to the block image. Each test builds a block with NewBlock and changes single bytes
''' where a value must be traced. It then hands the block over with Attach or Connected before
''' clicking Connect or another command. Operations starts disabled and is enabled only by a
''' successful Connect, while Disconnect disables it again. The Help test runs its UI step in RunUi
''' but polls for its result outside it.
''' </summary>
Public Class MainWindowTests

    <Fact>
    Public Sub StartOpensMainWindowWithOperationsDisabled()
        RunUi(Sub()
                  Forms.MainMDI.Show()
                  Assert.Equal("Virtualware-2020 [NORBEREL-K20]", Forms.MainMDI.Text)
                  Assert.False(Forms.MainMDI.OperationsToolStripMenuItem.Enabled)
              End Sub)
    End Sub

    <Fact>
    Public Sub ConnectReadsParametersAndEnablesOperations()
        RunUi(Sub()
                  Dim block As Byte() = NewBlock()
                  ' Offset 7 is the low byte of the averaging time, where NewBlock's 30 sits, so
                  ' writing 45 here makes AveragingTime read back as 45.
                  block(7) = 45
                  Attach(block, 0)
                  Forms.MainMDI.Show()
                  Forms.MainMDI.ConnectToolStripMenuItem.PerformClick()
                  Assert.Equal("Virtualware-2020 [NORBEREL-K20] Connected to Device: K20-0001", Forms.MainMDI.Text)
                  Assert.True(Forms.MainMDI.OperationsToolStripMenuItem.Enabled)
                  Assert.Equal(45, CInt(Forms.MainMDI.norberel.AveragingTime))
                  ' NoOfCM and SiteName3 come unchanged from NewBlock, and site names are read as
                  ' 16 characters padded with spaces.
                  Assert.Equal(2, CInt(Forms.MainMDI.norberel.NoOfCM))
                  Assert.Equal("SITE 3          ", Forms.MainMDI.norberel.SiteName3)
              End Sub)
    End Sub

    <Fact>
    Public Sub ConnectWithoutLoggerSaysNoDeviceConnected()
        RunUi(Sub()
                  Forms.MainMDI.Show()
                  Forms.MainMDI.ConnectToolStripMenuItem.PerformClick()
                  ' With nothing attached, Connect reports the missing logger as a message and
                  ' leaves Operations disabled.
                  Assert.Contains("No Device Connected", Messages)
                  Assert.False(Forms.MainMDI.OperationsToolStripMenuItem.Enabled)
              End Sub)
    End Sub
End Class

Public Class OperationsTests

    <Fact>
    Public Sub UploadParametersWritesTheBlockWithItsMenuMask()
        RunUi(Sub()
                  Dim image As String = Connected(NewBlock())
                  With Forms.MainMDI.norberel
                      ' These values make the upload traceable: AveragingTime 300 must come out
                      ' high byte first as 1 and 44 (1 × 256 + 44 = 300).
                      .NoOfCM = 1
                      .SelectedMode = 0
                      .NoOfEquationsCM1 = 1
                      .AveragingTime = 300
                  End With
                  Forms.MainMDI.UploadParametersToolStripMenuItem.PerformClick()
                  ExpectMessage("Configuration Settings Sucessfully Transfered To The Device")
                  Dim saved As Byte() = File.ReadAllBytes(image)
                  ' The first five bytes are compared as written for these settings, and the
                  ' wizard's counter-mode upload expects a different first byte.
                  Assert.Equal({&H7F, &H80, 0, &H1F, &HE0}, saved.Take(5).Select(Function(b) CInt(b)))
                  Assert.Equal({1, 44}, {saved(6), saved(7)}.Select(Function(b) CInt(b)))
                  ' Offsets 112 to 239 must come back exactly as NewBlock made them, so the upload
                  ' leaves that range untouched.
                  Assert.Equal(NewBlock().Skip(112).Take(128), saved.Skip(112).Take(128))
              End Sub)
    End Sub

    <Fact>
    Public Sub DisconnectClosesTheHandleAndDisablesOperations()
        RunUi(Sub()
                  Connected(NewBlock())
                  ' This caption must be overwritten, so the caption check below cannot pass if
                  ' Disconnect leaves the title alone.
                  Forms.MainMDI.Text = "connected"
                  Forms.MainMDI.DisconnectToolStripMenuItem.PerformClick()
                  Assert.Equal("Virtualware-2020 [NORBEREL-K20]", Forms.MainMDI.Text)
                  Assert.False(Forms.MainMDI.OperationsToolStripMenuItem.Enabled)
                  ' A nonzero status from enabling the UART on the old handle shows that the
                  ' handle no longer works after Disconnect.
                  Assert.NotEqual(0, SLABHIDTOUART.HidUart_SetUartEnable(DORVETOR.Module1.HID_UART_HANDLE, 1))
              End Sub)
    End Sub

    <Fact>
    Public Sub SetDateAndTimeSetsTheLoggersClockToThePCs()
        RunUi(Sub()
                  Connected(NewBlock())
                  ' Put the logger's clock at 01/01/20 12:00:00 first.
                  Dim frame As Byte() = {Asc("$"), Asc("P"), Asc("D"), Asc("T"), 1, 1, &H20, &H12, 0, 0, 0, 0, 13}
                  ' The checksum covers bytes 1 to 9: 80 + 68 + 84 + 1 + 1 + 32 + 18 + 0 + 0 =
                  ' 284, stored high byte first as 1 and 28 in bytes 10 and 11.
                  Dim sum As Integer = frame.Skip(1).Take(9).Sum(Function(b) CInt(b))
                  frame(10) = CByte(sum >> 8) : frame(11) = CByte(sum And &HFF)
                  SLABHIDTOUART.HidUart_Write(DORVETOR.Module1.HID_UART_HANDLE, frame, frame.Length, 0)
                  ' Flushing both directions discards any reply to this write before the screen
                  ' queries the clock.
                  SLABHIDTOUART.HidUart_FlushBuffers(DORVETOR.Module1.HID_UART_HANDLE, 1, 1)

                  Forms.MainMDI.SetDateTimeToolStripMenuItem1.PerformClick()
                  ' The clock is read when the screen opens, and only the first minute digit is
                  ' checked so that a few seconds' drift still passes.
                  Assert.StartsWith("01/01/20 - 12:0", Forms.SetDateTime.lblDeviceTime.Text)
                  Forms.SetDateTime.btnSetTime.PerformClick()
                  ExpectMessage("Device Date & Time Updated Successfully")
                  ' Only date and hour are compared, so this check fails only if the clock crosses
                  ' an hour between the click and this line.
                  Assert.StartsWith(Format(Now, "dd/MM/yy - HH"), Forms.SetDateTime.lblDeviceTime.Text)
              End Sub)
    End Sub

    <Fact>
    Public Sub HelpOpensTheUsersManualWithTheDesktopViewer()
        ' A fresh temp directory holds a shell script named xdg-open that writes "$PWD/" followed
        ' by its first argument into the file 'opened'.
        Dim bin As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())).FullName
        Dim record As String = Path.Combine(bin, "opened")
        File.WriteAllText(Path.Combine(bin, "xdg-open"), "#!/bin/sh" & vbLf & "printf '%s' ""$PWD/$1"" > '" & record & "'" & vbLf)
        Process.Start("chmod", "+x """ & Path.Combine(bin, "xdg-open") & """").WaitForExit()
        Dim oldPath As String = Environment.GetEnvironmentVariable("PATH")
        ' With that directory first on PATH, the Help command finds this script before any
        ' installed opener, and the Finally block restores PATH.
        Environment.SetEnvironmentVariable("PATH", bin & ":" & oldPath)
        ' The script prefixes $PWD, so the recorded path points into the application's base
        ' folder, where the manual must exist.
        Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
        Try
            RunUi(Sub()
                      Forms.MainMDI.Show()
                      Forms.MainMDI.HelpToolStripMenuItem.PerformClick()
                  End Sub)
            ' The opener runs as its own process, so the record is polled every 50 ms for up to 10
            ' seconds; if it never appears, ReadAllText throws and the test fails.
            Dim until As Date = Now.AddSeconds(10)
            Do Until File.Exists(record) OrElse Now > until
                Threading.Thread.Sleep(50)
            Loop
            Dim opened As String = File.ReadAllText(record)
            Assert.EndsWith("/Users Manual.pdf", opened)
            Assert.True(File.Exists(opened))
        Finally
            Environment.SetEnvironmentVariable("PATH", oldPath)
        End Try
    End Sub
End Class
