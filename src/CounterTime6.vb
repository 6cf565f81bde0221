''' <summary>
''' Lets the user set the counter's target as either a time in seconds or a revolution count from 1
''' to 999, stored on MainMDI.norberel with CounterMode &amp;H0 for time and &amp;HFF for
''' revolutions. Load reads WizardFlag to show either OK and Cancel or the wizard's Back, Next and
''' Cancel buttons. It then centres the form in the parent, fills the mode list and shows the stored
''' value for the current mode. Changing the mode shows the other stored value. OK and Next check
''' the text in the same way before writing it; Next goes on to SiteSelect2, while Back returns to
''' NoOfCM5.
''' </summary>
Public Class CounterTime6
    Public Sub New()
        InitializeComponent()
        ' Mono shows an MDI child only when it is one before its window is made; the assignment
        ' in Load then finds it already set.
        Me.MdiParent = MainMDI
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' IsNumeric turns away empty text and letters, and the decimal point check below turns
        ' away fractions such as "2.5", so only whole numbers reach the range check.
        If Not (IsNumeric(txtCounterSetTime.Text)) Then
            MsgBox("Only Numeric Value Between 1 and 999 Acceptable", MsgBoxStyle.OkOnly)
        Else
            If txtCounterSetTime.Text.Contains(".") = True Then
                MsgBox("Only Numeric Value Between 1 and 999 Acceptable, Decimal/Fractions Not Allowed", MsgBoxStyle.OkOnly)
            ElseIf Val(txtCounterSetTime.Text) < 1 Or Val(txtCounterSetTime.Text) > 999 Then
                MsgBox("Only Numeric Value Between 1 and 999 Acceptable", MsgBoxStyle.OkOnly)
            Else
                ' Index 0 is "Time", as added in Load; any other index is stored as revolutions.
                If cmbSelectCounterMode.SelectedIndex = 0 Then
                    MainMDI.norberel.CounterSetTime = Val(txtCounterSetTime.Text)
                    ' Only the value for the chosen mode is written, and the other stored value is
                    ' kept, so switching modes later shows it again.
                    MainMDI.norberel.CounterMode = &H0
                Else
                    MainMDI.norberel.CounterSetRev = Val(txtCounterSetTime.Text)
                    MainMDI.norberel.CounterMode = &HFF
                End If
                MsgBox("Counter Time Updated Successfully", MsgBoxStyle.OkOnly)
                Me.Close()
            End If
        End If
    End Sub

    Private Sub CounterTime6_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim borderWidth, titleBarHeight As Integer
        Me.MdiParent = MainMDI

        ' WizardFlag decides whether the form runs alone or as one wizard step; Enter and Esc are
        ' bound to whichever pair of buttons is shown.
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
            ' The wizard buttons share one row at fixed spots, from left to right Cancel, Back,
            ' Next.
            btnWiznext.Location = New Point(460, 270)
            btnWizBack.Location = New Point(380, 270)
            btnWizCancel.Location = New Point(300, 270)
        End If

        ' The parent's border and title sizes are taken off, so the form is centred in the client
        ' area. For example, a 1024x768 parent with a 1008x730 client and a 584x352 form gives Left
        ' = 212 and Top = 189.
        borderWidth = (MainMDI.Width - MainMDI.ClientSize.Width)
        titleBarHeight = (MainMDI.Height - MainMDI.ClientSize.Height)
        Me.Left = Math.Round(((MainMDI.Width - borderWidth) - Me.Width) / 2, 0)
        Me.Top = Math.Round(((MainMDI.Height - titleBarHeight) - Me.Height) / 2, 0)

        ' Index 0 is Time and 1 is Revolution, the indexes the other handlers test. DropDownList
        ' stops typed entries, so the index stays within the list.
        With cmbSelectCounterMode
            .BeginUpdate()
            .Items.Add("Time")
            .Items.Add("Revolution")
            .EndUpdate()
            .DropDownStyle = ComboBoxStyle.DropDownList
        End With

        ' Setting SelectedIndex here also raises SelectedIndexChanged, which sets the same
        ' captions and text again. A CounterMode other than these two leaves the list unselected
        ' and the text box as designed.
        Select Case MainMDI.norberel.CounterMode
            Case &H0
                cmbSelectCounterMode.SelectedIndex = 0
                GroupBox1.Text = "Set Counting Time"
                lblCounterUnits.Text = "secs"
                txtCounterSetTime.Text = MainMDI.norberel.CounterSetTime
            Case &HFF
                cmbSelectCounterMode.SelectedIndex = 1
                GroupBox1.Text = "Set Counting Revolutions"
                lblCounterUnits.Text = "rev."
                txtCounterSetTime.Text = MainMDI.norberel.CounterSetRev
        End Select
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub cmbSelectCounterMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSelectCounterMode.SelectedIndexChanged
        ' Switching mode loads that mode's stored value into the box, and any unsaved typing is
        ' lost.
        Select Case cmbSelectCounterMode.SelectedIndex
            Case 0
                cmbSelectCounterMode.SelectedIndex = 0
                GroupBox1.Text = "Set Counting Time"
                lblCounterUnits.Text = "secs"
                txtCounterSetTime.Text = MainMDI.norberel.CounterSetTime
            Case 1
                cmbSelectCounterMode.SelectedIndex = 1
                GroupBox1.Text = "Set Counting Revolutions"
                lblCounterUnits.Text = "rev."
                txtCounterSetTime.Text = MainMDI.norberel.CounterSetRev
        End Select
    End Sub

    ''' <summary>
    ''' Checks and stores the value just as btnOK_Click does, but shows no success message and opens
    ''' SiteSelect2 as the next wizard step before closing.
    ''' </summary>
    Private Sub btnWiznext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWiznext.Click
        If Not (IsNumeric(txtCounterSetTime.Text)) Then
            MsgBox("Only Numeric Value Between 1 and 999 Acceptable", MsgBoxStyle.OkOnly)
        Else
            If txtCounterSetTime.Text.Contains(".") = True Then
                MsgBox("Only Numeric Value Between 1 and 999 Acceptable, Decimal/Fractions Not Allowed", MsgBoxStyle.OkOnly)
            ElseIf Val(txtCounterSetTime.Text) < 1 Or Val(txtCounterSetTime.Text) > 999 Then
                MsgBox("Only Numeric Value Between 1 and 999 Acceptable", MsgBoxStyle.OkOnly)
            Else
                If cmbSelectCounterMode.SelectedIndex = 0 Then
                    MainMDI.norberel.CounterSetTime = Val(txtCounterSetTime.Text)
                    MainMDI.norberel.CounterMode = &H0
                Else
                    MainMDI.norberel.CounterSetRev = Val(txtCounterSetTime.Text)
                    MainMDI.norberel.CounterMode = &HFF
                End If
                SiteSelect2.Show()
                Me.Close()
            End If
        End If

    End Sub

    Private Sub btnWizBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWizBack.Click
        ' Back opens the previous step without saving what was typed here.
        NoOfCM5.Show()
        Me.Close()
    End Sub

    Private Sub btnWizCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWizCancel.Click
        ' Cancel closes without saving and clears WizardFlag, so forms loaded later show the plain
        ' OK and Cancel buttons.
        Me.Close()
        WizardFlag = False
    End Sub
End Class
