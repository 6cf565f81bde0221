''' <summary>
''' Operations > Setup Wizard, Next through every screen to WizardEnd16, whose Next uploads the
''' parameter block to the logger.
''' </summary>
Public Class WizardTests

    ''' <summary>
    ''' Reads a 16-bit value stored high byte first, so bytes 1 and 44 give 1 × 256 + 44 = 300.
    ''' </summary>
    Private Shared Function Word(ByVal image As Byte(), ByVal at As Integer) As Integer
        Return image(at) * 256 + image(at + 1)
    End Function

    ''' <summary>
    ''' Both wizard runs end with these steps: site index 3, the last meter offered, contrast 6,
    ''' then WizardEnd16's Next uploads. WizardFlag must be cleared once the wizard finishes.
    ''' </summary>
    Private Shared Sub FinishFromSite()
        Forms.SiteSelect2.cmbSites.SelectedIndex = 3
        Press(Forms.SiteSelect2.btnWizNext)
        Forms.CMSelect15.cmbNoOfCM.SelectedIndex = Forms.CMSelect15.cmbNoOfCM.Items.Count - 1
        Press(Forms.CMSelect15.btnWiznext)
        Forms.DisplayKeyboard13.tbLcdContrast.Value = 6
        Press(Forms.DisplayKeyboard13.btnWiznext)
        Press(Forms.WizardEnd16.btnWiznext)
        ExpectMessage("Configuration Settings Sucessfully Transfered To The Device")
        Assert.False(DORVETOR.Module1.WizardFlag)
    End Sub

    <Fact>
    Public Sub VelocityModeWithTwoMetersUploadsWhatWasEntered()
        RunUi(Sub()
                  Dim image As String = Connected(NewBlock())
                  Forms.MainMDI.SetupWizardToolStripMenuItem.PerformClick()
                  Press(Forms.Wizard14.btnWiznext)
                  ' When ModeSelect1 is reached from the wizard, it shows its wizard Next button.
                  Assert.True(Forms.ModeSelect1.btnWiznext.Visible)
                  Forms.ModeSelect1.opVelocity.Checked = True
                  Press(Forms.ModeSelect1.btnWiznext)
                  Forms.NoOfCM5.cmbNoOfCM.SelectedIndex = 1
                  Press(Forms.NoOfCM5.btnWiznext)
                  Forms.CMCalibration8.txtEq1multiplier.Text = "0.25"
                  Press(Forms.CMCalibration8.btnWiznext)
                  Forms.CMCalibration9.txtEq1multiplier.Text = "0.75"
                  Press(Forms.CMCalibration9.btnWiznext)
                  Forms.AvTime4.txtAveragingTime.Text = "60"
                  Press(Forms.AvTime4.btnWiznext)
                  FinishFromSite()

                  Dim saved As Byte() = File.ReadAllBytes(image)
                  ' These values trace back to the inputs: velocity mode 0 at offset 9, two meters
                  ' at 10, site 3 at 8, selected meter 2 (the last of two) at 5, and contrast 6 at
                  ' 18.
                  Assert.Equal({0, 2, 3, 2, 6}, {saved(9), saved(10), saved(8), saved(5), saved(18)}.Select(Function(b) CInt(b)))
                  Assert.Equal(60, Word(saved, 6))
                  ' Multipliers 0.25 and 0.75 scaled by 10000 are stored for meter 1 at offset 32
                  ' and meter 2 at 48.
                  Assert.Equal(2500, Word(saved, 32))
                  Assert.Equal(7500, Word(saved, 48))
              End Sub)
    End Sub

    <Fact>
    Public Sub CounterModeUploadsTheCountingSetting()
        RunUi(Sub()
                  Dim image As String = Connected(NewBlock())
                  Forms.MainMDI.SetupWizardToolStripMenuItem.PerformClick()
                  Press(Forms.Wizard14.btnWiznext)
                  Forms.ModeSelect1.opCounter.Checked = True
                  Press(Forms.ModeSelect1.btnWiznext)
                  Forms.NoOfCM5.cmbNoOfCM.SelectedIndex = 0
                  Press(Forms.NoOfCM5.btnWiznext)
                  Forms.CounterTime6.cmbSelectCounterMode.SelectedIndex = 1
                  Forms.CounterTime6.txtCounterSetTime.Text = "0"
                  Press(Forms.CounterTime6.btnWiznext)
                  ' 0 is refused and the wizard stays on this screen, so a corrected value is
                  ' entered and Next is pressed again.
                  ExpectMessage("Only Numeric Value Between 1 and 999 Acceptable")
                  Forms.CounterTime6.txtCounterSetTime.Text = "500"
                  Press(Forms.CounterTime6.btnWiznext)
                  FinishFromSite()

                  Dim saved As Byte() = File.ReadAllBytes(image)
                  ' Counter mode &HFF is at 9, one meter at 10, the revolutions choice &HFF at 21
                  ' and the count 500 at offset 24.
                  Assert.Equal({&HFF, 1, &HFF}, {saved(9), saved(10), saved(21)}.Select(Function(b) CInt(b)))
                  Assert.Equal(500, Word(saved, 24))
                  Assert.Equal({&H3E, 0, 0, &H1F, &HE0}, saved.Take(5).Select(Function(b) CInt(b)))
              End Sub)
    End Sub
End Class
