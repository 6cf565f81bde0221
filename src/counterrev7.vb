Public Class CounterRev7
    Public Sub New()
        InitializeComponent()
        ' Mono shows an MDI child only when it is one before its window is made; the assignment
        ' in Load then finds it already set.
        Me.MdiParent = MainMDI
    End Sub

    ''' <summary>
    ''' Always standalone. WizardFlag is not checked, so the wizard buttons stay hidden as set in
    ''' the designer.
    ''' </summary>
    Private Sub CounterRev7_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'make this form as MDI child
        Me.MdiParent = MainMDI
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Dim bd_width As Integer
        Dim bd_height As Integer
        Dim Main_x, Main_y As Integer

        bd_width = MainMDI.Width - MainMDI.ClientSize.Width
        bd_height = MainMDI.Height - MainMDI.ClientSize.Height
        Main_x = (MainMDI.Width - bd_width - Me.Width) / 2
        Main_y = (MainMDI.Height - bd_height - Me.Height) / 2

        Me.Left = Main_x
        Me.Top = Main_y


        'Setting old count
        txtCounterSetRev.Text = CStr(CUInt(MainMDI.norberel.CounterSetRev))

    End Sub


    ''' <summary>
    ''' Checks run in order: numeric, no decimal point, then 1 to 999. Any failure shows a message
    ''' and returns, leaving the form open and CounterSetRev unchanged.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        'checking can we entere increment value?
        If IsNumeric(txtCounterSetRev.Text) = False Then
            MsgBox("Only Numeric Value Between 1 and 999 Acceptable")
            Exit Sub
        End If
        'number of revolutions not decimal
        If txtCounterSetRev.Text.Contains(".") Then
            MsgBox("Only Numeric Value Between 1 and 999 Acceptable, Decimal/Fractions Not Allowed")
            Exit Sub
        End If
        'number of revolutions within range
        If Val(txtCounterSetRev.Text) < 1 Or Val(txtCounterSetRev.Text) > 999 Then
            MsgBox("Only Numeric Value Between 1 and 999 Acceptable")
            Exit Sub
        End If

        ' By this point the text is a whole number from 1 to 999, so "250" stores 250.
        MainMDI.norberel.CounterSetRev = Val(txtCounterSetRev.Text)
        MsgBox("Counter Revolutions Updated Successfully")
        Me.Close()

    End Sub


    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
