''' <summary>
''' Runs DocWatcher as a tray program, with settings kept in the VB settings store. Main loads the
''' active flag and the rules, checks for updates, builds the tray menu and opens the window. It
''' then ticks a five-second timer into TidyAllFolders until Application.Run returns.
''' ReloadFileAssociations fills the shared FileAssociations list with &lt;Other&gt; at index 0.
''' TidyFile relies on that layout to try the stored rules first and fall back to &lt;Other&gt;.
''' ShowTrayStatus and the Scanning\Active setting keep the flag, the tray icon and the menu check
''' in step.
''' </summary>
Module modDocWatcher

    ''' <summary>
    ''' When True, Main skips the update check.
    ''' </summary>
    Public Const betaMode As Boolean = False

    ''' <summary>
    ''' Main overwrites this from the saved setting, and TidyAllFolders(False) returns at once while
    ''' it is False.
    ''' </summary>
    Public docWatcherActive As Boolean = True
    ''' <summary>
    ''' ShowDocWatcher replaces this with a new window once the old one is disposed.
    ''' </summary>
    Public docWatcherForm As frmDocWatcher
    ''' <summary>
    ''' ReloadFileAssociations replaces the whole list rather than clearing it.
    ''' </summary>
    Public FileAssociations As New ArrayList

    Public UpdateAvailable As Boolean = False
    Public ManualUpdate As Boolean = False
    ''' <summary>
    ''' CheckForUpdates overwrites this text with its result.
    ''' </summary>
    Public UpdateStatus As String = "Checking for updates..."

    Public OnIcon As New Bitmap(GetType(modDocWatcher), "OnIcon.png")
    Public OffIcon As New Bitmap(GetType(modDocWatcher), "OffIcon.png")
    Public OnIconDetail As New Bitmap(GetType(modDocWatcher), "OnIconDetail.png")
    Public OffIconDetail As New Bitmap(GetType(modDocWatcher), "OffIconDetail.png")
    Public DocWatcherBackG As New Bitmap(GetType(modDocWatcher), "DocWatcherBackG.png")
    Public DocWatcherPlus As New Bitmap(GetType(modDocWatcher), "DocWatcherPlus.png")
    ''' <summary>
    ''' The tray icons are built from the embedded bitmaps' icon handles.
    ''' </summary>
    Public OnTrayIcon As Icon = Icon.FromHandle(OnIcon.GetHicon)
    Public OffTrayIcon As Icon = Icon.FromHandle(OffIcon.GetHicon)
    ''' <summary>
    ''' Update_DownloadUpdate writes the downloaded installer to this path, beside the program's
    ''' executable.
    ''' </summary>
    Public UpdateInstaller As String = System.IO.Path.Combine(My.Application.Info.DirectoryPath, "docwatcher_setup.exe")

    ''' <summary>
    ''' WithEvents lets the Handles clauses below wire these menu items, the tray icon and the
    ''' timer.
    ''' </summary>
    Public WithEvents mnuOpen As New MenuItem("Open DocWatcher")
    Public WithEvents mnuActive As New MenuItem("Active")
    Public WithEvents mnuExit As New MenuItem("Exit")
    Public WithEvents ntfyDocWatcher As New NotifyIcon
    ''' <summary>
    ''' Tick runs on the UI thread while Application.Run pumps messages, so tidying never overlaps
    ''' window events.
    ''' </summary>
    Public WithEvents tmrTidy As New Timer

    ''' <summary>
    ''' Rules load before the window opens so it can list them. The tray text and icon are set
    ''' before the icon becomes visible. The update request can hold up startup for up to its
    ''' five-second timeout.
    ''' </summary>
    Public Sub Main()
        ' Any text other than exactly "True" counts as disabled, and a missing setting leaves the
        ' program active.
        docWatcherActive = (GetSetting("DocWatcher", "Scanning", "Active", "True") = "True")
        ReloadFileAssociations()
        If Not betaMode Then CheckForUpdates()

        ntfyDocWatcher.ContextMenu = New ContextMenu(New MenuItem() {mnuOpen, mnuActive, mnuExit})
        ShowTrayStatus()
        ntfyDocWatcher.Visible = True
        ShowDocWatcher()

        ' The timer tidies every 5000 ms, but TidyAllFolders ignores these ticks while the program
        ' is inactive.
        tmrTidy.Interval = 5000
        tmrTidy.Enabled = True
        ' This blocks until Application.Exit, which mnuExit_Click calls, so closing the window
        ' alone does not end the program.
        Application.Run()
        ' Turning the shared timer off here lets each later call to Main enable it afresh.
        tmrTidy.Enabled = False
    End Sub

    ''' <summary>
    ''' Open in the menu and a double-click on the tray icon both land here.
    ''' </summary>
    Public Sub ShowDocWatcher() Handles mnuOpen.Click, ntfyDocWatcher.DoubleClick
        If docWatcherForm Is Nothing OrElse docWatcherForm.IsDisposed Then docWatcherForm = New frmDocWatcher
        docWatcherForm.Show()
        docWatcherForm.Activate()
    End Sub

    Public Sub ShowTrayStatus()
        mnuActive.Checked = docWatcherActive
        If docWatcherActive Then
            ntfyDocWatcher.Text = "DocWatcher - Active"
            ntfyDocWatcher.Icon = OnTrayIcon
        Else
            ntfyDocWatcher.Text = "DocWatcher - Disabled"
            ntfyDocWatcher.Icon = OffTrayIcon
        End If
    End Sub

    Private Sub mnuActive_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuActive.Click
        ' When the window is showing, the switch goes through its button so both displays change
        ' together. Otherwise the flag is flipped and saved here.
        If Not docWatcherForm Is Nothing AndAlso docWatcherForm.Visible Then
            'The window shows the status too.
            docWatcherForm.btnSwitch.PerformClick()
            Exit Sub
        End If
        docWatcherActive = Not docWatcherActive
        SaveSetting("DocWatcher", "Scanning", "Active", docWatcherActive.ToString)
        ShowTrayStatus()
        ' Switching on tidies straight away rather than waiting up to five seconds for the next
        ' tick.
        If docWatcherActive Then TidyAllFolders(True)
    End Sub

    Private Sub mnuExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        ' The icon is hidden first so it does not linger in the tray after exit.
        ntfyDocWatcher.Visible = False
        Application.Exit()
    End Sub

    Private Sub tmrTidy_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrTidy.Tick
        TidyAllFolders(False)
    End Sub

