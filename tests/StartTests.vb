'The program's start, the window's status and the tray menu.
Public Class StartTests

    ''' <summary>
    ''' A stored pdf rule appears after &lt;Other&gt;, and both the tray text and the window label
    ''' show the default active state.
    ''' </summary>
    <Fact> Public Sub StartShowsTrayWindowRulesAndStatus()
        Reset()
        SaveSetting("DocWatcher", "FileAssociations", "pdf", "")
        RunDocWatcher(Sub()
                          Assert.True(ntfyDocWatcher.Visible)
                          Assert.Equal("DocWatcher - Active", ntfyDocWatcher.Text)
                          Assert.True(docWatcherForm.Visible)
                          Assert.Equal(New Object() {"<Other>", "pdf"}, docWatcherForm.lstAssociationsType.Items.Cast(Of Object).ToArray)
                          Assert.Equal("DocWatcher is Active", docWatcherForm.lblStatus.Text)
                      End Sub)
    End Sub

    ''' <summary>
    ''' Switching off from the window and back on from the tray menu both save the state. After
    ''' Minimize closes the window, the menu toggles the flag by itself. The saved False is read
    ''' back on the next start.
    ''' </summary>
    <Fact> Public Sub ActivateAndDeactivateAreKeptAfterRestart()
        Reset()
        RunDocWatcher(Sub()
                          docWatcherForm.btnSwitch.PerformClick()
                          Assert.Equal("DocWatcher is Disabled.", docWatcherForm.lblStatus.Text)
                          Assert.Equal("DocWatcher - Disabled", ntfyDocWatcher.Text)
                          Assert.False(mnuActive.Checked)
                      End Sub)
        RunDocWatcher(Sub()
                          ' The label ends with a full stop after a switch but not at startup.
                          Assert.Equal("DocWatcher is Disabled", docWatcherForm.lblStatus.Text)
                          mnuActive.PerformClick()
                          Assert.Equal("DocWatcher is Active.", docWatcherForm.lblStatus.Text)
                          docWatcherForm.btnMinimize.PerformClick()
                          ' With the window disposed, its Visible is False, so mnuActive_Click
                          ' flips the flag itself.
                          mnuActive.PerformClick()
                          Assert.Equal("DocWatcher - Disabled", ntfyDocWatcher.Text)
                      End Sub)
        Assert.Equal("False", GetSetting("DocWatcher", "Scanning", "Active"))
        RunDocWatcher(Sub() Assert.False(mnuActive.Checked))
    End Sub

    ''' <summary>
    ''' Minimize disposes the window while the tray icon stays. Open builds a new window through
    ''' ShowDocWatcher, and Exit hides the icon and ends Application.Run.
    ''' </summary>
    <Fact> Public Sub MinimizeKeepsRunningOpenBringsWindowBackExitEnds()
        Reset()
        RunDocWatcher(Sub()
                          Dim first As frmDocWatcher = docWatcherForm
                          first.btnMinimize.PerformClick()
                          Assert.True(first.IsDisposed)
                          Assert.True(ntfyDocWatcher.Visible)
                          mnuOpen.PerformClick()
                          Assert.True(docWatcherForm.Visible)
                          mnuExit.PerformClick()
                          Assert.False(ntfyDocWatcher.Visible)
                      End Sub)
    End Sub

End Class
