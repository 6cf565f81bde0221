''' <summary>
''' Shows the logger's clock beside the PC's and sets the logger's to the PC's.
''' </summary>
Public Class SetDateTime
    Public Sub New()
        InitializeComponent()
        ' Mono shows an MDI child only when it is one before its window is made.
        Me.MdiParent = MainMDI
    End Sub

    Private Sub SetDateTime_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim borderWidth, titleBarHeight As Integer

        Me.AcceptButton = btnSetTime
        Me.CancelButton = btnClose

        borderWidth = MainMDI.Width - MainMDI.ClientSize.Width
        titleBarHeight = MainMDI.Height - MainMDI.ClientSize.Height
        Me.Left = (MainMDI.Width - borderWidth - Me.Width) / 2
        Me.Top = (MainMDI.Height - titleBarHeight - Me.Height) / 2

        ShowTimes()
    End Sub

    ''' <summary>
    ''' Both in the logger's form, DD/MM/YY - HH:MM:SS.
    ''' </summary>
    Private Sub ShowTimes()
        lblDeviceTime.Text = MainMDI.norberel.GetDateandTime
        lblPCTime.Text = Format(Now, "dd/MM/yy - HH:mm:ss")
    End Sub

    Private Sub btnSetTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetTime.Click
        If MainMDI.norberel.SyncDateandTime Then
            MsgBox("Device Date & Time Updated Successfully")
        Else
            MsgBox("Failed To Update Device Date & Time!")
        End If
        ShowTimes()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