#Region " Rules "

    'Parses a rule's key: [S] or [A], then [Process=NAME] or [Process!NAME], then the name.
    Public Function CSTFA(ByVal key As String) As fileAssociation
        Dim rule As New fileAssociation
        rule.OriginalName = key
        ' A Nothing key becomes empty, giving a rule with no prefixes and an empty name.
        If key Is Nothing Then key = ""

        If key.StartsWith("[S]") Then
            ' MatchSpace 1 means starts-with and 2 means contains. The default of 0 compares the
            ' extension, as RuleMatches shows.
            rule.MatchSpace = 1
            key = key.Substring(3)
        ElseIf key.StartsWith("[A]") Then
            rule.MatchSpace = 2
            key = key.Substring(3)
        End If

        Dim closeBrace As Integer = key.IndexOf("]")
        ' The first "]" ends the process part, and closeBrace > 0 requires one to exist. For
        ' "[Process!winword]report", closeBrace is 16 and character 8 is "!". That gives
        ' ProcessRunning 2, ProcessName Substring(9, 7) = "winword" and the name "report".
        If (key.StartsWith("[Process=") Or key.StartsWith("[Process!")) And closeBrace > 0 Then
            ' ProcessRunning 1 requires the process to be running and 2 requires it not to be; 0
            ' leaves the process unchecked.
            If key.Chars(8) = "="c Then rule.ProcessRunning = 1 Else rule.ProcessRunning = 2
            rule.ProcessName = key.Substring(9, closeBrace - 9)
            key = key.Substring(closeBrace + 1)
        End If

        ' Whatever remains becomes the name, so the prefix order matters. For example,
        ' "[Process=x][S]pdf" would get the name "[S]pdf".
        rule.Name = key
        Return rule
    End Function

    Public Sub ReloadFileAssociations()
        FileAssociations = New ArrayList
        ' <Other> goes first whatever the settings hold, and its directories come from the
        ' FileAssociations\<Other> subsection.
        FileAssociations.Add(LoadRule("<Other>"))
        Dim keys(,) As String = GetAllSettings("DocWatcher", "FileAssociations")
        ' GetAllSettings gives Nothing for an empty section, which leaves the list holding just
        ' <Other>.
        If Not keys Is Nothing Then
            Dim i As Integer
            For i = 0 To keys.GetUpperBound(0)
                FileAssociations.Add(LoadRule(keys(i, 0)))
            Next
        End If
    End Sub

    Private Function LoadRule(ByVal key As String) As fileAssociation
        Dim rule As fileAssociation = CSTFA(key)
        ' Each entry pairs a monitored directory's settings name (the key) with its destination
        ' (the value).
        Dim Directories(,) As String = GetAllSettings("DocWatcher", "FileAssociations\" & key)
        If Not Directories Is Nothing Then
            Dim i As Integer
            For i = 0 To Directories.GetUpperBound(0)
                Dim map As New directoryMoveToMap
                map.OldDirectory = Directories(i, 0)
                map.NewDirectory = Directories(i, 1)
                rule.Directories.Add(map)
            Next
        End If
        Return rule
    End Function

    Public Sub RenameSection(ByVal AppName As String, ByVal OldSection As String, ByVal NewSection As String)
        ' Equal names return early, because the final delete would otherwise remove what had just
        ' been written.
        If OldSection = NewSection Then Exit Sub
        Dim Settings(,) As String = GetAllSettings(AppName, OldSection)
        If Settings Is Nothing Then Exit Sub
        Dim i As Integer
        For i = 0 To Settings.GetUpperBound(0)
            SaveSetting(AppName, NewSection, Settings(i, 0), Settings(i, 1))
        Next
        DeleteSetting(AppName, OldSection)
    End Sub

    Public Sub RenameSetting(ByVal AppName As String, ByVal Section As String, ByVal OldKey As String, ByVal NewKey As String)
        If OldKey = NewKey Then Exit Sub
        ' Using Nothing as the default tells a missing key apart from an empty value, so an absent
        ' key is not created under the new name.
        Dim value As String = GetSetting(AppName, Section, OldKey, Nothing)
        If value Is Nothing Then Exit Sub
        SaveSetting(AppName, Section, NewKey, value)
        DeleteSetting(AppName, Section, OldKey)
    End Sub

    ''' <summary>
    ''' Each non-blank line holds section|key|value. The first pass checks every line, so a
    ''' malformed file writes nothing. For example, "FileAssociations\doc|Desktop" splits into two
    ''' fields and fails the whole import.
    ''' </summary>
    Public Function ImportFile(ByVal FileName As String) As Boolean
        Dim lines() As String = System.IO.File.ReadAllLines(FileName)
        Dim line As String
        For Each line In lines
            ' A value that contains "|" also yields more than three fields and is refused.
            If line.Trim <> "" And line.Split("|"c).Length <> 3 Then
                MsgBox(FileName + " is not a DocWatcher import file.", MsgBoxStyle.Exclamation, "Import Failed")
                Return False
            End If
        Next
        For Each line In lines
            If line.Trim <> "" Then
                Dim fields() As String = line.Split("|"c)
                SaveSetting("DocWatcher", fields(0), fields(1), fields(2))
            End If
        Next
        Return True
    End Function

#End Region

#Region " Tidying "

    'A directory as the settings name it: "My Documents", "Desktop" or a full path.
    Public Function ResolveDirectory(ByVal Directory As String) As String
        If Directory = "My Documents" Then Return Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        If Directory = "Desktop" Then Return Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
        ' Any other text is returned unchanged and treated as a path.
        Return Directory
    End Function

    Public Sub TidyAllFolders(ByVal Force As Boolean)
        ' Force lets a caller tidy while the program is inactive; the timer passes False.
        If Not Force And Not docWatcherActive Then Exit Sub

        Dim Monitored As New ArrayList
        ' My Documents and Desktop are scanned on every call, and each key in the Directories
        ' section adds one more directory.
        Monitored.Add("My Documents")
        Monitored.Add("Desktop")
        Dim Directories(,) As String = GetAllSettings("DocWatcher", "Directories")
        If Not Directories Is Nothing Then
            Dim i As Integer
            For i = 0 To Directories.GetUpperBound(0)
                Monitored.Add(Directories(i, 0))
            Next
        End If

        Dim Directory As String
        For Each Directory In Monitored
            Dim path As String = ResolveDirectory(Directory)
            If System.IO.Directory.Exists(path) Then
                Dim file As String
                ' GetFiles lists only the top level, so subfolders are not scanned.
                For Each file In System.IO.Directory.GetFiles(path)
                    If (System.IO.File.GetAttributes(file) And System.IO.FileAttributes.Hidden) = 0 Then
                        ' The file goes with the directory's settings name rather than its
                        ' resolved path, because rule maps are keyed by that name.
                        TidyFile(file, Directory)
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Rules from index 1 are tried in list order, and the first one with a map for this directory
    ''' and a matching name wins. Take rules &lt;Other&gt;, pdf and [A]report listed in that order,
    ''' both mapping Desktop. There "report.pdf" goes by pdf.
    ''' </summary>
    Private Sub TidyFile(ByVal file As String, ByVal Directory As String)
        Dim fileName As String = System.IO.Path.GetFileName(file)
        Dim rule As fileAssociation = Nothing
        Dim map As directoryMoveToMap = Nothing
        Dim i As Integer
        For i = 1 To FileAssociations.Count - 1
            ' The map is reassigned on every pass, so after an early exit it belongs to the rule
            ' found; the fallback below recomputes it.
            map = FindDirectory(FileAssociations(i), Directory)
            If Not map Is Nothing AndAlso RuleMatches(FileAssociations(i), fileName) Then
                rule = FileAssociations(i)
                Exit For
            End If
        Next
        If rule Is Nothing Then
            rule = FileAssociations(0)
            map = FindDirectory(rule, Directory)
            ' Files in a directory that <Other> does not map stay where they are.
            If map Is Nothing Then Exit Sub
        End If

        ' GetProcessesByName takes a process name without its ".exe".
        If rule.ProcessRunning = 1 And Process.GetProcessesByName(rule.ProcessName).Length = 0 Then Exit Sub
        If rule.ProcessRunning = 2 And Process.GetProcessesByName(rule.ProcessName).Length > 0 Then Exit Sub

        Try
            ' The destination also goes through ResolveDirectory, so a rule can name My Documents
            ' or Desktop as its target.
            Dim destination As String = System.IO.Path.GetFullPath(ResolveDirectory(map.NewDirectory))
            Dim target As String = System.IO.Path.Combine(destination, fileName)
            ' The move is skipped when the destination, with trailing separators trimmed, equals
            ' the file's own folder. A directory mapped to itself therefore moves nothing. An
            ' existing file of the same name is never overwritten either.
            If destination.TrimEnd("/"c, "\"c) <> System.IO.Path.GetDirectoryName(System.IO.Path.GetFullPath(file)) _
            And Not System.IO.File.Exists(target) Then
                System.IO.Directory.CreateDirectory(destination)
                System.IO.File.Move(file, target)
            End If
        Catch
            'No usable destination, or the file is in use: tried again on the next scan.
        End Try
    End Sub

    ''' <summary>
    ''' The match against the settings name is exact and case-sensitive, and the first map found
    ''' wins.
    ''' </summary>
    Private Function FindDirectory(ByVal rule As fileAssociation, ByVal Directory As String) As directoryMoveToMap
        Dim map As directoryMoveToMap
        For Each map In rule.Directories
            If map.OldDirectory = Directory Then Return map
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' StartsWith and IndexOf here are case-sensitive, while the extension test ignores case and
    ''' any leading dots on the name. For example, "pdf" or ".pdf" matches "A.PDF". "[S]Invoice"
    ''' matches "Invoice 3.doc" but not "invoice 3.doc".
    ''' </summary>
    Private Function RuleMatches(ByVal rule As fileAssociation, ByVal fileName As String) As Boolean
        If rule.MatchSpace = 1 Then Return fileName.StartsWith(rule.Name)
        If rule.MatchSpace = 2 Then Return fileName.IndexOf(rule.Name) >= 0
        Return String.Compare(System.IO.Path.GetExtension(fileName), "." & rule.Name.TrimStart("."c), True) = 0
    End Function

#End Region

#Region " Run at Startup "

    ''' <summary>
    ''' Windows starts each program listed under this per-user key at logon.
    ''' </summary>
    Private Const RunKey As String = "Software\Microsoft\Windows\CurrentVersion\Run"

    ''' <summary>
    ''' A missing key counts as False, and only the presence of the DocWatcher value matters, not
    ''' its path.
    ''' </summary>
    Public Function GetRunAtStartup() As Boolean
        Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(RunKey)
        If key Is Nothing Then Return False
        GetRunAtStartup = Not key.GetValue("DocWatcher") Is Nothing
        key.Close()
    End Function

    Public Sub ToggleStartup()
        ' CreateSubKey opens the key writable and creates it if absent. An existing value is
        ' deleted, and a missing one is set to this executable.
        Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(RunKey)
        If key.GetValue("DocWatcher") Is Nothing Then
            key.SetValue("DocWatcher", Application.ExecutablePath)
        Else
            key.DeleteValue("DocWatcher")
        End If
        key.Close()
    End Sub

#End Region

#Region " Updates "

    ''' <summary>
    ''' A Server value under Update replaces the built-in address, which the tests point at an
    ''' unreachable local port.
    ''' </summary>
    Public Function UpdateServer() As String
        Return GetSetting("DocWatcher", "Update", "Server", "http://www.softwarehouse.example/docwatcher/")
    End Function

    ''' <summary>
    ''' Line one of version.txt must parse as a System.Version, and a second line of "manual" sets
    ''' ManualUpdate. Any failure sets the failure status instead of throwing, including a network
    ''' error, a timeout or bad version text.
    ''' </summary>
    Public Sub CheckForUpdates()
        Try
            Dim request As System.Net.WebRequest = System.Net.WebRequest.Create(UpdateServer() & "version.txt")
            request.Timeout = 5000
            Dim reader As New System.IO.StreamReader(request.GetResponse.GetResponseStream)
            ' Splitting on LF alone leaves a CR on lines from CRLF files, which the Trim calls
            ' remove.
            Dim lines() As String = reader.ReadToEnd.Split(ControlChars.Lf)
            reader.Close()
            Dim newest As New Version(lines(0).Trim)
            ManualUpdate = lines.Length > 1 AndAlso lines(1).Trim = "manual"
            If newest.CompareTo(My.Application.Info.Version) > 0 Then
                UpdateAvailable = True
                If ManualUpdate Then
                    UpdateStatus = "Update available! Click here to visit the download page."
                Else
                    UpdateStatus = "Update available! Click here to install it."
                End If
            Else
                UpdateStatus = "DocWatcher is up to date."
            End If
        Catch
            UpdateStatus = "Unable to check for updates."
        End Try
    End Sub

    ''' <summary>
    ''' The installer streams to UpdateInstaller in 8 KB chunks while the window's progress bar
    ''' advances, so docWatcherForm must exist. Errors are not caught here and reach the caller.
    ''' </summary>
    Public Sub Update_DownloadUpdate()
        Dim request As System.Net.WebRequest = System.Net.WebRequest.Create(UpdateServer() & "docwatcher_setup.exe")
        request.Timeout = 5000
        Dim response As System.Net.WebResponse = request.GetResponse
        Dim input As System.IO.Stream = response.GetResponseStream
        Dim output As New System.IO.FileStream(UpdateInstaller, System.IO.FileMode.Create)
        Dim buffer(8191) As Byte
        Dim count As Integer = input.Read(buffer, 0, buffer.Length)
        ' ContentLength is -1 when the server sends no length, and Max keeps the bar's maximum at
        ' 1 or more.
        docWatcherForm.pbarDownload.Maximum = Math.Max(CInt(response.ContentLength), 1)
        docWatcherForm.pbarDownload.Value = 0
        While count > 0
            output.Write(buffer, 0, count)
            ' Min caps the value at Maximum, so a body longer than announced leaves the bar full
            ' instead of raising an out-of-range error.
            docWatcherForm.pbarDownload.Value = Math.Min(docWatcherForm.pbarDownload.Value + count, docWatcherForm.pbarDownload.Maximum)
            ' DoEvents runs the window's pending events between chunks.
            Application.DoEvents()
            count = input.Read(buffer, 0, buffer.Length)
        End While
        output.Close()
        response.Close()
    End Sub

#End Region

End Module

''' <summary>
''' One parsed rule: MatchSpace and ProcessRunning hold CSTFA's codes, and Directories holds
''' directoryMoveToMap entries in settings order.
''' </summary>
Public Class fileAssociation
    Public OriginalName As String
    Public Name As String
    Public MatchSpace As Integer = 0
    Public ProcessRunning As Integer = 0
    Public ProcessName As String = ""
    Public Directories As New ArrayList
End Class

''' <summary>
''' OldDirectory is a monitored directory's settings name, and NewDirectory is where matching files
''' go; both may be "My Documents" or "Desktop".
''' </summary>
Public Class directoryMoveToMap
    Public OldDirectory As String
    Public NewDirectory As String
End Class
