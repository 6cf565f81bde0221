<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CMCalibration11
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CMCalibration11))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.grpboxEQ3 = New System.Windows.Forms.GroupBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtEq3LowerLimit = New System.Windows.Forms.TextBox
        Me.txtEq3Limit = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtEq3Constant = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtEq3Multiplier = New System.Windows.Forms.TextBox
        Me.grpboxEQ2 = New System.Windows.Forms.GroupBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtEq2LowerLimit = New System.Windows.Forms.TextBox
        Me.txtEq2Limit = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtEq2Constant = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtEq2Multiplier = New System.Windows.Forms.TextBox
        Me.grpboxEQ1 = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtEq1LowerLimit = New System.Windows.Forms.TextBox
        Me.txtEq1Limit = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtEq1Constant = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtEq1multiplier = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbNoOfEquations = New System.Windows.Forms.ComboBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnWizCancel = New System.Windows.Forms.Button
        Me.btnWizBack = New System.Windows.Forms.Button
        Me.btnWiznext = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.grpboxEQ3.SuspendLayout()
        Me.grpboxEQ2.SuspendLayout()
        Me.grpboxEQ1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.grpboxEQ3)
        Me.GroupBox1.Controls.Add(Me.grpboxEQ2)
        Me.GroupBox1.Controls.Add(Me.grpboxEQ1)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.cmbNoOfEquations)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(544, 239)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Current Meter 4 Calibration Data"
        '
        'grpboxEQ3
        '
        Me.grpboxEQ3.Controls.Add(Me.Label10)
        Me.grpboxEQ3.Controls.Add(Me.txtEq3LowerLimit)
        Me.grpboxEQ3.Controls.Add(Me.txtEq3Limit)
        Me.grpboxEQ3.Controls.Add(Me.Label11)
        Me.grpboxEQ3.Controls.Add(Me.Label12)
        Me.grpboxEQ3.Controls.Add(Me.txtEq3Constant)
        Me.grpboxEQ3.Controls.Add(Me.Label13)
        Me.grpboxEQ3.Controls.Add(Me.txtEq3Multiplier)
        Me.grpboxEQ3.Location = New System.Drawing.Point(6, 158)
        Me.grpboxEQ3.Name = "grpboxEQ3"
        Me.grpboxEQ3.Size = New System.Drawing.Size(532, 40)
        Me.grpboxEQ3.TabIndex = 4
        Me.grpboxEQ3.TabStop = False
        Me.grpboxEQ3.Text = "Equation 3"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(400, 15)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(71, 16)
        Me.Label10.TabIndex = 7
        Me.Label10.Text = "< RPS <="
        '
        'txtEq3LowerLimit
        '
        Me.txtEq3LowerLimit.Location = New System.Drawing.Point(345, 12)
        Me.txtEq3LowerLimit.Name = "txtEq3LowerLimit"
        Me.txtEq3LowerLimit.Size = New System.Drawing.Size(49, 22)
        Me.txtEq3LowerLimit.TabIndex = 6
        Me.txtEq3LowerLimit.Text = "00.00"
        '
        'txtEq3Limit
        '
        Me.txtEq3Limit.Location = New System.Drawing.Point(477, 12)
        Me.txtEq3Limit.Name = "txtEq3Limit"
        Me.txtEq3Limit.Size = New System.Drawing.Size(49, 22)
        Me.txtEq3Limit.TabIndex = 5
        Me.txtEq3Limit.Text = "99.99"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(304, 15)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(35, 16)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = "For "
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 15)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(83, 16)
        Me.Label12.TabIndex = 3
        Me.Label12.Text = "Multiplier ="
        '
        'txtEq3Constant
        '
        Me.txtEq3Constant.Location = New System.Drawing.Point(244, 12)
        Me.txtEq3Constant.MaxLength = 6
        Me.txtEq3Constant.Name = "txtEq3Constant"
        Me.txtEq3Constant.Size = New System.Drawing.Size(54, 22)
        Me.txtEq3Constant.TabIndex = 2
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(158, 15)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(80, 16)
        Me.Label13.TabIndex = 1
        Me.Label13.Text = "Constant ="
        '
        'txtEq3Multiplier
        '
        Me.txtEq3Multiplier.Location = New System.Drawing.Point(91, 12)
        Me.txtEq3Multiplier.MaxLength = 6
        Me.txtEq3Multiplier.Name = "txtEq3Multiplier"
        Me.txtEq3Multiplier.Size = New System.Drawing.Size(61, 22)
        Me.txtEq3Multiplier.TabIndex = 0
        '
        'grpboxEQ2
        '
        Me.grpboxEQ2.Controls.Add(Me.Label6)
        Me.grpboxEQ2.Controls.Add(Me.txtEq2LowerLimit)
        Me.grpboxEQ2.Controls.Add(Me.txtEq2Limit)
        Me.grpboxEQ2.Controls.Add(Me.Label7)
        Me.grpboxEQ2.Controls.Add(Me.Label8)
        Me.grpboxEQ2.Controls.Add(Me.txtEq2Constant)
        Me.grpboxEQ2.Controls.Add(Me.Label9)
        Me.grpboxEQ2.Controls.Add(Me.txtEq2Multiplier)
        Me.grpboxEQ2.Location = New System.Drawing.Point(6, 112)
        Me.grpboxEQ2.Name = "grpboxEQ2"
        Me.grpboxEQ2.Size = New System.Drawing.Size(532, 40)
        Me.grpboxEQ2.TabIndex = 3
        Me.grpboxEQ2.TabStop = False
        Me.grpboxEQ2.Text = "Equation 2"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(400, 15)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(71, 16)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "< RPS <="
        '
        'txtEq2LowerLimit
        '
        Me.txtEq2LowerLimit.Location = New System.Drawing.Point(345, 12)
        Me.txtEq2LowerLimit.Name = "txtEq2LowerLimit"
        Me.txtEq2LowerLimit.Size = New System.Drawing.Size(49, 22)
        Me.txtEq2LowerLimit.TabIndex = 6
        Me.txtEq2LowerLimit.Text = "00.00"
        '
        'txtEq2Limit
        '
        Me.txtEq2Limit.Location = New System.Drawing.Point(477, 12)
        Me.txtEq2Limit.MaxLength = 6
        Me.txtEq2Limit.Name = "txtEq2Limit"
        Me.txtEq2Limit.Size = New System.Drawing.Size(49, 22)
        Me.txtEq2Limit.TabIndex = 5
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(304, 15)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(35, 16)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "For "
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 15)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(83, 16)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "Multiplier ="
        '
        'txtEq2Constant
        '
        Me.txtEq2Constant.Location = New System.Drawing.Point(244, 12)
        Me.txtEq2Constant.MaxLength = 6
        Me.txtEq2Constant.Name = "txtEq2Constant"
        Me.txtEq2Constant.Size = New System.Drawing.Size(54, 22)
        Me.txtEq2Constant.TabIndex = 2
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(158, 15)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(80, 16)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Constant ="
        '
        'txtEq2Multiplier
        '
        Me.txtEq2Multiplier.Location = New System.Drawing.Point(91, 12)
        Me.txtEq2Multiplier.MaxLength = 6
        Me.txtEq2Multiplier.Name = "txtEq2Multiplier"
        Me.txtEq2Multiplier.Size = New System.Drawing.Size(61, 22)
        Me.txtEq2Multiplier.TabIndex = 0
        '
        'grpboxEQ1
        '
        Me.grpboxEQ1.Controls.Add(Me.Label5)
        Me.grpboxEQ1.Controls.Add(Me.txtEq1LowerLimit)
        Me.grpboxEQ1.Controls.Add(Me.txtEq1Limit)
        Me.grpboxEQ1.Controls.Add(Me.Label4)
        Me.grpboxEQ1.Controls.Add(Me.Label3)
        Me.grpboxEQ1.Controls.Add(Me.txtEq1Constant)
        Me.grpboxEQ1.Controls.Add(Me.Label2)
        Me.grpboxEQ1.Controls.Add(Me.txtEq1multiplier)
        Me.grpboxEQ1.Location = New System.Drawing.Point(6, 66)
        Me.grpboxEQ1.Name = "grpboxEQ1"
        Me.grpboxEQ1.Size = New System.Drawing.Size(532, 40)
        Me.grpboxEQ1.TabIndex = 2
        Me.grpboxEQ1.TabStop = False
        Me.grpboxEQ1.Text = "Equation 1"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(400, 15)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(71, 16)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "< RPS <="
        '
        'txtEq1LowerLimit
        '
        Me.txtEq1LowerLimit.Location = New System.Drawing.Point(345, 12)
        Me.txtEq1LowerLimit.Name = "txtEq1LowerLimit"
        Me.txtEq1LowerLimit.Size = New System.Drawing.Size(49, 22)
        Me.txtEq1LowerLimit.TabIndex = 6
        Me.txtEq1LowerLimit.Text = "00.00"
        '
        'txtEq1Limit
        '
        Me.txtEq1Limit.Location = New System.Drawing.Point(477, 12)
        Me.txtEq1Limit.MaxLength = 6
        Me.txtEq1Limit.Name = "txtEq1Limit"
        Me.txtEq1Limit.Size = New System.Drawing.Size(49, 22)
        Me.txtEq1Limit.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(304, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 16)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "For "
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(83, 16)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Multiplier ="
        '
        'txtEq1Constant
        '
        Me.txtEq1Constant.Location = New System.Drawing.Point(244, 15)
        Me.txtEq1Constant.MaxLength = 6
        Me.txtEq1Constant.Name = "txtEq1Constant"
        Me.txtEq1Constant.Size = New System.Drawing.Size(54, 22)
        Me.txtEq1Constant.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(158, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Constant ="
        '
        'txtEq1multiplier
        '
        Me.txtEq1multiplier.Location = New System.Drawing.Point(91, 12)
        Me.txtEq1multiplier.MaxLength = 6
        Me.txtEq1multiplier.Name = "txtEq1multiplier"
        Me.txtEq1multiplier.Size = New System.Drawing.Size(61, 22)
        Me.txtEq1multiplier.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(92, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(152, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Number of Equations"
        '
        'cmbNoOfEquations
        '
        Me.cmbNoOfEquations.FormattingEnabled = True
        Me.cmbNoOfEquations.Location = New System.Drawing.Point(250, 22)
        Me.cmbNoOfEquations.Name = "cmbNoOfEquations"
        Me.cmbNoOfEquations.Size = New System.Drawing.Size(44, 24)
        Me.cmbNoOfEquations.TabIndex = 0
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(461, 270)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(376, 270)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnWizCancel
        '
        Me.btnWizCancel.Location = New System.Drawing.Point(101, 270)
        Me.btnWizCancel.Name = "btnWizCancel"
        Me.btnWizCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnWizCancel.TabIndex = 14
        Me.btnWizCancel.Text = "Cancel"
        Me.btnWizCancel.UseVisualStyleBackColor = True
        Me.btnWizCancel.Visible = False
        '
        'btnWizBack
        '
        Me.btnWizBack.Location = New System.Drawing.Point(182, 270)
        Me.btnWizBack.Name = "btnWizBack"
        Me.btnWizBack.Size = New System.Drawing.Size(75, 23)
        Me.btnWizBack.TabIndex = 13
        Me.btnWizBack.Text = "Back"
        Me.btnWizBack.UseVisualStyleBackColor = True
        Me.btnWizBack.Visible = False
        '
        'btnWiznext
        '
        Me.btnWiznext.Location = New System.Drawing.Point(263, 270)
        Me.btnWiznext.Name = "btnWiznext"
        Me.btnWiznext.Size = New System.Drawing.Size(75, 23)
        Me.btnWiznext.TabIndex = 12
        Me.btnWiznext.Text = "Next"
        Me.btnWiznext.UseVisualStyleBackColor = True
        Me.btnWiznext.Visible = False
        '
        'CMCalibration11
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(568, 313)
        Me.Controls.Add(Me.btnWizCancel)
        Me.Controls.Add(Me.btnWizBack)
        Me.Controls.Add(Me.btnWiznext)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "CMCalibration11"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Calsazo-2020 [NORBEREL-K20]"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.grpboxEQ3.ResumeLayout(False)
        Me.grpboxEQ3.PerformLayout()
        Me.grpboxEQ2.ResumeLayout(False)
        Me.grpboxEQ2.PerformLayout()
        Me.grpboxEQ1.ResumeLayout(False)
        Me.grpboxEQ1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents grpboxEQ3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtEq3LowerLimit As System.Windows.Forms.TextBox
    Friend WithEvents txtEq3Limit As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtEq3Constant As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtEq3Multiplier As System.Windows.Forms.TextBox
    Friend WithEvents grpboxEQ2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtEq2LowerLimit As System.Windows.Forms.TextBox
    Friend WithEvents txtEq2Limit As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtEq2Constant As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtEq2Multiplier As System.Windows.Forms.TextBox
    Friend WithEvents grpboxEQ1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtEq1LowerLimit As System.Windows.Forms.TextBox
    Friend WithEvents txtEq1Limit As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtEq1Constant As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtEq1multiplier As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbNoOfEquations As System.Windows.Forms.ComboBox
    Friend WithEvents btnWizCancel As System.Windows.Forms.Button
    Friend WithEvents btnWizBack As System.Windows.Forms.Button
    Friend WithEvents btnWiznext As System.Windows.Forms.Button
End Class
