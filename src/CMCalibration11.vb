''' <summary>
''' Edits up to three calibration equations (multiplier, constant and upper limit each) stored as
''' scaled integers in the CM4 fields of MainMDI.norberel. Load divides the stored values down into
''' text boxes, and OK or wizard Next validates the visible equations, multiplies the text back up
''' and writes it. The equation-count combo toggles the group boxes, and that visibility decides
''' both which fields are checked and which stored values are overwritten. Each limit box is
''' mirrored into the next equation's lower-limit box. The WizardFlag global switches between
''' standalone OK/Cancel and wizard Back/Next/Cancel, which chains to CMCalibration10,
''' CMCalibration12 or AvTime4.
''' </summary>
Public Class CMCalibration11
    Public Sub New()
        InitializeComponent()
        ' Mono shows an MDI child only when it is one before its window is made; the assignment
        ' in Load then finds it already set.
        Me.MdiParent = MainMDI
    End Sub


    Private Sub CMCalibration11_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MdiParent = MainMDI
        Dim borderWidth, titleBarHeight As Integer


        ' Enter and Esc follow the mode, so in the wizard they trigger Next and the wizard Cancel
        ' rather than the hidden OK/Cancel buttons.
        If WizardFlag = False Then               'Looking for non wizard mode
            Me.AcceptButton = btnOK
            Me.CancelButton = btnCancel
            btnWizBack.Visible = False
            btnWizCancel.Visible = False
            btnWiznext.Visible = False
            btnOK.Visible = True
            btnCancel.Visible = True
        Else
            Me.AcceptButton = btnWiznext
            Me.CancelButton = btnWizCancel
            btnOK.Visible = False
            btnCancel.Visible = False
            btnWizBack.Visible = True
            btnWizCancel.Visible = True
            btnWiznext.Visible = True
            ' The wizard buttons sit in one row at y=270, with Cancel leftmost, then Back, then
            ' Next.
            btnWiznext.Location = New Point(460, 270)
            btnWizBack.Location = New Point(380, 270)
            btnWizCancel.Location = New Point(300, 270)
        End If

        '''''middle position start''''''''
        borderWidth = MainMDI.Width - MainMDI.ClientSize.Width
        ' The border and title sizes are the MainMDI outer size minus its client size. For
        ' example, a 1024-wide parent with a 1008-wide client gives 16, and a 500-wide form gets
        ' Left = round((1024 - 16 - 500) / 2) = 254.
        titleBarHeight = MainMDI.Height - MainMDI.ClientSize.Height
        Me.Left = Math.Round((MainMDI.Width - borderWidth - Me.Width) / 2, 0)
        Me.Top = Math.Round((MainMDI.Height - titleBarHeight - Me.Height) / 2, 0)
        '''''''''''''''''''middle end''''''''''''''''''''''''''


        cmbNoOfEquations.BeginUpdate()
        ' The items are "1" to "3" in order, so SelectedIndex is always the equation count minus
        ' one, which the save code relies on.
        cmbNoOfEquations.Items.Add("1")
        cmbNoOfEquations.Items.Add("2")
        cmbNoOfEquations.Items.Add("3")
        cmbNoOfEquations.EndUpdate()
        cmbNoOfEquations.DropDownStyle = ComboBoxStyle.DropDownList

        ' Setting SelectedIndex here also raises SelectedIndexChanged, which repeats the
        ' visibility work. A stored count other than 1, 2 or 3 matches no case, so the combo stays
        ' unselected and the groups keep their designed visibility.
        Select Case MainMDI.norberel.NoOfEquationsCM4
            Case 1
                cmbNoOfEquations.SelectedIndex = 0
                grpboxEQ1.Visible = True
                grpboxEQ2.Visible = False
                grpboxEQ3.Visible = False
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

        ' Multipliers and constants are stored times 10000 and shown with four decimals, so one
        ' stored unit is 0.0001, the smallest multiplier the save check allows. TriState.True
        ' keeps the leading zero, as in "0.0001".
        txtEq1multiplier.Text = FormatNumber(MainMDI.norberel.Multiplier1ForCM4 / 10000, 4, TriState.True)
        txtEq2Multiplier.Text = FormatNumber(MainMDI.norberel.Multiplier2ForCM4 / 10000, 4, TriState.True)
        txtEq3Multiplier.Text = FormatNumber(MainMDI.norberel.Multiplier3ForCM4 / 10000, 4, TriState.True)
        txtEq1Constant.Text = FormatNumber(MainMDI.norberel.Constant1ForCM4 / 10000, 4, TriState.True)
        txtEq2Constant.Text = FormatNumber(MainMDI.norberel.Constant2ForCM4 / 10000, 4, TriState.True)
        txtEq3Constant.Text = FormatNumber(MainMDI.norberel.Constant3ForCM4 / 10000, 4, TriState.True)
        If MainMDI.norberel.NoOfEquationsCM4 <> 1 Then txtEq1Limit.Text = FormatNumber(MainMDI.norberel.Limit1CM4 / 100, 2, TriState.True)
        ' Limits are stored times 100. No third limit is loaded or saved; equation 3 only gets a
        ' lower limit, which this assignment fills through txtEq2Limit_TextChanged.
        txtEq2Limit.Text = FormatNumber(MainMDI.norberel.Limit2CM4 / 100, 2, TriState.True)
    End Sub

    Private Sub cmbNoOfEquations_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbNoOfEquations.SelectedIndexChanged

        ' Choosing one equation forces the fixed 99.99 limit. Choosing two or three only unlocks
        ' the box, so 99.99 stays there until the user edits it.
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

    Private Sub txtEq1Limit_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEq1Limit.TextChanged
        ' Equation 2's range starts where equation 1's ends. This handler also runs on
        ' programmatic changes, so Load and the combo handler keep the lower limit in step.
        txtEq2LowerLimit.Text = txtEq1Limit.Text
    End Sub

    Private Sub txtEq2Limit_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEq2Limit.TextChanged
        txtEq3LowerLimit.Text = txtEq2Limit.Text
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Checks run in a fixed order: equation 1's multiplier, constant and limit, then equation
        ' 2 if visible, then equation 3's multiplier and constant if visible. The first failure
        ' exits before anything is written, so the stored values are left untouched.
        If Not CheckInputNumeric(txtEq1multiplier.Text, 0.0001, 1, "Equation1 Multiplier") Then
            Exit Sub
        End If

        If Not CheckInputNumericConstant(txtEq1Constant.Text, 0.0, 0.9999, "Equation1 Constant") Then
            Exit Sub
        End If

        If Not CheckInputNumeric(txtEq1Limit.Text, 0.0001, 99.99, "Equation1 Limit") Then
            Exit Sub
        End If


        If grpboxEQ2.Visible = True Then
            If Not CheckInputNumeric(txtEq2Multiplier.Text, 0.0001, 1, "Equation2 Multiplier") Then
                Exit Sub
            End If

            If Not CheckInputNumericConstant(txtEq2Constant.Text, 0, 0.9999, "Equation2 Constant") Then
                Exit Sub
            End If

            If Not CheckInputNumeric(txtEq2Limit.Text, 0.0001, 99.99, "Equation2 Limit") Then
                Exit Sub
            End If
        End If

        If grpboxEQ3.Visible = True Then
            If Not CheckInputNumeric(txtEq3Multiplier.Text, 0.0001, 1, "Equation3 Multiplier") Then
                Exit Sub
            End If

            If Not CheckInputNumericConstant(txtEq3Constant.Text, 0, 0.9999, "Equation3 Constant") Then
                Exit Sub
            End If
        End If

        ' Reverse of the load scaling: "0.2500" * 10000 = 2500, "12.50" * 100 = 1250. CDbl reads
        ' the culture's decimal separator, as FormatNumber wrote it.
        MainMDI.norberel.Multiplier1ForCM4 = CDbl(txtEq1multiplier.Text) * 10000
        ' Hidden equations keep their stored values.
        If grpboxEQ2.Visible Then MainMDI.norberel.Multiplier2ForCM4 = CDbl(txtEq2Multiplier.Text) * 10000
        ' Equation 3 has no stored limit, so only Limit1 and Limit2 are written below.
        If grpboxEQ3.Visible Then MainMDI.norberel.Multiplier3ForCM4 = CDbl(txtEq3Multiplier.Text) * 10000
        MainMDI.norberel.Constant1ForCM4 = CDbl(txtEq1Constant.Text) * 10000
        If grpboxEQ2.Visible Then MainMDI.norberel.Constant2ForCM4 = CDbl(txtEq2Constant.Text) * 10000
        If grpboxEQ3.Visible Then MainMDI.norberel.Constant3ForCM4 = CDbl(txtEq3Constant.Text) * 10000
        MainMDI.norberel.Limit1CM4 = CDbl(txtEq1Limit.Text) * 100
        If grpboxEQ2.Visible Then MainMDI.norberel.Limit2CM4 = CDbl(txtEq2Limit.Text) * 100
        ' The count is derived from the combo index: index 2 saves 3 equations.
        MainMDI.norberel.NoOfEquationsCM4 = cmbNoOfEquations.SelectedIndex + 1

        MsgBox("Calibration Equations Updated")
        ' Closing follows the confirmation, so the message box blocks until it is dismissed.
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnWiznext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWiznext.Click
        ' Validation and saving match btnOK_Click; only the step afterwards differs, moving to the
        ' next wizard page instead of showing a message.
        If Not CheckInputNumeric(txtEq1multiplier.Text, 0.0001, 1, "Equation1 Multiplier") Then
            Exit Sub
        End If

        If Not CheckInputNumericConstant(txtEq1Constant.Text, 0.0, 0.9999, "Equation1 Constant") Then
            Exit Sub
        End If

        If Not CheckInputNumeric(txtEq1Limit.Text, 0.0001, 99.99, "Equation1 Limit") Then
            Exit Sub
        End If


        If grpboxEQ2.Visible = True Then
            If Not CheckInputNumeric(txtEq2Multiplier.Text, 0.0001, 1, "Equation2 Multiplier") Then
                Exit Sub
            End If

            If Not CheckInputNumericConstant(txtEq2Constant.Text, 0, 0.9999, "Equation2 Constant") Then
                Exit Sub
            End If

            If Not CheckInputNumeric(txtEq2Limit.Text, 0.0001, 99.99, "Equation2 Limit") Then
                Exit Sub
            End If
        End If

        If grpboxEQ3.Visible = True Then
            If Not CheckInputNumeric(txtEq3Multiplier.Text, 0.0001, 1, "Equation3 Multiplier") Then
                Exit Sub
            End If

            If Not CheckInputNumericConstant(txtEq3Constant.Text, 0, 0.9999, "Equation3 Constant") Then
                Exit Sub
            End If
        End If

        MainMDI.norberel.Multiplier1ForCM4 = CDbl(txtEq1multiplier.Text) * 10000
        If grpboxEQ2.Visible Then MainMDI.norberel.Multiplier2ForCM4 = CDbl(txtEq2Multiplier.Text) * 10000
        If grpboxEQ3.Visible Then MainMDI.norberel.Multiplier3ForCM4 = CDbl(txtEq3Multiplier.Text) * 10000
        MainMDI.norberel.Constant1ForCM4 = CDbl(txtEq1Constant.Text) * 10000
        If grpboxEQ2.Visible Then MainMDI.norberel.Constant2ForCM4 = CDbl(txtEq2Constant.Text) * 10000
        If grpboxEQ3.Visible Then MainMDI.norberel.Constant3ForCM4 = CDbl(txtEq3Constant.Text) * 10000
        MainMDI.norberel.Limit1CM4 = CDbl(txtEq1Limit.Text) * 100
        If grpboxEQ2.Visible Then MainMDI.norberel.Limit2CM4 = CDbl(txtEq2Limit.Text) * 100
        MainMDI.norberel.NoOfEquationsCM4 = cmbNoOfEquations.SelectedIndex + 1
        ' More than four CM units sends the wizard to the next calibration page; otherwise it
        ' skips to AvTime4. The next form is shown before this one closes.
        If MainMDI.norberel.NoOfCM > 4 Then
            CMCalibration12.Show()
        Else
            AvTime4.Show()
        End If

        Me.Close()
    End Sub

    Private Sub btnWizBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWizBack.Click
        ' Going back discards this page's edits, since nothing is written to norberel.
        CMCalibration10.Show()
        Me.Close()
    End Sub

    Private Sub btnWizCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWizCancel.Click
        Me.Close()
        ' Clearing the flag after closing takes later forms out of wizard mode; nothing on this
        ' page is saved.
        WizardFlag = False
    End Sub

    Private Sub txtEq1Constant_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEq1Constant.TextChanged
        ' MaxLength 6 fits "0.9999", the largest constant the save check accepts. A leading minus
        ' needs one more character, as in "-0.9999". Lowering MaxLength does not cut text that is
        ' already present.
        If txtEq1Constant.Text.IndexOf("-") = 0 Then
            txtEq1Constant.MaxLength = 7
        Else
            txtEq1Constant.MaxLength = 6
        End If
    End Sub

    Private Sub txtEq2Constant_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEq2Constant.TextChanged
        If txtEq2Constant.Text.IndexOf("-") = 0 Then
            txtEq2Constant.MaxLength = 7
        Else
            txtEq2Constant.MaxLength = 6
        End If
    End Sub

    Private Sub txtEq3Constant_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEq3Constant.TextChanged
        If txtEq3Constant.Text.IndexOf("-") = 0 Then
            txtEq3Constant.MaxLength = 7
        Else
            txtEq3Constant.MaxLength = 6
        End If
    End Sub

    Private Sub txtEq1Constant_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEq1Constant.KeyPress
        ' KeyPress fires before the character is inserted, so TextChanged has not seen the minus
        ' yet. With "0.9999" already typed and the caret at 0, this raises the limit first so the
        ' minus fits as the seventh character.
        If e.KeyChar = "-" And txtEq1Constant.SelectionStart = 0 Then
            txtEq1Constant.MaxLength = 7
        End If
    End Sub
    Private Sub txtEq2Constant_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEq2Constant.KeyPress
        ' Same early MaxLength raise as for equation 1, applied to equation 2's constant.
        If e.KeyChar = "-" And txtEq2Constant.SelectionStart = 0 Then
            txtEq2Constant.MaxLength = 7
        End If
    End Sub
    Private Sub txtEq3Constant_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEq3Constant.KeyPress
        ' Same early MaxLength raise, applied to equation 3's constant.
        If e.KeyChar = "-" And txtEq3Constant.SelectionStart = 0 Then
            txtEq3Constant.MaxLength = 7
        End If
    End Sub
End Class
