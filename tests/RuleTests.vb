'Rules: loading, parsing and renaming them.
Public Class RuleTests

    ''' <summary>
    ''' The cases cover contains with not-running, starts-with with running, an empty process name
    ''' and a bare extension.
    ''' </summary>
    <Fact> Public Sub CSTFAParsesEveryKeyTheWindowWrites()
        Dim rule As fileAssociation = CSTFA("[A][Process!winword]report")
        Assert.Equal(New Object() {2, 2, "winword", "report"}, New Object() {rule.MatchSpace, rule.ProcessRunning, rule.ProcessName, rule.Name})
        rule = CSTFA("[S][Process=acrord32]Invoice")
        Assert.Equal(New Object() {1, 1, "acrord32", "Invoice"}, New Object() {rule.MatchSpace, rule.ProcessRunning, rule.ProcessName, rule.Name})
        rule = CSTFA("[Process!]doc")
        Assert.Equal(New Object() {0, 2, "", "doc"}, New Object() {rule.MatchSpace, rule.ProcessRunning, rule.ProcessName, rule.Name})
        rule = CSTFA("pdf")
        Assert.Equal(New Object() {0, 0, "", "pdf"}, New Object() {rule.MatchSpace, rule.ProcessRunning, rule.ProcessName, rule.Name})
    End Sub

    ''' <summary>
    ''' The directory list shows My Documents first, then Desktop. At start &lt;Other&gt; is
    ''' selected, so item 0 is checked through &lt;Other&gt;'s My Documents mapping until pdf is
    ''' chosen.
    ''' </summary>
    <Fact> Public Sub SelectingARuleShowsItsDirectoriesAndDestination()
        Reset()
        SaveSetting("DocWatcher", "FileAssociations", "pdf", "")
        SaveSetting("DocWatcher", "FileAssociations\pdf", "Desktop", "/data/PDF")
        SaveSetting("DocWatcher", "FileAssociations\<Other>", "My Documents", "/data/Other")
        RunDocWatcher(Sub()
                          Dim form As frmDocWatcher = docWatcherForm
                          Assert.True(form.lstDirectoriesToMonitor.GetItemChecked(0))
                          form.lstAssociationsType.SelectedItem = "pdf"
                          Assert.False(form.lstDirectoriesToMonitor.GetItemChecked(0))
                          Assert.True(form.lstDirectoriesToMonitor.GetItemChecked(1))
                          Assert.Equal("Desktop", form.lstDirectoriesToMonitor.SelectedItem)
                          Assert.Equal("/data/PDF", form.txtMoveTo.Text)
                      End Sub)
    End Sub

    ''' <summary>
    ''' Checking a directory stores it, a chosen folder replaces the destination, and a cancelled
    ''' dialog changes nothing. The all-same box copies the selected destination to Desktop, and
    ''' unchecking removes the entry.
    ''' </summary>
    <Fact> Public Sub CheckingADirectoryAndChoosingItsDestinationAreSaved()
        Reset()
        SaveSetting("DocWatcher", "FileAssociations", "pdf", "")
        Dim destination As String = TempFolder()
        RunDocWatcher(Sub()
                          Dim form As frmDocWatcher = docWatcherForm
                          form.lstAssociationsType.SelectedItem = "pdf"
                          form.lstDirectoriesToMonitor.Focus()
                          form.lstDirectoriesToMonitor.SetItemChecked(0, True)
                          form.lstDirectoriesToMonitor.SetItemChecked(1, True)
                          ' A newly checked directory maps to its own name, which TidyFile treats
                          ' as no move because the destination is the file's own folder.
                          Assert.Equal("Desktop", GetSetting("DocWatcher", "FileAssociations\pdf", "Desktop"))
                          form.lstDirectoriesToMonitor.SelectedIndex = 0
                          form.fbdSelectNewDirectory.SelectedPath = destination
                          Answer("OK")
                          form.btnSelectDirectory.PerformClick()
                          Assert.Equal(destination, form.txtMoveTo.Text)
                          Assert.Equal(destination, GetSetting("DocWatcher", "FileAssociations\pdf", "My Documents"))
                          Assert.Equal("Desktop", GetSetting("DocWatcher", "FileAssociations\pdf", "Desktop"))
                          form.lstDirectoriesToMonitor.SelectedIndex = 1
                          Answer("Cancel")
                          form.btnSelectDirectory.PerformClick()
                          Assert.Equal("Desktop", GetSetting("DocWatcher", "FileAssociations\pdf", "Desktop"))
                          form.lstDirectoriesToMonitor.SelectedIndex = 0
                          form.chkAllSameDirectory.Checked = True
                          Assert.Equal(destination, GetSetting("DocWatcher", "FileAssociations\pdf", "Desktop"))
                          form.lstDirectoriesToMonitor.Focus()
                          form.lstDirectoriesToMonitor.SetItemChecked(1, False)
                          ' An empty string is GetSetting's default, so the Desktop entry is gone.
                          Assert.Equal("", GetSetting("DocWatcher", "FileAssociations\pdf", "Desktop"))
                      End Sub)
    End Sub

    ''' <summary>
    ''' A chosen folder is appended after the two built-in entries, and a cancelled dialog adds
    ''' nothing.
    ''' </summary>
    <Fact> Public Sub AddDirectoryAddsItToTheList()
        Reset()
        Dim folder As String = TempFolder()
        RunDocWatcher(Sub()
                          docWatcherForm.fbdSelectNewDirectory.SelectedPath = folder
                          Answer("OK")
                          docWatcherForm.btnAddDirectory.PerformClick()
                          Assert.Equal(New Object() {"My Documents", "Desktop", folder}, docWatcherForm.lstDirectoriesToMonitor.Items.Cast(Of Object).ToArray)
                          docWatcherForm.fbdSelectNewDirectory.SelectedPath = TempFolder()
                          Answer("Cancel")
                          docWatcherForm.btnAddDirectory.PerformClick()
                          Assert.Equal(New Object() {"My Documents", "Desktop", folder}, docWatcherForm.lstDirectoriesToMonitor.Items.Cast(Of Object).ToArray)
                      End Sub)
        ' This check runs after the program has exited, showing that the Directories setting
        ' outlives the run.
        Assert.NotNull(GetAllSettings("DocWatcher", "Directories"))
    End Sub

    ''' <summary>
    ''' With no rule selected, or with No as the answer, both entries stay. Yes removes pdf and its
    ''' key, while &lt;Other&gt; stays because ReloadFileAssociations adds it regardless of
    ''' settings.
    ''' </summary>
    <Fact> Public Sub DeleteRuleAsksThenRemovesButNotOther()
        Reset()
        SaveSetting("DocWatcher", "FileAssociations", "pdf", "")
        RunDocWatcher(Sub()
                          Dim form As frmDocWatcher = docWatcherForm
                          ' The button is enabled by hand because PerformClick does nothing on a
                          ' disabled button.
                          form.btnDelete.Enabled = True
                          form.btnDelete.PerformClick()
                          Assert.Equal(2, form.lstAssociationsType.Items.Count)
                          form.lstAssociationsType.SelectedItem = "pdf"
                          form.btnDelete.Enabled = True
                          Answer("No")
                          form.btnDelete.PerformClick()
                          Assert.Equal(2, form.lstAssociationsType.Items.Count)
                          form.lstAssociationsType.SelectedItem = "pdf"
                          Answer("Yes")
                          form.btnDelete.PerformClick()
                          Assert.Equal(New Object() {"<Other>"}, form.lstAssociationsType.Items.Cast(Of Object).ToArray)
                      End Sub)
        Assert.Null(GetAllSettings("DocWatcher", "FileAssociations"))
    End Sub

    ''' <summary>
    ''' A process condition renames the rule into the [Process!...] or [Process=...] form that CSTFA
    ''' parses. The Desktop mapping moves to the subsection under the new name. Choosing none
    ''' restores "pdf" in place without adding an entry.
    ''' </summary>
    <Fact> Public Sub ProcessRequirementRenamesTheRuleAndKeepsItsDirectories()
        Reset()
        SaveSetting("DocWatcher", "FileAssociations", "pdf", "")
        SaveSetting("DocWatcher", "FileAssociations\pdf", "Desktop", "/data/PDF")
        RunDocWatcher(Sub()
                          Dim form As frmDocWatcher = docWatcherForm
                          form.lstAssociationsType.SelectedItem = "pdf"
                          form.chkProcessReq_NotRunning.Checked = True
                          form.txtProcessName.Text = "acrord32"
                          ' Not running writes "!" and running writes "=", with the process name
                          ' ending at the "]".
                          Assert.Equal("[Process!acrord32]pdf", form.lstAssociationsType.SelectedItem)
                          Assert.Equal("/data/PDF", GetSetting("DocWatcher", "FileAssociations\[Process!acrord32]pdf", "Desktop"))
                          form.chkProcessReq_Running.Checked = True
                          Assert.Equal("[Process=acrord32]pdf", form.lstAssociationsType.SelectedItem)
                          form.chkProcessReq_None.Checked = True
                          Assert.Equal("pdf", form.lstAssociationsType.SelectedItem)
                          Assert.Equal(New Object() {"<Other>", "pdf"}, form.lstAssociationsType.Items.Cast(Of Object).ToArray)
                          Assert.Equal("/data/PDF", GetSetting("DocWatcher", "FileAssociations\pdf", "Desktop"))
                      End Sub)
    End Sub

End Class
