' The window's jobs, through Form1 as the program shows it. Run with MONO_IOMAP=all (see README.md).
Public Class Form1Tests

    ''' <summary>
    ''' Blog is typed into the form's URL field and Host is the upload host the log's links point
    ''' at; the tests expect only Host links to be listed when Blog is given, and none for another
    ''' blog.
    ''' </summary>
    Private Const Blog As String = "http://diary.example.jp/"
    Private Const Host As String = "http://diary.up.example.jp/"

    Private Shared Function NewFolder() As String
        ' A fresh Guid-named folder under the temp path gives each test an empty directory of its
        ' own, so files left by one test cannot satisfy another's assertions.
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())).FullName
    End Function

    ' A log as the blog exports it, in Shift_JIS: three image links on the blog's upload host, an
    ' archive on that host, a page on the blog and an image on another host.
    Private Shared Function WriteLog(ByVal folder As String) As String
        Dim log As String = Path.Combine(folder, "blog.log")
        ' Written as code page 932, so the form must read it as Shift_JIS; the archive, the other
        ' host's link and the article link are the ones analysis must leave out, and a:b.png
        ' carries a colon for the download test.
        File.WriteAllLines(log, {
            "<title>日記のログ</title>",
            "<p>今日の写真<a href=""" & Host & "image/photo1.jpg""><img src=""" & Host & "image/photo1-s.jpg"" /></a></p>",
            "<p>資料 <a href=""" & Host & "archive/files.zip"">保存</a> <a href=""http://other.example.com/image/x.jpg"">他所</a></p>",
            "<p>記事 <a href=""" & Blog & "article/1.html"">前回</a> <img src=""" & Host & "image/a:b.png""></p>"},
            Encoding.GetEncoding(932))
        Return log
    End Function

    ' Clicks the button; a dialog or message box that it opens gets answer, if given, and is closed
    ' with OK. Returns the titles of what opened.
    Private Shared Function Click(ByVal button As Button, Optional ByVal answer As Action = Nothing) As List(Of String)
        Dim titles As New List(Of String)
        ' PerformClick on a button that opens a modal dialog blocks this thread, so the answer
        ' comes from a WinForms timer, whose Tick runs on this same thread inside the dialog's
        ' message loop.
        Using timer As New Timer With {.Interval = 200}
            AddHandler timer.Tick,
                Sub()
                    ' Any open form that is not a Form1 counts as the dialog; while none is open,
                    ' each tick returns and waits another 200 ms.
                    Dim dialog As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) Not TypeOf f Is Form1)
                    If dialog Is Nothing Then Return
                    ' Stopped before answering so a later tick cannot record or close the same
                    ' dialog again, which caps the result at one title per click.
                    timer.Stop()
                    titles.Add(dialog.Text)
                    If answer IsNot Nothing Then answer()
                    ' Setting DialogResult on a modal form closes it and makes its ShowDialog
                    ' return OK.
                    dialog.DialogResult = DialogResult.OK
                End Sub
            timer.Start()
            button.PerformClick()
        End Using
        ' An empty list means the click opened nothing, which the analysis test asserts.
        Return titles
    End Function

    Private Shared Function Shown(ByVal log As String, ByVal saveFolder As String, ByVal blogUrl As String) As Form1
        Dim form As New Form1()
        form.Show()
        form.LogFNtext.Text = log
        form.SaveFold.Text = saveFolder
        form.BlogURL.Text = blogUrl
        Return form
    End Function

    <Fact>
    Public Sub ChooseLogFile_PutsTheChosenPathInTheLogField()
        Dim log As String = WriteLog(NewFolder())
        Using form As Form1 = Shown("", "", "")
            ' Runs while the file dialog is open, so FileName is set as though the user had picked
            ' the log.
            Click(form.Button1, Sub() form.OpenFileDialog1.FileName = log)
            Assert.Equal(log, form.LogFNtext.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ChooseSaveFolder_PutsTheChosenFolderInTheSaveField()
        Dim folder As String = NewFolder()
        Using form As Form1 = Shown("", "", "")
            Click(form.Button2, Sub() form.FolderBrowserDialog1.SelectedPath = folder)
            Assert.Equal(folder, form.SaveFold.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Analyse_ListsTheImageLinksOnTheBlogsHostCheckedAndEnablesDownload()
        Dim folder As String = NewFolder()
        Using form As Form1 = Shown(WriteLog(folder), folder, Blog)
            Assert.Empty(Click(form.Button3))
            ' Compared as an ordered sequence: the links must appear in log order, with both the
            ' full-size and the small photo.
            Assert.Equal({Host & "image/photo1.jpg", Host & "image/photo1-s.jpg", Host & "image/a:b.png"}, form.CheckedListBox1.Items.Cast(Of String)())
            Assert.Equal(3, form.CheckedListBox1.CheckedItems.Count)
            Assert.True(form.DLbtn.Enabled)
        End Using
    End Sub

    <Theory>
    <InlineData(False, True, True)>
    <InlineData(True, False, True)>
    <InlineData(True, True, False)>
    Public Sub Analyse_WithAnEmptyField_AsksForItAndListsNothing(ByVal hasLog As Boolean, ByVal hasFolder As Boolean, ByVal hasUrl As Boolean)
        Dim folder As String = NewFolder()
        Using form As Form1 = Shown(If(hasLog, WriteLog(folder), ""), If(hasFolder, folder, ""), If(hasUrl, Blog, ""))
            ' Each data row blanks exactly one of the three fields, and any one blank field must
            ' bring up a single box with this title.
            Assert.Equal({"確認してください"}, Click(form.Button3))
            Assert.Empty(form.CheckedListBox1.Items)
        End Using
    End Sub

    <Fact>
    Public Sub Analyse_WithNoLinkOnTheBlogsHost_SaysNotFoundAndLeavesDownloadDisabled()
        Dim folder As String = NewFolder()
        Using form As Form1 = Shown(WriteLog(folder), folder, "http://another.example.jp/")
            ' Only that one box opened is checked, not its title.
            Assert.Single(Click(form.Button3))
            Assert.Empty(form.CheckedListBox1.Items)
            Assert.False(form.DLbtn.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Reset_ClearsFieldsAndListDisablesDownloadAndHidesProgress()
        Dim folder As String = NewFolder()
        Using form As Form1 = Shown(WriteLog(folder), folder, Blog)
            Click(form.Button3)
            ' Set by hand so the reset's effect on the progress bar is visible without running a
            ' download.
            form.ProgressBar1.Visible = True
            form.ResetBTN.PerformClick()
            Assert.Equal("", form.LogFNtext.Text & form.SaveFold.Text & form.BlogURL.Text)
            Assert.Empty(form.CheckedListBox1.Items)
            Assert.False(form.DLbtn.Enabled)
            Assert.False(form.ProgressBar1.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub Download_SavesEachCheckedImageWithTheServedBytes()
        Dim served As String = NewFolder()
        Dim random As New Random()
        Directory.CreateDirectory(Path.Combine(served, "image"))
        For Each name As String In {"photo1.jpg", "photo1-s.jpg", "a:b.png"}
            Dim bytes(999) As Byte
            random.NextBytes(bytes)
            File.WriteAllBytes(Path.Combine(served, "image", name), bytes)
        Next
        ' Port 0 lets the system choose a free port, and starting here queues connections before
        ' Serve begins accepting on the thread.
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        ' A background thread, so Serve's endless loop does not keep the test process alive.
        Dim host As New Threading.Thread(Sub() ImageHost.ImageHost.Serve(listener, served)) With {.IsBackground = True}
        host.Start()
        ' Every WebRequest now goes to the local server with the full URL in its request line,
        ' which Serve maps to a file under served; this default stays set for the rest of the
        ' process.
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & CType(listener.LocalEndpoint, IPEndPoint).Port)
        Dim saved As String = NewFolder()
        Using form As Form1 = Shown(WriteLog(saved), saved, Blog)
            Click(form.Button3)
            ' Unchecks photo1-s.jpg, the second item, so the test can show that unchecked items
            ' are not saved.
            form.CheckedListBox1.SetItemChecked(1, False)
            form.DLbtn.PerformClick()
            Assert.True(form.ProgressBar1.Visible)
        End Using
        Assert.Equal(File.ReadAllBytes(Path.Combine(served, "image", "photo1.jpg")), File.ReadAllBytes(Path.Combine(saved, "photo1.jpg")))
        ' The colon in a:b.png is expected to become a full-width colon in the saved name, with
        ' the bytes unchanged.
        Assert.Equal(File.ReadAllBytes(Path.Combine(served, "image", "a:b.png")), File.ReadAllBytes(Path.Combine(saved, "a：b.png")))
        Assert.False(File.Exists(Path.Combine(saved, "photo1-s.jpg")))
    End Sub

    <Fact>
    Public Sub Start_OpensTheMainWindowAndKeepsRunning()
        Dim title As String
        Using form As New Form1()
            ' Quoted because xwininfo -tree prints window names in double quotes, so a longer name
            ' that merely contains the title does not match.
            title = """" & form.Text & """"
        End Using
        ' Binding to port 0 and stopping at once yields a port that was free a moment ago, which
        ' is handed to the start script.
        Dim free As New TcpListener(IPAddress.Loopback, 0)
        free.Start()
        Dim port As Integer = CType(free.LocalEndpoint, IPEndPoint).Port
        free.Stop()
        ' Four levels above the test binary's folder is taken as the folder that holds the start
        ' script.
        Dim root As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", ".."))
        ' setsid starts the script in a new session whose process group id equals program.Id,
        ' which the final kill relies on.
        Dim program As Process = Process.Start(New ProcessStartInfo("setsid", "bash start " & NewFolder() & " " & port) With {.WorkingDirectory = root, .UseShellExecute = False})
        Try
            Dim windows As String = ""
            ' Polls the X window tree once a second and gives up after 120 seconds or when the
            ' script exits.
            Do Until windows.Contains(title) OrElse program.HasExited OrElse (Date.Now - program.StartTime).TotalSeconds > 120
                Threading.Thread.Sleep(1000)
                Dim xwininfo As Process = Process.Start(New ProcessStartInfo("xwininfo", "-root -tree") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                windows = xwininfo.StandardOutput.ReadToEnd()
            Loop
            Assert.Contains(title, windows)
            ' A window that opens and then quits within two seconds makes this fail.
            Threading.Thread.Sleep(2000)
            Assert.False(program.HasExited)
        Finally
            ' A negative id after "--" signals the whole process group, stopping the script and
            ' everything it started.
            Process.Start("kill", "-TERM -- -" & program.Id).WaitForExit()
        End Try
    End Sub
End Class
