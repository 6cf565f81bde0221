<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainMDI
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        Try
            If Disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(Disposing)
        End Try
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainMDI))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.ConnectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ConnectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DisconnectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OperationsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DownloadDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AllDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SinceLastToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TimeSelectiveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SetupWizardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SetupWorkingParametersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.WorkingModeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.WorkingSiteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NumberOfCurrentMetersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SetupAveraingTimeVelocityModeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditSiteNamesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SelectCurrentMeterForOperationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SetCounterModeTimeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SetCounterModeRevolutionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CalibrationEquationsCurrentMeter1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CalibrationEquationsCurrentMeter2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CalibrationEquationsCurrentMeter3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CalibrationEquationsCurrentMeter4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CalibrationEquationsCurrentMeter5ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DisplayKeypadSettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SetDateTimeToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.UploadParametersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.excel = New C1.C1Excel.C1XLBook
        Me.pbdownload = New System.Windows.Forms.ProgressBar
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConnectionToolStripMenuItem, Me.OperationsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(606, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ConnectionToolStripMenuItem
        '
        Me.ConnectionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConnectToolStripMenuItem, Me.DisconnectToolStripMenuItem})
        Me.ConnectionToolStripMenuItem.Name = "ConnectionToolStripMenuItem"
        Me.ConnectionToolStripMenuItem.Size = New System.Drawing.Size(81, 20)
        Me.ConnectionToolStripMenuItem.Text = "Connection"
        '
        'ConnectToolStripMenuItem
        '
        Me.ConnectToolStripMenuItem.Name = "ConnectToolStripMenuItem"
        Me.ConnectToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ConnectToolStripMenuItem.Text = "Connect"
        '
        'DisconnectToolStripMenuItem
        '
        Me.DisconnectToolStripMenuItem.Name = "DisconnectToolStripMenuItem"
        Me.DisconnectToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.DisconnectToolStripMenuItem.Text = "Disconnect"
        '
        'OperationsToolStripMenuItem
        '
        Me.OperationsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DownloadDataToolStripMenuItem, Me.SetupWizardToolStripMenuItem, Me.SetupWorkingParametersToolStripMenuItem, Me.SetDateTimeToolStripMenuItem1, Me.UploadParametersToolStripMenuItem})
        Me.OperationsToolStripMenuItem.Name = "OperationsToolStripMenuItem"
        Me.OperationsToolStripMenuItem.Size = New System.Drawing.Size(77, 20)
        Me.OperationsToolStripMenuItem.Text = "Operations"
        '
        'DownloadDataToolStripMenuItem
        '
        Me.DownloadDataToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AllDataToolStripMenuItem, Me.SinceLastToolStripMenuItem, Me.TimeSelectiveToolStripMenuItem})
        Me.DownloadDataToolStripMenuItem.Name = "DownloadDataToolStripMenuItem"
        Me.DownloadDataToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.DownloadDataToolStripMenuItem.Text = "Download Data"
        '
        'AllDataToolStripMenuItem
        '
        Me.AllDataToolStripMenuItem.Name = "AllDataToolStripMenuItem"
        Me.AllDataToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.AllDataToolStripMenuItem.Text = "All data"
        '
        'SinceLastToolStripMenuItem
        '
        Me.SinceLastToolStripMenuItem.Name = "SinceLastToolStripMenuItem"
        Me.SinceLastToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.SinceLastToolStripMenuItem.Text = "Since last"
        '
        'TimeSelectiveToolStripMenuItem
        '
        Me.TimeSelectiveToolStripMenuItem.Name = "TimeSelectiveToolStripMenuItem"
        Me.TimeSelectiveToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.TimeSelectiveToolStripMenuItem.Text = "Date Selective"
        '
        'SetupWizardToolStripMenuItem
        '
        Me.SetupWizardToolStripMenuItem.Name = "SetupWizardToolStripMenuItem"
        Me.SetupWizardToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.SetupWizardToolStripMenuItem.Text = "Setup Wizard"
        '
        'SetupWorkingParametersToolStripMenuItem
        '
        Me.SetupWorkingParametersToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.WorkingModeToolStripMenuItem, Me.WorkingSiteToolStripMenuItem, Me.NumberOfCurrentMetersToolStripMenuItem, Me.SetupAveraingTimeVelocityModeToolStripMenuItem, Me.EditSiteNamesToolStripMenuItem, Me.SelectCurrentMeterForOperationToolStripMenuItem, Me.SetCounterModeTimeToolStripMenuItem, Me.SetCounterModeRevolutionsToolStripMenuItem, Me.CalibrationEquationsCurrentMeter1ToolStripMenuItem, Me.CalibrationEquationsCurrentMeter2ToolStripMenuItem, Me.CalibrationEquationsCurrentMeter3ToolStripMenuItem, Me.CalibrationEquationsCurrentMeter4ToolStripMenuItem, Me.CalibrationEquationsCurrentMeter5ToolStripMenuItem, Me.DisplayKeypadSettingsToolStripMenuItem})
        Me.SetupWorkingParametersToolStripMenuItem.Name = "SetupWorkingParametersToolStripMenuItem"
        Me.SetupWorkingParametersToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.SetupWorkingParametersToolStripMenuItem.Text = "Setup Working Parameters"
        '
        'WorkingModeToolStripMenuItem
        '
        Me.WorkingModeToolStripMenuItem.Name = "WorkingModeToolStripMenuItem"
        Me.WorkingModeToolStripMenuItem.Size = New System.Drawing.Size(281, 22)
        Me.WorkingModeToolStripMenuItem.Text = "Working Mode"
        '
        'WorkingSiteToolStripMenuItem
        '
        Me.WorkingSiteToolStripMenuItem.Name = "WorkingSiteToolStripMenuItem"
        Me.WorkingSiteToolStripMenuItem.Size = New System.Drawing.Size(281, 22)
        Me.WorkingSiteToolStripMenuItem.Text = "Working Site"
        '
        'NumberOfCurrentMetersToolStripMenuItem
        '
        Me.NumberOfCurrentMetersToolStripMenuItem.Name = "NumberOfCurrentMetersToolStripMenuItem"
        Me.NumberOfCurrentMetersToolStripMenuItem.Size = New System.Drawing.Size(281, 22)
        Me.NumberOfCurrentMetersToolStripMenuItem.Text = "Number of Current Meter(s)"
        '
        'SetupAveraingTimeVelocityModeToolStripMenuItem
        '
        Me.SetupAveraingTimeVelocityModeToolStripMenuItem.Name = "SetupAveraingTimeVelocityModeToolStripMenuItem"
        Me.SetupAveraingTimeVelocityModeToolStripMenuItem.Size = New System.Drawing.Size(281, 22)
        Me.SetupAveraingTimeVelocityModeToolStripMenuItem.Text = "Averaing Time(Velocity Mode)"
        '
        'EditSiteNamesToolStripMenuItem
        '
        Me.EditSiteNamesToolStripMenuItem.Name = "EditSiteNamesToolStripMenuItem"
        Me.EditSiteNamesToolStripMenuItem.Size = New System.Drawing.Size(281, 22)
        Me.EditSiteNamesToolStripMenuItem.Text = "Edit Site Names"
        '
        'SelectCurrentMeterForOperationToolStripMenuItem
        '
        Me.SelectCurrentMeterForOperationToolStripMenuItem.Name = "SelectCurrentMeterForOperationToolStripMenuItem"
        Me.SelectCurrentMeterForOperationToolStripMenuItem.Size = New System.Drawing.Size(281, 22)
        Me.SelectCurrentMeterForOperationToolStripMenuItem.Text = "Select Current Meter For Operation"
        '
        'SetCounterModeTimeToolStripMenuItem
        '
        Me.SetCounterModeTimeToolStripMenuItem.Name = "SetCounterModeTimeToolStripMenuItem"
        Me.SetCounterModeTimeToolStripMenuItem.Size = New System.Drawing.Size(281, 22)
        Me.SetCounterModeTimeToolStripMenuItem.Text = "Set Counter Mode - Time"
        '
        'SetCounterModeRevolutionsToolStripMenuItem
        '
        Me.SetCounterModeRevolutionsToolStripMenuItem.Name = "SetCounterModeRevolutionsToolStripMenuItem"
        Me.SetCounterModeRevolutionsToolStripMenuItem.Size = New System.Drawing.Size(281, 22)
        Me.SetCounterModeRevolutionsToolStripMenuItem.Text = "Set Counter Mode - Revolutions"
        '
        'CalibrationEquationsCurrentMeter1ToolStripMenuItem
        '
        Me.CalibrationEquationsCurrentMeter1ToolStripMenuItem.Name = "CalibrationEquationsCurrentMeter1ToolStripMenuItem"
        Me.CalibrationEquationsCurrentMeter1ToolStripMenuItem.Size = New System.Drawing.Size(281, 22)
        Me.CalibrationEquationsCurrentMeter1ToolStripMenuItem.Text = "Calibration Equation(s) Current Meter 1"
        '
        'CalibrationEquationsCurrentMeter2ToolStripMenuItem
        '
        Me.CalibrationEquationsCurrentMeter2ToolStripMenuItem.Name = "CalibrationEquationsCurrentMeter2ToolStripMenuItem"
        Me.CalibrationEquationsCurrentMeter2ToolStripMenuItem.Size = New System.Drawing.Size(281, 22)
        Me.CalibrationEquationsCurrentMeter2ToolStripMenuItem.Text = "Calibration Equation(s) Current Meter 2"
        '
        'CalibrationEquationsCurrentMeter3ToolStripMenuItem
        '
        Me.CalibrationEquationsCurrentMeter3ToolStripMenuItem.Name = "CalibrationEquationsCurrentMeter3ToolStripMenuItem"
        Me.CalibrationEquationsCurrentMeter3ToolStripMenuItem.Size = New System.Drawing.Size(281, 22)
        Me.CalibrationEquationsCurrentMeter3ToolStripMenuItem.Text = "Calibration Equation(s) Current Meter 3"
        '
        'CalibrationEquationsCurrentMeter4ToolStripMenuItem
        '
        Me.CalibrationEquationsCurrentMeter4ToolStripMenuItem.Name = "CalibrationEquationsCurrentMeter4ToolStripMenuItem"
        Me.CalibrationEquationsCurrentMeter4ToolStripMenuItem.Size = New System.Drawing.Size(281, 22)
        Me.CalibrationEquationsCurrentMeter4ToolStripMenuItem.Text = "Calibration Equation(s) Current Meter 4"
        '
        'CalibrationEquationsCurrentMeter5ToolStripMenuItem
        '
        Me.CalibrationEquationsCurrentMeter5ToolStripMenuItem.Name = "CalibrationEquationsCurrentMeter5ToolStripMenuItem"
        Me.CalibrationEquationsCurrentMeter5ToolStripMenuItem.Size = New System.Drawing.Size(281, 22)
        Me.CalibrationEquationsCurrentMeter5ToolStripMenuItem.Text = "Calibration Equation(s) Current Meter 5"
        '
        'DisplayKeypadSettingsToolStripMenuItem
        '
        Me.DisplayKeypadSettingsToolStripMenuItem.Name = "DisplayKeypadSettingsToolStripMenuItem"
        Me.DisplayKeypadSettingsToolStripMenuItem.Size = New System.Drawing.Size(281, 22)
        Me.DisplayKeypadSettingsToolStripMenuItem.Text = "Display && keypad Settings"
        '
        'SetDateTimeToolStripMenuItem1
        '
        Me.SetDateTimeToolStripMenuItem1.Name = "SetDateTimeToolStripMenuItem1"
        Me.SetDateTimeToolStripMenuItem1.Size = New System.Drawing.Size(214, 22)
        Me.SetDateTimeToolStripMenuItem1.Text = "Set Date && Time"
        '
        'UploadParametersToolStripMenuItem
        '
        Me.UploadParametersToolStripMenuItem.Name = "UploadParametersToolStripMenuItem"
        Me.UploadParametersToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.UploadParametersToolStripMenuItem.Text = "Upload Parameters"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'pbdownload
        '
        Me.pbdownload.Location = New System.Drawing.Point(263, 1)
        Me.pbdownload.Name = "pbdownload"
        Me.pbdownload.Size = New System.Drawing.Size(331, 23)
        Me.pbdownload.TabIndex = 3
        Me.pbdownload.Visible = False
        '
        'MainMDI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(606, 512)
        Me.Controls.Add(Me.pbdownload)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "MainMDI"
        Me.Text = "Virtualware-2020 [NORBEREL-K20]"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ConnectionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConnectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisconnectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OperationsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DownloadDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetupWorkingParametersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WorkingModeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WorkingSiteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NumberOfCurrentMetersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetupAveraingTimeVelocityModeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SinceLastToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TimeSelectiveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditSiteNamesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetCounterModeTimeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetCounterModeRevolutionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CalibrationEquationsCurrentMeter1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CalibrationEquationsCurrentMeter2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CalibrationEquationsCurrentMeter3ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CalibrationEquationsCurrentMeter4ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CalibrationEquationsCurrentMeter5ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisplayKeypadSettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents excel As C1.C1Excel.C1XLBook
    Friend WithEvents SetupWizardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UploadParametersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectCurrentMeterForOperationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetDateTimeToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pbdownload As System.Windows.Forms.ProgressBar
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

#End Region 
End Class
