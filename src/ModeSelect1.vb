Imports System.Windows.Forms

Public Class ModeSelect1
    Public Sub New()
        InitializeComponent()
        ' Mono shows an MDI child only when it is one before its window is made; the assignment
        ' in Load then finds it already set.
        Me.MdiParent = MainMDI
    End Sub

    Private Sub ModeSelect1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim borderWidth, titleBarHeight As Integer

        Me.MdiParent = MainMDI

        ' Outside the wizard, Enter and Esc map to OK and Cancel. Inside it, they map to Next and
        ' the wizard's Cancel, and the three wizard buttons are moved to fixed coordinates.
        If WizardFlag = False Then
            Me.AcceptButton = btnOK
            Me.CancelButton = btnCancel
            btnWizBack.Visible = False
            btnWizCancel.Visible = False
            btnWiznext.Visible = False
            btnOK.Visible = True
            btnCancel.Visible = True
        Else
            Me.AcceptButton = btnWiznext
            Me.CancelButton = btnWizCancel
            btnOK.Visible = False
            btnCancel.Visible = False
            btnWizBack.Visible = True
            btnWizCancel.Visible = True
            btnWiznext.Visible = True
            btnWiznext.Location = New Point(460, 270)
            btnWizBack.Location = New Point(380, 270)
            btnWizCancel.Location = New Point(300, 270)
        End If

        ' The outer size minus the client size leaves the borders and title bar. For example, an
        ' 800x600 parent with a 784x570 client and a 300x200 form gives Left (800-16-300)/2 = 242
        ' and Top (600-30-200)/2 = 185.
        borderWidth = MainMDI.Width - MainMDI.ClientSize.Width
        titleBarHeight = MainMDI.Height - MainMDI.ClientSize.Height
        Me.Left = Math.Round((MainMDI.Width - borderWidth - Me.Width) / 2, 0)
        Me.Top = Math.Round((MainMDI.Height - titleBarHeight - Me.Height) / 2, 0)

        ' Any stored mode other than Counter checks the Velocity option.
        If MainMDI.norberel.SelectedMode = Counter Then
            opCounter.Checked = True
        Else
            opVelocity.Checked = True
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If opCounter.Checked = True Then
            MainMDI.norberel.SelectedMode = Counter
        Else
            MainMDI.norberel.SelectedMode = Velocity
        End If

        ' The message is chosen from the value just stored, not from the option buttons.
        If MainMDI.norberel.SelectedMode = Counter Then
            MsgBox("Counter Mode Selected")
        Else
            MsgBox("Velocity Mode Selected")
        End If
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The mode is stored without a message, and this step closes before the next one is shown.
    ''' </summary>
    Private Sub btnWiznext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWiznext.Click
        If opCounter.Checked = True Then
            MainMDI.norberel.SelectedMode = Counter
        Else
            MainMDI.norberel.SelectedMode = Velocity
        End If
        Me.Close()
        NoOfCM5.Show()
    End Sub

    Private Sub btnWizBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWizBack.Click
        Me.Close()
        Wizard14.Show()
    End Sub

    Private Sub btnWizCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWizCancel.Click
        Me.Close()
        ' WizardFlag is cleared after closing, so these forms load with the OK/Cancel layout next
        ' time.
        WizardFlag = False
    End Sub

End Class
