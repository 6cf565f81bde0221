''' <summary>
''' Lets the user view and change the averaging time stored in MainMDI.norberel, either as a
''' standalone dialog or as one step of a wizard, depending on WizardFlag when the form loads. Load
''' chooses which button set is shown, centres the form inside the parent and fills the text box
''' with the current value. OK and Next both check for a whole number from 1 to 999 and store it as
''' a UShort. Next then opens SiteSelect2, while Back reopens one of the CMCalibration forms chosen
''' by NoOfCM.
''' </summary>
Public Class AvTime4
    Public Sub New()
        InitializeComponent()
        ' Mono shows an MDI child only when it is one before its window is made; the assignment
        ' in Load then finds it already set.
        Me.MdiParent = MainMDI
    End Sub


    ''' <summary>
    ''' WizardFlag must be set before this form loads, because it decides once here whether Enter
    ''' and Esc go to OK and Cancel or to Next and the wizard Cancel.
    ''' </summary>
    Private Sub AvTime4_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim borderWidth As Integer
        Dim titleBarHeight As Integer

        Me.MdiParent = MainMDI

        If (WizardFlag = False) Then
            Me.AcceptButton = btnOK
            Me.CancelButton = btnCancel
            Me.btnWizBack.Visible = False
            Me.btnWizCancel.Visible = False
            Me.btnWiznext.Visible = False
            Me.btnOK.Visible = True
            Me.btnCancel.Visible = True
        Else
            Me.AcceptButton = btnWiznext
            Me.CancelButton = btnWizCancel
            Me.btnOK.Visible = False
            Me.btnCancel.Visible = False
            Me.btnWizBack.Visible = True
            Me.btnWizCancel.Visible = True
            Me.btnWiznext.Visible = True
            ' The wizard buttons sit on one row at y 270, 80 pixels apart: Cancel at 300, Back at
            ' 380 and Next at 460.
            Me.btnWiznext.Location = New Point(460, 270)
            Me.btnWizBack.Location = New Point(380, 270)
            Me.btnWizCancel.Location = New Point(300, 270)
        End If

        ' Outer size minus client size gives the parent's frame allowance, e.g. Width 1000 and
        ' ClientSize.Width 984 give borderWidth 16.
        borderWidth = MainMDI.Width - MainMDI.ClientSize.Width
        titleBarHeight = MainMDI.Height - MainMDI.ClientSize.Height

        ' Centres within the parent's client area: with parent Width 1000, border 16 and form
        ' Width 500, Left = (984 - 500) / 2 = 242.
        Me.Left = Math.Round(((MainMDI.Width - borderWidth) - Me.Width) / 2)
        Me.Top = Math.Round(((MainMDI.Height - titleBarHeight) - Me.Height) / 2)

        txtAveragingTime.Text = CStr(MainMDI.norberel.AveragingTime)


    End Sub

    ''' <summary>
    ''' IsNumeric runs first so that Val only sees numeric text, and the "." test then rejects
    ''' fractions such as "2.5".
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        If Not IsNumeric(txtAveragingTime.Text) Then
            MsgBox("Only Numeric Value Between 1 and 999 Acceptable")
            Exit Sub
        End If
        If txtAveragingTime.Text.Contains(".") Then
            MsgBox("Only Numeric Value Between 1 and 999 Acceptable, Decimal/Fractions Not Allowed")
            Exit Sub
        End If
        ' Bounds are inclusive, so "999" passes and "1000" or "0" are rejected.
        If Val(txtAveragingTime.Text) < 1 Or Val(txtAveragingTime.Text) > 999 Then
            MsgBox("Only Numeric Value Between 1 and 999 Acceptable")
            Exit Sub
        End If

        ' The range check above keeps the value well inside what CUShort can hold.
        MainMDI.norberel.AveragingTime = CUShort(Val(txtAveragingTime.Text))

        MsgBox("Averaging Time Updated Successfully")
        Me.Close()
        
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' Uses the same three checks as OK, but saves without a confirmation message and moves on to
    ''' SiteSelect2.
    ''' </summary>
    Private Sub btnWiznext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWiznext.Click

        If Not IsNumeric(txtAveragingTime.Text) Then
            MsgBox("Only Numeric Value Between 1 and 999 Acceptable")
            Exit Sub
        End If
        If txtAveragingTime.Text.Contains(".") Then
            MsgBox("Only Numeric Value Between 1 and 999 Acceptable, Decimal/Fractions Not Allowed")
            Exit Sub
        End If
        If Val(txtAveragingTime.Text) < 1 Or Val(txtAveragingTime.Text) > 999 Then
            MsgBox("Only Numeric Value Between 1 and 999 Acceptable")
            Exit Sub
        End If

        MainMDI.norberel.AveragingTime = CUShort(Val(txtAveragingTime.Text))
        SiteSelect2.Show()
        Me.Close()

    End Sub

    Private Sub btnWizBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWizBack.Click

        ' The previous step is CMCalibration(7 + NoOfCM), e.g. NoOfCM 3 reopens CMCalibration10;
        ' for any value outside 1 to 5 nothing happens and this form stays open.
        Select Case MainMDI.norberel.NoOfCM
            Case 5
                CMCalibration12.Show()
                Me.Close()
            Case 4
                CMCalibration11.Show()
                Me.Close()

            Case 3
                CMCalibration10.Show()
                Me.Close()

            Case 2
                CMCalibration9.Show()
                Me.Close()

            Case 1
                CMCalibration8.Show()
                Me.Close()
        End Select
    End Sub

    Private Sub btnWizCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWizCancel.Click
        Me.Close()
        ' Clearing the flag means forms loaded later show their standalone OK and Cancel buttons.
        WizardFlag = False
    End Sub


End Class
