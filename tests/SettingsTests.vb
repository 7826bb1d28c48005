'Run at Startup, and Import Settings.
Public Class SettingsTests

    ''' <summary>
    ''' The checkbox writes this executable's path under the per-user Run key. A second run of Main
    ''' reads it back as checked, and clicking again removes the value.
    ''' </summary>
    <Fact> Public Sub RunAtStartupIsWrittenKeptAfterRestartAndRemoved()
        Reset()
        Dim RunKey As String = "Software\Microsoft\Windows\CurrentVersion\Run"
        RunDocWatcher(Sub() Click(docWatcherForm.chkRunAtStartup))
        Assert.Equal(Application.ExecutablePath, Microsoft.Win32.Registry.CurrentUser.OpenSubKey(RunKey).GetValue("DocWatcher"))
        RunDocWatcher(Sub()
                          Assert.True(docWatcherForm.chkRunAtStartup.Checked)
                          Click(docWatcherForm.chkRunAtStartup)
                      End Sub)
        Assert.Null(Microsoft.Win32.Registry.CurrentUser.OpenSubKey(RunKey).GetValue("DocWatcher"))
    End Sub

    ''' <summary>
    ''' The bad file's second line has only two fields, so the check pass rejects the file and not
    ''' even its valid first line is saved. The good file imports its three entries despite the
    ''' blank line. The Downloads folder then shows up in the next run's list.
    ''' </summary>
    <Fact> Public Sub ImportAddsTheRuleAndAMalformedFileImportsNothing()
        Reset()
        Dim folder As String = TempFolder()
        Dim good As String = IO.Path.Combine(folder, "good.dwif")
        Dim bad As String = IO.Path.Combine(folder, "bad.dwif")
        IO.File.WriteAllText(good, "FileAssociations|pdf|" & vbLf & "FileAssociations\pdf|Desktop|/data/PDF" & vbLf & vbLf & "Directories|/data/Downloads|" & vbLf)
        IO.File.WriteAllText(bad, "FileAssociations|doc|" & vbLf & "FileAssociations\doc|Desktop" & vbLf)
        RunDocWatcher(Sub()
                          Dim form As frmDocWatcher = docWatcherForm
                          form.ofdImport.FileName = bad
                          ' The first answer goes to the open-file dialog and the second to the
                          ' result message.
                          Answer("Open", "OK")
                          form.mnuImportData.PerformClick()
                          Assert.Equal("Import Failed", LastDialog)
                          Assert.Null(GetAllSettings("DocWatcher", "FileAssociations"))

                          form.ofdImport.FileName = good
                          Answer("Open", "OK")
                          form.mnuImportData.PerformClick()
                          Assert.Equal("Import Success", LastDialog)
                          form.lstDirectoriesToMonitor.Focus()
                          form.lstDirectoriesToMonitor.SetItemChecked(0, True)
                          ' Checking My Documents for <Other> stores the directory's own name as
                          ' its destination.
                          Assert.Equal("My Documents", GetSetting("DocWatcher", "FileAssociations\<Other>", "My Documents"))
                          form.lstAssociationsType.SelectedItem = "pdf"
                          Assert.True(form.lstDirectoriesToMonitor.GetItemChecked(1))
                          Assert.Equal("/data/PDF", form.txtMoveTo.Text)
                          DeleteSetting("DocWatcher", "FileAssociations\pdf", "Desktop")
                          ' A cancelled file dialog imports nothing, so the deleted Desktop
                          ' mapping stays deleted.
                          Answer("Cancel", "OK")
                          form.mnuImportData.PerformClick()
                          Assert.Equal("", GetSetting("DocWatcher", "FileAssociations\pdf", "Desktop"))
                      End Sub)
        RunDocWatcher(Sub() Assert.Contains("/data/Downloads", docWatcherForm.lstDirectoriesToMonitor.Items.Cast(Of String)))
    End Sub

End Class
