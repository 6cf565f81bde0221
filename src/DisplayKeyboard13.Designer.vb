<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DisplayKeyboard13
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DisplayKeyboard13))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblLcdContrast = New System.Windows.Forms.Label()
        Me.lblBacklightOntime = New System.Windows.Forms.Label()
        Me.lblBacklightIntensity = New System.Windows.Forms.Label()
        Me.ckbCMtone = New System.Windows.Forms.CheckBox()
        Me.ckbKeytone = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbLcdContrast = New System.Windows.Forms.TrackBar()
        Me.tbBacklightOntime = New System.Windows.Forms.TrackBar()
        Me.tbBacklightIntesity = New System.Windows.Forms.TrackBar()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnWizCancel = New System.Windows.Forms.Button()
        Me.btnWizBack = New System.Windows.Forms.Button()
        Me.btnWiznext = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        CType(Me.tbLcdContrast, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbBacklightOntime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbBacklightIntesity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblLcdContrast)
        Me.GroupBox1.Controls.Add(Me.lblBacklightOntime)
        Me.GroupBox1.Controls.Add(Me.lblBacklightIntensity)
        Me.GroupBox1.Controls.Add(Me.ckbCMtone)
        Me.GroupBox1.Controls.Add(Me.ckbKeytone)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.tbLcdContrast)
        Me.GroupBox1.Controls.Add(Me.tbBacklightOntime)
        Me.GroupBox1.Controls.Add(Me.tbBacklightIntesity)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(544, 239)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "User Interface Settings"
        '
        'lblLcdContrast
        '
        Me.lblLcdContrast.AutoSize = True
        Me.lblLcdContrast.Location = New System.Drawing.Point(305, 23)
        Me.lblLcdContrast.Name = "lblLcdContrast"
        Me.lblLcdContrast.Size = New System.Drawing.Size(16, 16)
        Me.lblLcdContrast.TabIndex = 11
        Me.lblLcdContrast.Text = "7"
        Me.lblLcdContrast.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblBacklightOntime
        '
        Me.lblBacklightOntime.Location = New System.Drawing.Point(163, 23)
        Me.lblBacklightOntime.Name = "lblBacklightOntime"
        Me.lblBacklightOntime.Size = New System.Drawing.Size(61, 16)
        Me.lblBacklightOntime.TabIndex = 10
        Me.lblBacklightOntime.Text = "10 secs"
        Me.lblBacklightOntime.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblBacklightIntensity
        '
        Me.lblBacklightIntensity.AutoSize = True
        Me.lblBacklightIntensity.Location = New System.Drawing.Point(44, 23)
        Me.lblBacklightIntensity.Name = "lblBacklightIntensity"
        Me.lblBacklightIntensity.Size = New System.Drawing.Size(41, 16)
        Me.lblBacklightIntensity.TabIndex = 9
        Me.lblBacklightIntensity.Text = "LOW"
        Me.lblBacklightIntensity.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ckbCMtone
        '
        Me.ckbCMtone.AutoSize = True
        Me.ckbCMtone.Location = New System.Drawing.Point(368, 95)
        Me.ckbCMtone.Name = "ckbCMtone"
        Me.ckbCMtone.Size = New System.Drawing.Size(159, 20)
        Me.ckbCMtone.TabIndex = 8
        Me.ckbCMtone.Text = "Current Meter Tone"
        Me.ckbCMtone.UseVisualStyleBackColor = True
        '
        'ckbKeytone
        '
        Me.ckbKeytone.AutoSize = True
        Me.ckbKeytone.Location = New System.Drawing.Point(368, 42)
        Me.ckbKeytone.Name = "ckbKeytone"
        Me.ckbKeytone.Size = New System.Drawing.Size(83, 20)
        Me.ckbKeytone.TabIndex = 7
        Me.ckbKeytone.Text = "Keytone"
        Me.ckbKeytone.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(263, 173)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(97, 42)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Display Contrast"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(146, 173)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 42)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "BackLight On Time"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(18, 173)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 42)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "BackLight Intensity"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'tbLcdContrast
        '
        Me.tbLcdContrast.BackColor = System.Drawing.SystemColors.Control
        Me.tbLcdContrast.Location = New System.Drawing.Point(303, 42)
        Me.tbLcdContrast.Maximum = 7
        Me.tbLcdContrast.Name = "tbLcdContrast"
        Me.tbLcdContrast.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.tbLcdContrast.Size = New System.Drawing.Size(45, 128)
        Me.tbLcdContrast.TabIndex = 2
        '
        'tbBacklightOntime
        '
        Me.tbBacklightOntime.BackColor = System.Drawing.SystemColors.Control
        Me.tbBacklightOntime.Location = New System.Drawing.Point(179, 42)
        Me.tbBacklightOntime.Maximum = 4
        Me.tbBacklightOntime.Minimum = 1
        Me.tbBacklightOntime.Name = "tbBacklightOntime"
        Me.tbBacklightOntime.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.tbBacklightOntime.Size = New System.Drawing.Size(45, 128)
        Me.tbBacklightOntime.TabIndex = 1
        Me.tbBacklightOntime.Value = 4
        '
        'tbBacklightIntesity
        '
        Me.tbBacklightIntesity.BackColor = System.Drawing.SystemColors.Control
        Me.tbBacklightIntesity.Location = New System.Drawing.Point(57, 42)
        Me.tbBacklightIntesity.Maximum = 2
        Me.tbBacklightIntesity.Name = "tbBacklightIntesity"
        Me.tbBacklightIntesity.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.tbBacklightIntesity.Size = New System.Drawing.Size(45, 128)
        Me.tbBacklightIntesity.TabIndex = 0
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
        'DisplayKeyboard13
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
        Me.Name = "DisplayKeyboard13"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Virtualware-2020 [NORBEREL-K20]"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.tbLcdContrast, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbBacklightOntime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbBacklightIntesity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnWizCancel As System.Windows.Forms.Button
    Friend WithEvents btnWizBack As System.Windows.Forms.Button
    Friend WithEvents btnWiznext As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tbLcdContrast As System.Windows.Forms.TrackBar
    Friend WithEvents tbBacklightOntime As System.Windows.Forms.TrackBar
    Friend WithEvents tbBacklightIntesity As System.Windows.Forms.TrackBar
    Friend WithEvents ckbCMtone As System.Windows.Forms.CheckBox
    Friend WithEvents ckbKeytone As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblLcdContrast As System.Windows.Forms.Label
    Friend WithEvents lblBacklightOntime As System.Windows.Forms.Label
    Friend WithEvents lblBacklightIntensity As System.Windows.Forms.Label
End Class
