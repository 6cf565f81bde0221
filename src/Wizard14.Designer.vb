<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Wizard14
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Wizard14))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnWiznext = New System.Windows.Forms.Button
        Me.btnWizCancel = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(86, 70)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(396, 152)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(96, 58)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(227, 36)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Welcome to Setup Wizard,  Click Next to Continue"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnWiznext
        '
        Me.btnWiznext.Location = New System.Drawing.Point(407, 270)
        Me.btnWiznext.Name = "btnWiznext"
        Me.btnWiznext.Size = New System.Drawing.Size(75, 23)
        Me.btnWiznext.TabIndex = 9
        Me.btnWiznext.Text = "Next"
        Me.btnWiznext.UseVisualStyleBackColor = True
        '
        'btnWizCancel
        '
        Me.btnWizCancel.Location = New System.Drawing.Point(326, 270)
        Me.btnWizCancel.Name = "btnWizCancel"
        Me.btnWizCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnWizCancel.TabIndex = 11
        Me.btnWizCancel.Text = "Cancel"
        Me.btnWizCancel.UseVisualStyleBackColor = True
        '
        'Wizard14
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(568, 313)
        Me.Controls.Add(Me.btnWizCancel)
        Me.Controls.Add(Me.btnWiznext)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Wizard14"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Calsazo-2020 [NORBEREL-K20]"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnWiznext As System.Windows.Forms.Button
    Friend WithEvents btnWizCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
