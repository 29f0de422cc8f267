''' <summary>
''' Checks that the help, manual, tutorial, history, update and about menu items reach the outside
''' world. The help-type items are checked by running them against a stub opener found first on PATH
''' and polling the log file named by EZWALL_OPENED for the expected path. The update item is also
''' checked through the stub opener; the child process it started is then found and killed. The
''' about box is read and closed through a modal-answering timer.
''' </summary>
Public Class MenuTests
    Inherits WindowTest

    ''' <summary>
    ''' binDir is the folder of the test assembly, taken from its CodeBase URI, with a trailing "/"
    ''' so that file names can be appended directly.
    ''' </summary>
    Private ReadOnly binDir As String = Path.GetDirectoryName(New Uri(GetType(MenuTests).Assembly.CodeBase).LocalPath) & "/"

    ''' <summary>
    ''' Polls up to 50 times at 100 ms, about five seconds, because the opener runs in another
    ''' process and writes the log later.
    ''' </summary>
    Private Function opened(log As String, part As String) As Boolean
        For n As Integer = 1 To 50
            If File.Exists(log) AndAlso File.ReadAllText(log).Contains(part) Then Return True
            Threading.Thread.Sleep(100)
        Next
        Return False
    End Function

    Private Function useOpener() As String
        Dim log As String = Path.Combine(Path.GetTempPath(), "ezw-opened.txt")
        File.Delete(log)
        Environment.SetEnvironmentVariable("EZWALL_OPENED", log)
        ' The stubs folder sits four levels above binDir; putting it first on PATH makes its
        ' opener win over any other of the same name.
        Dim stubs As String = Path.GetFullPath(Path.Combine(binDir, "..", "..", "..", "..", "stubs", "opener"))
        Environment.SetEnvironmentVariable("PATH", stubs & ":" & Environment.GetEnvironmentVariable("PATH"))
        curDir = binDir
        Return log
    End Function

    <Fact>
    Sub HelpItemsReachTheOpener()
        Dim log = useOpener()
        Dim f = startMain()
        ' curDir is set again after the window exists, so the menu items build their paths from
        ' binDir whatever startup left there.
        curDir = binDir
        f.btnHelp.PerformClick()
        Assert.True(opened(log, "/ezwall/ezwall.html"))
        f.mnuManual.PerformClick()
        Assert.True(opened(log, "/ezwall/manual.pdf"))
        f.mnuTutrial.PerformClick()
        Assert.True(opened(log, "tutrial.pdf"))
        f.mnuHistory.PerformClick()
        Assert.True(opened(log, "history.htm"))
        closeMain(f)
    End Sub

    <Fact>
    Sub UpdateSaysNoUpdate()
        Dim log = useOpener()
        Dim f = startMain()
        curDir = binDir
        f.mnuUpdate.PerformClick()
        Dim ok = opened(log, "wiseupdt")
        ' The update run leaves a wiseupdt.exe child alive; it is killed before the assert so a
        ' failure still leaves no process behind.
        childProcess("wiseupdt.exe").Kill()
        Assert.True(ok)
        closeMain(f)
    End Sub

    <Fact>
    Sub AboutShowsNameAndVersion()
        Dim f = startMain()
        Dim text As String = ""
        Dim t = answerModal(Function(m)
                                If Not TypeOf m Is frmAbout Then Return False
                                text = CType(m, frmAbout).lblName.Text & " " & CType(m, frmAbout).lblVersion.Text
                                Return pressButton(m, "OK")
                            End Function)
        f.mnuAbout.PerformClick()
        t.Stop()
        Assert.Matches("かんたん壁式構造 Ver\.\d+\.\d+", text)
        closeMain(f)
    End Sub

End Class
