''' <summary>
''' A Windows Forms MDI child that edits up to three calibration equations, each with a multiplier,
''' a constant and a limit, kept as scaled integers on MainMDI.norberel. The shared WizardFlag
''' chooses its mode: a standalone dialog with OK and Cancel, or a wizard step with Back, Next and
''' Cancel. Load sets up the buttons, centres the form, fills the equation-count combo and shows the
''' stored values as decimals. Picking a count shows or hides the equation group boxes. OK and Next
''' both check only the visible equations before writing any value back; Next then opens AvTime4,
''' and Back returns to CMCalibration11.
''' </summary>
Public Class CMCalibration12
    Public Sub New()
        InitializeComponent()
        ' Mono shows an MDI child only when it is one before its window is made; the assignment
        ' in Load then finds it already set.
        Me.MdiParent = MainMDI
    End Sub


    Private Sub CMCalibration12_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim borderWidth As Integer
        Dim titleBarHeight As Integer

        Me.MdiParent = MainMDI
        ' Wizard mode binds Enter and Esc to Next and the wizard Cancel and places the three
        ' buttons at fixed spots; the standalone mode binds them to OK and Cancel.
        If WizardFlag Then
            AcceptButton = btnWiznext
            CancelButton = btnWizCancel
            btnOK.Visible = False
            btnCancel.Visible = False
            btnWizBack.Visible = True
            btnWizCancel.Visible = True
            btnWiznext.Visible = True
            btnWiznext.Location = New Point(460, 270)
            btnWizBack.Location = New Point(380, 270)
            btnWizCancel.Location = New Point(300, 270)
        Else
            AcceptButton = btnOK
            CancelButton = btnCancel
            btnWizBack.Visible = False
            btnWizCancel.Visible = False
            btnWiznext.Visible = False
            btnOK.Visible = True
            btnCancel.Visible = True
        End If
        ' Outer size minus client size gives the parent's chrome. For example, a parent 1024 wide
        ' with a 1008 client has a border of 16, so a 600-wide form gets Left = Round((1024 - 16 -
        ' 600) / 2) = 204.
        borderWidth = MainMDI.Width - MainMDI.ClientSize.Width ' calculate border width
        titleBarHeight = MainMDI.Height - MainMDI.ClientSize.Height ' calculate Title bar height
        Me.Left = System.Math.Round((MainMDI.Width - borderWidth - Me.Width) / 2, 0)
        Me.Top = System.Math.Round((MainMDI.Height - titleBarHeight - Me.Height) / 2, 0)
        'Display values

        cmbNoOfEquations.BeginUpdate()
        ' The item order ties index 0, 1 and 2 to 1, 2 and 3 equations; the visibility handler and
        ' the saved count (SelectedIndex + 1) rely on it.
        cmbNoOfEquations.Items.Add("1")
        cmbNoOfEquations.Items.Add("2")
        cmbNoOfEquations.Items.Add("3")

        cmbNoOfEquations.EndUpdate()
        ' DropDownList blocks free typing, so once an item is set the index stays within 0 to 2.
        cmbNoOfEquations.DropDownStyle = ComboBoxStyle.DropDownList

        ' Setting SelectedIndex here also raises cmbNoOfEquations_SelectedIndexChanged, which
        ' repeats the same visibility work. A stored count outside 1 to 3 matches no case and
        ' leaves the group boxes as designed.
        Select Case MainMDI.norberel.NoOfEquationsCM5
            Case 1
                cmbNoOfEquations.SelectedIndex = 0
                grpboxEQ1.Visible = True
                grpboxEQ2.Visible = False
                grpboxEQ3.Visible = False
                ' With a single equation its limit is fixed at 99.99, the top of the range that
                ' the save checks accept, and it can't be edited.
                txtEq1Limit.Text = FormatNumber(99.99, 2)
                txtEq1Limit.ReadOnly = True
            Case 2
                cmbNoOfEquations.SelectedIndex = 1
                grpboxEQ1.Visible = True
                grpboxEQ2.Visible = True
                grpboxEQ3.Visible = False
            Case 3
                cmbNoOfEquations.SelectedIndex = 2
                grpboxEQ1.Visible = True
                grpboxEQ2.Visible = True
                grpboxEQ3.Visible = True
        End Select
        ' Stored integers are divided back for display, so 1234 / 10000 shows as "0.1234".
        ' TriState.True keeps the leading zero before the decimal point.
        txtEq1multiplier.Text = FormatNumber((MainMDI.norberel.Multiplier1ForCM5 / 10000), 4, TriState.True, TriState.UseDefault, TriState.UseDefault)
        txtEq2Multiplier.Text = FormatNumber((MainMDI.norberel.Multiplier2ForCM5 / 10000), 4, TriState.True, TriState.UseDefault, TriState.UseDefault)
        txtEq3Multiplier.Text = FormatNumber((MainMDI.norberel.Multiplier3ForCM5 / 10000), 4, TriState.True, TriState.UseDefault, TriState.UseDefault)

        txtEq1Constant.Text = FormatNumber((MainMDI.norberel.Constant1ForCM5 / 10000), 4, TriState.True, TriState.UseDefault, TriState.UseDefault)
        txtEq2Constant.Text = FormatNumber((MainMDI.norberel.Constant2ForCM5 / 10000), 4, TriState.True, TriState.UseDefault, TriState.UseDefault)
        txtEq3Constant.Text = FormatNumber((MainMDI.norberel.Constant3ForCM5 / 10000), 4, TriState.True, TriState.UseDefault, TriState.UseDefault)

        ' With one equation, the stored Limit1 is skipped so the fixed 99.99 stays. Each limit
        ' text set here raises its TextChanged handler, which copies the value into the next
        ' equation's lower-limit box.
        If MainMDI.norberel.NoOfEquationsCM5 <> 1 Then txtEq1Limit.Text = FormatNumber((MainMDI.norberel.Limit1CM5 / 100), 2, TriState.True, TriState.UseDefault, TriState.UseDefault)
        ' No third limit is stored; the third equation's lower bound comes from Limit2 through
        ' txtEq2Limit_TextChanged.
        txtEq2Limit.Text = FormatNumber((MainMDI.norberel.Limit2CM5 / 100), 2, TriState.True, TriState.UseDefault, TriState.UseDefault)

    End Sub

    ''' <summary>
    ''' This matches the Select in Load. Picking one equation overwrites any typed limit with 99.99.
    ''' Picking two or three only unlocks the field and leaves the 99.99 in place.
    ''' </summary>
    Private Sub cmbNoOfEquations_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbNoOfEquations.SelectedIndexChanged
        Select Case cmbNoOfEquations.SelectedIndex
            Case 0 'Index of Item 1 
                grpboxEQ1.Visible = True
                grpboxEQ2.Visible = False
                grpboxEQ3.Visible = False
                txtEq1Limit.Text = FormatNumber(99.99, 2)
                txtEq1Limit.ReadOnly = True
            Case 1 'Index of Item 2
                txtEq1Limit.ReadOnly = False
                grpboxEQ1.Visible = True
                grpboxEQ2.Visible = True
                grpboxEQ3.Visible = False
            Case 2 'Index of Item 3
                txtEq1Limit.ReadOnly = False
                grpboxEQ1.Visible = True
                grpboxEQ2.Visible = True
                grpboxEQ3.Visible = True
        End Select

    End Sub

    ''' <summary>
    ''' Keeps equation 2's lower limit equal to equation 1's limit so the ranges join end to end. It
    ''' also runs for text set in code, such as in Load or on picking one equation.
    ''' </summary>
    Private Sub txtEq1Limit_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEq1Limit.TextChanged
        txtEq2LowerLimit.Text = txtEq1Limit.Text
    End Sub

    ''' <summary>
    ''' Does the same hand-off from equation 2's limit to equation 3's lower bound.
    ''' </summary>
    Private Sub txtEq2Limit_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEq2Limit.TextChanged
        txtEq3LowerLimit.Text = txtEq2Limit.Text
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' The checks run in order and the first one that fails exits before anything is written,
        ' so no partial save takes place. Equation 3 has no limit check because it has no limit
        ' field.
        If Not CheckInputNumeric(txtEq1multiplier.Text, 0.0001, 1, "Equation1 Multiplier") Then Exit Sub
        If Not CheckInputNumericConstant(txtEq1Constant.Text, 0, 0.9999, "Equation1 Constant") Then Exit Sub
        If Not CheckInputNumeric(txtEq1Limit.Text, 0.0001, 99.99, "Equation1 Limit") Then Exit Sub

        If grpboxEQ2.Visible Then
            If Not CheckInputNumeric(txtEq2Multiplier.Text, 0.0001, 1, "Equation2 Multiplier") Then Exit Sub
            If Not CheckInputNumericConstant(txtEq2Constant.Text, 0, 0.9999, "Equation2 Constant") Then Exit Sub
            If Not CheckInputNumeric(txtEq2Limit.Text, 0.0001, 99.99, "Equation2 Limit") Then Exit Sub

        End If
        If grpboxEQ3.Visible Then
            If Not CheckInputNumeric(txtEq3Multiplier.Text, 0.0001, 1, "Equation3 Multiplier") Then Exit Sub
            If Not CheckInputNumericConstant(txtEq3Constant.Text, 0, 0.9999, "Equation3 Constant") Then Exit Sub

        End If
        ' Values are stored as scaled integers, e.g. a multiplier of 0.1234 is saved as 1234. Only
        ' the equations shown are written; hidden ones keep their stored values.
        MainMDI.norberel.Multiplier1ForCM5 = CDbl(txtEq1multiplier.Text) * 10000
        If grpboxEQ2.Visible Then MainMDI.norberel.Multiplier2ForCM5 = CDbl(txtEq2Multiplier.Text) * 10000
        If grpboxEQ3.Visible Then MainMDI.norberel.Multiplier3ForCM5 = CDbl(txtEq3Multiplier.Text) * 10000

        MainMDI.norberel.Constant1ForCM5 = CDbl(txtEq1Constant.Text) * 10000
        If grpboxEQ2.Visible Then MainMDI.norberel.Constant2ForCM5 = CDbl(txtEq2Constant.Text) * 10000
        If grpboxEQ3.Visible Then MainMDI.norberel.Constant3ForCM5 = CDbl(txtEq3Constant.Text) * 10000

        ' Limits are scaled by 100, so 45.5 is stored as 4550. A hidden equation 2 keeps its old
        ' Limit2.
        MainMDI.norberel.Limit1CM5 = CDbl(txtEq1Limit.Text) * 100
        If grpboxEQ2.Visible Then MainMDI.norberel.Limit2CM5 = CDbl(txtEq2Limit.Text) * 100
        ' Combo index 1, which is the item "2", is saved as two equations.
        MainMDI.norberel.NoOfEquationsCM5 = cmbNoOfEquations.SelectedIndex + 1

        MsgBox("Calibration Equations Updated")
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs the same checks and writes as btnOK_Click, so a change to one must be copied to the
    ''' other. It then moves to the next wizard step in place of the message box.
    ''' </summary>
    Private Sub btnWiznext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWiznext.Click
        If Not CheckInputNumeric(txtEq1multiplier.Text, 0.0001, 1, "Equation1 Multiplier") Then Exit Sub
        If Not CheckInputNumericConstant(txtEq1Constant.Text, 0, 0.9999, "Equation1 Constant") Then Exit Sub
        If Not CheckInputNumeric(txtEq1Limit.Text, 0.0001, 99.99, "Equation1 Limit") Then Exit Sub

        If grpboxEQ2.Visible Then
            If Not CheckInputNumeric(txtEq2Multiplier.Text, 0.0001, 1, "Equation2 Multiplier") Then Exit Sub
            If Not CheckInputNumericConstant(txtEq2Constant.Text, 0, 0.9999, "Equation2 Constant") Then Exit Sub
            If Not CheckInputNumeric(txtEq2Limit.Text, 0.0001, 99.99, "Equation2 Limit") Then Exit Sub
        End If
        If grpboxEQ3.Visible Then
            If Not CheckInputNumeric(txtEq3Multiplier.Text, 0.0001, 1, "Equation3 Multiplier") Then Exit Sub
            If Not CheckInputNumericConstant(txtEq3Constant.Text, 0, 0.9999, "Equation3 Constant") Then Exit Sub

        End If
        MainMDI.norberel.Multiplier1ForCM5 = CDbl(txtEq1multiplier.Text) * 10000
        If grpboxEQ2.Visible Then MainMDI.norberel.Multiplier2ForCM5 = CDbl(txtEq2Multiplier.Text) * 10000
        If grpboxEQ3.Visible Then MainMDI.norberel.Multiplier3ForCM5 = CDbl(txtEq3Multiplier.Text) * 10000

        MainMDI.norberel.Constant1ForCM5 = CDbl(txtEq1Constant.Text) * 10000
        If grpboxEQ2.Visible Then MainMDI.norberel.Constant2ForCM5 = CDbl(txtEq2Constant.Text) * 10000
        If grpboxEQ3.Visible Then MainMDI.norberel.Constant3ForCM5 = CDbl(txtEq3Constant.Text) * 10000

        MainMDI.norberel.Limit1CM5 = CDbl(txtEq1Limit.Text) * 100
        If grpboxEQ2.Visible Then MainMDI.norberel.Limit2CM5 = CDbl(txtEq2Limit.Text) * 100
        MainMDI.norberel.NoOfEquationsCM5 = cmbNoOfEquations.SelectedIndex + 1
        ' The next step is shown before this form closes.
        AvTime4.Show()
        Me.Close()

    End Sub

    ''' <summary>
    ''' Goes back without saving anything typed on this page.
    ''' </summary>
    Private Sub btnWizBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWizBack.Click
        CMCalibration11.Show()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clearing the flag after closing means this form, if opened again, shows OK and Cancel.
    ''' </summary>
    Private Sub btnWizCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWizCancel.Click
        Me.Close()
        WizardFlag = False
    End Sub

    ''' <summary>
    ''' A leading minus sign allows one more character, so "-0.1234" fits in 7 while "0.1234" fits
    ''' in 6. MaxLength limits only what is typed, not text set in code.
    ''' </summary>
    Private Sub txtEq1Constant_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEq1Constant.TextChanged
        If txtEq1Constant.Text.IndexOf("-") = 0 Then
            txtEq1Constant.MaxLength = 7
        Else
            txtEq1Constant.MaxLength = 6
        End If
    End Sub
    ''' <summary>
    ''' Same sign-dependent length rule for equation 2's constant.
    ''' </summary>
    Private Sub txtEq2Constant_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEq2Constant.TextChanged
        If txtEq2Constant.Text.IndexOf("-") = 0 Then
            txtEq2Constant.MaxLength = 7
        Else
            txtEq2Constant.MaxLength = 6
        End If
    End Sub
    ''' <summary>
    ''' Same sign-dependent length rule for equation 3's constant.
    ''' </summary>
    Private Sub txtEq3Constant_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEq3Constant.TextChanged
        If txtEq3Constant.Text.IndexOf("-") = 0 Then
            txtEq3Constant.MaxLength = 7
        Else
            txtEq3Constant.MaxLength = 6
        End If
    End Sub

    ''' <summary>
    ''' KeyPress runs before the character goes in, so raising the limit here lets a minus typed at
    ''' the start enter a box already holding six characters. TextChanged would run too late for
    ''' that.
    ''' </summary>
    Private Sub txtEq1Constant_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEq1Constant.KeyPress
        If e.KeyChar = "-" And txtEq1Constant.SelectionStart = 0 Then
            txtEq1Constant.MaxLength = 7
        End If
    End Sub

    ''' <summary>
    ''' Same early raise for equation 2's constant.
    ''' </summary>
    Private Sub txtEq2Constant_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEq2Constant.KeyPress
        If e.KeyChar = "-" And txtEq2Constant.SelectionStart = 0 Then
            txtEq2Constant.MaxLength = 7
        End If
    End Sub

    ''' <summary>
    ''' Same early raise for equation 3's constant.
    ''' </summary>
    Private Sub txtEq3Constant_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEq3Constant.KeyPress
        If e.KeyChar = "-" And txtEq3Constant.SelectionStart = 0 Then
            txtEq3Constant.MaxLength = 7
        End If
    End Sub

End Class
