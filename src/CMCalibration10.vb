''' <summary>
''' An MDI child form edits up to three calibration equations, each with a multiplier, a constant
''' and a limit. These are stored as scaled integers on MainMDI.norberel. The shared WizardFlag
''' chooses between standalone OK/Cancel buttons and wizard Back/Cancel/Next buttons. Load fills the
''' equation-count dropdown, shows the stored values converted back to decimals, and shows one group
''' box per equation. OK and Next validate only the visible equations, scale them back to integers
''' and write them; Next then opens CMCalibration11 or AvTime4, and Back reopens CMCalibration9
''' without saving.
''' </summary>
Public Class CMCalibration10
    Public Sub New()
        InitializeComponent()
        ' Mono shows an MDI child only when it is one before its window is made; the assignment
        ' in Load then finds it already set.
        Me.MdiParent = MainMDI
    End Sub


    Private Sub CMCalibration10_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim borderWidth As Integer
        Dim titleBarHeight As Integer

        'setting parent form
        Me.MdiParent = MainMDI

        ' Only one button set is visible at a time; AcceptButton and CancelButton bind Enter and
        ' Esc to whichever set is shown.
        If WizardFlag = False Then
            'setting the accept button
            Me.AcceptButton = btnOK
            'setting the cancel button
            Me.CancelButton = btnCancel
            'setting the other buttons to not visible
            btnWizBack.Visible = False
            btnWizCancel.Visible = False
            btnWiznext.Visible = False

            btnOK.Visible = True
            btnCancel.Visible = True

        Else
            'setting the accept button
            Me.AcceptButton = btnWiznext
            'setting the cancel button
            Me.CancelButton = btnWizCancel
            'setting the other buttons to not visible
            btnOK.Visible = False
            btnCancel.Visible = False

            btnWizBack.Visible = True
            btnWizCancel.Visible = True
            btnWiznext.Visible = True
            ' The wizard buttons sit at fixed points 80 pixels apart on one row: Cancel on the
            ' left, then Back, then Next.
            btnWiznext.Location = New Point(460, 270)
            btnWizBack.Location = New Point(380, 270)
            btnWizCancel.Location = New Point(300, 270)
        End If

        'Calculate window height and Width

        borderWidth = (MainMDI.Width - MainMDI.ClientSize.Width)
        titleBarHeight = (MainMDI.Height - MainMDI.ClientSize.Height)

        ' Centres the form in the parent's area after taking off the frame size. For example, a
        ' parent 1024 wide with client width 1008 gives borderWidth 16, and a 560-wide form gets
        ' Left = (1024 - 16 - 560) / 2 = 224.
        Me.Left = Math.Round((MainMDI.Width - borderWidth - Me.Width) / 2, 0)
        Me.Top = Math.Round((MainMDI.Height - titleBarHeight - Me.Height) / 2, 0)

        'initialisation

        cmbNoOfEquations.BeginUpdate()
        cmbNoOfEquations.Items.Add("1")
        cmbNoOfEquations.Items.Add("2")
        cmbNoOfEquations.Items.Add("3")
        cmbNoOfEquations.EndUpdate()
        cmbNoOfEquations.DropDownStyle = ComboBoxStyle.DropDownList

        'display stored values
        Select Case MainMDI.norberel.NoOfEquationsCM3
            Case 1
                cmbNoOfEquations.SelectedIndex = 0
                grpboxEQ1.Visible = True
                grpboxEQ2.Visible = False
                grpboxEQ3.Visible = False
                ' With a single equation, its limit is fixed at 99.99, the top of the range that
                ' validation allows, and cannot be edited. The text change also copies 99.99 into
                ' txtEq2LowerLimit.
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

        'displaying multiplier
        txtEq1multiplier.Text = FormatNumber((MainMDI.norberel.Multiplier1ForCM3 / 10000), 4, TriState.True, TriState.UseDefault, TriState.UseDefault)
        txtEq2Multiplier.Text = FormatNumber((MainMDI.norberel.Multiplier2ForCM3 / 10000), 4, TriState.True, TriState.UseDefault, TriState.UseDefault)
        txtEq3Multiplier.Text = FormatNumber((MainMDI.norberel.Multiplier3ForCM3 / 10000), 4, TriState.True, TriState.UseDefault, TriState.UseDefault)

        txtEq1Constant.Text = FormatNumber((MainMDI.norberel.Constant1ForCM3 / 10000), 4, TriState.True, TriState.UseDefault, TriState.UseDefault)
        txtEq2Constant.Text = FormatNumber((MainMDI.norberel.Constant2ForCM3 / 10000), 4, TriState.True, TriState.UseDefault, TriState.UseDefault)
        txtEq3Constant.Text = FormatNumber((MainMDI.norberel.Constant3ForCM3 / 10000), 4, TriState.True, TriState.UseDefault, TriState.UseDefault)

        ' Limits are stored multiplied by 100, so a stored 4550 shows as 45.50. Limit 1 is skipped
        ' for a single equation because the Select above already fixed it at 99.99. Each
        ' assignment also fills the next equation's lower-limit box.
        If MainMDI.norberel.NoOfEquationsCM3 <> 1 Then txtEq1Limit.Text = FormatNumber((MainMDI.norberel.Limit1CM3 / 100), 2, TriState.True, TriState.UseDefault, TriState.UseDefault)
        txtEq2Limit.Text = FormatNumber((MainMDI.norberel.Limit2CM3 / 100), 2, TriState.True, TriState.UseDefault, TriState.UseDefault)

    End Sub

    ''' <summary>
    ''' Index 0 means one equation. Going from one equation to two or three unlocks the Eq1 limit,
    ''' but it keeps the 99.99 text until the user edits it.
    ''' </summary>
    Private Sub cmbNoOfEquations_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbNoOfEquations.SelectedIndexChanged
        Select Case cmbNoOfEquations.SelectedIndex
            Case 0
                grpboxEQ1.Visible = True
                grpboxEQ2.Visible = False
                grpboxEQ3.Visible = False
                txtEq1Limit.Text = FormatNumber(99.99, 2)
                txtEq1Limit.ReadOnly = True
            Case 1
                txtEq1Limit.ReadOnly = False
                grpboxEQ1.Visible = True
                grpboxEQ2.Visible = True
                grpboxEQ3.Visible = False
            Case 2
                txtEq1Limit.ReadOnly = False
                grpboxEQ1.Visible = True
                grpboxEQ2.Visible = True
                grpboxEQ3.Visible = True
        End Select
    End Sub

    ''' <summary>
    ''' Equation 2's lower limit always mirrors equation 1's limit, so the ranges chain end to end;
    ''' this runs for typed and programmatic changes alike.
    ''' </summary>
    Private Sub txtEq1Limit_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEq1Limit.TextChanged
        txtEq2LowerLimit.Text = txtEq1Limit.Text
    End Sub

    ''' <summary>
    ''' Equation 3's lower limit mirrors equation 2's limit in the same way.
    ''' </summary>
    Private Sub txtEq2Limit_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEq2Limit.TextChanged
        txtEq3LowerLimit.Text = txtEq2Limit.Text
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        'checking for input validation.    

        'Validating input
        If CheckInputNumeric(txtEq1Multiplier.Text, 0.0001, 1, "Equation1 Multiplier") = False Then Exit Sub
        If CheckInputNumericConstant(txtEq1Constant.Text, 0, 0.9999, "Equation1 Constant") = False Then Exit Sub
        If CheckInputNumeric(txtEq1Limit.Text, 0.0001, 99.99, "Equation1 Limit") = False Then Exit Sub

        If grpboxEQ2.Visible = True Then
            If CheckInputNumeric(txtEq2Multiplier.Text, 0.0001, 1, "Equation2 Multiplier") = False Then Exit Sub
            If CheckInputNumericConstant(txtEq2Constant.Text, 0, 0.9999, "Equation2 Constant") = False Then Exit Sub
            If CheckInputNumeric(txtEq2Limit.Text, 0.0001, 99.99, "Equation2 Limit") = False Then Exit Sub
        End If

        If grpboxEQ3.Visible = True Then
            If CheckInputNumeric(txtEq3Multiplier.Text, 0.0001, 1, "Equation3 Multiplier") = False Then Exit Sub
            If CheckInputNumericConstant(txtEq3Constant.Text, 0, 0.9999, "Equation3 Constant") = False Then Exit Sub
        End If

        'Saving values

        MainMDI.norberel.Multiplier1ForCM3 = CUShort(CDbl(txtEq1Multiplier.Text) * 10000)
        ' Hidden equations are not checked, so they are not written and keep their stored values.
        If grpboxEQ2.Visible Then MainMDI.norberel.Multiplier2ForCM3 = CUShort(CDbl(txtEq2Multiplier.Text) * 10000)
        If grpboxEQ3.Visible Then MainMDI.norberel.Multiplier3ForCM3 = CUShort(CDbl(txtEq3Multiplier.Text) * 10000)

        ' Constants go into a signed Short. The validated maximum 0.9999 becomes 9999, within the
        ' range of -32768 to 32767.
        MainMDI.norberel.Constant1ForCM3 = CShort(CDbl(txtEq1Constant.Text) * 10000)
        If grpboxEQ2.Visible Then MainMDI.norberel.Constant2ForCM3 = CShort(CDbl(txtEq2Constant.Text) * 10000)
        If grpboxEQ3.Visible Then MainMDI.norberel.Constant3ForCM3 = CShort(CDbl(txtEq3Constant.Text) * 10000)

        ' Limits are scaled by 100, so 99.99 becomes 9999.
        MainMDI.norberel.Limit1CM3 = CUShort(CDbl(txtEq1Limit.Text) * 100)
        If grpboxEQ2.Visible Then MainMDI.norberel.Limit2CM3 = CUShort(CDbl(txtEq2Limit.Text) * 100)

        ' The count is written last. Equations that the new count hides keep their old stored
        ' values and reappear if the count is raised again.
        MainMDI.norberel.NoOfEquationsCM3 = CByte(cmbNoOfEquations.SelectedIndex + 1)
        MsgBox("Calibration Equations Updated")
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Validates and saves exactly as btnOK_Click does, and then moves to the next wizard page
    ''' instead of showing a message.
    ''' </summary>
    Private Sub btnWiznext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWiznext.Click


        'Validating input
        If CheckInputNumeric(txtEq1multiplier.Text, 0.0001, 1, "Equation1 Multiplier") = False Then Exit Sub
        If CheckInputNumericConstant(txtEq1Constant.Text, 0, 0.9999, "Equation1 Constant") = False Then Exit Sub
        If CheckInputNumeric(txtEq1Limit.Text, 0.0001, 99.99, "Equation1 Limit") = False Then Exit Sub

        If grpboxEQ2.Visible = True Then
            If CheckInputNumeric(txtEq2Multiplier.Text, 0.0001, 1, "Equation2 Multiplier") = False Then Exit Sub
            If CheckInputNumericConstant(txtEq2Constant.Text, 0, 0.9999, "Equation2 Constant") = False Then Exit Sub
            If CheckInputNumeric(txtEq2Limit.Text, 0.0001, 99.99, "Equation2 Limit") = False Then Exit Sub
        End If

        If grpboxEQ3.Visible = True Then
            If CheckInputNumeric(txtEq3Multiplier.Text, 0.0001, 1, "Equation3 Multiplier") = False Then Exit Sub
            If CheckInputNumericConstant(txtEq3Constant.Text, 0, 0.9999, "Equation3 Constant") = False Then Exit Sub
        End If

        'Saving values

        MainMDI.norberel.Multiplier1ForCM3 = CUShort(CDbl(txtEq1Multiplier.Text) * 10000)
        If grpboxEQ2.Visible Then MainMDI.norberel.Multiplier2ForCM3 = CUShort(CDbl(txtEq2Multiplier.Text) * 10000)
        If grpboxEQ3.Visible Then MainMDI.norberel.Multiplier3ForCM3 = CUShort(CDbl(txtEq3Multiplier.Text) * 10000)

        MainMDI.norberel.Constant1ForCM3 = CShort(CDbl(txtEq1Constant.Text) * 10000)
        If grpboxEQ2.Visible Then MainMDI.norberel.Constant2ForCM3 = CShort(CDbl(txtEq2Constant.Text) * 10000)
        If grpboxEQ3.Visible Then MainMDI.norberel.Constant3ForCM3 = CShort(CDbl(txtEq3Constant.Text) * 10000)

        MainMDI.norberel.Limit1CM3 = CUShort(CDbl(txtEq1Limit.Text) * 100)
        If grpboxEQ2.Visible Then MainMDI.norberel.Limit2CM3 = CUShort(CDbl(txtEq2Limit.Text) * 100)

        MainMDI.norberel.NoOfEquationsCM3 = CByte(cmbNoOfEquations.SelectedIndex + 1)

        ' More than three units of the kind counted by NoOfCM means another calibration page
        ' follows; otherwise the wizard goes on to AvTime4.
        If MainMDI.norberel.NoOfCM > 3 Then
            CMCalibration11.Show()
        Else
            AvTime4.Show()
        End If
        Me.Close()

    End Sub

    Private Sub btnWizBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWizBack.Click

        ' Going back neither validates nor saves, so edits made on this page are dropped.
        CMCalibration9.Show()
        Me.Close()
    End Sub

    Private Sub btnWizCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWizCancel.Click
        ' Clearing WizardFlag after closing makes a later standalone open show the OK/Cancel
        ' buttons again.
        Me.Close()
        WizardFlag = False
    End Sub
    ''' <summary>
    ''' Six characters fit a value such as 0.9999, and a leading minus needs one more. MaxLength
    ''' limits only what is typed, not text set in code.
    ''' </summary>
    Private Sub txtEq1Constant_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEq1Constant.TextChanged
        If txtEq1Constant.Text.IndexOf("-") = 0 Then
            txtEq1Constant.MaxLength = 7
        Else
            txtEq1Constant.MaxLength = 6
        End If

    End Sub

    ''' <summary>
    ''' Applies the same minus-sign length rule to the equation 2 constant.
    ''' </summary>
    Private Sub txtEq2Constant_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEq2Constant.TextChanged
        If txtEq2Constant.Text.IndexOf("-") = 0 Then
            txtEq2Constant.MaxLength = 7
        Else
            txtEq2Constant.MaxLength = 6
        End If
    End Sub

    ''' <summary>
    ''' Applies the same minus-sign length rule to the equation 3 constant.
    ''' </summary>
    Private Sub txtEq3Constant_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEq3Constant.TextChanged
        If txtEq3Constant.Text.IndexOf("-") = 0 Then
            txtEq3Constant.MaxLength = 7
        Else
            txtEq3Constant.MaxLength = 6
        End If
    End Sub

    ''' <summary>
    ''' KeyPress runs before the character is inserted. Raising MaxLength here lets a minus typed at
    ''' the start of an already full six-character box get in; TextChanged then keeps the limit at 7
    ''' while the minus stays.
    ''' </summary>
    Private Sub txtEq1Constant_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEq1Constant.KeyPress
        If e.KeyChar = "-" And txtEq1Constant.SelectionStart = 0 Then
            txtEq1Constant.MaxLength = 7
        End If
    End Sub

    ''' <summary>
    ''' Does the same early widening for the equation 2 constant.
    ''' </summary>
    Private Sub txtEq2Constant_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEq2Constant.KeyPress
        If e.KeyChar = "-" And txtEq2Constant.SelectionStart = 0 Then
            txtEq2Constant.MaxLength = 7
        End If
    End Sub

    ''' <summary>
    ''' Does the same early widening for the equation 3 constant.
    ''' </summary>
    Private Sub txtEq3Constant_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEq3Constant.KeyPress
        If e.KeyChar = "-" And txtEq3Constant.SelectionStart = 0 Then
            txtEq3Constant.MaxLength = 7
        End If
    End Sub
End Class
