' Main MDI window that runs one device session through the shared parameter object. Connecting
' reads the device parameters and only then enables the Operations menu; disconnecting or closing
' the form calls the same close routine and leaves that menu disabled. The other menu items open
' setup forms, upload the held parameters, or download logged data into an Excel file the user
' names. During each blocking device call a wait screen is shown and then closed on every exit
' path.
Imports System.IO
Public Class MainMDI
    ''' <summary>
    ''' Single parameter object that all device calls on this form go through: connect, parameter
    ''' read and write, and data download. It is public, so it can be reached through the form.
    ''' </summary>
    Public norberel As New NORBERELParameters
    Public demoThread As Threading.Thread = Nothing

    Private Sub MainMDI_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Closing the window runs the same routine as Disconnect, so the session is ended whether
        ' or not the user disconnected first.
        Call CloseAndSaveHandleStatus()
    End Sub

    Private Sub ConnectToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConnectToolStripMenuItem.Click
        Dim status As Boolean
        Dim ws As New clsOPAWaitScreen

        ' A failed connection exits before the title changes or a wait screen opens, so the
        ' Operations menu keeps the disabled state it had.
        If norberel.Connect = False Then
            Exit Sub
        End If
        ' The connected serial is added to the title so the user can see which device is attached.
        ' Disconnect later strips it.
        Me.Text = "Virtualware-2020 [NORBEREL-K20] Connected to Device: " & HID_UART_SERIAL
        MsgBox(Me.Text)
        ws.ShowWaitScreen("Please wait While Parameters Are being Read")

        ' Pauses for 2000 ms with the wait screen already visible, before the parameter read
        ' starts.
        Call Sleep(2000)

        status = norberel.GetParameters
        ' Operations is enabled only after a good parameter read. After a checksum failure the
        ' title still reads connected, but the menu stays disabled.
        If (status = True) Then
            OperationsToolStripMenuItem.Enabled = True

        Else
            MsgBox("Error In Communication, Checksum Failed!")
        End If
        ' Closed on both branches, so the wait screen never outlives the parameter read.
        ws.CloseWaitScreen()
        ws = Nothing

    End Sub


    Private Sub OperationsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OperationsToolStripMenuItem.Click

    End Sub

    Private Sub MainMDI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Starts disabled, so no device operation can be chosen before Connect has read the
        ' parameters.
        OperationsToolStripMenuItem.Enabled = False
        Me.CenterToScreen()
    End Sub

    Private Sub DisconnectToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisconnectToolStripMenuItem.Click
        Call CloseAndSaveHandleStatus()

        ' Restores the plain title without the serial that Connect appended.
        Me.Text = "Virtualware-2020 [NORBEREL-K20]"
        OperationsToolStripMenuItem.Enabled = False
    End Sub

    Private Sub WorkingModeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WorkingModeToolStripMenuItem.Click
        ' Each setup item opens its form through the Visual Basic default instance with Show. This
        ' is non-modal, so the main window stays usable while the form is open.
        ModeSelect1.Show()

    End Sub

    Private Sub WorkingSiteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WorkingSiteToolStripMenuItem.Click
        SiteSelect2.Show()
    End Sub
    Private Sub NumberOfCurrentMetersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumberOfCurrentMetersToolStripMenuItem.Click
        NoOfCM5.Show()

    End Sub

    Private Sub SetupAveraingTimeVelocityModeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetupAveraingTimeVelocityModeToolStripMenuItem.Click
        AvTime4.Show()
    End Sub

    Private Sub EditSiteNamesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditSiteNamesToolStripMenuItem.Click
        SiteEdit3.Show()
    End Sub

    Private Sub SetCounterModeTimeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetCounterModeTimeToolStripMenuItem.Click
        CounterTime6.Show()
    End Sub

    Private Sub SetCounterModeRevolutionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetCounterModeRevolutionsToolStripMenuItem.Click
        CounterRev7.Show()
    End Sub

    Private Sub CalibrationEquationsCurrentMeter1ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalibrationEquationsCurrentMeter1ToolStripMenuItem.Click
        CMCalibration8.Show()
    End Sub

    Private Sub CalibrationEquationsCurrentMeter2ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalibrationEquationsCurrentMeter2ToolStripMenuItem.Click
        CMCalibration9.Show()
    End Sub

    Private Sub CalibrationEquationsCurrentMeter3ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalibrationEquationsCurrentMeter3ToolStripMenuItem.Click
        CMCalibration10.Show()

    End Sub

    Private Sub CalibrationEquationsCurrentMeter4ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalibrationEquationsCurrentMeter4ToolStripMenuItem.Click
        CMCalibration11.Show()
    End Sub

    Private Sub CalibrationEquationsCurrentMeter5ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalibrationEquationsCurrentMeter5ToolStripMenuItem.Click
        CMCalibration12.Show()
    End Sub

    Private Sub DisplayKeypadSettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisplayKeypadSettingsToolStripMenuItem.Click
        DisplayKeyboard13.Show()
    End Sub

    Private Sub SetupWizardToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetupWizardToolStripMenuItem.Click
        Wizard14.Show()
    End Sub

    Private Sub UploadParametersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UploadParametersToolStripMenuItem.Click
        Dim ws As New clsOPAWaitScreen
        Dim status As Boolean
        ws.ShowWaitScreen("Please wait while settings are transferred..")
        Call Sleep(1000)
        ' Sends the parameters held in norberel to the device. The Boolean result alone decides
        ' which message is shown.
        status = norberel.PutParameters
        If status Then

            ' The wait screen is closed before the message box on both branches, so the box is not
            ' left behind it.
            ws.CloseWaitScreen()
            MsgBox("Configuration Settings Sucessfully Transfered To The Device")
        Else
            ws.CloseWaitScreen()
            MsgBox("Failed To Transfer Configuration Settings!")
        End If

        ws = Nothing
    End Sub

    Private Sub SelectCurrentMeterForOperationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectCurrentMeterForOperationToolStripMenuItem.Click
        CMSelect15.Show()
    End Sub

    Private Sub AllDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllDataToolStripMenuItem.Click

        Dim ws As New clsOPAWaitScreen
        Dim status As Boolean
        Dim fd As New SaveFileDialog
        ' The unstructured handler covers the dialog, the download and CreateExcel. Any runtime
        ' error jumps to errhandler, which closes the wait screen and hides the progress bar.
        On Error GoTo errhandler
        ' The progress bar is shown before the dialog and hidden again on each exit: cancel,
        ' finish, or error.
        pbdownload.Visible = True

        ' GetTempFileName creates a new empty file with a unique name, so each download gets a
        ' fresh scratch path.
        SaveBinfilename = Path.GetTempFileName()

        ' The filter plus DefaultExt means a name typed without an extension still ends in .xls.
        ' OverwritePrompt asks before an existing file is replaced.
        fd.Filter = "MS-EXCEL FILE (*.xls)|*.xls"
        fd.OverwritePrompt = True
        fd.DefaultExt = "xls"
        fd.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)

        ' If the dialog is cancelled, nothing is downloaded.
        If (fd.ShowDialog() = DialogResult.OK) Then
            SaveXlsfilename = fd.FileName
        Else
            pbdownload.Visible = False
            Exit Sub
        End If
        ws.ShowWaitScreen("Please wait while data is being downloaded")

        Call Sleep(1000)

        ' A False result is reported as empty device memory.
        status = norberel.DownloadData(DOWNLOAD_ALL)
        If status Then
            ' The Excel file is written only after a successful download, to the path chosen
            ' above.
            Call norberel.CreateExcel(SaveXlsfilename)
            ws.CloseWaitScreen()
            MsgBox("Data Download Complete!")
        Else
            ws.CloseWaitScreen()
            MsgBox("Memory is Empty, No Data to Download")
        End If

        ws = Nothing
        pbdownload.Visible = False
        Exit Sub
