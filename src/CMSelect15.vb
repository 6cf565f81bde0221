''' <summary>
''' Lets the user choose how many current meters to use, from 1 up to MainMDI.norberel.NoOfCM (at
''' most five), and stores the choice in SelectedCM. Load picks one of two button sets by
''' WizardFlag: OK and Cancel alone, or wizard Back, Next and Cancel. It also centres the form in
''' the MDI parent's client area. In the wizard, Next saves the choice and opens DisplayKeyboard13,
''' Back returns to SiteSelect2, and Cancel clears WizardFlag.
''' </summary>
Public Class CMSelect15
    Public Sub New()
        InitializeComponent()
        ' Mono shows an MDI child only when it is one before its window is made; the assignment
        ' in Load then finds it already set.
        Me.MdiParent = MainMDI
    End Sub

    Private Sub CMSelect15_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'make this form as MDI child
        Me.MdiParent = MainMDI
        Dim borderWidth As Integer
        Dim titleBarHeight As Integer

        ' AcceptButton and CancelButton follow the visible set, so Enter and Esc act on the
        ' buttons the user actually sees.
        If WizardFlag = False Then
            Me.AcceptButton = Me.btnOK
            Me.CancelButton = Me.btnCancel
            Me.btnWizBack.Visible = False
            Me.btnWizCancel.Visible = False
            Me.btnWiznext.Visible = False
            Me.btnOK.Visible = True
            Me.btnCancel.Visible = True

        Else
            Me.AcceptButton = Me.btnWiznext
            Me.CancelButton = Me.btnWizCancel
            Me.btnOK.Visible = False
            Me.btnCancel.Visible = False
            Me.btnWizBack.Visible = True
            Me.btnWizCancel.Visible = True
            Me.btnWiznext.Visible = True

            ' The three wizard buttons sit 80 pixels apart on one row: Cancel, then Back, then
            ' Next on the right.
            Me.btnWiznext.Location = New Point(460, 270)
            Me.btnWizBack.Location = New Point(380, 270)
            Me.btnWizCancel.Location = New Point(300, 270)

        End If

        ' Border and title-bar sizes are the outer size minus the client size. For example, a
        ' parent 1000 wide with a client 984 wide gives a border of 16, so a form 500 wide gets
        ' Left = (1000 - 16 - 500) / 2 = 242.
        borderWidth = MainMDI.Width - MainMDI.ClientSize.Width
        titleBarHeight = MainMDI.Height - MainMDI.ClientSize.Height
        Me.Left = (MainMDI.Width - borderWidth - Me.Width) / 2
        Me.Top = (MainMDI.Height - titleBarHeight - Me.Height) / 2


        'popularting combo
        cmbNoOfCM.BeginUpdate()
        ' Items run "1" to "n". A NoOfCM above five still yields only five items.
        cmbNoOfCM.Items.Add("1")
        If MainMDI.norberel.NoOfCM > 1 Then
            cmbNoOfCM.Items.Add("2")
        End If
        If MainMDI.norberel.NoOfCM > 2 Then
            cmbNoOfCM.Items.Add("3")
        End If
        If MainMDI.norberel.NoOfCM > 3 Then
            cmbNoOfCM.Items.Add("4")
        End If
        If MainMDI.norberel.NoOfCM > 4 Then
            cmbNoOfCM.Items.Add("5")
        End If

        cmbNoOfCM.EndUpdate()
        cmbNoOfCM.SelectedIndex = 0
        'user not allowed change selection
        cmbNoOfCM.DropDownStyle = ComboBoxStyle.DropDownList

        ' Preselects the highest allowed count. A NoOfCM outside 1 to 5 matches no case and keeps
        ' index 0.
        Select Case MainMDI.norberel.NoOfCM
            Case 1
                cmbNoOfCM.SelectedIndex = 0
            Case 2
                cmbNoOfCM.SelectedIndex = 1
            Case 3
                cmbNoOfCM.SelectedIndex = 2
            Case 4
                cmbNoOfCM.SelectedIndex = 3
            Case 5
                cmbNoOfCM.SelectedIndex = 4

        End Select
    End Sub

    ''' <summary>
    ''' Val reads the selected item's text, so "3" becomes 3.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' After selecting value updating in the project and showing
        MainMDI.norberel.SelectedCM = Val(cmbNoOfCM.Text)
        MsgBox("You Have Selected " & MainMDI.norberel.SelectedCM & " Current Meter(s)")
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' Stores the choice like OK but shows no message before moving to the next wizard page.
    ''' </summary>
    Private Sub btnWiznext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWiznext.Click
        MainMDI.norberel.SelectedCM = Val(cmbNoOfCM.Text)
        Me.Close()
        DisplayKeyboard13.Show()

    End Sub

    Private Sub btnWizBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWizBack.Click
        Me.Close()
        SiteSelect2.Show()
    End Sub

    Private Sub btnWizCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWizCancel.Click
        Me.Close()
        WizardFlag = False
    End Sub
End Class
