''' <summary>
''' Last wizard step. Next shows a wait screen, pauses one second, sends the settings through
''' MainMDI.norberel.PutParameters, reports the result in a message box and closes. Back reopens
''' DisplayKeyboard13, and Cancel closes; Next and Cancel clear WizardFlag.
''' </summary>
Public Class WizardEnd16
    Public Sub New()
        InitializeComponent()
        ' Mono shows an MDI child only when it is one before its window is made; the assignment
        ' in Load then finds it already set.
        Me.MdiParent = MainMDI
    End Sub


    Private Sub WizardEnd16_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim borderWidth As Integer
        Dim titleBarHeight As Integer

        Me.MdiParent = MainMDI
        Me.AcceptButton = btnWiznext
        Me.CancelButton = btnWizCancel

        ' Frame sizes are MainMDI's outer minus client size. For example, a width of 1000 with a
        ' client width of 984 gives 16; a 400-wide form then gets Left = (984 - 400) / 2 = 292.
        borderWidth = MainMDI.Width - MainMDI.ClientSize.Width
        titleBarHeight = MainMDI.Height - MainMDI.ClientSize.Height

        Me.Left = Math.Round(((MainMDI.Width - borderWidth) - Me.Width) / 2, 0)
        Me.Top = Math.Round(((MainMDI.Height - titleBarHeight) - Me.Height) / 2, 0)

    End Sub

    Private Sub btnWiznext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWiznext.Click

        Dim WaitScreen As New clsOPAWaitScreen
        WizardFlag = False
        WaitScreen.ShowWaitScreen("Please wait while settings are transferred..")

        ' The wait screen is shown before this 1000 ms pause.
        SLABHIDTOUART.Sleep(1000)

        ' Each branch closes the wait screen before its message box, so the box is not left behind
        ' it.
        If MainMDI.norberel.PutParameters Then
            WaitScreen.CloseWaitScreen()
            MsgBox("Configuration Settings Sucessfully Transfered To The Device")
            Me.Close()
        Else
            WaitScreen.CloseWaitScreen()
            MsgBox("Configuration Settings Transfer Failed")
            Me.Close()
        End If
        WaitScreen = Nothing


    End Sub

    Private Sub btnWizCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWizCancel.Click
        Me.Close()
        WizardFlag = False
    End Sub

    Private Sub btnWizback_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWizback.Click
        DisplayKeyboard13.Show()
        Me.Close()
    End Sub
End Class
