''' <summary>
''' Migrates saved webhook profiles in a user-chosen folder to a new URL host. Browsing sets the
''' folder dialog's SelectedPath, which the migrate handler later reads to build every path.
''' Migration renames the profiles subfolder to profiles.original, recreates an empty profiles
''' folder, and rewrites each .dwh file there with its first line's host prefix replaced. Total and
''' failed counts feed the closing summary, and the backup checkbox decides whether
''' profiles.original is removed afterwards.
''' </summary>
Public Class main

    Private Sub main_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The product version of the running executable appears on the label's second line.
        verDisp.Text = "Version:" & vbNewLine & FileVersionInfo.GetVersionInfo(Application.ExecutablePath).ProductVersion
        MsgBox("In June 2020, Discord has migrated their website from ""discordapp.com"" to ""discord.com"". At the moment, all requests going to ""discordapp.com"" are still handled, however this will no longer be the case after November 7, 2020. At that point, all webhooks containing the old domain in their URL will cease to work unless each one of them is edited individually, and with this tool you can migrate all of your saved webhooks to the new domain with just a few clicks.", vbInformation + vbOKOnly, "DWH Migration Utility")
    End Sub

    Private Sub backupOption_CheckedChanged(sender As Object, e As EventArgs) Handles backupOption.CheckedChanged
        ' On Cancel, the box is re-checked, which raises this event again, but Checked is then
        ' True, so the prompt does not repeat.
        If backupOption.Checked = False Then
            If MsgBox("Upon disabling this option, this utility will modify your webhooks directly and in case an error occours, you might lose some if not all of your webhooks." & vbNewLine & vbNewLine & "Proceed?", vbExclamation + vbOKCancel, "Disable backup?") = MsgBoxResult.Cancel Then
                backupOption.Checked = True
            End If
        End If
    End Sub

    Private Sub browseBtn_Click(sender As Object, e As EventArgs) Handles browseBtn.Click
        DWApath.ShowDialog()
        ' Migrate is enabled only once a non-empty path has been chosen here.
        If Not String.IsNullOrEmpty(DWApath.SelectedPath) Then
            pathPreview.Text = DWApath.SelectedPath
            migrateButton.Enabled = True
        End If
    End Sub

    Private Sub migrateButton_Click(sender As Object, e As EventArgs) Handles migrateButton.Click
        Dim totalWebhooks As Integer = 0
        Dim failedWebhooks As Integer = 0
        ' Without a profiles subfolder, nothing is moved or written and the handler just reports
        ' the abort.
        If IO.Directory.Exists(DWApath.SelectedPath & "\profiles") Then
            If IO.Directory.Exists(DWApath.SelectedPath & "\profiles.original") Then
                If MsgBox("Previously backed up webhooks were found! Proceeding with this operation will delete them." & vbNewLine & vbNewLine & "Continue?", vbExclamation + vbYesNo, "Backups found") = MsgBoxResult.No Then
                    Exit Sub
                Else
                    ' Directory.Move fails if the destination exists, so the earlier backup must
                    ' be deleted first.
                    IO.Directory.Delete(DWApath.SelectedPath & "\profiles.original", True)
                End If
            End If
            ' Moving before writing keeps every original intact while the new, empty profiles
            ' folder is filled.
            IO.Directory.Move(DWApath.SelectedPath & "\profiles", DWApath.SelectedPath & "\profiles.original")
            IO.Directory.CreateDirectory(DWApath.SelectedPath & "\profiles")
            Dim webhookUrl As String
            Dim webhookName As String
            Dim webhookMessage As String
            ' Only top-level files matching *.dwh are read, so other files and subfolders never
            ' reach the new profiles folder.
            For Each DWH As String In IO.Directory.GetFiles(DWApath.SelectedPath & "\profiles.original", "*.dwh")
                totalWebhooks = totalWebhooks + 1
                Try
                    Dim DWHreader As IO.StreamReader = My.Computer.FileSystem.OpenTextFileReader(DWH)
                    ' Only the first three lines are kept, and lines after the third are dropped
                    ' from the rewritten file.
                    webhookUrl = DWHreader.ReadLine()
                    webhookName = DWHreader.ReadLine()
                    webhookMessage = DWHreader.ReadLine()
                    DWHreader.Close()
                    webhookUrl = webhookUrl.Replace("https://discordapp.com/", "https://discord.com/")
                    Dim webhookDatas() As String = {webhookUrl, webhookName, webhookMessage}
                    IO.File.WriteAllLines(DWApath.SelectedPath & "\profiles\" & IO.Path.GetFileName(DWH), webhookDatas)
                Catch
                    ' Any exception counts the file as failed, and it then exists only in
                    ' profiles.original.
                    failedWebhooks = failedWebhooks + 1
                End Try
            Next
            ' For example, 5 entries with 1 failure gives 4 migrated, which is less than 5, so the
            ' backup is kept.
            If backupOption.Checked = False AndAlso IO.Directory.GetFileSystemEntries(DWApath.SelectedPath & "\profiles.original").Length = totalWebhooks - failedWebhooks Then
                ' This runs after the loop, so the originals stay readable until every profile has
                ' been attempted. They are kept when a profile failed or other files or folders
                ' were not carried over, as those exist only there.
                IO.Directory.Delete(DWApath.SelectedPath & "\profiles.original", True)
            End If
            ' Migrated is derived as total minus failed.
            MsgBox("Migration completed!" & vbNewLine & vbNewLine & "Status:" & vbNewLine & "Migrated webhooks: " & (totalWebhooks - failedWebhooks).ToString & vbNewLine & "Failed webhooks: " & failedWebhooks.ToString & vbNewLine & "Total webhooks: " & totalWebhooks.ToString, vbInformation + vbOKOnly, "Operation completed")
        Else
            MsgBox("No profiles were found for this installation of Discord Webhook Announcer!", vbCritical + vbOKOnly, "Operation aborted")
            Exit Sub
        End If
    End Sub
End Class
