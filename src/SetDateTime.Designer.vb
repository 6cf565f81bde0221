<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SetDateTime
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblDevice = New System.Windows.Forms.Label()
        Me.lblDeviceTime = New System.Windows.Forms.Label()
        Me.lblPC = New System.Windows.Forms.Label()
        Me.lblPCTime = New System.Windows.Forms.Label()
        Me.btnSetTime = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblDevice)
        Me.GroupBox1.Controls.Add(Me.lblDeviceTime)
        Me.GroupBox1.Controls.Add(Me.lblPC)
        Me.GroupBox1.Controls.Add(Me.lblPCTime)
        Me.GroupBox1.Location = New System.Drawing.Point(118, 84)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(333, 144)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Date && Time"
        '
        'lblDevice
        '
        Me.lblDevice.Location = New System.Drawing.Point(20, 47)
        Me.lblDevice.Name = "lblDevice"
        Me.lblDevice.Size = New System.Drawing.Size(80, 13)
        Me.lblDevice.TabIndex = 0
        Me.lblDevice.Text = "Device:"
        Me.lblDevice.AutoSize = True
        '
        'lblDeviceTime
        '
        Me.lblDeviceTime.Location = New System.Drawing.Point(130, 47)
        Me.lblDeviceTime.Name = "lblDeviceTime"
        Me.lblDeviceTime.Size = New System.Drawing.Size(180, 13)
        Me.lblDeviceTime.TabIndex = 1
        Me.lblDeviceTime.Text = ""
        Me.lblDeviceTime.AutoSize = True
        '
        'lblPC
        '
        Me.lblPC.Location = New System.Drawing.Point(20, 91)
        Me.lblPC.Name = "lblPC"
        Me.lblPC.Size = New System.Drawing.Size(80, 13)
        Me.lblPC.TabIndex = 2
        Me.lblPC.Text = "PC:"
        Me.lblPC.AutoSize = True
        '
        'lblPCTime
        '
        Me.lblPCTime.Location = New System.Drawing.Point(130, 91)
        Me.lblPCTime.Name = "lblPCTime"
        Me.lblPCTime.Size = New System.Drawing.Size(180, 13)
        Me.lblPCTime.TabIndex = 3
        Me.lblPCTime.Text = ""
        Me.lblPCTime.AutoSize = True
        '
        'btnSetTime
        '
        Me.btnSetTime.Location = New System.Drawing.Point(236, 270)
        Me.btnSetTime.Name = "btnSetTime"
        Me.btnSetTime.Size = New System.Drawing.Size(215, 23)
        Me.btnSetTime.TabIndex = 1
        Me.btnSetTime.Text = "Set Device Date && Time To PC's"
        Me.btnSetTime.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(461, 270)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 2
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'SetDateTime
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(568, 313)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnSetTime)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SetDateTime"
        Me.Text = "Set Date & Time"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblDevice As System.Windows.Forms.Label
    Friend WithEvents lblDeviceTime As System.Windows.Forms.Label
    Friend WithEvents lblPC As System.Windows.Forms.Label
    Friend WithEvents lblPCTime As System.Windows.Forms.Label
    Friend WithEvents btnSetTime As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
