' Drives the real form as a person would: clicks its buttons and answers its modal boxes.
Public Class MainTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own random temp folder, a
    ''' profiles subfolder and a sibling backup folder.
    ''' </summary>
    Private ReadOnly folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
    Private ReadOnly profiles As String = IO.Path.Combine(folder, "profiles")
    Private ReadOnly original As String = IO.Path.Combine(folder, "profiles.original")
    ''' <summary>
    ''' Each test gets a fresh form, which Dispose releases before the temp folder is deleted.
    ''' </summary>
    Private ReadOnly form As New main()

    ' Runs action while a timer answers each modal box that opens with the next of replies;
    ' returns each box's caption and message.
    Private Function Answer(action As Action, ParamArray replies As DialogResult()) As List(Of String)
        Dim boxes As New List(Of Form)
        Dim seen As New List(Of String)
        ' The timer's ticks arrive through the message loop that a modal box keeps running, so a
        ' box is answered while the action is still blocked inside it.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                ' The list is copied first because setting DialogResult closes a box, which
                ' changes OpenForms during the loop.
                For Each box As Form In Application.OpenForms.Cast(Of Form).ToArray()
                    ' A box answered on an earlier tick can still be listed, so it is skipped.
                    ' Boxes beyond the number of replies are left open.
                    If box IsNot form AndAlso Not boxes.Contains(box) AndAlso boxes.Count < replies.Length Then
                        ' The message is read from a private field by reflection. If a box type
                        ' has no such field, only its caption and ": " are recorded.
                        Dim message = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                        seen.Add(box.Text & ": " & If(message Is Nothing, "", message.GetValue(box)))
                        ' Replies are handed out in the order the boxes appear: with (Yes, OK),
                        ' the first box gets Yes and the second gets OK.
                        box.DialogResult = replies(boxes.Count)
                        boxes.Add(box)
                    End If
                Next
            End Sub
        timer.Start()
        Try
            action()
        Finally
            ' The timer is disposed even when the action throws, so it cannot answer boxes opened
            ' in later steps.
            timer.Dispose()
        End Try
        ' The list is empty when the action opened no box.
        Return seen
    End Function

    ' Shows the form, answering its notice, and chooses folder (when given) through Browse.
    Private Function Open(Optional chosen As String = Nothing) As List(Of String)
        ' Showing the form raises a notice box, answered with OK. That notice is the only entry
        ' Open returns.
        Dim seen = Answer(AddressOf form.Show, DialogResult.OK)
        If chosen IsNot Nothing Then
            ' The path is preset before Browse is clicked, and OK accepts it, so the form picks up
            ' this folder.
            form.DWApath.SelectedPath = chosen
            Answer(AddressOf form.browseBtn.PerformClick, DialogResult.OK)
        End If
        Return seen
    End Function

    Private Sub WriteProfiles(ParamArray names As String())
        IO.Directory.CreateDirectory(profiles)
        For Each name In names
            ' Each profile has three lines: a webhook URL on the old host, then a name and a
            ' message. Every line carries the file name, so each rewritten file can be matched to
            ' its source.
            IO.File.WriteAllLines(IO.Path.Combine(profiles, name), {"https://discordapp.com/api/webhooks/1/" & name, "Name " & name, "Message " & name})
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        ' The folder is only deleted when it exists, because some tests never create it.
        If IO.Directory.Exists(folder) Then IO.Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub Start_ShowsNoticeThenVersion()
        Dim seen = Open()
        Assert.Single(seen)
        Assert.StartsWith("DWH Migration Utility: In June 2020", seen(0))
        ' The version label must show the product version of the running executable.
        Assert.Equal("Version:" & vbNewLine & FileVersionInfo.GetVersionInfo(Application.ExecutablePath).ProductVersion, form.verDisp.Text)
    End Sub

    <Fact>
    Public Sub Browse_ShowsChosenFolderAndEnablesMigrate()
        Open(folder)
        Assert.Equal(folder, form.pathPreview.Text)
        Assert.True(form.migrateButton.Enabled)
    End Sub

    <Fact>
    Public Sub Browse_WithoutFolder_KeepsPrompt()
        Open()
        form.DWApath.SelectedPath = ""
        ' With an empty path and Cancel, the prompt stays and Migrate stays disabled.
        Answer(AddressOf form.browseBtn.PerformClick, DialogResult.Cancel)
        Assert.Equal("Click 'Browse' and locate the installation folder.", form.pathPreview.Text)
        Assert.False(form.migrateButton.Enabled)
    End Sub

    <Fact>
    Public Sub BackupOption_UncheckingAsks_CancelKeepsIt_OkDropsIt()
        Open()
        ' Unchecking raises a confirmation box. Cancel puts the check back.
        Dim seen = Answer(Sub() form.backupOption.Checked = False, DialogResult.Cancel)
        Assert.StartsWith("Disable backup?: ", Assert.Single(seen))
        Assert.True(form.backupOption.Checked)
        Answer(Sub() form.backupOption.Checked = False, DialogResult.OK)
        Assert.False(form.backupOption.Checked)
    End Sub

    <Fact>
    Public Sub Migrate_RewritesProfilesAndKeepsOriginals()
        WriteProfiles("a.dwh", "b.dwh")
        ' The summary counts the empty .dwh as failed and ignores notes.txt, giving 2 migrated + 1
        ' failed = 3 total.
        IO.File.WriteAllText(IO.Path.Combine(profiles, "empty.dwh"), "")
        IO.File.WriteAllText(IO.Path.Combine(profiles, "notes.txt"), "other")
        Open(folder)
        Dim seen = Answer(AddressOf form.migrateButton.PerformClick, DialogResult.OK)
        Assert.Equal({"Operation completed: Migration completed!" & vbNewLine & vbNewLine & "Status:" & vbNewLine & "Migrated webhooks: 2" & vbNewLine & "Failed webhooks: 1" & vbNewLine & "Total webhooks: 3"}, seen)
        For Each name In {"a.dwh", "b.dwh"}
            Assert.Equal({"https://discord.com/api/webhooks/1/" & name, "Name " & name, "Message " & name}, IO.File.ReadAllLines(IO.Path.Combine(profiles, name)))
        Next
        ' Only the rewritten profiles stay in the profiles folder. The empty and non-.dwh files
        ' are moved out.
        Assert.Equal({"a.dwh", "b.dwh"}, IO.Directory.GetFiles(profiles).Select(AddressOf IO.Path.GetFileName).OrderBy(Function(n) n))
        ' The backup holds all four original files, and a.dwh keeps its old host.
        Assert.Equal({"a.dwh", "b.dwh", "empty.dwh", "notes.txt"}, IO.Directory.GetFiles(original).Select(AddressOf IO.Path.GetFileName).OrderBy(Function(n) n))
        Assert.Equal("https://discordapp.com/api/webhooks/1/a.dwh", IO.File.ReadAllLines(IO.Path.Combine(original, "a.dwh"))(0))
    End Sub

    <Fact>
    Public Sub Migrate_WithoutProfilesFolder_Aborts()
        IO.Directory.CreateDirectory(folder)
        Open(folder)
        Dim seen = Answer(AddressOf form.migrateButton.PerformClick, DialogResult.OK)
        Assert.StartsWith("Operation aborted: No profiles were found", Assert.Single(seen))
        ' An abort creates no backup folder, so the chosen folder stays empty.
        Assert.Empty(IO.Directory.GetFileSystemEntries(folder))
    End Sub

    <Fact>
    Public Sub Migrate_WithEarlierBackup_NoKeepsBoth_YesReplacesIt()
        WriteProfiles("a.dwh")
        IO.Directory.CreateDirectory(original)
        IO.File.WriteAllText(IO.Path.Combine(original, "old.dwh"), "old")
        Open(folder)
        ' An existing backup prompts a question. Answering No stops before any change, so the
        ' profile and the old backup stay as they were.
        Dim seen = Answer(AddressOf form.migrateButton.PerformClick, DialogResult.No)
        Assert.StartsWith("Backups found: ", Assert.Single(seen))
        Assert.Equal("https://discordapp.com/api/webhooks/1/a.dwh", IO.File.ReadAllLines(IO.Path.Combine(profiles, "a.dwh"))(0))
        Assert.Equal({IO.Path.Combine(original, "old.dwh")}, IO.Directory.GetFiles(original))
        ' Answering Yes replaces the earlier backup, and the second box is the completion summary.
        seen = Answer(AddressOf form.migrateButton.PerformClick, DialogResult.Yes, DialogResult.OK)
        Assert.Equal(2, seen.Count)
        Assert.Equal({IO.Path.Combine(original, "a.dwh")}, IO.Directory.GetFiles(original))
        Assert.Equal("https://discord.com/api/webhooks/1/a.dwh", IO.File.ReadAllLines(IO.Path.Combine(profiles, "a.dwh"))(0))
    End Sub

    <Fact>
    Public Sub Migrate_WithBackupOff_RemovesOriginals_UnlessSomethingWasLeftBehind()
        WriteProfiles("a.dwh")
        Open(folder)
        Answer(Sub() form.backupOption.Checked = False, DialogResult.OK)
        Answer(AddressOf form.migrateButton.PerformClick, DialogResult.OK)
        ' With backup off, a fully successful run removes the backup folder.
        Assert.False(IO.Directory.Exists(original))
        Assert.Equal("https://discord.com/api/webhooks/1/a.dwh", IO.File.ReadAllLines(IO.Path.Combine(profiles, "a.dwh"))(0))
        IO.File.WriteAllText(IO.Path.Combine(profiles, "empty.dwh"), "")
        IO.File.WriteAllText(IO.Path.Combine(profiles, "notes.txt"), "other")
        ' No earlier backup exists here, so only the summary box opens. Because some files could
        ' not be migrated, the backup is kept with every original.
        Answer(AddressOf form.migrateButton.PerformClick, DialogResult.OK)
        Assert.Equal({"a.dwh", "empty.dwh", "notes.txt"}, IO.Directory.GetFiles(original).Select(AddressOf IO.Path.GetFileName).OrderBy(Function(n) n))
    End Sub
End Class
