Imports Settings = ValleRex.My.MySettings

''' <summary>
''' The tests drive Form5 through its real controls on the test thread and record each message box
''' it shows; all tests share the messages list and closer timer, and Dispose closes every open form
''' so the next test starts with none.
''' </summary>
Public Class Form5Tests
    Implements IDisposable
    Private ReadOnly messages As New List(Of String)
    ''' <summary>
    ''' The timer ticks on the UI thread whenever messages are pumped, so it can find and dismiss
    ''' the modal boxes the form opens.
    ''' </summary>
    Private WithEvents closer As New Timer With {.Interval = 100}
    Private ReadOnly port As Integer

    ' Each test points the program at a free port on this machine, where nothing listens unless
    ' the test serves it.
    Public Sub New()
        ' Port 0 lets the OS pick a free port; the probe stops at once, so nothing listens there
        ' unless a test starts its own HttpListener.
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        port = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
        Settings.Default("BuildServerUrl") = "http://localhost:" & port & "/desktop.php"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        closer.Dispose()
        For Each form As Form In Application.OpenForms.Cast(Of Form)().ToList()
            form.Close()
        Next
    End Sub

    ' Closes each message box as a user pressing OK would, and notes its text.
    Private Sub closer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles closer.Tick
        For Each box As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If box.GetType().Name = "MessageBoxForm" Then
                ' The box type and its private text field are found by name through reflection; if
                ' either name differs, GetField returns Nothing and GetValue throws.
                messages.Add(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box))
                box.Close()
            End If
        Next
    End Sub

    ' Opens the window, fills it in and clicks Button1, then waits until the worker has finished
    ' and every message it shows is closed.
    Private Function LoginWindow(ByVal email As String, ByVal password As String) As Form5
        Dim form As New Form5()
        form.Show()
        closer.Start()
        form.txtEmail.Text = email
        form.txtPassword.Text = password
        form.Button1.PerformClick()
        Dim limit As DateTime = DateTime.Now.AddSeconds(20)
        ' The wait ends when the worker is idle, Button1 is enabled again and at least one message
        ' was noted, or after 20 seconds; DoEvents lets the timer and the worker's completion
        ' events run.
        While (form.BackgroundWorker1.IsBusy OrElse Not form.Button1.Enabled OrElse messages.Count = 0) AndAlso DateTime.Now < limit
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Return form
    End Function

    ' The start as a user gives it, closed again once the window is open.
    <Fact>
    Public Sub StartOpensLoginWindowWithNamedPlatforms()
        Dim opened As Boolean = False
        ' This handler runs besides closer_Tick, records whether the window showed with its image
        ' and icon, then closes it, which ends Application.Run so Main returns.
        AddHandler closer.Tick, Sub()
                                    For Each form As Form5 In Application.OpenForms.OfType(Of Form5)().ToList()
                                        opened = form.Visible AndAlso form.PictureBox3.Image IsNot Nothing AndAlso form.Icon IsNot Nothing
                                        form.Close()
                                    Next
                                End Sub
        closer.Start()
        Module1.Main({"app.appy", "android", "windows"})
        Assert.True(opened)
        Assert.Equal("app.appy", projectUrl)
        Assert.Equal({"0", "1", "0", "1"}, {iOS, Android, BlackBerry, WindowsPhone})
    End Sub

    <Theory>
    <InlineData("", "", "Please enter email and password")>
    <InlineData("", "secret", "Please enter email")>
    <InlineData("user@example.com", "", "Please enter password")>
    Public Sub EmptyFieldIsReportedAndNothingIsSentOrSaved(ByVal email As String, ByVal password As String, ByVal message As String)
        ' A known stored email shows that a rejected login leaves the setting untouched.
        Settings.Default.LognEmail = "kept@example.com"
        Dim form As Form5 = LoginWindow(email, password)
        Assert.Equal({message}, messages)
        Assert.False(form.PictureBox2.Visible)
        Assert.Equal("kept@example.com", Settings.Default.LognEmail)
    End Sub

    <Fact>
    Public Sub LoginPostsProjectToServerAndShowsItsReply()
        Dim latin1 As Text.Encoding = Text.Encoding.GetEncoding(28591)
        ' Bytes 0, 200 and 255 and the CR LF pair detect any text re-encoding; Latin-1 maps each
        ' byte to one character, so the comparison at the end is byte-exact.
        Dim project As Byte() = {0, 1, 200, 13, 10, 255}
        projectUrl = IO.Path.GetTempFileName()
        IO.File.WriteAllBytes(projectUrl, project)
        iOS = "1" : Android = "0" : BlackBerry = "1" : WindowsPhone = "0"
        Dim server As New Net.HttpListener()
        server.Prefixes.Add("http://localhost:" & port & "/")
        server.Start()
        ' The listener answers exactly one request on a pool thread; received.Result blocks until
        ' that body is read.
        Dim received As Task(Of String) = Task.Run(Function()
            Dim context As Net.HttpListenerContext = server.GetContext()
            Dim body As String = New IO.StreamReader(context.Request.InputStream, latin1).ReadToEnd()
            ' 12 is the Latin-1 byte length of "Build queued".
            context.Response.OutputStream.Write(latin1.GetBytes("Build queued"), 0, 12)
            context.Response.Close()
            Return body
        End Function)
        LoginWindow("user@example.com", "secret")
        server.Stop()
        Assert.Equal({"Build queued"}, messages)
        ' Each field must appear as name, blank line, value and CRLF, the layout HttpUploadFile
        ' writes.
        For Each field As String() In {({"login", "user@example.com"}), ({"pass", "secret"}), ({"ios", "1"}), ({"android", "0"}), ({"blackberry", "1"}), ({"windows", "0"})}
            Assert.Contains("name=""" & field(0) & """" & vbCrLf & vbCrLf & field(1) & vbCrLf, received.Result)
        Next
        Assert.Contains("name=""file""; filename=""" & IO.Path.GetFileName(projectUrl) & """" & vbCrLf & "Content-Type: application/appy" & vbCrLf & vbCrLf & latin1.GetString(project) & vbCrLf, received.Result)
    End Sub

    <Fact>
    Public Sub UnreachableServerReportsErrorAndGivesControlsBack()
        projectUrl = IO.Path.GetTempFileName()
        Dim form As Form5 = LoginWindow("user@example.com", "secret")
        ' With nothing listening, two boxes are expected: an "Error: " one, then a general one,
        ' after which the inputs come back enabled.
        Assert.Equal(2, messages.Count)
        Assert.StartsWith("Error: ", messages(0))
        Assert.Equal("An unknown error occurred.", messages(1))
        Assert.True(form.txtEmail.Enabled AndAlso form.txtPassword.Enabled AndAlso form.Button1.Enabled AndAlso Not form.PictureBox2.Visible)
    End Sub

    <Fact>
    Public Sub SavedLoginComesBackWhenWindowOpensAgain()
        LoginWindow("saved@example.com", "pa55word")
        ' Reload discards in-memory values, so the checks see what was stored: the stored password
        ' must differ from the typed one, yet a new window shows the typed one again.
        Settings.Default.Reload()
        Assert.NotEqual("pa55word", Settings.Default.LoginPass)
        Dim form As New Form5()
        form.Show()
        Assert.Equal("saved@example.com", form.txtEmail.Text)
        Assert.Equal("pa55word", form.txtPassword.Text)
    End Sub
End Class
