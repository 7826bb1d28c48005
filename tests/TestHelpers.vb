<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

'Runs DocWatcher as a user would: through Sub Main, with clicks and answers to its dialogs.
Module TestHelpers

    Public Home As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
    Public Desktop As String = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
    Public LastDialog As String
    Private Answering As Timer

    'A clean start: no settings, and no files in My Documents or on the Desktop.
    Public Sub Reset()
        'The tests move and delete files in My Documents: HOME must be a fresh temporary folder.
        Assert.StartsWith(IO.Path.GetTempPath.TrimEnd("/"c), Home)
        Try
            DeleteSetting("DocWatcher")
        Catch
        End Try
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Run").DeleteValue("DocWatcher", False)
        SaveSetting("DocWatcher", "Update", "Server", "http://127.0.0.1:1/")
        UpdateAvailable = False
        ManualUpdate = False
        IO.Directory.CreateDirectory(Desktop)
        Dim file As String
        For Each file In IO.Directory.GetFiles(Home)
            IO.File.Delete(file)
        Next
        For Each file In IO.Directory.GetFiles(Desktop)
            IO.File.Delete(file)
        Next
    End Sub

    'Starts DocWatcher with Sub Main, does the action once it runs, then exits it from the tray menu.
    Public Sub RunDocWatcher(ByVal action As Action)
        Dim failure As Exception = Nothing
        Dim timer As New Timer
        timer.Interval = 100
        AddHandler timer.Tick, Sub()
                                   timer.Stop()
                                   Try
                                       action()
                                   Catch ex As Exception
                                       failure = ex
                                   End Try
                                   If ntfyDocWatcher.Visible Then mnuExit.PerformClick()
                               End Sub
        timer.Start()
        Main()
        If Not Answering Is Nothing Then Answering.Stop()
        If Not failure Is Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    'Clicks these buttons, one in each of the next modal dialogs of this run, and keeps the last dialog's title.
    Public Sub Answer(ByVal ParamArray buttonTexts() As String)
        Dim answered As Integer = 0
        Dim previous As Form = Nothing
        Dim timer As New Timer
        timer.Interval = 200
        AddHandler timer.Tick, Sub()
                                   Dim dialog As Form
                                   For Each dialog In Application.OpenForms
                                       If dialog.Modal And Not dialog Is previous Then
                                           previous = dialog
                                           LastDialog = dialog.Text
                                           answered += 1
                                           If answered = buttonTexts.Length Then timer.Stop()
                                           FindButton(dialog, buttonTexts(answered - 1)).PerformClick()
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Answering = timer
    End Sub

    Private Function FindButton(ByVal parent As Control, ByVal text As String) As Button
        Dim child As Control
        For Each child In parent.Controls
            If TypeOf child Is Button AndAlso child.Text = text Then Return child
            Dim found As Button = FindButton(child, text)
            If Not found Is Nothing Then Return found
        Next
        Return Nothing
    End Function

    'A click on a control that has no PerformClick.
    Public Sub Click(ByVal control As Control)
        control.GetType.GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(control, New Object() {EventArgs.Empty})
    End Sub

    Public Function TempFolder() As String
        TempFolder = IO.Path.Combine(IO.Path.GetTempPath, IO.Path.GetRandomFileName)
        IO.Directory.CreateDirectory(TempFolder)
    End Function

End Module