' Reached only through On Error. The normal path leaves by Exit Sub just above.
errhandler:
        ws.CloseWaitScreen()
        pbdownload.Visible = False
        MsgBox("Error While Downloading Data")

    End Sub

    Private Sub SinceLastToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SinceLastToolStripMenuItem.Click
        Dim ws As New clsOPAWaitScreen
        Dim status As Boolean
        Dim fd As New SaveFileDialog
        ' Same flow as All Data. Only the download mode and the message for an empty result
        ' differ.
        On Error GoTo errhandler
        pbdownload.Visible = True

        ' A new temp path is made for this download as well, whatever an earlier download left.
        SaveBinfilename = Path.GetTempFileName()

        fd.Filter = "MS-EXCEL FILE (*.xls)|*.xls"
        fd.OverwritePrompt = True
        fd.DefaultExt = "xls"
        fd.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)

        If (fd.ShowDialog() = DialogResult.OK) Then
            SaveXlsfilename = fd.FileName
        Else
            pbdownload.Visible = False
            Exit Sub
        End If
        ws.ShowWaitScreen("Please wait while data is being downloaded")

        Call Sleep(1000)

        ' Only data since the last download is asked for. False means nothing new, so the
        ' user is pointed to All data.
        status = norberel.DownloadData(DOWNLOAD_LAST)
        If status Then
            Call norberel.CreateExcel(SaveXlsfilename)
            ws.CloseWaitScreen()
            MsgBox("Data Download Complete!")
        Else
            ws.CloseWaitScreen()
            MsgBox("No Latest Data Avaialable,If You still Want To Download, Try Download All")

        End If
        ws = Nothing
        pbdownload.Visible = False
        Exit Sub
errhandler:
        ' Closes the wait screen even if the error happened before it was shown.
        ws.CloseWaitScreen()
        ws = Nothing
        pbdownload.Visible = False
        MsgBox("Error While Downloading Data")
    End Sub

    Private Sub TimeSelectiveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimeSelectiveToolStripMenuItem.Click
        ' Date-range downloads are handed to a separate form rather than done here.
        DateSelectDownload.Show()
    End Sub

    Private Sub SetDateTimeToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetDateTimeToolStripMenuItem1.Click
        ' The wait cursor is set before Show and reset after it, so it covers the time the form
        ' takes to load.
        Me.Cursor = Cursors.WaitCursor
        SetDateTime.Show()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ViewHelpFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' The manual is opened by a relative name, so it is looked up from the process's current
        ' directory.
        System.Diagnostics.Process.Start("Users Manual.pdf")
    End Sub

    Private Sub HelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem.Click
        ' Opens the manual with its associated viewer. The When filter catches the exception only
        ' on Unix, so on other platforms it is not caught here.
        Try
            System.Diagnostics.Process.Start("Users Manual.pdf")
        Catch ex As System.ComponentModel.Win32Exception When Environment.OSVersion.Platform = PlatformID.Unix
            ' Mono's shell execute fails on a document without reaching the desktop's opener, so
            ' the file is handed to that opener directly.
            System.Diagnostics.Process.Start("xdg-open", """Users Manual.pdf""")
        End Try
    End Sub
End Class
