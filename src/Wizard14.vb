Public Class Wizard14
    Public Sub New()
        InitializeComponent()
        ' Mono shows an MDI child only when it is one before its window is made; the assignment
        ' in Load then finds it already set.
        Me.MdiParent = MainMDI
    End Sub



    Private Sub Wizard14_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim titleBarHeight, borderWidth As Int32

        Me.MdiParent = MainMDI
        Me.AcceptButton = btnWiznext : Me.CancelButton = btnWizCancel
        borderWidth = MainMDI.Width - MainMDI.ClientSize.Width
        titleBarHeight = MainMDI.Height - MainMDI.ClientSize.Height
        ' Centres the form in the MDI parent, the same way as SiteSelect2.
        Me.Left = (MainMDI.Width - borderWidth - Me.Width) / 2
        Me.Top = (MainMDI.Height - titleBarHeight - Me.Height) / 2

    End Sub
    Private Sub btnWiznext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWiznext.Click
        ' The flag is set before ModeSelect1 is shown. Screens that read it in Load, as
        ' SiteSelect2 does, then show their wizard buttons.
        WizardFlag = True
        Me.Close()
        ModeSelect1.Show()
    End Sub
    Private Sub btnWizCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWizCancel.Click
        Me.Close()
        ' Clearing the flag returns later screens to standalone mode.
        WizardFlag = False
    End Sub
End Class
