Imports System.Reflection

''' <summary>
''' The setup screens under Operations > Setup Working Parameters, each opened from its menu item
''' after Connect; each changes MainMDI.norberel only.
''' </summary>
Public Class ScreenTests

    ''' <summary>
    ''' This is read fresh on every call, so each assertion sees whatever the last screen stored
    ''' into MainMDI.norberel.
    ''' </summary>
    Private Shared Function Norberel() As DORVETOR.NORBERELParameters
        Return Forms.MainMDI.norberel
    End Function

    <Fact>
    Public Sub WorkingModeStoresCounterMode()
        RunUi(Sub()
                  Connected(NewBlock())
                  Forms.MainMDI.WorkingModeToolStripMenuItem.PerformClick()
                  Forms.ModeSelect1.opCounter.Checked = True
                  Forms.ModeSelect1.btnOK.PerformClick()
                  ' Choosing counter mode stores 255 in SelectedMode.
                  Assert.Equal(255, CInt(Norberel.SelectedMode))
                  ExpectMessage("Counter Mode Selected")
              End Sub)
    End Sub

    <Fact>
    Public Sub WorkingSiteStoresTheIndexAndItsEditButtonRenamesTheList()
        RunUi(Sub()
                  Connected(NewBlock())
                  Forms.MainMDI.WorkingSiteToolStripMenuItem.PerformClick()
                  ' Edit opens SiteEdit3 from SiteSelect2, and after OK the combo must list the
                  ' new name and CalledFromSiteSelect must be cleared again.
                  Forms.SiteSelect2.btnEditSites.PerformClick()
                  Forms.SiteEdit3.txtSite6.Text = "WEIR NORTH"
                  Forms.SiteEdit3.btnOK.PerformClick()
                  ' Text box 6 maps to zero-based combo index 5, and the name is padded to 16
                  ' characters: "WEIR NORTH" is 10 characters plus 6 spaces.
                  Assert.Equal("WEIR NORTH      ", Forms.SiteSelect2.cmbSites.Items(5))
                  Assert.False(DORVETOR.Module1.CalledFromSiteSelect)
                  Forms.SiteSelect2.cmbSites.SelectedIndex = 5
                  Forms.SiteSelect2.btnOK.PerformClick()
                  Assert.Equal(5, CInt(Norberel.SelectedSite))
                  ' The confirmation quotes the stored, padded name.
                  ExpectMessage("You Have selected Site: WEIR NORTH      ")
              End Sub)
    End Sub

    <Fact>
    Public Sub EditSiteNamesStoresNamesPaddedTo16()
        RunUi(Sub()
                  Connected(NewBlock())
                  Forms.MainMDI.EditSiteNamesToolStripMenuItem.PerformClick()
                  ' The editor shows names trimmed, while the stored value keeps its 16-character
                  ' padding.
                  Assert.Equal("SITE 2", Forms.SiteEdit3.txtSite2.Text)
                  Forms.SiteEdit3.txtSite2.Text = "CANAL"
                  Forms.SiteEdit3.btnOK.PerformClick()
                  Assert.Equal("CANAL           ", Norberel.SiteName2)
                  ' PutParameters returning True shows the edited parameters can still be written
                  ' back to the logger.
                  Assert.True(Forms.MainMDI.norberel.PutParameters())
              End Sub)
    End Sub

    <Fact>
    Public Sub EditSiteNamesRefusesAControlCharacterAndCancelStoresNothing()
        RunUi(Sub()
                  Connected(NewBlock())
                  Forms.MainMDI.EditSiteNamesToolStripMenuItem.PerformClick()
                  Forms.SiteEdit3.txtSite1.Text = "OK NAME"
                  ' A tab counts as a control character and is refused, and the message names the
                  ' site by its 1-based number.
                  Forms.SiteEdit3.txtSite3.Text = "BAD" & vbTab & "NAME"
                  Forms.SiteEdit3.btnOK.PerformClick()
                  Assert.Contains(Messages, Function(m) m.StartsWith("Site 3 "))
                  ' Cancel discards the whole form, including the valid change to site 1, so
                  ' neither name reaches norberel.
                  Forms.SiteEdit3.btnCancel.PerformClick()
                  Assert.Equal("SITE 1          ", Norberel.SiteName1)
                  Assert.Equal("SITE 3          ", Norberel.SiteName3)
              End Sub)
    End Sub

    <Fact>
    Public Sub NumberOfCurrentMetersStoresTheCount()
        RunUi(Sub()
                  Connected(NewBlock())
                  Forms.MainMDI.NumberOfCurrentMetersToolStripMenuItem.PerformClick()
                  ' Index 3 is the fourth entry, so the count stored is the index plus one.
                  Forms.NoOfCM5.cmbNoOfCM.SelectedIndex = 3
                  Forms.NoOfCM5.btnOK.PerformClick()
                  Assert.Equal(4, CInt(Norberel.NoOfCM))
              End Sub)
    End Sub

    <Fact>
    Public Sub AveragingTimeStoresSecondsAndRefusesWhatIsOutOfRule()
        RunUi(Sub()
                  Connected(NewBlock())
                  ' Each value breaks a different rule: not a number, not a whole number, below 1,
                  ' and above 999.
                  For Each bad As String In {"abc", "12.5", "0", "1000"}
                      Forms.MainMDI.SetupAveraingTimeVelocityModeToolStripMenuItem.PerformClick()
                      Forms.AvTime4.txtAveragingTime.Text = bad
                      Forms.AvTime4.btnOK.PerformClick()
                      ' Each refusal keeps NewBlock's 30 and leaves the form open for correction.
                      Assert.Equal(30, CInt(Norberel.AveragingTime))
                      Assert.True(Forms.AvTime4.Visible, bad)
                  Next
                  ' Each refusal adds exactly one message, so four refusals give four messages.
                  Assert.Equal(4, Messages.Count)
                  ' 999, the largest value allowed, is accepted on the same open form.
                  Forms.AvTime4.txtAveragingTime.Text = "999"
                  Forms.AvTime4.btnOK.PerformClick()
                  Assert.Equal(999, CInt(Norberel.AveragingTime))
              End Sub)
    End Sub

    <Fact>
    Public Sub SelectCurrentMeterOffersTheConfiguredMeters()
        RunUi(Sub()
                  Connected(NewBlock())
                  Forms.MainMDI.SelectCurrentMeterForOperationToolStripMenuItem.PerformClick()
                  ' Only as many meters as NoOfCM offers are listed, 2 from NewBlock, and the
                  ' stored meter number is the index plus one.
                  Assert.Equal(2, Forms.CMSelect15.cmbNoOfCM.Items.Count)
                  Forms.CMSelect15.cmbNoOfCM.SelectedIndex = 1
                  Forms.CMSelect15.btnOK.PerformClick()
                  Assert.Equal(2, CInt(Norberel.SelectedCM))
              End Sub)
    End Sub

    <Fact>
    Public Sub CounterTimeStoresTimeOrRevolutionsAndRefusesWhatIsOutOfRule()
        RunUi(Sub()
                  Connected(NewBlock())
                  Forms.MainMDI.SetCounterModeTimeToolStripMenuItem.PerformClick()
                  ' The form stays open across the four refusals, which follow the same rules as
                  ' averaging time, and CounterSetTime stays 0 throughout.
                  For Each bad As String In {"x", "2.5", "0", "1000"}
                      Forms.CounterTime6.txtCounterSetTime.Text = bad
                      Forms.CounterTime6.btnOK.PerformClick()
                  Next
                  Assert.Equal(4, Messages.Count)
                  Assert.Equal(0, CInt(Norberel.CounterSetTime))
                  ' Index 1 switches the entry to revolutions, so 75 goes to CounterSetRev instead
                  ' of CounterSetTime and CounterMode becomes &HFF.
                  Forms.CounterTime6.cmbSelectCounterMode.SelectedIndex = 1
                  Forms.CounterTime6.txtCounterSetTime.Text = "75"
                  Forms.CounterTime6.btnOK.PerformClick()
                  Assert.Equal(75, CInt(Norberel.CounterSetRev))
                  Assert.Equal(&HFF, CInt(Norberel.CounterMode))
              End Sub)
    End Sub

    <Fact>
    Public Sub CounterRevolutionsStoresTheCountAndRefusesWhatIsOutOfRule()
        RunUi(Sub()
                  Connected(NewBlock())
                  Forms.MainMDI.SetCounterModeRevolutionsToolStripMenuItem.PerformClick()
                  ' The same four rules apply here: not a number, not whole, below 1, above 999,
                  ' each refused with one message and nothing stored.
                  For Each bad As String In {"x", "1.5", "0", "1000"}
                      Forms.CounterRev7.txtCounterSetRev.Text = bad
                      Forms.CounterRev7.btnOK.PerformClick()
                  Next
                  Assert.Equal(4, Messages.Count)
                  Assert.Equal(0, CInt(Norberel.CounterSetRev))
                  Forms.CounterRev7.txtCounterSetRev.Text = "250"
                  Forms.CounterRev7.btnOK.PerformClick()
                  Assert.Equal(250, CInt(Norberel.CounterSetRev))
              End Sub)
    End Sub

    ''' <summary>
    ''' Each meter has its own calibration form type, so the form is returned as Form and its
    ''' controls are reached by name; any meter outside 1 to 4 opens meter 5's screen.
    ''' </summary>
    Private Shared Function Calibration(ByVal meter As Integer) As Form
        Select Case meter
            Case 1 : Forms.MainMDI.CalibrationEquationsCurrentMeter1ToolStripMenuItem.PerformClick() : Return Forms.CMCalibration8
            Case 2 : Forms.MainMDI.CalibrationEquationsCurrentMeter2ToolStripMenuItem.PerformClick() : Return Forms.CMCalibration9
            Case 3 : Forms.MainMDI.CalibrationEquationsCurrentMeter3ToolStripMenuItem.PerformClick() : Return Forms.CMCalibration10
            Case 4 : Forms.MainMDI.CalibrationEquationsCurrentMeter4ToolStripMenuItem.PerformClick() : Return Forms.CMCalibration11
            Case Else : Forms.MainMDI.CalibrationEquationsCurrentMeter5ToolStripMenuItem.PerformClick() : Return Forms.CMCalibration12
        End Select
    End Function

    ''' <summary>
    ''' The search includes child controls because equation fields sit inside group boxes; Single
    ''' throws unless exactly one control has the name, and DirectCast throws if it is not a T.
    ''' </summary>
    Private Shared Function Control(Of T As Control)(ByVal screen As Form, ByVal name As String) As T
        Return DirectCast(screen.Controls.Find(name, True).Single(), T)
    End Function

    ''' <summary>
    ''' Reads a public field of norberel by name, so one theory can check the CM1 to CM5 fields; an
    ''' unknown or non-public name makes GetField return Nothing and GetValue then throws.
    ''' </summary>
    Private Shared Function Stored(ByVal field As String) As Integer
        Return CInt(GetType(DORVETOR.NORBERELParameters).GetField(field).GetValue(Norberel))
    End Function

    <Theory>
    <InlineData(1)>
    <InlineData(2)>
    <InlineData(3)>
    <InlineData(4)>
    <InlineData(5)>
    Public Sub CalibrationStoresScaledEquations(ByVal meter As Integer)
        RunUi(Sub()
                  Connected(NewBlock())
                  Dim screen As Form = Calibration(meter)
                  ' Index 1 selects two equations, stored as 2.
                  Control(Of ComboBox)(screen, "cmbNoOfEquations").SelectedIndex = 1
                  Control(Of TextBox)(screen, "txtEq1multiplier").Text = "0.5"
                  Control(Of TextBox)(screen, "txtEq1Constant").Text = "-0.25"
                  Control(Of TextBox)(screen, "txtEq1Limit").Text = "12.5"
                  Control(Of TextBox)(screen, "txtEq2Multiplier").Text = "0.75"
                  Control(Of Button)(screen, "btnOK").PerformClick()
                  ExpectMessage("Calibration Equations Updated")
                  Assert.Equal(2, Stored("NoOfEquationsCM" & meter))
                  ' Multipliers and constants are stored times 10000 and limits times 100: 0.5
                  ' gives 5000, -0.25 gives -2500, 12.5 gives 1250 and 0.75 gives 7500.
                  Assert.Equal(5000, Stored("Multiplier1ForCM" & meter))
                  Assert.Equal(-2500, Stored("Constant1ForCM" & meter))
                  Assert.Equal(1250, Stored("Limit1CM" & meter))
                  Assert.Equal(7500, Stored("Multiplier2ForCM" & meter))
              End Sub)
    End Sub

    <Fact>
    Public Sub CalibrationReadsNumbersAsTheyAreShownInACommaDecimalCulture()
        RunUi(Sub()
                  ' The German culture uses a comma decimal separator, so the screen must both
                  ' show and parse numbers that way.
                  Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
                  Connected(NewBlock())
                  Dim screen As Form = Calibration(4)
                  ' NewBlock's multiplier 5000 is shown as 0.5 with four decimals.
                  Assert.Equal("0,5000", Control(Of TextBox)(screen, "txtEq1multiplier").Text)
                  Control(Of TextBox)(screen, "txtEq1Constant").Text = "-0,25"
                  Control(Of Button)(screen, "btnOK").PerformClick()
                  ExpectMessage("Calibration Equations Updated")
                  Assert.Equal(5000, Stored("Multiplier1ForCM4"))
                  Assert.Equal(-2500, Stored("Constant1ForCM4"))
                  ' With one equation the limit cannot be entered and is stored as 9999, the fixed
                  ' 99.99 times 100.
                  Assert.Equal(9999, Stored("Limit1CM4"))
              End Sub)
    End Sub

    <Fact>
    Public Sub CalibrationStoresOnlyTheEquationsShown()
        RunUi(Sub()
                  Connected(NewBlock())
                  Dim screen As Form = Calibration(3)
                  ' Equation 3 is shown and given 9, which is out of range, then hidden again; the
                  ' save still succeeds and Multiplier3ForCM3 keeps 5000, so hidden equations are
                  ' neither checked nor stored.
                  Control(Of ComboBox)(screen, "cmbNoOfEquations").SelectedIndex = 2
                  Control(Of TextBox)(screen, "txtEq3Multiplier").Text = "9"
                  Control(Of ComboBox)(screen, "cmbNoOfEquations").SelectedIndex = 1
                  Control(Of Button)(screen, "btnOK").PerformClick()
                  ExpectMessage("Calibration Equations Updated")
                  Assert.Equal(2, Stored("NoOfEquationsCM3"))
                  Assert.Equal(5000, Stored("Multiplier3ForCM3"))
              End Sub)
    End Sub

    <Fact>
    Public Sub CalibrationChecksRangesAndShowsOneGroupPerEquation()
        RunUi(Sub()
                  Connected(NewBlock())
                  Dim screen As Form = Calibration(1)
                  Dim equations As ComboBox = Control(Of ComboBox)(screen, "cmbNoOfEquations")
                  equations.SelectedIndex = 2
                  ' Choosing index n shows groups for equations 1 to n + 1.
                  Assert.True(Control(Of GroupBox)(screen, "grpboxEQ3").Visible)
                  equations.SelectedIndex = 0
                  Assert.False(Control(Of GroupBox)(screen, "grpboxEQ2").Visible)
                  Assert.False(Control(Of GroupBox)(screen, "grpboxEQ3").Visible)
                  ' The last shown equation's limit is fixed at 99.99 and read-only.
                  Assert.Equal("99.99", Control(Of TextBox)(screen, "txtEq1Limit").Text)
                  Assert.True(Control(Of TextBox)(screen, "txtEq1Limit").ReadOnly)

                  Dim multiplier As TextBox = Control(Of TextBox)(screen, "txtEq1multiplier")
                  Dim constant As TextBox = Control(Of TextBox)(screen, "txtEq1Constant")
                  ' Three OK clicks each stop at their first error with one message: a non-number,
                  ' a multiplier above 1.0000, and a constant outside ±0.9999.
                  multiplier.Text = "x"
                  Control(Of Button)(screen, "btnOK").PerformClick()
                  multiplier.Text = "1.5"
                  Control(Of Button)(screen, "btnOK").PerformClick()
                  multiplier.Text = "0.5"
                  constant.Text = "-1.5"
                  Control(Of Button)(screen, "btnOK").PerformClick()
                  Assert.Equal({"Only Numeric Values Can be Entred in Equation1 Multiplier",
                                "Only Value between  0.0001  And  1.0000  for  Equation1 Multiplier",
                                "Only Value between  +/- 0.0000  And  0.9999  for  Equation1 Constant"}, Messages)
                  ' After these refusals nothing is stored, the count keeps NewBlock's single
                  ' equation, and the form stays open.
                  Assert.Equal(5000, Stored("Multiplier1ForCM1"))
                  Assert.Equal(1, Stored("NoOfEquationsCM1"))
                  Assert.True(screen.Visible)
              End Sub)
    End Sub

    <Fact>
    Public Sub CalibrationOfMeter4CancelClosesWithoutStoring()
        RunUi(Sub()
                  Connected(NewBlock())
                  Dim screen As Form = Calibration(4)
                  Control(Of TextBox)(screen, "txtEq1multiplier").Text = "0.9"
                  Control(Of Button)(screen, "btnCancel").PerformClick()
                  ' Cancel disposes the form and drops the typed 0.9, so NewBlock's 5000 remains.
                  Assert.True(screen.IsDisposed)
                  Assert.Equal(5000, Stored("Multiplier1ForCM4"))
              End Sub)
    End Sub

    <Fact>
    Public Sub DisplayAndKeypadStoresSettingsWithAlwaysOnAsZero()
        RunUi(Sub()
                  Dim block As Byte() = NewBlock()
                  ' Offset 17 holds the backlight on-time, so the screen must open showing 2.
                  block(17) = 2
                  Connected(block)
                  Forms.MainMDI.DisplayKeypadSettingsToolStripMenuItem.PerformClick()
                  Dim screen As DORVETOR.DisplayKeyboard13 = Forms.DisplayKeyboard13
                  Assert.Equal(2, screen.tbBacklightOntime.Value)
                  screen.tbBacklightIntesity.Value = 2
                  screen.tbBacklightOntime.Value = 4
                  screen.tbLcdContrast.Value = 5
                  screen.ckbKeytone.Checked = True
                  screen.ckbCMtone.Checked = False
                  screen.btnOK.PerformClick()
                  ' On-time position 4 is stored as 0, the always-on value, a checked tone box
                  ' stores &HFF and an unchecked one stores 0.
                  Assert.Equal({2, 0, 5, &HFF, 0}, {CInt(Norberel.BacklightIntensity), CInt(Norberel.BacklightONTime),
                               CInt(Norberel.LcdContrast), CInt(Norberel.KeytoneFlag), CInt(Norberel.CMToneFlag)})
              End Sub)
    End Sub
End Class
