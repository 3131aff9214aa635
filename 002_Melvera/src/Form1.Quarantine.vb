' Handles the context-menu actions on the scan results list: quarantining the selected entries,
' whitelisting them, and the hover and click behaviour of a navigation label. Quarantine branches
' on the type text in each item's second column. Registry values and keys are backed up to .reg
' files under the quarantine folder and then deleted, while any other item is treated as a file
' path, copied to a .infected file and removed. Each quarantined entry is appended to
' quarantinedata.txt as original|backup|type. Whitelisting adds entries both to the in-memory
' localwhitelist and to localwhitelist.db.
Imports System.IO
Imports System.Threading

Partial Public Class Form1
    Inherits Form

    ''' <summary>
    ''' Works only when at least one result is selected; otherwise it just shows the selectfile
    ''' message. Each selected item is processed and removed from the list, and a single summary
    ''' message follows the loop.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem2.Click
        If ListView1.SelectedItems.Count > 0 Then
            Dim split() As String
            Dim backupkeyname As String
            Dim userfriendlyname As String
            Dim filename As String
            Dim currentprocesslist As List(Of String) = New List(Of String)
            ' Collects the executable path of every running process so a file about to be
            ' quarantined can be stopped first; processes whose MainModule cannot be read throw
            ' and are skipped by the empty Catch.
            Dim getprocess As Process() = Process.GetProcesses()
            For Each gprocess In getprocess
                Try
                    currentprocesslist.Add(gprocess.MainModule.FileName)
                Catch ex As Exception

                End Try
            Next
            ' Shared by all selected items for backup name clashes: it starts at 1, so the first
            ' clash gets the suffix _2 and the next _3.
            Dim count As Integer = 1
            For Each item As ListViewItem In ListView1.SelectedItems
                If item.SubItems(1).Text = "Registry.Value" Then
                    Try
                        ' Turns the separator after the hive name into a pipe so one split yields
                        ' hive, subkey path, value name and value data;
                        ' HKEY_CURRENT_USER\Software\X\Run|Foo|C:\a.exe gives
                        ' split(0)=HKEY_CURRENT_USER, split(1)=Software\X\Run, split(2)=Foo,
                        ' split(3)=C:\a.exe.
                        split = item.Text.Replace("HKEY_LOCAL_MACHINE\", "HKEY_LOCAL_MACHINE|").Replace("HKEY_CURRENT_USER\", "HKEY_CURRENT_USER|").Replace("HKEY_CLASSES_ROOT\", "HKEY_CLASSES_ROOT|").Replace("HKEY_USERS\", "HKEY_USERS|").Replace("HKEY_CURRENT_CONFIG\", "HKEY_CURRENT_CONFIG|").Split("|"c)
                        ' The backup name joins day, month and year with dashes, then the time as
                        ' 12-hour h-mm-ss, so 2:07:09 ends in 2-07-09; items handled within the
                        ' same second would share a name, which the check below separates with the
                        ' count suffix.
                        backupkeyname = Application.StartupPath & "\quarantine\registry_backup" & Date.Now.Day & "-" & Date.Now.Month & "-" & Date.Now.Year & "-" & TimeOfDay.ToString("h-mm-ss")
                        If System.IO.File.Exists(backupkeyname & ".reg") Then
                            count += 1
                            backupkeyname = backupkeyname & "_" & count.ToString
                        End If
                        ' The quarantine log is created empty when missing and is only ever
                        ' appended to, one line per entry as original|backup file|type.
                        If File.Exists(Application.StartupPath & "\quarantine\quarantinedata.txt") = False Then File.Create(Application.StartupPath & "\quarantine\quarantinedata.txt").Dispose()
                        ' The original location is recorded as hive, subkey and value name joined
                        ' by backslashes, the same shape the whitelist uses for values.
                        userfriendlyname = split(0) & "\" & split(1) & "\" & split(2) & "|" & backupkeyname & ".reg|" & "Registry.Value"
                        Dim logfile2 As StreamWriter = New StreamWriter(Application.StartupPath & "\quarantine\quarantinedata.txt", True)
                        logfile2.WriteLine(userfriendlyname)
                        logfile2.Close()
                        ' The value data is written into the .reg file as a quoted string, with
                        ' "\" and quotes escaped, the form reg import reads back.
                        filename = "Windows Registry Editor Version 5.00" & vbNewLine &
                                   vbNewLine &
                                   "[" & split(0) & "\" & split(1) & "]" &
                                   vbNewLine &
                                   """" & split(2) & """" & "=" & """" & split(3).Replace("\", "\\").Replace("""", "\""") & """"
                        Dim wr As New StreamWriter(backupkeyname & ".reg", True)
                        wr.WriteLine(filename)
                        wr.Close()
                        ' The hive name picks the root, and the subkey is opened writable because
                        ' DeleteValue needs write access; passing False means a value that is
                        ' already gone raises no error.
                        Dim key As Microsoft.Win32.RegistryKey = Nothing
                        If split(0) = "HKEY_LOCAL_MACHINE" Then
                            key = My.Computer.Registry.LocalMachine.OpenSubKey(split(1), True)
                        ElseIf split(0) = "HKEY_USERS" Then
                            key = My.Computer.Registry.Users.OpenSubKey(split(1), True)
                        ElseIf split(0) = "HKEY_CURRENT_USER" Then
                            key = My.Computer.Registry.CurrentUser.OpenSubKey(split(1), True)
                        ElseIf split(0) = "HKEY_CLASSES_ROOT" Then
                            key = My.Computer.Registry.ClassesRoot.OpenSubKey(split(1), True)
                        ElseIf split(0) = "HKEY_CURRENT_CONFIG" Then
                            key = My.Computer.Registry.CurrentConfig.OpenSubKey(split(1), True)
                        End If
                        key.DeleteValue(split(2), False)
                        key.Close()
                    Catch ex As Exception
                        ' A failure is reported for this item only and the loop moves on; a log
                        ' line or backup already written for it stays in place.
                        MsgBox(ex.Message, vbCritical)

                    End Try
                ElseIf item.SubItems(1).Text = "Registry.Key" Then

                    Try
                        backupkeyname = Application.StartupPath & "\quarantine\registry_backup" & Date.Now.Day & "-" & Date.Now.Month & "-" & Date.Now.Year & "-" & TimeOfDay.ToString("h-mm-ss")
                        If System.IO.File.Exists(backupkeyname & ".reg") Then
                            count += 1
                            backupkeyname = backupkeyname & "_" & count.ToString
                        End If
                        If File.Exists(Application.StartupPath & "\quarantine\quarantinedata.txt") = False Then File.Create(Application.StartupPath & "\quarantine\quarantinedata.txt").Dispose()
                        userfriendlyname = item.Text & "|" & backupkeyname & ".reg|" & "Registry.Key"
                        Dim logfile2 As StreamWriter = New StreamWriter(Application.StartupPath & "\quarantine\quarantinedata.txt", True)
                        logfile2.WriteLine(userfriendlyname)
                        logfile2.Close()
                        ' The key is exported before it is deleted. WaitForExit makes sure the export
                        ' has finished before DeleteSubKeyTree runs; a failed export ends in the Catch
                        ' below, so the key is not deleted without its backup.
                        Dim info As New ProcessStartInfo("reg.exe", "export " & ControlChars.Quote & item.Text & ControlChars.Quote & " " & ControlChars.Quote & backupkeyname & ".reg" & ControlChars.Quote)
                        info.WindowStyle = ProcessWindowStyle.Hidden
                        Dim process As Process = Process.Start(info)
                        process.WaitForExit()
                        If process.ExitCode <> 0 Then Throw New IOException(info.FileName & " " & info.Arguments & ": " & process.ExitCode)
                        ' Same hive split as for values; here split(1) is the whole subkey path,
                        ' which DeleteSubKeyTree removes with all its children, and False
                        ' suppresses the error if it no longer exists.
                        split = item.Text.Replace("HKEY_LOCAL_MACHINE\", "HKEY_LOCAL_MACHINE|").Replace("HKEY_CURRENT_USER\", "HKEY_CURRENT_USER|").Replace("HKEY_CLASSES_ROOT\", "HKEY_CLASSES_ROOT|").Replace("HKEY_USERS\", "HKEY_USERS|").Replace("HKEY_CURRENT_CONFIG\", "HKEY_CURRENT_CONFIG|").Split("|"c)
                        If split(0) = "HKEY_LOCAL_MACHINE" Then
                            My.Computer.Registry.LocalMachine.DeleteSubKeyTree(split(1), False)
                        ElseIf split(0) = "HKEY_USERS" Then
                            My.Computer.Registry.Users.DeleteSubKeyTree(split(1), False)
                        ElseIf split(0) = "HKEY_CURRENT_USER" Then
                            My.Computer.Registry.CurrentUser.DeleteSubKeyTree(split(1), False)
                        ElseIf split(0) = "HKEY_CLASSES_ROOT" Then
                            My.Computer.Registry.ClassesRoot.DeleteSubKeyTree(split(1), False)
                        ElseIf split(0) = "HKEY_CURRENT_CONFIG" Then
                            My.Computer.Registry.CurrentConfig.DeleteSubKeyTree(split(1), False)
                        End If
                    Catch ex As Exception
                        MsgBox(ex.Message, vbCritical)
                    End Try
                Else
                    Try
                        ' killps is called only when the path matches a running process's main
                        ' module; any error from it is ignored and quarantine goes ahead.
                        If currentprocesslist.Contains(item.Text) Then
                            killps(item.Text)
                        End If
                    Catch ex As Exception
                    End Try

                    ' The quarantined copy takes the name returned by getfilenameonly plus the
                    ' same date and time stamp, with the .infected extension, inside the
                    ' quarantine folder.
                    Dim logfilename As String = Application.StartupPath & "\quarantine\" & getfilenameonly(item.Text) & Date.Now.Day & "-" & Date.Now.Month & "-" & Date.Now.Year & "-" & TimeOfDay.ToString("h-mm-ss") & ".infected"
                    Try
                        If File.Exists(Application.StartupPath & "\quarantine\quarantinedata.txt") = False Then File.Create(Application.StartupPath & "\quarantine\quarantinedata.txt").Dispose()
                        ' Order matters: copy first, log next, delete last, so the original is
                        ' removed only once a copy and a log line exist. A path that no longer
                        ' exists is skipped silently yet still removed from the list.
                        If System.IO.File.Exists(item.Text) Then
                            System.IO.File.Copy(item.Text, logfilename)
                            Dim stringtoadd As String = item.Text & "|" & logfilename & "|" & item.SubItems(1).Text
                            Dim logfile As StreamWriter = New StreamWriter(Application.StartupPath & "\quarantine\quarantinedata.txt", True)
                            logfile.WriteLine(stringtoadd)
                            logfile.Close()
                            System.IO.File.Delete(item.Text)
                        End If
                    Catch ex As Exception
                        ' Reached when the copy, logging or delete throws; if the original is
                        ' still present, its move is scheduled for the next restart instead.
                        If System.IO.File.Exists(item.Text) Then
                            ' Flag 4 of MoveFileEx defers the move until the next restart, which
                            ' is why the restart prompt is shown; flag 1 lets it replace the copy
                            ' already made above.
                            Call MoveFileEx(item.Text, logfilename, 5)
                            ' The log is read back and the line is appended only if absent, since
                            ' the Try block may already have written it before the delete failed.
                            Dim streamreader As StreamReader = New StreamReader(Application.StartupPath & "\quarantine\quarantinedata.txt")
                            Dim toaddcheck As String = streamreader.ReadToEnd
                            streamreader.Close()
                            Dim stringtoadd As String = item.Text & "|" & logfilename & "|" & item.SubItems(1).Text
                            If toaddcheck.Contains(stringtoadd) = False Then
                                Dim logfile As StreamWriter = New StreamWriter(Application.StartupPath & "\quarantine\quarantinedata.txt", True)
                                logfile.WriteLine(stringtoadd)
                                logfile.Close()
                            End If
                            rebootneed.Show()
                        End If
                    End Try
                End If
                ' Each selected item leaves the list, whether its quarantine succeeded or not.
                ListView1.Items.Remove(item)
            Next
            ' After a short pause, Button13 on the quarantine form is clicked only when that
            ' form's window exists; errors from it are ignored.
            Thread.Sleep(400)
            Try
                If quarantine.IsHandleCreated Then quarantine.Button13.PerformClick()
            Catch ex As Exception
            End Try
            MsgBox(Threatsquarantined, vbInformation)
        Else
            MsgBox(selectfile, vbInformation)
        End If
    End Sub
    ''' <summary>
    ''' Whitelists the selected results by adding each to localwhitelist and appending it as one
    ''' line to localwhitelist.db in the startup folder; the writer stays open for the whole loop
    ''' and is closed once after it.
    ''' </summary>
    Private Sub AddToWhitelistToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles AddToWhitelistToolStripMenuItem1.Click
        If ListView1.SelectedItems.Count > 0 Then
            Dim logfile As StreamWriter = New StreamWriter(Application.StartupPath & "\localwhitelist.db", True)
            For Each selecteditem As ListViewItem In ListView1.SelectedItems
                If selecteditem.SubItems(1).Text = "Registry.Value" Then
                    ' For values, the entry is the key path joined to the value name, as in
                    ' "HKEY_CURRENT_USER\Software\X\Run", in memory and in the file.
                    localwhitelist.Add(selecteditem.Text.Split("|"c)(0) & "\" & selecteditem.Text.Split("|"c)(1))
                    logfile.WriteLine(selecteditem.Text.Split("|"c)(0) & "\" & selecteditem.Text.Split("|"c)(1))
                    ListView1.Items.Remove(selecteditem)
                ElseIf selecteditem.SubItems(1).Text = "Registry.Key" Then
                    ' Keys and files are stored by their displayed text unchanged.
                    localwhitelist.Add(selecteditem.Text)
                    logfile.WriteLine(selecteditem.Text)
                    ListView1.Items.Remove(selecteditem)
                Else
                    localwhitelist.Add(selecteditem.Text)
                    logfile.WriteLine(selecteditem.Text)
                    ListView1.Items.Remove(selecteditem)
                End If
            Next
            logfile.Close()
        Else
            MsgBox(selectfile, vbInformation)
        End If
    End Sub
    ''' <summary>
    ''' Clicking the label brings the scanner tab panel in front of the others.
    ''' </summary>
    Private Sub label9_Click(sender As Object, e As EventArgs) Handles Label9.Click
        scannertab.BringToFront()
    End Sub
    Private Sub Label9_MouseEnter(sender As Object, e As EventArgs) Handles Label9.MouseEnter
        ' Hovering turns the label green and leaving restores WhiteSmoke; sender is late-bound, so
        ' these handlers rely on it being a control with a ForeColor property.
        sender.ForeColor = Color.FromArgb(28, 147, 64)
    End Sub
    Private Sub Label9_MouseLeave(sender As Object, e As EventArgs) Handles Label9.MouseLeave
        sender.ForeColor = Color.WhiteSmoke
    End Sub
End Class
