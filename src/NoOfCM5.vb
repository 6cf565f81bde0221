Imports System.Windows.Forms

Public Class NoOfCM5
    Public Sub New()
        InitializeComponent()
        ' Mono shows an MDI child only when it is one before its window is made; the assignment
        ' in Load then finds it already set.
        Me.MdiParent = MainMDI
    End Sub

    ''' <summary>
    ''' The form loads in the same two layouts as the mode step, chosen by WizardFlag, then lists
    ''' the counts 1 to 5 and selects the stored one.
    ''' </summary>
    Private Sub NoOfCM5_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim borderWidth, titleBarHeight As Integer

        Me.MdiParent = MainMDI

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


        borderWidth = MainMDI.Width - MainMDI.ClientSize.Width
        titleBarHeight = MainMDI.Height - MainMDI.ClientSize.Height
        ' Math.Round rounds halves to even before the result is narrowed to Integer, so a Left of
        ' 242.5 becomes 242.
        Me.Left = Math.Round((MainMDI.Width - borderWidth - Me.Width) / 2, 0)
        Me.Top = Math.Round((MainMDI.Height - titleBarHeight - Me.Height) / 2, 0)

        ' BeginUpdate and EndUpdate hold back repainting while the five items are added.
        cmbNoOfCM.BeginUpdate()
        cmbNoOfCM.Items.Add("1")
        cmbNoOfCM.Items.Add("2")
        cmbNoOfCM.Items.Add("3")
        cmbNoOfCM.Items.Add("4")
        cmbNoOfCM.Items.Add("5")
        cmbNoOfCM.EndUpdate()
        ' Index 0 is the fallback: a stored count outside 1 to 5, such as 0, matches no Case below
        ' and leaves "1" selected.
        cmbNoOfCM.SelectedIndex = 0
        ' As a drop-down list the box takes no typed text, so Text is always one of the five
        ' items.
        cmbNoOfCM.DropDownStyle = ComboBoxStyle.DropDownList

        ' Each count n selects index n - 1, so a stored 3 selects "3".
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

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Val turns the selected text into its number, "4" giving 4.
        MainMDI.norberel.NoOfCM = Val(cmbNoOfCM.Text)
        MsgBox("You Have Selected " & MainMDI.norberel.NoOfCM & " Current Meter(s)")
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnWiznext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWiznext.Click
        MainMDI.norberel.NoOfCM = Val(cmbNoOfCM.Text)
        Me.Close()
        ' The next step depends on the mode stored earlier: Velocity opens CMCalibration8, and any
        ' other mode opens CounterTime6.
        If MainMDI.norberel.SelectedMode = Velocity Then
            CMCalibration8.Show()
        Else
            CounterTime6.Show()
        End If
    End Sub

    Private Sub btnWizBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWizBack.Click
        Me.Close()
        ' Going back reopens the mode step, whose Load checks the option matching the stored mode.
        ModeSelect1.Show()
    End Sub

    Private Sub btnWizCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWizCancel.Click
        Me.Close()
        WizardFlag = False
    End Sub
End Class
