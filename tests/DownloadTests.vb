Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel

Public Class DownloadTests

    ''' <summary>
    ''' The saved file is read back with NPOI's HSSF reader, so the checks see the cells exactly as
    ''' the written file holds them.
    ''' </summary>
    Private Shared Function ReadBook(ByVal file As String) As HSSFWorkbook
        Using stream As New FileStream(file, FileMode.Open, FileAccess.Read)
            Return New HSSFWorkbook(stream)
        End Using
    End Function

    ''' <summary>
    ''' A new file name, for the save dialog to be accepted with.
    ''' </summary>
    Private Shared Function NewXls() As String
        ' Setting Harness.SaveAs makes CloseDialogs type this name into the next save dialog and
        ' press Save, instead of cancelling it.
        SaveAs = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".xls")
        Return SaveAs
    End Function

    Private Shared Sub AssertClosed(ByVal file As String)
        ' FileShare.None makes the open fail while any other handle still holds the file, so the
        ' check passes only once the program has closed it.
        Using stream As New FileStream(file, FileMode.Open, FileAccess.Read, FileShare.None)
        End Using
    End Sub

    <Fact>
    Public Sub AllDataWritesOneSheetPerMeterAndModeAndSavesThePointer()
        RunUi(Sub()
                  Dim image As String = Connected(NewBlock(), Rec("V"c, 14, 10, 1, 125), Rec("V"c, 14, 11, 1, -40),
                                                  Rec("C"c, 15, 9, 2, 100, 48, 1, 255), Rec("C"c, 15, 10, 2, 250, 60, 1, 0))
                  Dim xls As String = NewXls()
                  Forms.MainMDI.AllDataToolStripMenuItem.PerformClick()
                  ExpectMessage("Data Download Complete!")

                  Dim book As HSSFWorkbook = ReadBook(xls)
                  ' The two V records with meter 1 and the two C records with meter 2 become
                  ' exactly two sheets, in this order.
                  Assert.Equal({"CM1Velocity", "CM2Counter"}, Enumerable.Range(0, book.NumberOfSheets).Select(Function(i) book.GetSheetName(i)))
                  Dim velocity As ISheet = book.GetSheet("CM1Velocity")
                  Assert.Equal("Date & Time", velocity.GetRow(0).GetCell(0).StringCellValue)
                  Assert.Equal("mtrs/sec", velocity.GetRow(1).GetCell(2).StringCellValue)
                  ' Rows 0 and 1 hold the headers, so two records end at row 3.
                  Assert.Equal(3, velocity.LastRowNum)
                  Assert.Equal("14/12/26 - 10:00:00", velocity.GetRow(2).GetCell(0).StringCellValue)
                  Assert.Equal(1.0, velocity.GetRow(2).GetCell(1).NumericCellValue)
                  ' Row 2 is the first record: the logged value 125 reads back as 1.25, and on the
                  ' next row -40 reads back as -0.4.
                  Assert.Equal(1.25, velocity.GetRow(2).GetCell(2).NumericCellValue, 5)
                  Assert.Equal(12.3, velocity.GetRow(2).GetCell(3).NumericCellValue, 5)
                  Assert.Equal("SITE 1", velocity.GetRow(2).GetCell(4).StringCellValue)
                  Assert.Equal(-0.4, velocity.GetRow(3).GetCell(2).NumericCellValue, 5)
                  Dim counter As ISheet = book.GetSheet("CM2Counter")
                  ' A mode byte of 255 shows as Set-Rev. and mode 0 (row 3) as Set-Time, while
                  ' seconds 48 and site 1 become 48 and SITE 2.
                  Assert.Equal("Set-Rev.", counter.GetRow(2).GetCell(2).StringCellValue)
                  Assert.Equal(100.0, counter.GetRow(2).GetCell(3).NumericCellValue)
                  Assert.Equal(48.0, counter.GetRow(2).GetCell(4).NumericCellValue)
                  Assert.Equal("SITE 2", counter.GetRow(2).GetCell(6).StringCellValue)
                  Assert.Equal("Set-Time", counter.GetRow(3).GetCell(2).StringCellValue)

                  Dim saved As Byte() = File.ReadAllBytes(image)
                  Assert.Equal(saved.Skip(29).Take(3), saved.Skip(26).Take(3))
              End Sub)
    End Sub

    <Fact>
    Public Sub SinceLastFetchesEveryPacketTheRangeTouches()
        RunUi(Sub()
                  ' Last download at 496, current at 528: the range crosses the boundary at 512.
                  Dim memory(495) As Byte
                  ' The memory array holds 496 zero bytes, so the two records sit at 496 and 512,
                  ' and both can appear only if the 256-byte packets at 256 and at 512 are both
                  ' fetched.
                  Attach(NewBlock(), 496, memory, Rec("V"c, 14, 10, 1, 100), Rec("V"c, 15, 10, 1, 200))
                  ' Connected always attaches with a last-download pointer of 0, so this test
                  ' connects by hand after its own Attach.
                  Forms.MainMDI.Show()
                  Assert.True(Forms.MainMDI.norberel.Connect())
                  Assert.True(Forms.MainMDI.norberel.GetParameters())
                  Dim xls As String = NewXls()
                  Forms.MainMDI.SinceLastToolStripMenuItem.PerformClick()
                  ExpectMessage("Data Download Complete!")

                  Dim velocity As ISheet = ReadBook(xls).GetSheet("CM1Velocity")
                  Assert.Equal(3, velocity.LastRowNum)
                  Assert.Equal(1.0, velocity.GetRow(2).GetCell(2).NumericCellValue, 5)
                  Assert.Equal(2.0, velocity.GetRow(3).GetCell(2).NumericCellValue, 5)
              End Sub)
    End Sub

    <Fact>
    Public Sub SinceLastWithNothingNewSaysSo()
        RunUi(Sub()
                  ' A last-download pointer of 16 with a single 16-byte record makes it equal to
                  ' the current pointer, so nothing is new.
                  Attach(NewBlock(), 16, Rec("V"c, 14, 10, 1, 100))
                  Forms.MainMDI.Show()
                  Assert.True(Forms.MainMDI.norberel.Connect())
                  Assert.True(Forms.MainMDI.norberel.GetParameters())
                  ' DateSelectDownload sets SaveBinfilename itself before it calls DownloadData,
                  ' so calling DownloadData directly needs it set here.
                  DORVETOR.Module1.SaveBinfilename = Path.GetTempFileName()
                  Assert.False(Forms.MainMDI.norberel.DownloadData(DORVETOR.Module1.DOWNLOAD_LAST))
                  AssertClosed(DORVETOR.Module1.SaveBinfilename)
              End Sub)
    End Sub

    <Fact>
    Public Sub CancelAtTheFileDialogDownloadsNothing()
        RunUi(Sub()
                  Dim image As String = Connected(NewBlock(), Rec("V"c, 14, 10, 1, 125))
                  Dim earlier As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".xls")
                  ' A name left over from an earlier download must not be used once the dialog is
                  ' cancelled.
                  DORVETOR.Module1.SaveXlsfilename = earlier
                  Forms.MainMDI.AllDataToolStripMenuItem.PerformClick()
                  Forms.MainMDI.SinceLastToolStripMenuItem.PerformClick()
                  ' SaveAs is Nothing here, so CloseDialogs closes both save dialogs and records
                  ' each dialog's title.
                  Assert.Equal({"Save As", "Save As"}, Messages)
                  Assert.False(File.Exists(earlier))
                  Assert.False(Forms.MainMDI.pbdownload.Visible)
                  ' Byte 28 is the low byte of the last-download pointer that Attach wrote as 0,
                  ' so an unchanged value shows the pointer was never moved.
                  Assert.Equal(0, File.ReadAllBytes(image)(28))
              End Sub)
    End Sub

    <Fact>
    Public Sub LoggerLostDuringADownloadIsAnError()
        RunUi(Sub()
                  Dim image As String = Connected(NewBlock(), Rec("V"c, 14, 10, 1, 125))
                  File.Delete(image)
                  DORVETOR.Module1.SaveBinfilename = Path.GetTempFileName()
                  Assert.False(Forms.MainMDI.norberel.DownloadData(DORVETOR.Module1.DOWNLOAD_ALL))
                  Assert.Contains("Error While Downloading Data!", Messages)
                  AssertClosed(DORVETOR.Module1.SaveBinfilename)
              End Sub)
    End Sub

    <Fact>
    Public Sub DateSelectiveDownloadsOnlyTheChosenDates()
        RunUi(Sub()
                  ' The chosen day's records sit on both sides of the packet boundary at 256.
                  Dim memory(223) As Byte
                  ' The 224 zero bytes put the records at 224 (13th), 240 and 256 (14th) and 272
                  ' (15th), so only the middle two should be written.
                  Connected(NewBlock(), memory, Rec("V"c, 13, 10, 1, 1), Rec("V"c, 14, 10, 1, 2), Rec("V"c, 14, 12, 1, 3), Rec("V"c, 15, 10, 1, 4))
                  Dim xls As String = NewXls()
                  Forms.MainMDI.TimeSelectiveToolStripMenuItem.PerformClick()
                  Forms.DateSelectDownload.dtpFrom.Value = New Date(2026, 12, 14)
                  Forms.DateSelectDownload.dtpTo.Value = New Date(2026, 12, 14)
                  Forms.DateSelectDownload.btnOK.PerformClick()
                  ExpectMessage("Data Download Complete!")

                  Dim velocity As ISheet = ReadBook(xls).GetSheet("CM1Velocity")
                  Assert.Equal(3, velocity.LastRowNum)
                  Assert.Equal("14/12/26 - 10:00:00", velocity.GetRow(2).GetCell(0).StringCellValue)
                  Assert.Equal("14/12/26 - 12:00:00", velocity.GetRow(3).GetCell(0).StringCellValue)
              End Sub)
    End Sub

    <Fact>
    Public Sub DateSelectiveWithNoDataInRangeSaysSo()
        RunUi(Sub()
                  Connected(NewBlock(), Rec("V"c, 13, 10, 1, 1))
                  ' NewXls is called only to set SaveAs, so that the save dialog is accepted.
                  NewXls()
                  Forms.MainMDI.TimeSelectiveToolStripMenuItem.PerformClick()
                  Forms.DateSelectDownload.dtpFrom.Value = New Date(2026, 12, 14)
                  Forms.DateSelectDownload.dtpTo.Value = New Date(2026, 12, 20)
                  Forms.DateSelectDownload.btnOK.PerformClick()
                  ExpectMessage("No Data Logged Between The Selected Dates")
              End Sub)
    End Sub
End Class
