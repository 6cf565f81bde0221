''' <summary>
''' A small window that shows a message while the caller blocks the UI thread on the logger.
''' </summary>
Public Class clsOPAWaitScreen
    Private WaitForm As Form

    ''' <summary>
    ''' Shows the message at once and paints it before returning.
    ''' </summary>
    Public Sub ShowWaitScreen(ByVal message As String)
        CloseWaitScreen()
        WaitForm = New Form With {.FormBorderStyle = FormBorderStyle.FixedToolWindow, .ControlBox = False,
            .StartPosition = FormStartPosition.CenterScreen, .Size = New Size(360, 100), .ShowInTaskbar = False,
            .TopMost = True, .Text = "Please Wait"}
        WaitForm.Controls.Add(New Label With {.Text = message, .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter})
        WaitForm.Show()
        WaitForm.Refresh()
        Application.DoEvents()
    End Sub

    Public Sub CloseWaitScreen()
        If WaitForm Is Nothing Then Exit Sub
        WaitForm.Close()
        WaitForm.Dispose()
        WaitForm = Nothing
    End Sub
End Class
