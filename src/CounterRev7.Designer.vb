<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CounterRev7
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CounterRev7))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtCounterSetRev = New System.Windows.Forms.TextBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnWizCancel = New System.Windows.Forms.Button()
        Me.btnWizBack = New System.Windows.Forms.Button()
        Me.btnWiznext = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtCounterSetRev)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(148, 84)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(273, 144)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Set Counting Revolutions"
        '
        'txtCounterSetRev
        '
        Me.txtCounterSetRev.Location = New System.Drawing.Point(98, 61)
        Me.txtCounterSetRev.Name = "txtCounterSetRev"
        Me.txtCounterSetRev.Size = New System.Drawing.Size(76, 22)
        Me.txtCounterSetRev.TabIndex = 0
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
        'CounterRev7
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
        Me.Name = "CounterRev7"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Virtualware-2020 [NORBEREL-K20]"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtCounterSetRev As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnWizCancel As System.Windows.Forms.Button
    Friend WithEvents btnWizBack As System.Windows.Forms.Button
    Friend WithEvents btnWiznext As System.Windows.Forms.Button
End Class
