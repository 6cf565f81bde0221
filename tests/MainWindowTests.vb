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
                  block(7) = 45
                  Attach(block, 0)
                  Forms.MainMDI.Show()
                  Forms.MainMDI.ConnectToolStripMenuItem.PerformClick()
                  Assert.Equal("Virtualware-2020 [NORBEREL-K20] Connected to Device: K20-0001", Forms.MainMDI.Text)
                  Assert.True(Forms.MainMDI.OperationsToolStripMenuItem.Enabled)
                  Assert.Equal(45, CInt(Forms.MainMDI.norberel.AveragingTime))
                  Assert.Equal(2, CInt(Forms.MainMDI.norberel.NoOfCM))
                  Assert.Equal("SITE 3          ", Forms.MainMDI.norberel.SiteName3)
              End Sub)
    End Sub

    <Fact>
    Public Sub ConnectWithoutLoggerSaysNoDeviceConnected()
        RunUi(Sub()
                  Forms.MainMDI.Show()
                  Forms.MainMDI.ConnectToolStripMenuItem.PerformClick()
                  Assert.Contains("No Device Connected", Messages)
                  Assert.False(Forms.MainMDI.OperationsToolStripMenuItem.Enabled)
              End Sub)
    End Sub
End Class
