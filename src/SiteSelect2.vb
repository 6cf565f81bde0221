''' <summary>
''' Lets the user pick one of eight site names held on MainMDI.norberel and stores the chosen
''' zero-based index in its SelectedSite. The shared WizardFlag decides how the form works. When it
''' is false, the form stands alone with OK and Cancel. When it is true, the form is a wizard step
''' whose Back and Next buttons open other forms and close this one. Load fills the list that OK and
''' Next read.
''' </summary>
Public Class SiteSelect2
    Public Sub New()
        InitializeComponent()
        ' Mono shows an MDI child only when it is one before its window is made; the assignment
        ' in Load then finds it already set.
        Me.MdiParent = MainMDI
    End Sub



    Private Sub SiteSelect2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim titleBarHeight, borderWidth As Int32

        Me.MdiParent = MainMDI

        ' WizardFlag picks which button set is visible and which buttons answer Enter and Escape.
        If WizardFlag = False Then
            Me.AcceptButton = btnOK
            Me.CancelButton = btnCancel
            Me.btnWizBack.Visible = False
            Me.btnWizCancel.Visible = False
            Me.btnWizNext.Visible = False
            Me.btnOK.Visible = True
            Me.btnCancel.Visible = True

        Else

            Me.AcceptButton = Me.btnWizNext
            Me.CancelButton = Me.btnWizCancel

            Me.btnOK.Visible = False
            Me.btnCancel.Visible = False
            Me.btnWizBack.Visible = True
            Me.btnWizCancel.Visible = True
            Me.btnWizNext.Visible = True

            ' In wizard mode the three buttons sit on one row, 80 pixels apart: Next, Back,
            ' Cancel.
            Me.btnWizNext.Location = New Point(460, 270)
            Me.btnWizBack.Location = New Point(380, 270)
            Me.btnWizCancel.Location = New Point(300, 270)
        End If

        ' Centres the form in MainMDI's client area. For example, if MainMDI is 800 wide with a
        ' 784 client, the border is 16, so a 500-wide form gets Left (800-16-500)/2 = 142.
        borderWidth = MainMDI.Width - MainMDI.ClientSize.Width
        titleBarHeight = MainMDI.Height - MainMDI.ClientSize.Height
        Me.Left = (MainMDI.Width - borderWidth - Me.Width) / 2
        Me.Top = (MainMDI.Height - titleBarHeight - Me.Height) / 2

        ' Items are added in order, so SiteName1 is index 0 and SiteName8 is index 7.
        cmbSites.BeginUpdate()
        cmbSites.Items.Add(MainMDI.norberel.SiteName1)
        cmbSites.Items.Add(MainMDI.norberel.SiteName2)
        cmbSites.Items.Add(MainMDI.norberel.SiteName3)
        cmbSites.Items.Add(MainMDI.norberel.SiteName4)
        cmbSites.Items.Add(MainMDI.norberel.SiteName5)
        cmbSites.Items.Add(MainMDI.norberel.SiteName6)
        cmbSites.Items.Add(MainMDI.norberel.SiteName7)
        cmbSites.Items.Add(MainMDI.norberel.SiteName8)
        cmbSites.EndUpdate()
        ' Selecting index 0 before switching to DropDownList means OK and Next read a real index,
        ' not -1.
        cmbSites.SelectedIndex = 0
        cmbSites.DropDownStyle = ComboBoxStyle.DropDownList

    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        MainMDI.norberel.SelectedSite = cmbSites.SelectedIndex
        MsgBox("You Have selected Site: " & cmbSites.Text)
        Me.Close()
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
    Private Sub btnEditSites_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditSites.Click

        CalledFromSiteSelect = True
        SiteEdit3.Show()
    End Sub
    Private Sub btnWizNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWizNext.Click
        MainMDI.norberel.SelectedSite = cmbSites.SelectedIndex
        CMSelect15.Show()
        Me.Close()
    End Sub
    Private Sub btnWizBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWizBack.Click

        ' Back returns to AvTime4 in velocity mode, otherwise to CounterTime6.
        If MainMDI.norberel.SelectedMode = Velocity Then
            AvTime4.Show()
            Me.Close()
        Else
            CounterTime6.Show()
            Me.Close()
        End If
    End Sub

    Private Sub btnWizCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWizCancel.Click

        ' WizardFlag is cleared so the next forms opened show the standalone buttons.
        Me.Close()
        WizardFlag = False
    End Sub
End Class
