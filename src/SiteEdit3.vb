''' <summary>
''' Edits the eight 16-character site names in MainMDI.norberel. Opened from the menu or from
''' SiteSelect2's Edit Sites button, which sets CalledFromSiteSelect first.
''' </summary>
Public Class SiteEdit3
    Public Sub New()
        InitializeComponent()
        ' Mono shows an MDI child only when it is one before its window is made.
        Me.MdiParent = MainMDI
    End Sub

    Private Sub SiteEdit3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim borderWidth, titleBarHeight As Integer

        Me.AcceptButton = btnOK
        Me.CancelButton = btnCancel

        borderWidth = MainMDI.Width - MainMDI.ClientSize.Width
        titleBarHeight = MainMDI.Height - MainMDI.ClientSize.Height
        Me.Left = (MainMDI.Width - borderWidth - Me.Width) / 2
        Me.Top = (MainMDI.Height - titleBarHeight - Me.Height) / 2

        Dim names As String() = SiteNames()
        Dim boxes As TextBox() = SiteBoxes()
        For i As Integer = 0 To 7
            boxes(i).Text = Trim(names(i))
        Next
    End Sub

    Private Function SiteBoxes() As TextBox()
        Return {txtSite1, txtSite2, txtSite3, txtSite4, txtSite5, txtSite6, txtSite7, txtSite8}
    End Function

    Private Function SiteNames() As String()
        With MainMDI.norberel
            Return {.SiteName1, .SiteName2, .SiteName3, .SiteName4, .SiteName5, .SiteName6, .SiteName7, .SiteName8}
        End With
    End Function

    ''' <summary>
    ''' A name holding a character the logger cannot show stores nothing. Names are stored padded
    ''' with spaces to exactly 16 characters, as PutParameters sends them.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim boxes As TextBox() = SiteBoxes()
        For i As Integer = 0 To 7
            If checknonprintable(boxes(i).Text) Then
                MsgBox("Site " & (i + 1) & " Name Has Characters That Cannot Be Displayed, Please Correct It")
                Exit Sub
            End If
        Next
        With MainMDI.norberel
            .SiteName1 = boxes(0).Text.PadRight(16)
            .SiteName2 = boxes(1).Text.PadRight(16)
            .SiteName3 = boxes(2).Text.PadRight(16)
            .SiteName4 = boxes(3).Text.PadRight(16)
            .SiteName5 = boxes(4).Text.PadRight(16)
            .SiteName6 = boxes(5).Text.PadRight(16)
            .SiteName7 = boxes(6).Text.PadRight(16)
            .SiteName8 = boxes(7).Text.PadRight(16)
        End With
        If CalledFromSiteSelect Then
            Dim names As String() = SiteNames()
            For i As Integer = 0 To 7
                SiteSelect2.cmbSites.Items(i) = names(i)
            Next
        End If
        MsgBox("Site Names Updated Successfully")
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub SiteEdit3_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        CalledFromSiteSelect = False
    End Sub
End Class
