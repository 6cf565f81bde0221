Imports System.IO
''' <summary>
''' Downloads the data logged between two dates into an .xls file, the way MainMDI's All data
''' does for the whole memory.
''' </summary>
Public Class DateSelectDownload
    Public Sub New()
        InitializeComponent()
        ' Mono shows an MDI child only when it is one before its window is made.
        Me.MdiParent = MainMDI
    End Sub

    Private Sub DateSelectDownload_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim borderWidth, titleBarHeight As Integer

        Me.AcceptButton = btnOK
        Me.CancelButton = btnCancel

        borderWidth = MainMDI.Width - MainMDI.ClientSize.Width
        titleBarHeight = MainMDI.Height - MainMDI.ClientSize.Height
        Me.Left = (MainMDI.Width - borderWidth - Me.Width) / 2
        Me.Top = (MainMDI.Height - titleBarHeight - Me.Height) / 2
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim ws As New clsOPAWaitScreen
        Dim fd As New SaveFileDialog
        On Error GoTo errhandler
        ' The logger's DLD command reads each date as 3 packed-BCD bytes, day first.
        StartDate = MainMDI.norberel.CreatePackedBCD(Format(dtpFrom.Value, "ddMMyy"))
        EndDate = MainMDI.norberel.CreatePackedBCD(Format(dtpTo.Value, "ddMMyy"))
        MainMDI.pbdownload.Visible = True
        SaveBinfilename = Path.GetTempFileName()

        fd.Filter = "MS-EXCEL FILE (*.xls)|*.xls"
        fd.OverwritePrompt = True
        fd.DefaultExt = "xls"
        fd.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        If (fd.ShowDialog() = DialogResult.OK) Then
            SaveXlsfilename = fd.FileName
        Else
            MainMDI.pbdownload.Visible = False
            Exit Sub
        End If
        ws.ShowWaitScreen("Please wait while data is being downloaded")
        Call Sleep(1000)

        If MainMDI.norberel.DownloadData(DOWNLOAD_DATESELECTIVE) Then
            Call MainMDI.norberel.CreateExcel(SaveXlsfilename)
            ws.CloseWaitScreen()
            MsgBox("Data Download Complete!")
        Else
            ws.CloseWaitScreen()
            MsgBox("No Data Logged Between The Selected Dates")
        End If
        MainMDI.pbdownload.Visible = False
        Me.Close()
        Exit Sub
errhandler:
        ws.CloseWaitScreen()
        MainMDI.pbdownload.Visible = False
        MsgBox("Error While Downloading Data")
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
