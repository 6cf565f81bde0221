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
        Dim borderWidth As Integer
        Dim titleBarHeight As Integer

        borderWidth = MainMDI.Width - MainMDI.ClientSize.Width
        titleBarHeight = MainMDI.Height - MainMDI.ClientSize.Height
        Me.Left = (MainMDI.Width - borderWidth - Me.Width) / 2
        Me.Top = (MainMDI.Height - titleBarHeight - Me.Height) / 2


        'Setting old count
        txtCounterSetRev.Text = CStr(MainMDI.norberel.CounterSetRev)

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
