<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SiteEdit3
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
        Me.lblSite1 = New System.Windows.Forms.Label()
        Me.txtSite1 = New System.Windows.Forms.TextBox()
        Me.lblSite2 = New System.Windows.Forms.Label()
        Me.txtSite2 = New System.Windows.Forms.TextBox()
        Me.lblSite3 = New System.Windows.Forms.Label()
        Me.txtSite3 = New System.Windows.Forms.TextBox()
        Me.lblSite4 = New System.Windows.Forms.Label()
        Me.txtSite4 = New System.Windows.Forms.TextBox()
        Me.lblSite5 = New System.Windows.Forms.Label()
        Me.txtSite5 = New System.Windows.Forms.TextBox()
        Me.lblSite6 = New System.Windows.Forms.Label()
        Me.txtSite6 = New System.Windows.Forms.TextBox()
        Me.lblSite7 = New System.Windows.Forms.Label()
        Me.txtSite7 = New System.Windows.Forms.TextBox()
        Me.lblSite8 = New System.Windows.Forms.Label()
        Me.txtSite8 = New System.Windows.Forms.TextBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblSite1)
        Me.GroupBox1.Controls.Add(Me.txtSite1)
        Me.GroupBox1.Controls.Add(Me.lblSite2)
        Me.GroupBox1.Controls.Add(Me.txtSite2)
        Me.GroupBox1.Controls.Add(Me.lblSite3)
        Me.GroupBox1.Controls.Add(Me.txtSite3)
        Me.GroupBox1.Controls.Add(Me.lblSite4)
        Me.GroupBox1.Controls.Add(Me.txtSite4)
        Me.GroupBox1.Controls.Add(Me.lblSite5)
        Me.GroupBox1.Controls.Add(Me.txtSite5)
        Me.GroupBox1.Controls.Add(Me.lblSite6)
        Me.GroupBox1.Controls.Add(Me.txtSite6)
        Me.GroupBox1.Controls.Add(Me.lblSite7)
        Me.GroupBox1.Controls.Add(Me.txtSite7)
        Me.GroupBox1.Controls.Add(Me.lblSite8)
        Me.GroupBox1.Controls.Add(Me.txtSite8)
        Me.GroupBox1.Location = New System.Drawing.Point(92, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(384, 248)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Site Names"
        '
        'lblSite1
        '
        Me.lblSite1.Location = New System.Drawing.Point(40, 25)
        Me.lblSite1.Name = "lblSite1"
        Me.lblSite1.Size = New System.Drawing.Size(60, 13)
        Me.lblSite1.TabIndex = 1
        Me.lblSite1.Text = "Site 1"
        Me.lblSite1.AutoSize = True
        '
        'txtSite1
        '
        Me.txtSite1.Location = New System.Drawing.Point(120, 22)
        Me.txtSite1.Name = "txtSite1"
        Me.txtSite1.Size = New System.Drawing.Size(200, 20)
        Me.txtSite1.TabIndex = 2
        Me.txtSite1.MaxLength = 16
        '
        'lblSite2
        '
        Me.lblSite2.Location = New System.Drawing.Point(40, 52)
        Me.lblSite2.Name = "lblSite2"
        Me.lblSite2.Size = New System.Drawing.Size(60, 13)
        Me.lblSite2.TabIndex = 3
        Me.lblSite2.Text = "Site 2"
        Me.lblSite2.AutoSize = True
        '
        'txtSite2
        '
        Me.txtSite2.Location = New System.Drawing.Point(120, 49)
        Me.txtSite2.Name = "txtSite2"
        Me.txtSite2.Size = New System.Drawing.Size(200, 20)
        Me.txtSite2.TabIndex = 4
        Me.txtSite2.MaxLength = 16
        '
        'lblSite3
        '
        Me.lblSite3.Location = New System.Drawing.Point(40, 79)
        Me.lblSite3.Name = "lblSite3"
        Me.lblSite3.Size = New System.Drawing.Size(60, 13)
        Me.lblSite3.TabIndex = 5
        Me.lblSite3.Text = "Site 3"
        Me.lblSite3.AutoSize = True
        '
        'txtSite3
        '
        Me.txtSite3.Location = New System.Drawing.Point(120, 76)
        Me.txtSite3.Name = "txtSite3"
        Me.txtSite3.Size = New System.Drawing.Size(200, 20)
        Me.txtSite3.TabIndex = 6
        Me.txtSite3.MaxLength = 16
        '
        'lblSite4
        '
        Me.lblSite4.Location = New System.Drawing.Point(40, 106)
        Me.lblSite4.Name = "lblSite4"
        Me.lblSite4.Size = New System.Drawing.Size(60, 13)
        Me.lblSite4.TabIndex = 7
        Me.lblSite4.Text = "Site 4"
        Me.lblSite4.AutoSize = True
        '
        'txtSite4
        '
        Me.txtSite4.Location = New System.Drawing.Point(120, 103)
        Me.txtSite4.Name = "txtSite4"
        Me.txtSite4.Size = New System.Drawing.Size(200, 20)
        Me.txtSite4.TabIndex = 8
        Me.txtSite4.MaxLength = 16
        '
        'lblSite5
        '
        Me.lblSite5.Location = New System.Drawing.Point(40, 133)
        Me.lblSite5.Name = "lblSite5"
        Me.lblSite5.Size = New System.Drawing.Size(60, 13)
        Me.lblSite5.TabIndex = 9
        Me.lblSite5.Text = "Site 5"
        Me.lblSite5.AutoSize = True
        '
        'txtSite5
        '
        Me.txtSite5.Location = New System.Drawing.Point(120, 130)
        Me.txtSite5.Name = "txtSite5"
        Me.txtSite5.Size = New System.Drawing.Size(200, 20)
        Me.txtSite5.TabIndex = 10
        Me.txtSite5.MaxLength = 16
        '
        'lblSite6
        '
        Me.lblSite6.Location = New System.Drawing.Point(40, 160)
        Me.lblSite6.Name = "lblSite6"
        Me.lblSite6.Size = New System.Drawing.Size(60, 13)
        Me.lblSite6.TabIndex = 11
        Me.lblSite6.Text = "Site 6"
        Me.lblSite6.AutoSize = True
        '
        'txtSite6
        '
        Me.txtSite6.Location = New System.Drawing.Point(120, 157)
        Me.txtSite6.Name = "txtSite6"
        Me.txtSite6.Size = New System.Drawing.Size(200, 20)
        Me.txtSite6.TabIndex = 12
        Me.txtSite6.MaxLength = 16
        '
        'lblSite7
        '
        Me.lblSite7.Location = New System.Drawing.Point(40, 187)
        Me.lblSite7.Name = "lblSite7"
        Me.lblSite7.Size = New System.Drawing.Size(60, 13)
        Me.lblSite7.TabIndex = 13
        Me.lblSite7.Text = "Site 7"
        Me.lblSite7.AutoSize = True
        '
        'txtSite7
        '
        Me.txtSite7.Location = New System.Drawing.Point(120, 184)
        Me.txtSite7.Name = "txtSite7"
        Me.txtSite7.Size = New System.Drawing.Size(200, 20)
        Me.txtSite7.TabIndex = 14
        Me.txtSite7.MaxLength = 16
        '
        'lblSite8
        '
        Me.lblSite8.Location = New System.Drawing.Point(40, 214)
        Me.lblSite8.Name = "lblSite8"
        Me.lblSite8.Size = New System.Drawing.Size(60, 13)
        Me.lblSite8.TabIndex = 15
        Me.lblSite8.Text = "Site 8"
        Me.lblSite8.AutoSize = True
        '
        'txtSite8
        '
        Me.txtSite8.Location = New System.Drawing.Point(120, 211)
        Me.txtSite8.Name = "txtSite8"
        Me.txtSite8.Size = New System.Drawing.Size(200, 20)
        Me.txtSite8.TabIndex = 16
        Me.txtSite8.MaxLength = 16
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
        'SiteEdit3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(568, 313)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SiteEdit3"
        Me.Text = "Edit Site Names"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblSite1 As System.Windows.Forms.Label
    Friend WithEvents txtSite1 As System.Windows.Forms.TextBox
    Friend WithEvents lblSite2 As System.Windows.Forms.Label
    Friend WithEvents txtSite2 As System.Windows.Forms.TextBox
    Friend WithEvents lblSite3 As System.Windows.Forms.Label
    Friend WithEvents txtSite3 As System.Windows.Forms.TextBox
    Friend WithEvents lblSite4 As System.Windows.Forms.Label
    Friend WithEvents txtSite4 As System.Windows.Forms.TextBox
    Friend WithEvents lblSite5 As System.Windows.Forms.Label
    Friend WithEvents txtSite5 As System.Windows.Forms.TextBox
    Friend WithEvents lblSite6 As System.Windows.Forms.Label
    Friend WithEvents txtSite6 As System.Windows.Forms.TextBox
    Friend WithEvents lblSite7 As System.Windows.Forms.Label
    Friend WithEvents txtSite7 As System.Windows.Forms.TextBox
    Friend WithEvents lblSite8 As System.Windows.Forms.Label
    Friend WithEvents txtSite8 As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
