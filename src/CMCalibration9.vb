''' <summary>
''' Edits up to three calibration equations (a multiplier, a constant and a limit each) that are
''' stored as scaled integers on MainMDI.norberel. WizardFlag decides whether the form acts as a
''' standalone dialog or as one page of a wizard. Load turns the stored integers into text, and the
''' stored equation count decides which group boxes are shown; after that, the combo handler keeps
''' that visibility in step. OK and Next run the same checks in the same order, then scale the
''' visible equations' values back up and write them together with the count. Each limit box copies
''' its text into the next equation's lower-limit box, and each constant box allows one extra
''' character for a leading minus.
''' </summary>
Public Class CMCalibration9
    Public Sub New()
        InitializeComponent()
        ' Mono shows an MDI child only when it is one before its window is made; the assignment
        ' in Load then finds it already set.
        Me.MdiParent = MainMDI
    End Sub

    Private Sub CMCalibration9_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.MdiParent = MainMDI
        Dim borderWidth, titleBarHeight As Integer

        ' Outside the wizard, Enter and Esc map to OK and Cancel. Inside it, they map to Next and
        ' wizard Cancel, and the three wizard buttons are moved into a row at fixed positions.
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
            btnWiznext.Location = New Point(460, 270)
            btnWizBack.Location = New Point(380, 270)
            btnWizCancel.Location = New Point(300, 270)
        End If

        ' These differences are the frame's total horizontal and vertical thickness, so
        ' subtracting them centres the form within MainMDI's client area. For example, a 1000-wide
        ' window with a 984-wide client area and a 520-wide form gives (1000 - 16 - 520) / 2 =
        ' 232.
        borderWidth = MainMDI.Width - MainMDI.ClientSize.Width
        titleBarHeight = MainMDI.Height - MainMDI.ClientSize.Height
        Me.Left = Math.Round((MainMDI.Width - borderWidth - Me.Width) / 2, 0)
        Me.Top = Math.Round((MainMDI.Height - titleBarHeight - Me.Height) / 2, 0)


        ' The combo's item order matters: the selected index plus one is the equation count, and
        ' DropDownList stops the user typing any other value.
        cmbNoOfEquations.BeginUpdate()
        cmbNoOfEquations.Items.Add("1")

        cmbNoOfEquations.Items.Add("2")

        cmbNoOfEquations.Items.Add("3")

        cmbNoOfEquations.EndUpdate()
        cmbNoOfEquations.DropDownStyle = ComboBoxStyle.DropDownList


        ' Setting SelectedIndex here also raises cmbNoOfEquations_SelectedIndexChanged, which
        ' repeats the same visibility. If the stored count is not 1, 2 or 3, no case runs and the
        ' combo is left with no selection.
        Select Case MainMDI.norberel.NoOfEquationsCM2

            ' With a single equation, its limit is fixed at 99.99 and locked. The stored Limit1CM2
            ' is then never loaded, because of the guard below.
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
        ' Values are stored times 10000; TriState.True keeps the leading zero. For example, 2534
        ' is shown as "0.2534", 500 as "0.0500", and a Short constant of -1250 as "-0.1250".
        txtEq1multiplier.Text = FormatNumber(MainMDI.norberel.Multiplier1ForCM2 / 10000, 4, TriState.True)
        txtEq2Multiplier.Text = FormatNumber(MainMDI.norberel.Multiplier2ForCM2 / 10000, 4, TriState.True)
        txtEq3Multiplier.Text = FormatNumber(MainMDI.norberel.Multiplier3ForCM2 / 10000, 4, TriState.True)
        txtEq1Constant.Text = FormatNumber(MainMDI.norberel.Constant1ForCM2 / 10000, 4, TriState.True)
        txtEq2Constant.Text = FormatNumber(MainMDI.norberel.Constant2ForCM2 / 10000, 4, TriState.True)
        txtEq3Constant.Text = FormatNumber(MainMDI.norberel.Constant3ForCM2 / 10000, 4, TriState.True)
        ' Limits are stored times 100, so 4550 is shown as "45.50". Setting these texts also fires
        ' the TextChanged handlers, which fill the lower-limit boxes of equations 2 and 3.
        If MainMDI.norberel.NoOfEquationsCM2 <> 1 Then txtEq1Limit.Text = FormatNumber(MainMDI.norberel.Limit1CM2 / 100, 2, TriState.True)
        ' Limit2 is loaded even when equation 2 is hidden, so showing it later reveals the stored
        ' value.
        txtEq2Limit.Text = FormatNumber(MainMDI.norberel.Limit2CM2 / 100, 2, TriState.True)
    End Sub

    ''' <summary>
    ''' Keeps the group boxes in step with the chosen count after Load.
    ''' </summary>
    Private Sub cmbNoOfEquations_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbNoOfEquations.SelectedIndexChanged
        Select Case cmbNoOfEquations.SelectedIndex

            ' Going back to one equation overwrites any limit the user typed with 99.99. Choosing
            ' two or three again unlocks the box but leaves 99.99 in it.
            Case 0
                grpboxEQ1.Visible = True
                grpboxEQ2.Visible = False
                grpboxEQ3.Visible = False
                txtEq1Limit.Text = FormatNumber(99.99, 2)
                txtEq1Limit.ReadOnly = True
            ' Equation 3 has no limit box of its own here; its lower limit is taken from equation
            ' 2's limit.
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
    ''' Equation 2 starts where equation 1 ends, so its lower-limit box always mirrors equation 1's
    ''' limit, including the fixed 99.99.
    ''' </summary>
    Private Sub txtEq1Limit_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEq1Limit.TextChanged

        txtEq2LowerLimit.Text = txtEq1Limit.Text
    End Sub

    ''' <summary>
    ''' In the same way, equation 3's lower limit always mirrors equation 2's limit.
    ''' </summary>
    Private Sub txtEq2Limit_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEq2Limit.TextChanged
        txtEq3LowerLimit.Text = txtEq2Limit.Text
    End Sub

    ''' <summary>
    ''' Every check runs before any write, so the first rejected field exits with norberel
    ''' unchanged.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        If CheckInputNumeric(txtEq1multiplier.Text, 0.0001D, 1, "Equation1 Multiplier") = False Then Exit Sub

        If CheckInputNumericConstant(txtEq1Constant.Text, 0.0D, 0.9999, "Equation1 Constant") = False Then Exit Sub

        If CheckInputNumeric(txtEq1Limit.Text, 0.0001D, 99.99, "Equation1 Limit") = False Then Exit Sub

        If grpboxEQ2.Visible = True Then

            If CheckInputNumeric(txtEq2Multiplier.Text, 0.0001D, 1, "Equation2 Multiplier") = False Then Exit Sub

            If CheckInputNumericConstant(txtEq2Constant.Text, 0.0D, 0.9999, "Equation2 Constant") = False Then Exit Sub

            If CheckInputNumeric(txtEq2Limit.Text, 0.0001D, 99.99, "Equation2 Limit") = False Then Exit Sub

        End If

        ' Equation 3 is checked for only its multiplier and constant, matching the fields it
        ' writes below.
        If grpboxEQ3.Visible = True Then

            If CheckInputNumeric(txtEq3Multiplier.Text, 0.0001D, 1, "Equation3 Multiplier") = False Then Exit Sub

            If CheckInputNumericConstant(txtEq3Constant.Text, 0.0D, 0.9999, "Equation3 Constant") = False Then Exit Sub

        End If


        ' Only the visible sets are written; hidden ones keep their stored values. CUShort and
        ' CShort round to nearest, so 0.2534 * 10000 = 2533.99... is
        ' stored as 2534. The checked maxima (10000, 9999, 9999) fit both types.
        MainMDI.norberel.Multiplier1ForCM2 = CUShort(CDbl(txtEq1multiplier.Text) * 10000)
        If grpboxEQ2.Visible Then MainMDI.norberel.Multiplier2ForCM2 = CUShort(CDbl(txtEq2Multiplier.Text) * 10000)
        If grpboxEQ3.Visible Then MainMDI.norberel.Multiplier3ForCM2 = CUShort(CDbl(txtEq3Multiplier.Text) * 10000)
        MainMDI.norberel.Constant1ForCM2 = CShort(CDbl(txtEq1Constant.Text) * 10000)
        If grpboxEQ2.Visible Then MainMDI.norberel.Constant2ForCM2 = CShort(CDbl(txtEq2Constant.Text) * 10000)
        If grpboxEQ3.Visible Then MainMDI.norberel.Constant3ForCM2 = CShort(CDbl(txtEq3Constant.Text) * 10000)
        MainMDI.norberel.Limit1CM2 = CUShort(CDbl(txtEq1Limit.Text) * 100)
        If grpboxEQ2.Visible Then MainMDI.norberel.Limit2CM2 = CUShort(CDbl(txtEq2Limit.Text) * 100)
        ' Index 0, 1 or 2 becomes a count of 1, 2 or 3; this is the value Load switches on next
        ' time.
        MainMDI.norberel.NoOfEquationsCM2 = CByte(cmbNoOfEquations.SelectedIndex + 1)
        MsgBox("Calibration Equations Updated")
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Performs the same validation and writes as btnOK_Click, then moves to the next wizard page
    ''' instead of showing a message.
    ''' </summary>
    Private Sub btnWiznext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWiznext.Click


        If CheckInputNumeric(txtEq1multiplier.Text, 0.0001D, 1, "Equation1 Multiplier") = False Then Exit Sub

        If CheckInputNumericConstant(txtEq1Constant.Text, 0.0D, 0.9999, "Equation1 Constant") = False Then Exit Sub

        If CheckInputNumeric(txtEq1Limit.Text, 0.0001D, 99.99, "Equation1 Limit") = False Then Exit Sub

        If grpboxEQ2.Visible = True Then

            If CheckInputNumeric(txtEq2Multiplier.Text, 0.0001D, 1, "Equation2 Multiplier") = False Then Exit Sub

            If CheckInputNumericConstant(txtEq2Constant.Text, 0.0D, 0.9999, "Equation2 Constant") = False Then Exit Sub

            If CheckInputNumeric(txtEq2Limit.Text, 0.0001D, 99.99, "Equation2 Limit") = False Then Exit Sub

        End If

        If grpboxEQ3.Visible = True Then

            If CheckInputNumeric(txtEq3Multiplier.Text, 0.0001D, 1, "Equation3 Multiplier") = False Then Exit Sub

            If CheckInputNumericConstant(txtEq3Constant.Text, 0.0D, 0.9999, "Equation3 Constant") = False Then Exit Sub

        End If

        MainMDI.norberel.Multiplier1ForCM2 = CUShort(CDbl(txtEq1multiplier.Text) * 10000)
        If grpboxEQ2.Visible Then MainMDI.norberel.Multiplier2ForCM2 = CUShort(CDbl(txtEq2Multiplier.Text) * 10000)
        If grpboxEQ3.Visible Then MainMDI.norberel.Multiplier3ForCM2 = CUShort(CDbl(txtEq3Multiplier.Text) * 10000)
        MainMDI.norberel.Constant1ForCM2 = CShort(CDbl(txtEq1Constant.Text) * 10000)
        If grpboxEQ2.Visible Then MainMDI.norberel.Constant2ForCM2 = CShort(CDbl(txtEq2Constant.Text) * 10000)
        If grpboxEQ3.Visible Then MainMDI.norberel.Constant3ForCM2 = CShort(CDbl(txtEq3Constant.Text) * 10000)
        MainMDI.norberel.Limit1CM2 = CUShort(CDbl(txtEq1Limit.Text) * 100)
        If grpboxEQ2.Visible Then MainMDI.norberel.Limit2CM2 = CUShort(CDbl(txtEq2Limit.Text) * 100)
        MainMDI.norberel.NoOfEquationsCM2 = CByte(cmbNoOfEquations.SelectedIndex + 1)
        ' For example, a NoOfCM of 3 leads to CMCalibration10, while 1 or 2 skips straight to
        ' AvTime4.
        If MainMDI.norberel.NoOfCM > 2 Then

            CMCalibration10.Show()
        Else
            AvTime4.Show()
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns to the previous page without validating or saving anything typed on this page.
    ''' </summary>
    Private Sub btnWizBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWizBack.Click
        CMCalibration8.Show()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Ends the wizard without writing this page's values. WizardFlag is cleared so that later
    ''' openings of these forms use the standalone OK and Cancel layout.
    ''' </summary>
    Private Sub btnWizCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWizCancel.Click
        Me.Close()
        WizardFlag = False
    End Sub

    ''' <summary>
    ''' A constant such as "0.1234" takes six characters, while "-0.1234" takes seven, so the limit
    ''' depends on whether the text starts with a minus. Deleting the minus lowers the limit back to
    ''' six.
    ''' </summary>
    Private Sub txtEq2Constant_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEq2Constant.TextChanged
        If txtEq2Constant.Text.IndexOf("-") = 0 Then
            txtEq2Constant.MaxLength = 7
        Else
            txtEq2Constant.MaxLength = 6
        End If
    End Sub

    Private Sub txtEq1Constant_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEq1Constant.TextChanged
        If txtEq1Constant.Text.IndexOf("-") = 0 Then
            txtEq1Constant.MaxLength = 7
        Else
            txtEq1Constant.MaxLength = 6
        End If
    End Sub

    Private Sub txtEq3Constant_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEq3Constant.TextChanged
        If txtEq3Constant.Text.IndexOf("-") = 0 Then
            txtEq3Constant.MaxLength = 7
        Else
            txtEq3Constant.MaxLength = 6
        End If
    End Sub
    ''' <summary>
    ''' KeyPress runs before the character is inserted, so raising MaxLength here lets a minus typed
    ''' at the start fit even when the box already holds six characters. The TextChanged handler
    ''' then keeps the limit at seven.
    ''' </summary>
    Private Sub txtEq1Constant_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEq1Constant.KeyPress
        If (e.KeyChar = "-") And (txtEq1Constant.SelectionStart = 0) Then
            txtEq1Constant.MaxLength = 7
        End If

    End Sub

    Private Sub txtEq2Constant_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEq2Constant.KeyPress
        If (e.KeyChar = "-") And (txtEq2Constant.SelectionStart = 0) Then
            txtEq2Constant.MaxLength = 7
        End If
    End Sub

    Private Sub txtEq3Constant_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEq3Constant.KeyPress
        If (e.KeyChar = "-") And (txtEq3Constant.SelectionStart = 0) Then
            txtEq3Constant.MaxLength = 7
        End If
    End Sub

End Class
