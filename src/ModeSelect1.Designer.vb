<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ModeSelect1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ModeSelect1))
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.opVelocity = New System.Windows.Forms.RadioButton()
        Me.opCounter = New System.Windows.Forms.RadioButton()
        Me.btnWiznext = New System.Windows.Forms.Button()
        Me.btnWizBack = New System.Windows.Forms.Button()
        Me.btnWizCancel = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(366, 270)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(461, 270)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 7
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.opVelocity)
        Me.GroupBox1.Controls.Add(Me.opCounter)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(86, 80)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(396, 152)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Select Mode of Operation"
        '
        'opVelocity
        '
        Me.opVelocity.AutoSize = True
        Me.opVelocity.Location = New System.Drawing.Point(26, 73)
        Me.opVelocity.Name = "opVelocity"
        Me.opVelocity.Size = New System.Drawing.Size(317, 20)
        Me.opVelocity.TabIndex = 1
        Me.opVelocity.TabStop = True
        Me.opVelocity.Text = "Velocity[Requires Calibration Equation(s)]"
        Me.opVelocity.UseVisualStyleBackColor = True
        '
        'opCounter
        '
        Me.opCounter.AutoSize = True
        Me.opCounter.Location = New System.Drawing.Point(26, 31)
        Me.opCounter.Name = "opCounter"
        Me.opCounter.Size = New System.Drawing.Size(79, 20)
        Me.opCounter.TabIndex = 0
        Me.opCounter.TabStop = True
        Me.opCounter.Text = "Counter"
        Me.opCounter.UseVisualStyleBackColor = True
        '
        'btnWiznext
        '
        Me.btnWiznext.Location = New System.Drawing.Point(263, 270)
        Me.btnWiznext.Name = "btnWiznext"
        Me.btnWiznext.Size = New System.Drawing.Size(75, 23)
        Me.btnWiznext.TabIndex = 9
        Me.btnWiznext.Text = "Next"
        Me.btnWiznext.UseVisualStyleBackColor = True
        Me.btnWiznext.Visible = False
        '
        'btnWizBack
        '
        Me.btnWizBack.Location = New System.Drawing.Point(182, 270)
        Me.btnWizBack.Name = "btnWizBack"
        Me.btnWizBack.Size = New System.Drawing.Size(75, 23)
        Me.btnWizBack.TabIndex = 10
        Me.btnWizBack.Text = "Back"
        Me.btnWizBack.UseVisualStyleBackColor = True
        Me.btnWizBack.Visible = False
        '
        'btnWizCancel
        '
        Me.btnWizCancel.Location = New System.Drawing.Point(101, 270)
        Me.btnWizCancel.Name = "btnWizCancel"
        Me.btnWizCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnWizCancel.TabIndex = 11
        Me.btnWizCancel.Text = "Cancel"
        Me.btnWizCancel.UseVisualStyleBackColor = True
        Me.btnWizCancel.Visible = False
        '
        'ModeSelect1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(568, 313)
        Me.Controls.Add(Me.btnWizCancel)
        Me.Controls.Add(Me.btnWizBack)
        Me.Controls.Add(Me.btnWiznext)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ModeSelect1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Virtualware-2020 [NORBEREL-K20]"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents opVelocity As System.Windows.Forms.RadioButton
    Friend WithEvents opCounter As System.Windows.Forms.RadioButton
    Friend WithEvents btnWiznext As System.Windows.Forms.Button
    Friend WithEvents btnWizBack As System.Windows.Forms.Button
    Friend WithEvents btnWizCancel As System.Windows.Forms.Button
End Class
