''' <summary>
''' Edits the display and keypad settings held in MainMDI.norberel, either standalone or as a wizard
''' step.
''' </summary>
Public Class DisplayKeyboard13
    Public Sub New()
        InitializeComponent()
        ' Mono shows an MDI child only when it is one before its window is made; the assignment
        ' in Load then finds it already set.
        Me.MdiParent = MainMDI
    End Sub


    Private Sub DisplayKeyboard13_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim borderWidth As Integer
        Dim titleBarHeight As Integer

        'Set the Windows up
        Me.MdiParent = MainMDI

        If WizardFlag = False Then
            Me.AcceptButton = btnOK
            Me.CancelButton = btnCancel

            btnWizBack.Visible = False
            btnWizCancel.Visible = False
            btnWiznext.Visible = False
            btnOK.Visible = True
            btnCancel.Visible = True
        Else
            ' In wizard mode, Enter moves to the next step and Esc cancels the wizard.
            Me.AcceptButton = btnWiznext
            Me.CancelButton = btnWizCancel

            btnOK.Visible = False
            btnCancel.Visible = False
            btnWizBack.Visible = True
            btnWizCancel.Visible = True
            btnWiznext.Visible = True
            ' The wizard buttons take over the right-hand spot where OK and Cancel sit.
            btnWiznext.Location = New Point(460, 270)
            btnWizBack.Location = New Point(380, 270)
            btnWizCancel.Location = New Point(300, 270)
        End If


        'Find out the offset due to Borders
        borderWidth = MainMDI.Width - MainMDI.ClientSize.Width
        ' Centre the form in the parent's client area. For example, a parent 1024 wide with a 1008
        ' client gives a border of 16, and a 584-wide form then gets Left (1024 - 16 - 584) / 2 = 212.
        titleBarHeight = MainMDI.Height - MainMDI.ClientSize.Height

        'Calculate the postion of the Window to be on the centre
        Me.Left = Math.Round((MainMDI.Width - borderWidth - Me.Width) / 2, 0)
        Me.Top = Math.Round((MainMDI.Height - titleBarHeight - Me.Height) / 2, 0)

        'Fetch Current Settings from the NORBEREL
        Select Case MainMDI.norberel.BacklightIntensity
            Case 0
                tbBacklightIntesity.Value = 0
                lblBacklightIntensity.Text = "LOW"

            Case 1
                tbBacklightIntesity.Value = 1
                lblBacklightIntensity.Text = "MED"
            Case 2
                tbBacklightIntesity.Value = 2
                lblBacklightIntensity.Text = "HIGH"


        End Select

        ' The device stores 0 for an always-on backlight, but the slider keeps 0 out of its 1 to 4
        ' range, so 0 is shown at the top position 4. Values 1 to 3 map straight across. Any value
        ' not listed leaves the slider and label as the designer set them.
        Select Case MainMDI.norberel.BacklightONTime
            Case 0
                tbBacklightOntime.Value = 4
                lblBacklightOntime.Text = "ON"
            Case 1
                tbBacklightOntime.Value = 1
                lblBacklightOntime.Text = "10 secs"
            Case 2
                tbBacklightOntime.Value = 2
                lblBacklightOntime.Text = "20 secs"
            Case 3
                tbBacklightOntime.Value = 3
                lblBacklightOntime.Text = "30 secs"
        End Select

        Select Case MainMDI.norberel.LcdContrast
            Case 0
                tbLcdContrast.Value = 0
                lblLcdContrast.Text = "0"
            Case 1
                tbLcdContrast.Value = 1
                lblLcdContrast.Text = "1"
            Case 2
                tbLcdContrast.Value = 2
                lblLcdContrast.Text = "2"
            Case 3
                tbLcdContrast.Value = 3
                lblLcdContrast.Text = "3"
            Case 4
                tbLcdContrast.Value = 4
                lblLcdContrast.Text = "4"
            Case 5
                tbLcdContrast.Value = 5
                lblLcdContrast.Text = "5"
            Case 6
                tbLcdContrast.Value = 6
                lblLcdContrast.Text = "6"
            Case 7
                tbLcdContrast.Value = 7
                lblLcdContrast.Text = "7"
        End Select

        ' Any nonzero flag counts as on. Saving always writes &HFF or 0.
        If MainMDI.norberel.KeytoneFlag <> 0 Then
            ckbKeytone.Checked = True
        Else
            ckbKeytone.Checked = False
        End If

        If MainMDI.norberel.CMToneFlag <> 0 Then
            ckbCMtone.Checked = True
        Else
            ckbCMtone.Checked = False
        End If

    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        'Set Everything Here

        MainMDI.norberel.BacklightIntensity = tbBacklightIntesity.Value
        ' Slider position 4 means always on and is written back as 0. Positions 1 to 3 are stored
        ' unchanged, for example position 2 stores 2 (20 secs).
        If tbBacklightOntime.Value < 4 Then
            MainMDI.norberel.BacklightONTime = tbBacklightOntime.Value
        Else
            MainMDI.norberel.BacklightONTime = 0 'force the Backlight timer to OFF
        End If

        MainMDI.norberel.LcdContrast = tbLcdContrast.Value

        'Set KEYTONE
        If ckbKeytone.Checked = True Then
            MainMDI.norberel.KeytoneFlag = &HFF   'Set Norberel keytone flag ON
        Else
            MainMDI.norberel.KeytoneFlag = 0      'Set Norberel keytone flag OFF
        End If

        'Set MODBUS keytone flag
        If ckbCMtone.Checked = True Then
            MainMDI.norberel.CMToneFlag = &HFF      'Set Norberel Current Meter Flag ON
        Else
            MainMDI.norberel.CMToneFlag = 0       'Set Norberel Current Meter Flag OFF
        End If

        MsgBox("User Interface Settings Updated")
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Scroll fires only on user moves, not when Value is set in code, so Load sets each label
    ''' itself.
    ''' </summary>
    Private Sub tbBacklightIntesity_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbBacklightIntesity.Scroll
        'Set Back light Intensity on the NORBEREL20
        Select Case tbBacklightIntesity.Value
            Case 0
                lblBacklightIntensity.Text = "LOW"
            Case 1
                lblBacklightIntensity.Text = "MED"
            Case 2
                lblBacklightIntensity.Text = "HIGH"
        End Select
    End Sub

    Private Sub tbBacklightOntime_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbBacklightOntime.Scroll
        'Set Back light ON time on the NORBEREL20
        Select Case tbBacklightOntime.Value
            Case 4
                lblBacklightOntime.Text = "ON"
            Case 1
                lblBacklightOntime.Text = "10 secs"
            Case 2
                lblBacklightOntime.Text = "20 secs"
            Case 3
                lblBacklightOntime.Text = "30 secs"
        End Select
    End Sub

    ''' <summary>
    ''' The value is 0 to 7 from the designer range and is turned into text implicitly.
    ''' </summary>
    Private Sub tbLcdContrast_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbLcdContrast.Scroll
        'Set Contrast level on the LCD
        lblLcdContrast.Text = tbLcdContrast.Value
    End Sub

    Private Sub btnWiznext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWiznext.Click
        'Goto Next Wizard Window

        MainMDI.norberel.BacklightIntensity = tbBacklightIntesity.Value
        ' This uses the same position 4 to 0 rule as btnOK_Click. Both handlers store the same
        ' fields, so change them together.
        If tbBacklightOntime.Value < 4 Then
            MainMDI.norberel.BacklightONTime = tbBacklightOntime.Value
        Else
            MainMDI.norberel.BacklightONTime = 0   'Force the Backlight ON timer to OFF
        End If

        MainMDI.norberel.LcdContrast = tbLcdContrast.Value

        'Set KEYTONE
        If ckbKeytone.Checked = True Then
            MainMDI.norberel.KeytoneFlag = &HFF   'Set Norberel keytone flag ON
        Else
            MainMDI.norberel.KeytoneFlag = 0      'Set Norberel keytone flag OFF
        End If

        'Set MODBUS keytone flag
        If ckbCMtone.Checked = True Then
            MainMDI.norberel.CMToneFlag = &HFF      'Set Norberel Current Meter Flag ON
        Else
            MainMDI.norberel.CMToneFlag = 0         'Set Norberel Current Meter Flag OFF
        End If
        ' The next wizard step is opened before this form closes.
        WizardEnd16.Show()
        Me.Close()
    End Sub

    Private Sub btnWizBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWizBack.Click
        'Goto Previous Wizard Window
        CMSelect15.Show()
        Me.Close()
    End Sub

    Private Sub btnWizCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWizCancel.Click
        'Gracefully return to the MainMDI window
        Me.Close()
        ' Load reads WizardFlag, so clearing it makes the next open of this form show OK and
        ' Cancel.
        WizardFlag = False
    End Sub
End Class
