''' <summary>
''' Edits up to three calibration equations, each with a multiplier, a constant and a limit, stored
''' on MainMDI.norberel under the CM1 fields, with one group box shown per equation as picked in the
''' count combo box. Load turns the stored scaled integers into decimal text, and OK (standalone) or
''' Next (wizard mode, when WizardFlag is set) validates the visible fields and writes them back
''' scaled up again. Each equation's limit text is copied into the next equation's lower-limit box,
''' so the ranges chain one after another. In wizard mode Back returns to NoOfCM5, and Next goes on
''' to CMCalibration9 or AvTime4.
''' </summary>
Public Class CMCalibration8
    Public Sub New()
        InitializeComponent()
        ' Mono shows an MDI child only when it is one before its window is made; the assignment
        ' in Load then finds it already set.
        Me.MdiParent = MainMDI
    End Sub


    Private Sub CMCalibration8_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim titleBarHeight As Integer
        Dim borderWidth As Integer

        Me.MdiParent = MainMDI

        ' Standalone use shows OK/Cancel and makes Enter/Escape press them; wizard use swaps in
        ' Back/Cancel/Next with Next as the Enter default.
        If WizardFlag = False Then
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
            ' Wizard buttons sit right to left on one row at y 270, 80 pixels apart, with Next
            ' rightmost.
            btnWiznext.Location = New Point(460, 270)
            btnWizBack.Location = New Point(380, 270)
            btnWizCancel.Location = New Point(300, 270)
        End If

        ' The frame sizes are the outer size minus the client size, so the form is centred in the
        ' MDI client area; e.g. width 1024 with client 1008 gives border 16, and a 520-wide form
        ' gets Left (1008-520)/2 = 244.
        borderWidth = MainMDI.Width - MainMDI.ClientSize.Width
        titleBarHeight = MainMDI.Height - MainMDI.ClientSize.Height
        Me.Left = ((MainMDI.Width - borderWidth) - Me.Width) / 2
        Me.Top = ((MainMDI.Height - titleBarHeight) - Me.Height) / 2

        ' The choices "1" to "3" sit at indexes 0 to 2, which is why save stores SelectedIndex +
        ' 1; DropDownList stops typed values outside them.
        Me.cmbNoOfEquations.BeginUpdate()
        cmbNoOfEquations.Items.Add("1")
        cmbNoOfEquations.Items.Add("2")
        cmbNoOfEquations.Items.Add("3")
        Me.cmbNoOfEquations.EndUpdate()
        Me.cmbNoOfEquations.DropDownStyle = ComboBoxStyle.DropDownList

        ' Setting SelectedIndex here also raises cmbNoOfEquations_SelectedIndexChanged, which sets
        ' the same visibility; a stored count outside 1 to 3 matches no case and leaves nothing
        ' selected.
        Select Case MainMDI.norberel.NoOfEquationsCM1
            Case 1
                Me.cmbNoOfEquations.SelectedIndex = 0
                Me.grpboxEQ1.Visible = True
                Me.grpboxEQ2.Visible = False
                Me.grpboxEQ3.Visible = False
                ' With a single equation its limit is fixed at the 99.99 maximum, and writing it
                ' also copies 99.99 into equation 2's lower-limit box.
                Me.txtEq1Limit.Text = FormatNumber(99.99, 2)
                Me.txtEq1Limit.ReadOnly = True
            Case 2
                Me.cmbNoOfEquations.SelectedIndex = 1
                Me.grpboxEQ1.Visible = True
                Me.grpboxEQ2.Visible = True
                Me.grpboxEQ3.Visible = False
            Case 3
                Me.cmbNoOfEquations.SelectedIndex = 2
                Me.grpboxEQ1.Visible = True
                Me.grpboxEQ2.Visible = True
                Me.grpboxEQ3.Visible = True
        End Select

        ' Multipliers and constants are stored times 10000, so a stored 5000 shows as 0.5000;
        ' TriState.True forces a leading zero before the point.
        Me.txtEq1multiplier.Text = FormatNumber(MainMDI.norberel.Multiplier1ForCM1 / 10000, 4, TriState.True, TriState.UseDefault, TriState.UseDefault)
        Me.txtEq2Multiplier.Text = FormatNumber(MainMDI.norberel.Multiplier2ForCM1 / 10000, 4, TriState.True, TriState.UseDefault, TriState.UseDefault)
        Me.txtEq3Multiplier.Text = FormatNumber(MainMDI.norberel.Multiplier3ForCM1 / 10000, 4, TriState.True, TriState.UseDefault, TriState.UseDefault)
        Me.txtEq1Constant.Text = FormatNumber(MainMDI.norberel.Constant1ForCM1 / 10000, 4, TriState.True, TriState.UseDefault, TriState.UseDefault)
        Me.txtEq2Constant.Text = FormatNumber(MainMDI.norberel.Constant2ForCM1 / 10000, 4, TriState.True, TriState.UseDefault, TriState.UseDefault)
        Me.txtEq3Constant.Text = FormatNumber(MainMDI.norberel.Constant3ForCM1 / 10000, 4, TriState.True, TriState.UseDefault, TriState.UseDefault)
        ' Skipped for one equation so the fixed 99.99 set above is not overwritten; limits are
        ' stored times 100, so 4550 shows as 45.50.
        If MainMDI.norberel.NoOfEquationsCM1 <> 1 Then Me.txtEq1Limit.Text = FormatNumber(MainMDI.norberel.Limit1CM1 / 100, 2, TriState.True, TriState.UseDefault, TriState.UseDefault)
        Me.txtEq2Limit.Text = FormatNumber(MainMDI.norberel.Limit2CM1 / 100, 2, TriState.True, TriState.UseDefault, TriState.UseDefault)

    End Sub

    ''' <summary>
    ''' Changing back to one equation resets equation 1's limit to 99.99 and locks it, while two or
    ''' three make it editable again without restoring the stored value.
    ''' </summary>
    Private Sub cmbNoOfEquations_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbNoOfEquations.SelectedIndexChanged
        Select Case Me.cmbNoOfEquations.SelectedIndex
            Case 0
                Me.grpboxEQ1.Visible = True
                Me.grpboxEQ2.Visible = False
                Me.grpboxEQ3.Visible = False
                Me.txtEq1Limit.Text = FormatNumber(99.99, 2)
                Me.txtEq1Limit.ReadOnly = True
            Case 1
                Me.txtEq1Limit.ReadOnly = False
                Me.grpboxEQ1.Visible = True
                Me.grpboxEQ2.Visible = True
                Me.grpboxEQ3.Visible = False
            Case 2
                Me.txtEq1Limit.ReadOnly = False
                Me.grpboxEQ1.Visible = True
                Me.grpboxEQ2.Visible = True
                Me.grpboxEQ3.Visible = True
        End Select
    End Sub

    ''' <summary>
    ''' Keeps equation 2's lower bound equal to equation 1's upper limit whenever either is loaded
    ''' or typed.
    ''' </summary>
    Private Sub txtEq1Limit_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEq1Limit.TextChanged
        Me.txtEq2LowerLimit.Text = Me.txtEq1Limit.Text
    End Sub
    ''' <summary>
    ''' Equation 3 has no limit box of its own; its lower bound follows equation 2's limit.
    ''' </summary>
    Private Sub txtEq2Limit_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEq2Limit.TextChanged
        Me.txtEq3LowerLimit.Text = Me.txtEq2Limit.Text
    End Sub

    ''' <summary>
    ''' Each check stops at the first failing field, and nothing is written to norberel until every
    ''' visible field has passed, so a rejected entry leaves all stored values as they were.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If Not CheckInputNumeric(Me.txtEq1multiplier.Text, 0.0001, 1, "Equation1 Multiplier") Then
            Exit Sub
        End If
        If Not CheckInputNumericConstant(Me.txtEq1Constant.Text, 0, 0.9999, "Equation1 Constant") Then
            Exit Sub
        End If
        ' Equation 1's limit is checked even with one equation shown, where it holds the fixed
        ' 99.99 and passes.
        If Not CheckInputNumeric(Me.txtEq1Limit.Text, 0.0001, 99.99, "Equation1 Limit") Then
            Exit Sub
        End If
        If (Me.grpboxEQ2.Visible = True) Then
            If Not CheckInputNumeric(Me.txtEq2Multiplier.Text, 0.0001, 1, "Equation2 Multiplier") Then
                Exit Sub
            End If
            If Not CheckInputNumericConstant(Me.txtEq2Constant.Text, 0, 0.9999, "Equation2 Constant") Then
                Exit Sub
            End If
            If Not CheckInputNumeric(Me.txtEq2Limit.Text, 0.0001, 99.99, "Equation2 Limit") Then
                Exit Sub
            End If
        End If
        If (Me.grpboxEQ3.Visible = True) Then
            If Not CheckInputNumeric(Me.txtEq3Multiplier.Text, 0.0001, 1, "Equation3 Multiplier") Then
                Exit Sub
            End If
            If Not CheckInputNumericConstant(Me.txtEq3Constant.Text, 0, 0.9999, "Equation3 Constant") Then
                Exit Sub
            End If
        End If

        ' Values are scaled back to integers: a multiplier of 0.25 becomes 2500; the range 0.0001
        ' to 1 keeps this within 1 to 10000.
        MainMDI.norberel.Multiplier1ForCM1 = CUShort(CDbl(Me.txtEq1multiplier.Text) * 10000)
        ' Equations 2 and 3 are written back only when shown and checked; hidden ones keep their
        ' stored values.
        If Me.grpboxEQ2.Visible Then MainMDI.norberel.Multiplier2ForCM1 = CUShort(CDbl(Me.txtEq2Multiplier.Text) * 10000)
        If Me.grpboxEQ3.Visible Then MainMDI.norberel.Multiplier3ForCM1 = CUShort(CDbl(Me.txtEq3Multiplier.Text) * 10000)
        ' Constants go through CShort, so after the 0 to 0.9999 check the stored value is at most
        ' 9999 in size.
        MainMDI.norberel.Constant1ForCM1 = CShort(CDbl(Me.txtEq1Constant.Text) * 10000)
        If Me.grpboxEQ2.Visible Then MainMDI.norberel.Constant2ForCM1 = CShort(CDbl(Me.txtEq2Constant.Text) * 10000)
        If Me.grpboxEQ3.Visible Then MainMDI.norberel.Constant3ForCM1 = CShort(CDbl(Me.txtEq3Constant.Text) * 10000)
        ' A limit of 45.5 is stored as 4550; equation 1's limit is written even when fixed at
        ' 99.99, giving 9999.
        MainMDI.norberel.Limit1CM1 = CDbl(Me.txtEq1Limit.Text) * 100
        If Me.grpboxEQ2.Visible Then MainMDI.norberel.Limit2CM1 = CDbl(Me.txtEq2Limit.Text) * 100
        MainMDI.norberel.NoOfEquationsCM1 = Me.cmbNoOfEquations.SelectedIndex + 1
        MsgBox("Calibration Equations Updated")
        Me.Close()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Closes without writing anything, so edits made on the form are dropped.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Same validation and write-back as btnOK_Click, but instead of a message it moves to the next
    ''' wizard page.
    ''' </summary>
    Private Sub btnWiznext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWiznext.Click
        If Not CheckInputNumeric(Me.txtEq1multiplier.Text, 0.0001, 1, "Equation1 Multiplier") Then
            Exit Sub
        End If
        If Not CheckInputNumericConstant(Me.txtEq1Constant.Text, 0, 0.9999, "Equation1 Constant") Then
            Exit Sub
        End If
        If Not CheckInputNumeric(Me.txtEq1Limit.Text, 0.0001, 99.99, "Equation1 Limit") Then
            Exit Sub
        End If
        If (Me.grpboxEQ2.Visible = True) Then
            If Not CheckInputNumeric(Me.txtEq2Multiplier.Text, 0.0001, 1, "Equation2 Multiplier") Then
                Exit Sub
            End If
            If Not CheckInputNumericConstant(Me.txtEq2Constant.Text, 0, 0.9999, "Equation2 Constant") Then
                Exit Sub
            End If
            If Not CheckInputNumeric(Me.txtEq2Limit.Text, 0.0001, 99.99, "Equation2 Limit") Then
                Exit Sub
            End If
        End If
        If (Me.grpboxEQ3.Visible = True) Then
            If Not CheckInputNumeric(Me.txtEq3Multiplier.Text, 0.0001, 1, "Equation3 Multiplier") Then
                Exit Sub
            End If
            If Not CheckInputNumericConstant(Me.txtEq3Constant.Text, 0, 0.9999, "Equation3 Constant") Then
                Exit Sub
            End If
        End If

        MainMDI.norberel.Multiplier1ForCM1 = CUShort(CDbl(Me.txtEq1multiplier.Text) * 10000)
        If Me.grpboxEQ2.Visible Then MainMDI.norberel.Multiplier2ForCM1 = CUShort(CDbl(Me.txtEq2Multiplier.Text) * 10000)
        If Me.grpboxEQ3.Visible Then MainMDI.norberel.Multiplier3ForCM1 = CUShort(CDbl(Me.txtEq3Multiplier.Text) * 10000)
        MainMDI.norberel.Constant1ForCM1 = CShort(CDbl(Me.txtEq1Constant.Text) * 10000)
        If Me.grpboxEQ2.Visible Then MainMDI.norberel.Constant2ForCM1 = CShort(CDbl(Me.txtEq2Constant.Text) * 10000)
        If Me.grpboxEQ3.Visible Then MainMDI.norberel.Constant3ForCM1 = CShort(CDbl(Me.txtEq3Constant.Text) * 10000)
        MainMDI.norberel.Limit1CM1 = CDbl(Me.txtEq1Limit.Text) * 100
        If Me.grpboxEQ2.Visible Then MainMDI.norberel.Limit2CM1 = CDbl(Me.txtEq2Limit.Text) * 100
        MainMDI.norberel.NoOfEquationsCM1 = Me.cmbNoOfEquations.SelectedIndex + 1
        ' With more than one CM the wizard goes on to CMCalibration9; otherwise it skips ahead to
        ' AvTime4.
        If MainMDI.norberel.NoOfCM > 1 Then
            CMCalibration9.Show()
        Else
            AvTime4.Show()
        End If
        Me.Close()
    End Sub

    Private Sub btnWizBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWizBack.Click
        NoOfCM5.Show()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clearing WizardFlag leaves the wizard, so forms opened later show their standalone OK/Cancel
    ''' buttons.
    ''' </summary>
    Private Sub btnWizCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWizCancel.Click
        Me.Close()
        WizardFlag = False
    End Sub

    ''' <summary>
    ''' The length cap allows six characters such as 0.9999, plus one more when the text starts with
    ''' a minus sign, as in -0.9999.
    ''' </summary>
    Private Sub txtEq1Constant_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEq1Constant.TextChanged
        If Me.txtEq1Constant.Text.IndexOf("-") = 0 Then
            Me.txtEq1Constant.MaxLength = 7
        Else
            Me.txtEq1Constant.MaxLength = 6
        End If
    End Sub

    Private Sub txtEq2Constant_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEq2Constant.TextChanged
        If Me.txtEq2Constant.Text.IndexOf("-") = 0 Then
            Me.txtEq2Constant.MaxLength = 7
        Else
            Me.txtEq2Constant.MaxLength = 6
        End If
    End Sub

    Private Sub txtEq3Constant_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEq3Constant.TextChanged
        If Me.txtEq3Constant.Text.IndexOf("-") = 0 Then
            Me.txtEq3Constant.MaxLength = 7
        Else
            Me.txtEq3Constant.MaxLength = 6
        End If
    End Sub

    ''' <summary>
    ''' Raises the cap before a minus typed at the start is inserted, so the seventh character fits;
    ''' the TextChanged handler then recalculates it from the new text.
    ''' </summary>
    Private Sub txtEq1Constant_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEq1Constant.KeyPress
        If e.KeyChar = "-" And txtEq1Constant.SelectionStart = 0 Then
            Me.txtEq1Constant.MaxLength = 7
        End If
    End Sub

    Private Sub txtEq2Constant_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEq2Constant.KeyPress
        If e.KeyChar = "-" And txtEq2Constant.SelectionStart = 0 Then
            Me.txtEq2Constant.MaxLength = 7
        End If
    End Sub

    Private Sub txtEq3Constant_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEq3Constant.KeyPress
        If e.KeyChar = "-" And txtEq3Constant.SelectionStart = 0 Then
            Me.txtEq3Constant.MaxLength = 7
        End If
    End Sub

End Class
