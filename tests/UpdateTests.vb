'Checking for updates at start; downloading and running an update.
Public Class UpdateTests

    'Serves the folder over HTTP on this machine, as the update server does.
    Private Function Serve(ByVal folder As String) As Process
        ' Binding to port 0 lets the system pick a free port; the listener is stopped straight
        ' away so the Python server can bind that same port.
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        listener.Start()
        Dim port As Integer = CType(listener.LocalEndpoint, Net.IPEndPoint).Port
        listener.Stop()
        Serve = Process.Start(New ProcessStartInfo("python3", "-m http.server " & port & " --bind 127.0.0.1 --directory " & folder) With {.UseShellExecute = False, .RedirectStandardError = True, .RedirectStandardOutput = True})
        ' Points DocWatcher's update check at this local server through the saved setting.
        SaveSetting("DocWatcher", "Update", "Server", "http://127.0.0.1:" & port & "/")
        Dim tries As Integer
        ' Polls up to 50 times, 100 ms apart, until the server accepts a connection; after the
        ' last failed try it returns anyway.
        For tries = 1 To 50
            Try
                Dim client As New Net.Sockets.TcpClient("127.0.0.1", port)
                client.Close()
                Exit For
            Catch
                Threading.Thread.Sleep(100)
            End Try
        Next
    End Function

    <Fact> Public Sub ANewerVersionIsDownloadedAndStartedAndDocWatcherEnds()
        Reset()
        Dim served As String = TempFolder()
        ' 99.0 is meant to be newer than the running version, so an update is offered.
        IO.File.WriteAllText(IO.Path.Combine(served, "version.txt"), "99.0" & vbLf)
        ' Any existing file serves as the installer; only its bytes are compared later.
        IO.File.Copy("/usr/lib/mono/4.5/gacutil.exe", IO.Path.Combine(served, "docwatcher_setup.exe"))
        Dim server As Process = Serve(served)
        ' An empty current folder lets the last assertion show that the download lands beside the
        ' application rather than here.
        Environment.CurrentDirectory = TempFolder()
        Try
            RunDocWatcher(Sub()
                              Assert.Equal("Update available! Click here to install it.", docWatcherForm.lblUpdateCheck.Text)
                              Click(docWatcherForm.lblUpdateCheck)
                              ' A hidden tray icon shows that DocWatcher ended after starting the
                              ' installer.
                              Assert.False(ntfyDocWatcher.Visible)
                          End Sub)
        Finally
            ' Killed in Finally so the server stops even when an assertion fails.
            server.Kill()
        End Try
        Assert.Equal(IO.File.ReadAllBytes(IO.Path.Combine(served, "docwatcher_setup.exe")), IO.File.ReadAllBytes(IO.Path.Combine(My.Application.Info.DirectoryPath, "docwatcher_setup.exe")))
        Assert.False(IO.File.Exists("docwatcher_setup.exe"))
    End Sub

    <Fact> Public Sub TheSameVersionIsUpToDateAndNoServerIsReported()
        Reset()
        Dim served As String = TempFolder()
        IO.File.WriteAllText(IO.Path.Combine(served, "version.txt"), My.Application.Info.Version.ToString & vbCrLf)
        Dim server As Process = Serve(served)
        Try
            RunDocWatcher(Sub() Assert.Equal("DocWatcher is up to date.", docWatcherForm.lblUpdateCheck.Text))
            ' A second line reading "manual" makes DocWatcher link to the download page instead of
            ' installing.
            IO.File.WriteAllText(IO.Path.Combine(served, "version.txt"), "99.0" & vbCrLf & "manual" & vbCrLf)
            RunDocWatcher(Sub() Assert.Equal("Update available! Click here to visit the download page.", docWatcherForm.lblUpdateCheck.Text))
        Finally
            server.Kill()
        End Try
        ' With the server gone, the saved address no longer answers, so the check fails.
        RunDocWatcher(Sub() Assert.Equal("Unable to check for updates.", docWatcherForm.lblUpdateCheck.Text))
    End Sub

End Class
