''' <summary>
''' A settings window for file-association rules. It shows a list of rules, a checked list of
''' directories to monitor for the selected rule (each with a destination folder),
''' process-requirement options, an activation switch, a run-at-startup option, update launching and
''' import. Rules and directories are kept through the Visual Basic SaveSetting/GetSetting registry
''' store. Rule names are values in the FileAssociations section. Each rule's monitored directories
''' are value names under a FileAssociations\&lt;rule&gt; subsection, whose values are the
''' destinations. User-added directories are value names under Directories. Handlers write to the
''' store, call ReloadFileAssociations to refresh the shared FileAssociations collection, and
''' rebuild lstAssociationsType from it where rules may have changed; selecting a rule runs
''' lstAssociationsType_SelectedIndexChanged, which checks the rule's directories and then calls
''' CalculateProcessSettingsEnabled.
''' </summary>
Public Class frmDocWatcher
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    Private Declare Ansi Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Long, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Long) As Long

    ''' <summary>
    ''' Sets the process-requirement controls from the rule that CSTFA returns for the given list
    ''' text. ProcessRunning 0 checks None and clears the name, 2 checks NotRunning and 1 checks
    ''' Running, and both of those show rule.ProcessName; any other value leaves the boxes as they
    ''' were. For "&lt;Other&gt;" every process control is unchecked and disabled. Changing Checked
    ''' or Text here raises the CheckedChanged and TextChanged handlers below, and those call
    ''' UpdateRegistryEntryForProcessSettings.
    ''' </summary>
    Public Sub CalculateProcessSettingsEnabled(ByVal value As String)
        If value = "<Other>" _
        Then
            chkProcessReq_None.Checked = False
            chkProcessReq_NotRunning.Checked = False
            chkProcessReq_Running.Checked = False
            chkProcessReq_None.Enabled = False
            chkProcessReq_NotRunning.Enabled = False
            chkProcessReq_Running.Enabled = False
            txtProcessName.Enabled = False
            txtProcessName.Text = ""
        Else
            chkProcessReq_None.Enabled = True
            chkProcessReq_NotRunning.Enabled = True
            chkProcessReq_Running.Enabled = True
            Dim rule As fileAssociation = CSTFA(value)
            If rule.ProcessRunning = 0 Then
                chkProcessReq_None.Checked = True
                txtProcessName.Enabled = False
                txtProcessName.Text = ""
            ElseIf rule.ProcessRunning = 2 Then
                chkProcessReq_NotRunning.Checked = True
                txtProcessName.Enabled = True
                txtProcessName.Text = rule.ProcessName
            ElseIf rule.ProcessRunning = 1 Then
                chkProcessReq_Running.Checked = True
                txtProcessName.Enabled = True
                txtProcessName.Text = rule.ProcessName
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds a new stored key for the selected rule from the process options and renames the rule
    ''' to it. The key is an optional match prefix, then an optional process clause, then rule.Name.
    ''' Example: MatchSpace 1, Running checked, process text "excel" and Name "doc" give
    ''' "[S][Process=excel]doc". With NotRunning the clause uses "!" instead, giving
    ''' "[S][Process!excel]doc"; with None it is just "[S]doc".
    ''' </summary>
    Public Sub UpdateRegistryEntryForProcessSettings()
        ' "<Other>" has no editable key, so the method ends at once for it; this covers the calls
        ' that CalculateProcessSettingsEnabled triggers while "<Other>" is selected.
        If lstAssociationsType.SelectedItem = "<Other>" Then Exit Sub

        Dim fileAs As String = lstAssociationsType.SelectedItem
        Dim rule As fileAssociation = CSTFA(fileAs)

        Dim newFileAs As String = ""
        ' MatchSpace 2 maps to "[A]" and 1 maps to "[S]"; any other value adds no prefix.
        If rule.MatchSpace = 2 Then
            newFileAs = "[A]"
        ElseIf rule.MatchSpace = 1 Then
            newFileAs = "[S]"
        End If

        Dim CloseBrace As String = ""
        If chkProcessReq_None.Checked = True Then
            ' When the requirement is removed from a rule that had one (ProcessRunning 1 or 2), a
            ' leading "]" on rule.Name is stripped so the key starts with the bare name; for
            ' example "]doc" becomes "doc".
            If rule.ProcessRunning = 2 Or rule.ProcessRunning = 1 Then
                If rule.Name.StartsWith("]") Then
                    rule.Name = rule.Name.Substring(1)
                End If
            End If

            newFileAs = newFileAs & rule.Name
        ElseIf chkProcessReq_NotRunning.Checked = True Then
            ' The clause is closed with "]" only when rule.Name does not already begin with one,
            ' so "doc" and "]doc" both yield "[Process!notepad]doc".
            If Not rule.Name.StartsWith("]") Then CloseBrace = "]"
            newFileAs = newFileAs + "[Process!" + txtProcessName.Text + CloseBrace + rule.Name
        ElseIf chkProcessReq_Running.Checked = True Then
            If Not rule.Name.StartsWith("]") Then CloseBrace = "]"
            newFileAs = newFileAs + "[Process=" + txtProcessName.Text + CloseBrace + rule.Name
        End If

        ' Both renames go from the old list text to the new key: first the subsection holding the
        ' directory map, then the value in the FileAssociations section.
        RenameSection("DocWatcher", "FileAssociations\" & fileAs, "FileAssociations\" & newFileAs)
        RenameSetting("DocWatcher", "FileAssociations", fileAs, newFileAs)

        ReloadFileAssociations()

        ' The list is rebuilt from each reloaded rule's OriginalName. The new key is then selected
        ' by its text, so the renamed rule stays selected when an entry with exactly that text
        ' exists.
        lstAssociationsType.Items.Clear()
        For Each rule In FileAssociations
            lstAssociationsType.Items.Add(rule.OriginalName)
        Next rule

        lstAssociationsType.SelectedItem = newFileAs
    End Sub

    Private Sub btnMinimize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMinimize.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Toggles the shared docWatcherActive flag and mirrors it in the menu check, status picture,
    ''' button text, status label and tray icon. The state is saved as the string "True" or "False"
    ''' in value Active of the Scanning section. Only activation calls TidyAllFolders(True), and it
    ''' does so after the flag is already set.
    ''' </summary>
    Private Sub btnSwitch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSwitch.Click
        If docWatcherActive Then
            'Disable
            docWatcherActive = False
            mnuActive.Checked = False
            picStatus.Image = OffIconDetail
            SaveSetting("DocWatcher", "Scanning", "Active", "False")
            btnSwitch.Text = "Activate"
            lblStatus.Text = "DocWatcher is Disabled."
            ntfyDocWatcher.Text = "DocWatcher - Disabled"
            ntfyDocWatcher.Icon = OffTrayIcon
        Else
            'Enable
            docWatcherActive = True
            mnuActive.Checked = True
            picStatus.Image = OnIconDetail
            SaveSetting("DocWatcher", "Scanning", "Active", "True")
            btnSwitch.Text = "Deactivate"
            lblStatus.Text = "DocWatcher is Active."
            ntfyDocWatcher.Text = "DocWatcher - Active"
            ntfyDocWatcher.Icon = OnTrayIcon
            TidyAllFolders(True)
        End If
    End Sub

    ''' <summary>
    ''' Delete is enabled only when an entry other than the first is selected. For example, index 0
    ''' or -1 disables it and index 3 enables it.
    ''' </summary>
    Private Sub lstAssociationsType_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstAssociationsType.MouseDown
        btnDelete.Enabled = (Not (lstAssociationsType.SelectedIndex = 0) And _
        Not (lstAssociationsType.SelectedIndex = -1))
    End Sub

    ''' <summary>
    ''' Fills the form from shared state: update text, header images, the startup check, the
    ''' activation display, the rule list and the directory list.
    ''' </summary>
    Private Sub frmDocWatcher_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        docWatcherForm.lblUpdateCheck.Text = UpdateStatus
        picHeader.BackgroundImage = DocWatcherBackG
        picHeader.Image = DocWatcherPlus
        btnAddDirectory.Enabled = True

        Dim obEnum As IEnumerator
        Dim obRule As fileAssociation
        Dim objDir As directoryMoveToMap

        ' In beta mode the update text set above is replaced.
        If betaMode Then

            lblUpdateCheck.Text = "Beta mode.  No update checking."

        End If

        If GetRunAtStartup = True Then
            chkRunAtStartup.Checked = True
        Else
            chkRunAtStartup.Checked = False
        End If

        If docWatcherActive Then
            btnSwitch.Text = "Deactivate"
            lblStatus.Text = "DocWatcher is Active"
            picStatus.Image = OnIconDetail
        Else
            btnSwitch.Text = "Activate"
            lblStatus.Text = "DocWatcher is Disabled"
            picStatus.Image = OffIconDetail
        End If

        lstAssociationsType.Items.Clear()
        obEnum = FileAssociations.GetEnumerator
        While obEnum.MoveNext
            obRule = obEnum.Current
            lstAssociationsType.Items.Add(obRule.OriginalName)
        End While
        ' This selection raises lstAssociationsType_SelectedIndexChanged before the directory list
        ' is rebuilt below, so the initial check marks come from the loops that follow.
        lstAssociationsType.SelectedIndex = 0
        lstDirectoriesToMonitor.Items.Clear()
        Dim CheckState As Boolean = False
        ' FileAssociations(0) must exist. A directory is checked when any directory map of the
        ' first rule has that OldDirectory. "My Documents" and "Desktop" are added first, then the
        ' user-added directories.
        For Each objDir In FileAssociations(0).Directories
            If objDir.OldDirectory = "My Documents" Then CheckState = True
        Next

        lstDirectoriesToMonitor.Items.Add("My Documents", CheckState)

        CheckState = False
        For Each objDir In FileAssociations(0).Directories
            If objDir.OldDirectory = "Desktop" Then CheckState = True
        Next
        lstDirectoriesToMonitor.Items.Add("Desktop", CheckState)

        ' GetAllSettings returns Nothing when the section holds no values; otherwise it returns an
        ' n-by-2 array of name and value. Column 0 is the directory path, because added
        ' directories are stored as value names with empty values.
        Dim Directories(,) As String = GetAllSettings("DocWatcher", "Directories")
        If Not Directories Is Nothing Then
            Dim i As Integer
            For i = 0 To Directories.GetUpperBound(0)
                CheckState = False
                For Each objDir In FileAssociations(0).Directories
                    If objDir.OldDirectory = Directories(i, 0) Then CheckState = True
                Next
                lstDirectoriesToMonitor.Items.Add(Directories(i, 0), CheckState)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Removes the selected rule's value from the FileAssociations section after a Yes answer, then
    ''' reloads the collection and rebuilds the list. "&lt;Other&gt;" cannot be deleted; choosing it
    ''' only disables the button.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim obEnum As IEnumerator
        Dim obRule As fileAssociation

        If lstAssociationsType.SelectedItem = "<Other>" Then
            btnDelete.Enabled = False
        ElseIf Not lstAssociationsType.SelectedIndex = -1 Then
            If MsgBox("Are you sure you wish to delete " + lstAssociationsType.SelectedItem + "?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                DeleteSetting("DocWatcher", "FileAssociations", lstAssociationsType.SelectedItem)
                ReloadFileAssociations()

                lstAssociationsType.Items.Clear()
                obEnum = FileAssociations.GetEnumerator
                While obEnum.MoveNext
                    obRule = obEnum.Current
                    lstAssociationsType.Items.Add(obRule.OriginalName)
                End While
            End If
        End If
        ' Runs whatever the outcome. When the index actually changes, this refreshes the
        ' directories through lstAssociationsType_SelectedIndexChanged.
        lstAssociationsType.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' The single add-rule window. WithEvents lets addWindow_Closed refresh this form when it
    ''' closes, and addWindowOpen stops btnAdd_Click from creating a second window.
    ''' </summary>
    Public WithEvents addWindow As frmAddAssoc
    Public addWindowOpen As Boolean = False
    Public initalizingChecks As Boolean = False

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        If addWindowOpen Then
            addWindow.Focus()
            Exit Sub
        End If
        'Show window.
        addWindow = New frmAddAssoc
        ' The window is modeless, so this form stays usable; addWindow_Closed clears the flag.
        addWindow.Show()
        addWindowOpen = True

    End Sub

    ''' <summary>
    ''' Picks up the new rule by reloading the collection and rebuilding the list. The direct call
    ''' to lstAssociationsType_SelectedIndexChanged does nothing when index 0 already equals
    ''' lastAIndex, because of that handler's guard.
    ''' </summary>
    Private Sub addWindow_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles addWindow.Closed
        addWindowOpen = False

        ReloadFileAssociations()

        lstAssociationsType.Items.Clear()
        Dim obEnum As IEnumerator
        Dim obRule As fileAssociation

        obEnum = FileAssociations.GetEnumerator
        While obEnum.MoveNext
            obRule = obEnum.Current
            lstAssociationsType.Items.Add(obRule.OriginalName)
        End While

        lstAssociationsType.SelectedIndex = 0
        lstAssociationsType_SelectedIndexChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Handled on Click rather than CheckedChanged, so setting Checked in frmDocWatcher_Load does
    ''' not toggle the startup setting.
    ''' </summary>
    Private Sub chkRunAtStartup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRunAtStartup.Click
        ToggleStartup()
    End Sub

    ''' <summary>
    ''' Index last handled by lstAssociationsType_SelectedIndexChanged, -1 before the first
    ''' selection; repeat events for the same index are skipped.
    ''' </summary>
    Public lastAIndex As Integer = -1

    ''' <summary>
    ''' Unchecks every directory, checks those named under FileAssociations\&lt;rule&gt;, selects
    ''' the first checked one, shows its destination, then sets the process options. These check
    ''' changes are written to the store only while the directory list has focus, since
    ''' lstDirectoriesToMonitor_ItemCheck saves only when updateDirectoryClicks is set.
    ''' </summary>
    Private Sub lstAssociationsType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstAssociationsType.SelectedIndexChanged

        If lstAssociationsType.SelectedIndex = lastAIndex Then
            Exit Sub
        Else
            lastAIndex = lstAssociationsType.SelectedIndex
        End If

        Dim i As Integer
        For i = 0 To lstDirectoriesToMonitor.Items.Count - 1
            lstDirectoriesToMonitor.SetItemChecked(i, False)
        Next

        Dim Directories(,) As String = GetAllSettings("DocWatcher", "FileAssociations\" & lstAssociationsType.SelectedItem)
        If Not Directories Is Nothing Then
            For i = 0 To Directories.GetUpperBound(0)
                ' IndexOf matches exact item text, so a stored directory that is missing from the
                ' list is skipped.
                Dim SetAtIndex As Integer = lstDirectoriesToMonitor.Items.IndexOf(Directories(i, 0))
                If Not SetAtIndex = -1 Then
                    lstDirectoriesToMonitor.SetItemChecked(SetAtIndex, True)
                End If
            Next
        End If

        If Not lstDirectoriesToMonitor.CheckedItems.Count = 0 Then
            ' Selecting here raises lstDirectoriesToMonitor_SelectedIndexChanged; the block below
            ' then sets the destination controls again for the final state.
            lstDirectoriesToMonitor.SelectedItem = lstDirectoriesToMonitor.CheckedItems(0)
            If Not lstDirectoriesToMonitor.SelectedIndex = -1 Then
                Dim Directory As String = GetSetting("DocWatcher", "FileAssociations", lstAssociationsType.SelectedItem, "")
            Else
                btnSelectDirectory.Enabled = False
                txtMoveTo.Text = ""
            End If
        Else
            btnSelectDirectory.Enabled = False
            txtMoveTo.Text = ""
        End If

        If lstDirectoriesToMonitor.SelectedIndex = -1 Then
            txtMoveTo.Text = ""
            txtMoveTo.Enabled = False
            btnSelectDirectory.Enabled = False
        ElseIf lstDirectoriesToMonitor.GetItemChecked(lstDirectoriesToMonitor.SelectedIndex) Then
            ' When no destination is stored, the directory itself is the default; for example
            ' "Desktop" maps to "Desktop".
            Dim Directory As String = GetSetting("DocWatcher", "FileAssociations\" & lstAssociationsType.SelectedItem, lstDirectoriesToMonitor.SelectedItem, lstDirectoriesToMonitor.SelectedItem)
            txtMoveTo.Text = Directory
            txtMoveTo.Enabled = True
            btnSelectDirectory.Enabled = True
        Else
            txtMoveTo.Text = ""
            txtMoveTo.Enabled = False
            btnSelectDirectory.Enabled = False
        End If

        ' Set last. Through the CheckedChanged handlers this can run
        ' UpdateRegistryEntryForProcessSettings for the selected rule.
        CalculateProcessSettingsEnabled(lstAssociationsType.SelectedItem)

    End Sub

    Private Sub picHeader_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picHeader.Click

    End Sub

    ''' <summary>
    ''' True only while lstDirectoriesToMonitor has focus (set by its GotFocus and LostFocus
    ''' handlers), so check changes made by code from other controls are not saved.
    ''' </summary>
    Public updateDirectoryClicks As Boolean = False

    ''' <summary>
    ''' ItemCheck fires before the state changes: e.NewValue is the coming state, while
    ''' GetItemChecked still returns the old one. That is why the IIf below uses e.NewValue when the
    ''' changed item is the selected one. Checking writes back the directory's current destination,
    ''' or the directory itself when none is stored; unchecking deletes its value. Errors from
    ''' either registry call are swallowed.
    ''' </summary>
    Private Sub lstDirectoriesToMonitor_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lstDirectoriesToMonitor.ItemCheck

        If Not updateDirectoryClicks Then Exit Sub

        If e.NewValue = CheckState.Checked Then
            Try
                SaveSetting("DocWatcher", "FileAssociations\" & lstAssociationsType.SelectedItem, lstDirectoriesToMonitor.Items(e.Index), GetSetting("DocWatcher", "FileAssociations\" & lstAssociationsType.SelectedItem, lstDirectoriesToMonitor.Items(e.Index), lstDirectoriesToMonitor.Items(e.Index)))
            Catch
            End Try
        Else

            Try
                DeleteSetting("DocWatcher", "FileAssociations\" & lstAssociationsType.SelectedItem, lstDirectoriesToMonitor.Items(e.Index))
            Catch
            End Try

        End If

        ' With no directories there is nothing to share a destination, so the option is turned
        ' off.
        If lstDirectoriesToMonitor.Items.Count = 0 Then
            chkAllSameDirectory.Enabled = False
            chkAllSameDirectory.Checked = False
        End If

        If lstDirectoriesToMonitor.SelectedIndex = -1 Then
            txtMoveTo.Text = ""
            txtMoveTo.Enabled = False
            btnSelectDirectory.Enabled = False
        ElseIf IIf(e.Index = lstDirectoriesToMonitor.SelectedIndex, e.NewValue = CheckState.Checked, lstDirectoriesToMonitor.GetItemChecked(lstDirectoriesToMonitor.SelectedIndex)) Then
            Dim Directory As String = GetSetting("DocWatcher", "FileAssociations\" & lstAssociationsType.SelectedItem, lstDirectoriesToMonitor.SelectedItem, lstDirectoriesToMonitor.SelectedItem)
            txtMoveTo.Text = Directory
            txtMoveTo.Enabled = True
            btnSelectDirectory.Enabled = True
        Else
            txtMoveTo.Text = ""
            txtMoveTo.Enabled = False
            btnSelectDirectory.Enabled = False
        End If

        ' Reloads so the shared FileAssociations collection reflects the changed directory map.
        ReloadFileAssociations()

    End Sub

    ''' <summary>
    ''' Shows the stored destination, defaulting to the directory itself, only for a selected,
    ''' checked directory; otherwise the destination controls are cleared and disabled. AndAlso
    ''' keeps GetItemChecked from being called with -1.
    ''' </summary>
    Private Sub lstDirectoriesToMonitor_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstDirectoriesToMonitor.SelectedIndexChanged
        If lstDirectoriesToMonitor.SelectedIndex <> -1 AndAlso lstDirectoriesToMonitor.GetItemChecked(lstDirectoriesToMonitor.SelectedIndex) Then
            Dim Directory As String = GetSetting("DocWatcher", "FileAssociations\" & lstAssociationsType.SelectedItem, lstDirectoriesToMonitor.SelectedItem, lstDirectoriesToMonitor.SelectedItem)
            txtMoveTo.Text = Directory
            txtMoveTo.Enabled = True
            btnSelectDirectory.Enabled = True
        Else
            txtMoveTo.Text = ""
            txtMoveTo.Enabled = False
            btnSelectDirectory.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Stores a chosen destination for the selected directory of the selected rule. Cancelling
    ''' leaves at once; an empty path saves nothing but still reloads the collection.
    ''' </summary>
    Private Sub btnSelectDirectory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectDirectory.Click
        fbdSelectNewDirectory.Description = "Please select the destination for " + lstAssociationsType.SelectedItem + " located in " + lstDirectoriesToMonitor.SelectedItem + "."
        fbdSelectNewDirectory.RootFolder = System.Environment.SpecialFolder.Desktop
        If fbdSelectNewDirectory.ShowDialog() <> DialogResult.OK Then Exit Sub

        If Not fbdSelectNewDirectory.SelectedPath Is Nothing And Not fbdSelectNewDirectory.SelectedPath = "" Then
            txtMoveTo.Text = fbdSelectNewDirectory.SelectedPath
            ' With the shared option on, every directory already stored under the rule gets the
            ' new path. The selected directory is then written as well, which covers one that had
            ' no value yet.
            If chkAllSameDirectory.Checked Then
                'All same directory is checked.  Save it for all!

                Dim Directories(,) As String = GetAllSettings("DocWatcher", "FileAssociations\" & lstAssociationsType.SelectedItem)
                If Not Directories Is Nothing Then
                    Dim i As Integer
                    For i = 0 To Directories.GetUpperBound(0)
                        SaveSetting("DocWatcher", "FileAssociations\" & lstAssociationsType.SelectedItem, Directories(i, 0), txtMoveTo.Text)
                    Next
                End If

                SaveSetting("DocWatcher", "FileAssociations\" & lstAssociationsType.SelectedItem, lstDirectoriesToMonitor.SelectedItem, fbdSelectNewDirectory.SelectedPath)

            Else
                SaveSetting("DocWatcher", "FileAssociations\" & lstAssociationsType.SelectedItem, lstDirectoriesToMonitor.SelectedItem, fbdSelectNewDirectory.SelectedPath)
            End If
        End If

        ReloadFileAssociations()

    End Sub

    ''' <summary>
    ''' On each tick, resyncs txtMoveTo and btnSelectDirectory with the directory selection and its
    ''' check state, reading the destination from the store again. Any error while reading leaves
    ''' the controls cleared and disabled.
    ''' </summary>
    Private Sub tmrCheckEnabledSettingsCorrect_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrCheckEnabledSettingsCorrect.Tick
        If lstDirectoriesToMonitor.SelectedIndex = -1 Then
            txtMoveTo.Text = ""
            txtMoveTo.Enabled = False
            btnSelectDirectory.Enabled = False
        Else
            Try
                If lstDirectoriesToMonitor.GetItemChecked(lstDirectoriesToMonitor.SelectedIndex) = True Then
                    Dim Directory As String = GetSetting("DocWatcher", "FileAssociations\" & lstAssociationsType.SelectedItem, lstDirectoriesToMonitor.SelectedItem, lstDirectoriesToMonitor.SelectedItem)
                    txtMoveTo.Text = Directory
                    txtMoveTo.Enabled = True
                    btnSelectDirectory.Enabled = True
                Else
                    txtMoveTo.Text = ""
                    txtMoveTo.Enabled = False
                    btnSelectDirectory.Enabled = False
                End If
            Catch
                txtMoveTo.Text = ""
                txtMoveTo.Enabled = False
                btnSelectDirectory.Enabled = False
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Stores the chosen path as a value name with an empty value under Directories, then rebuilds
    ''' the directory list the way frmDocWatcher_Load does, with checks from
    ''' FileAssociations(0).Directories. Adding an existing path rewrites the same value, so it
    ''' still appears once.
    ''' </summary>
    Private Sub btnAddDirectory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddDirectory.Click
        fbdSelectNewDirectory.Description = "Select the directory you wish to add to the list."
        fbdSelectNewDirectory.RootFolder = System.Environment.SpecialFolder.Desktop
        If fbdSelectNewDirectory.ShowDialog() <> DialogResult.OK Then Exit Sub
        If Not fbdSelectNewDirectory.SelectedPath Is Nothing And Not fbdSelectNewDirectory.SelectedPath = "" Then
            SaveSetting("DocWatcher", "Directories", fbdSelectNewDirectory.SelectedPath, "")
            lstDirectoriesToMonitor.Items.Clear()
            Dim CheckState As Boolean = False
            Dim objDir As directoryMoveToMap
            For Each objDir In FileAssociations(0).Directories
                If objDir.OldDirectory = "My Documents" Then CheckState = True
            Next

            lstDirectoriesToMonitor.Items.Add("My Documents", CheckState)

            CheckState = False
            For Each objDir In FileAssociations(0).Directories
                If objDir.OldDirectory = "Desktop" Then CheckState = True
            Next
            lstDirectoriesToMonitor.Items.Add("Desktop", CheckState)

            Dim Directories(,) As String = GetAllSettings("DocWatcher", "Directories")
            If Not Directories Is Nothing Then
                Dim i As Integer
                For i = 0 To Directories.GetUpperBound(0)
                    CheckState = False
                    For Each objDir In FileAssociations(0).Directories
                        If objDir.OldDirectory = Directories(i, 0) Then CheckState = True
                    Next
                    lstDirectoriesToMonitor.Items.Add(Directories(i, 0), CheckState)
                Next
            End If

            ReloadFileAssociations()
        End If

    End Sub

    ''' <summary>
    ''' Acts only when an update is available. Without ManualUpdate it starts the installer, calling
    ''' Update_DownloadUpdate first when the installer file does not exist, and then exits; with
    ''' ManualUpdate it opens a web page and exits. The tray icon is hidden before Application.Exit
    ''' so it does not linger in the notification area.
    ''' </summary>
    Private Sub lblUpdateCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblUpdateCheck.Click
        If UpdateAvailable And Not ManualUpdate Then

            If System.IO.File.Exists(UpdateInstaller) Then

                Diagnostics.Process.Start(UpdateInstaller)

                'Close DocWatcher
                ntfyDocWatcher.Visible = False
                Application.Exit()

            Else

                Update_DownloadUpdate()
                Diagnostics.Process.Start(UpdateInstaller)

                'Close DocWatcher
                ntfyDocWatcher.Visible = False
                Application.Exit()

            End If

        ElseIf UpdateAvailable And ManualUpdate Then
            Diagnostics.Process.Start("http://www.softwarehouse.example/?page=docwatcher")
            'Close DocWatcher
            ntfyDocWatcher.Visible = False
            Application.Exit()
        End If
    End Sub

    ''' <summary>
    ''' Turning the option on copies the current txtMoveTo text to every directory stored under the
    ''' selected rule; turning it off changes nothing stored.
    ''' </summary>
    Private Sub chkAllSameDirectory_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllSameDirectory.CheckedChanged
        If chkAllSameDirectory.Checked Then
            'All same directory is checked.  Save it for all!
            Dim Directories(,) As String = GetAllSettings("DocWatcher", "FileAssociations\" & lstAssociationsType.SelectedItem)
            If Not Directories Is Nothing Then
                Dim i As Integer
                For i = 0 To Directories.GetUpperBound(0)
                    SaveSetting("DocWatcher", "FileAssociations\" & lstAssociationsType.SelectedItem, Directories(i, 0), txtMoveTo.Text)
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the matching help page unless another handler has already handled the request; the
    ''' HelpRequested handlers below follow the same pattern with their own pages.
    ''' </summary>
    Private Sub btnSwitch_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles btnSwitch.HelpRequested
        If hlpevent.Handled Then Exit Sub
        Process.Start("http://www.softwarehouse.example/docs/docwatcher/?url=data/Using%20DocWatcher/Activation,Deactivation.php")
    End Sub

    Private Sub chkRunAtStartup_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles chkRunAtStartup.HelpRequested
        If hlpevent.Handled Then Exit Sub
        Process.Start("http://www.softwarehouse.example/docs/docwatcher/?url=data/Using%20DocWatcher/Starting%20the%20Application.php")
    End Sub

    Private Sub lstDirectoriesToMonitor_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles lstDirectoriesToMonitor.HelpRequested
        If hlpevent.Handled Then Exit Sub
        Process.Start("http://www.softwarehouse.example/docs/docwatcher/?url=data/Using%20DocWatcher/Managing%20Associations%20and%20Directories/Configuring%20Directories%20to%20Monitor.php")
    End Sub

    Private Sub lstAssociationsType_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles lstAssociationsType.HelpRequested
        If hlpevent.Handled Then Exit Sub
        Process.Start("http://www.softwarehouse.example/docs/docwatcher/?url=data/Using%20DocWatcher/Managing%20Associations%20and%20Directories/The%20Association%20List.php")
    End Sub

    Private Sub chkAllSameDirectory_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles chkAllSameDirectory.HelpRequested
        If hlpevent.Handled Then Exit Sub
        Process.Start("http://www.softwarehouse.example/docs/docwatcher/?url=data/Using%20DocWatcher/Managing%20Associations%20and%20Directories/Configuring%20Directories%20to%20Monitor.php")
    End Sub

    Private Sub btnAdd_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles btnAdd.HelpRequested
        If hlpevent.Handled Then Exit Sub
        Process.Start("http://www.softwarehouse.example/docs/docwatcher/?url=data/Using%20DocWatcher/Managing%20Associations%20and%20Directories/Adding%20an%20Association.php")
    End Sub

    Private Sub btnDelete_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles btnDelete.HelpRequested
        If hlpevent.Handled Then Exit Sub
        Process.Start("http://www.softwarehouse.example/docs/docwatcher/?url=data/Using%20DocWatcher/Managing%20Associations%20and%20Directories/Removing%20an%20Association.php")
    End Sub

    Private Sub btnAddDirectory_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles btnAddDirectory.HelpRequested
        If hlpevent.Handled Then Exit Sub
        Process.Start("http://www.softwarehouse.example/docs/docwatcher/?url=data/Using%20DocWatcher/Managing%20Associations%20and%20Directories/Adding%20a%20Directory.php")
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Process.Start("http://www.softwarehouse.example/docs/docwatcher/")
    End Sub

    Private Sub LinkLabel1_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles LinkLabel1.HelpRequested
        If hlpevent.Handled Then Exit Sub
        Process.Start("http://www.softwarehouse.example/docs/docwatcher/")
    End Sub

    ''' <summary>
    ''' Each process-option handler acts only when its box becomes checked, and unchecking is
    ''' ignored. None disables the name box because its key carries no process clause.
    ''' </summary>
    Private Sub chkProcessReq_None_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkProcessReq_None.CheckedChanged
        If chkProcessReq_None.Checked Then
            txtProcessName.Enabled = False
            UpdateRegistryEntryForProcessSettings()
        End If
    End Sub

    Private Sub chkProcessReq_NotRunning_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkProcessReq_NotRunning.CheckedChanged
        If chkProcessReq_NotRunning.Checked Then
            txtProcessName.Enabled = True
            UpdateRegistryEntryForProcessSettings()
        End If

    End Sub

    Private Sub chkProcessReq_Running_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkProcessReq_Running.CheckedChanged
        If chkProcessReq_Running.Checked Then
            txtProcessName.Enabled = True
            UpdateRegistryEntryForProcessSettings()
        End If
    End Sub

    ''' <summary>
    ''' Every text change renames the stored rule. With Running checked and Name "doc", typing "ab"
    ''' renames first to "[Process=a]doc", then to "[Process=ab]doc".
    ''' </summary>
    Private Sub txtProcessName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtProcessName.TextChanged
        UpdateRegistryEntryForProcessSettings()
    End Sub

    ''' <summary>
    ''' Focus opens and closes the gate for writes from lstDirectoriesToMonitor_ItemCheck.
    ''' </summary>
    Private Sub lstDirectoriesToMonitor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstDirectoriesToMonitor.GotFocus
        updateDirectoryClicks = True
    End Sub

    Private Sub lstDirectoriesToMonitor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstDirectoriesToMonitor.LostFocus
        updateDirectoryClicks = False
    End Sub

    ''' <summary>
    ''' Reuses the Add button handler, including its single-window guard.
    ''' </summary>
    Private Sub mnuAddRule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddRule.Click
        btnAdd_Click(sender, e)
    End Sub

    Private Sub mnuDeleteRule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        btnDelete_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Imports settings from the chosen file through ImportFile. Only a True result reloads the
    ''' collection, rebuilds the rule list, selects index 0 and reports success; cancelling or an
    ''' empty file name does nothing.
    ''' </summary>
    Private Sub mnuImportData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImportData.Click
        If ofdImport.ShowDialog() <> DialogResult.OK Then Exit Sub
        If Not ofdImport.FileName Is Nothing And Not ofdImport.FileName = "" Then
            If ImportFile(ofdImport.FileName) Then
                ReloadFileAssociations()
                'Need to update everything.
                Dim obEnum As IEnumerator
                Dim obRule As fileAssociation
                lstAssociationsType.Items.Clear()
                obEnum = FileAssociations.GetEnumerator
                While obEnum.MoveNext
                    obRule = obEnum.Current
                    lstAssociationsType.Items.Add(obRule.OriginalName)
                End While
                lstAssociationsType.SelectedIndex = 0
                MsgBox("Data was imported successfully.", MsgBoxStyle.Information, "Import Success")
            End If
        End If
    End Sub
End Class
