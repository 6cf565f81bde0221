Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading

''' <summary>
''' Runs each test on a UI thread of its own (so the program's default form instances are new),
''' closes every modal dialog and message box that comes up while recording its text, and writes
''' the logger stand-in's device images.
''' </summary>
Friend Module Harness
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>
    ''' The file name that a save dialog is given and accepted with; Nothing cancels it.
    ''' </summary>
    Public SaveAs As String

    Public Function Forms() As DORVETOR.My.MyProject.MyForms
        Return DORVETOR.My.MyProject.Forms
    End Function

    Public Sub RunUi(ByVal body As Action)
        Dim failure As Exception = Nothing
        Dim worker As New Thread(
            Sub()
                Dim closer As New System.Windows.Forms.Timer With {.Interval = 100}
                Try
                    Messages.Clear()
                    AddHandler closer.Tick, AddressOf CloseDialogs
                    closer.Start()
                    body()
                Catch ex As Exception
                    failure = ex
                Finally
                    closer.Dispose()
                    For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                        f.Dispose()
                    Next
                    DORVETOR.Module1.CloseAndSaveHandleStatus()
                    DORVETOR.Module1.WizardFlag = False
                    Environment.SetEnvironmentVariable("NORBEREL_DEVICE", Nothing)
                    SaveAs = Nothing
                End Try
            End Sub)
        worker.SetApartmentState(ApartmentState.STA)
        worker.Start()
        Assert.True(worker.Join(TimeSpan.FromMinutes(2)), "the test's UI thread did not finish")
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Private Sub CloseDialogs(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            If f.Modal Then
                Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Messages.Add(If(text Is Nothing, f.Text, CStr(text.GetValue(f))))
                Dim save As Button = f.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text = "Save")
                If SaveAs IsNot Nothing AndAlso save IsNot Nothing Then
                    ' Mono's save dialog: the file name box is the upper of its two plain combo boxes.
                    f.Controls.OfType(Of ComboBox)().Where(Function(c) c.GetType() Is GetType(ComboBox)).OrderBy(Function(c) c.Top).First().Text = SaveAs
                    save.PerformClick()
                Else
                    f.Close()
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Clicks a button and lets the UI handle what the click queued, as between a user's clicks.
    ''' </summary>
    Public Sub Press(ByVal button As Button)
        button.PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Waits, with the UI running, until a message box with this text has come and gone.
    ''' </summary>
    Public Sub ExpectMessage(ByVal text As String)
        Dim until As Date = Now.AddSeconds(5)
        Do Until Messages.Contains(text) OrElse Now > until
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
        Assert.Contains(text, Messages)
    End Sub

    ''' <summary>
    ''' A parameter block laid out as PutParameters builds it: two meters in velocity mode,
    ''' averaging time 30 s, multipliers 0.5, limits 99.99, eight site names.
    ''' </summary>
    Public Function NewBlock() As Byte()
        Dim block(255) As Byte
        block(5) = 1 : block(7) = 30 : block(10) = 2
        For m As Integer = 0 To 4
            block(11 + m) = 1
            For eq As Integer = 0 To 2
                block(32 + 16 * m + 4 * eq) = &H13 : block(33 + 16 * m + 4 * eq) = &H88
            Next
            block(44 + 16 * m) = &H27 : block(45 + 16 * m) = &HF : block(46 + 16 * m) = &H27 : block(47 + 16 * m) = &HF
        Next
        For s As Integer = 0 To 7
            Array.Copy(Text.Encoding.ASCII.GetBytes(("SITE " & (s + 1)).PadRight(16)), 0, block, 112 + 16 * s, 16)
        Next
        Return block
    End Function

    Private Function Bcd(ByVal v As Integer) As Byte
        Return CByte((v \ 10) * 16 + v Mod 10)
    End Function

    ''' <summary>
    ''' One 16-byte logged record, as ReadParseBinFile reads it.
    ''' </summary>
    Public Function Rec(ByVal kind As Char, ByVal day As Integer, ByVal hour As Integer, ByVal meter As Byte, ByVal value As Short,
                        Optional ByVal seconds As UShort = 30, Optional ByVal site As Byte = 0, Optional ByVal mode As Byte = 0) As Byte()
        Return {Asc("*"c), Asc(kind), Bcd(day), &H12, &H26, Bcd(hour), 0, 0, meter, CByte((value >> 8) And &HFF), CByte(value And &HFF),
                CByte(seconds >> 8), CByte(seconds And &HFF), site, 123, mode}
    End Function

    ''' <summary>
    ''' Writes a device image (block, then the logging memory from address 0), points the current
    ''' pointer at the memory's end and attaches it as the logger.
    ''' </summary>
    Public Function Attach(ByVal block As Byte(), ByVal lastDownload As Integer, ByVal ParamArray memory As Byte()()) As String
        Dim data As Byte() = memory.SelectMany(Function(r) r).ToArray()
        block(26) = 0 : block(27) = CByte(lastDownload >> 8) : block(28) = CByte(lastDownload And &HFF)
        block(29) = 0 : block(30) = CByte(data.Length >> 8) : block(31) = CByte(data.Length And &HFF)
        Dim image As String = Path.GetTempFileName()
        File.WriteAllBytes(image, block.Concat(data).ToArray())
        Environment.SetEnvironmentVariable("NORBEREL_DEVICE", image)
        Return image
    End Function

    ''' <summary>
    ''' Opens the main window and connects as Connection > Connect does, without its pauses.
    ''' </summary>
    Public Function Connected(ByVal block As Byte(), ByVal ParamArray memory As Byte()()) As String
        Dim image As String = Attach(block, 0, memory)
        Forms.MainMDI.Show()
        Assert.True(Forms.MainMDI.norberel.Connect())
        Assert.True(Forms.MainMDI.norberel.GetParameters())
        Forms.MainMDI.OperationsToolStripMenuItem.Enabled = True
        Return image
    End Function
End Module
