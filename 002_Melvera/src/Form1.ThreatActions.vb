' Acts on the items listed in ListView1, where each item's second column names its kind:
' "Registry.Value", "Registry.Key", or anything else, which is treated as a file path. Removal is
' reached from Button16 for checked items and from ToolStripMenuItem3 for selected items. It
' deletes the registry value or key tree, or ends a running process whose main module matches the
' path and then deletes the file, scheduling the delete for restart when deleting throws.
' Whitelisting through Button24 appends each checked item to localwhitelist and to
' localwhitelist.db beside the executable. The other handlers clear the list, copy item text, open
' an item in regedit or Explorer, or open a web page, and messages come from the removed,
' selectfile and whitelisted fields.
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.IO
Imports System.IO.Path
Imports System.Security.Cryptography
Imports System.Diagnostics
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Removes every checked item. The main-module paths of running processes are gathered once up
    ''' front so each file item can be matched against them before deletion. Afterwards all checked
    ''' items leave the view, whether or not their action reported an error, and one summary message
    ''' is shown.
    ''' </summary>
    Private Sub Button16_Click(sender As Object, e As EventArgs) Handles Button16.Click
        If ListView1.CheckedItems.Count > 0 Then
            Dim GetProcesses As List(Of String) = New List(Of String)
            ' Reading MainModule throws for processes this program cannot inspect, such as
            ' protected system processes. Those are passed over, so their files are never matched
            ' below.
            For Each P As Process In Process.GetProcesses
                Try
                    GetProcesses.Add(P.MainModule.FileName)
                Catch ex As Exception
                End Try
            Next
            For i As Integer = 0 To ListView1.Items.Count - 1
                If ListView1.Items.Item(i).Checked Then
                    If ListView1.Items(i).SubItems(1).Text = "Registry.Value" Then
                        Try
                            ' Item text has the form "HIVE\subkey|valuename", and turning the
                            ' hive's first backslash into "|" splits it in three. For example,
                            ' "HKEY_CURRENT_USER\Software\Run|Foo" gives {"HKEY_CURRENT_USER",
                            ' "Software\Run", "Foo"}. A hive outside these five matches no branch,
                            ' so no key is opened and, as for a missing key, an error is shown.
                            Dim value() As String = ListView1.Items.Item(i).Text.Replace("HKEY_LOCAL_MACHINE\", "HKEY_LOCAL_MACHINE|").Replace("HKEY_CURRENT_USER\", "HKEY_CURRENT_USER|").Replace("HKEY_CLASSES_ROOT\", "HKEY_CLASSES_ROOT|").Replace("HKEY_USERS\", "HKEY_USERS|").Replace("HKEY_CURRENT_CONFIG\", "HKEY_CURRENT_CONFIG|").Split("|")
                            Dim key As RegistryKey = Nothing
                            If value(0) = "HKEY_LOCAL_MACHINE" Then
                                key = My.Computer.Registry.LocalMachine.OpenSubKey(value(1), True)
                            ElseIf value(0) = "HKEY_USERS" Then
                                key = My.Computer.Registry.Users.OpenSubKey(value(1), True)
                            ElseIf value(0) = "HKEY_CURRENT_USER" Then
                                key = My.Computer.Registry.CurrentUser.OpenSubKey(value(1), True)
                            ElseIf value(0) = "HKEY_CLASSES_ROOT" Then
                                key = My.Computer.Registry.ClassesRoot.OpenSubKey(value(1), True)
                            ElseIf value(0) = "HKEY_CURRENT_CONFIG" Then
                                key = My.Computer.Registry.CurrentConfig.OpenSubKey(value(1), True)
                            End If
                            ' Because of the False argument, a value that is already absent is not
                            ' an error.
                            key.DeleteValue(value(2), False)
                            key.Close()
                        Catch ex As Exception
                            MsgBox(ex.Message, MsgBoxStyle.Critical)
                        End Try
                    Else
                        If ListView1.Items(i).SubItems(1).Text = "Registry.Key" Then
                            Try
                                ' Here there is no "|valuename" part, so the split gives two
                                ' parts. For example, "HKEY_LOCAL_MACHINE\Software\Foo" gives
                                ' {"HKEY_LOCAL_MACHINE", "Software\Foo"}, and value(1) is the path
                                ' relative to the hive.
                                Dim value() As String = ListView1.Items.Item(i).Text.Replace("HKEY_LOCAL_MACHINE\", "HKEY_LOCAL_MACHINE|").Replace("HKEY_CURRENT_USER\", "HKEY_CURRENT_USER|").Replace("HKEY_CLASSES_ROOT\", "HKEY_CLASSES_ROOT|").Replace("HKEY_USERS\", "HKEY_USERS|").Replace("HKEY_CURRENT_CONFIG\", "HKEY_CURRENT_CONFIG|").Split("|")
                                If value(0) = "HKEY_LOCAL_MACHINE" Then
                                    ' DeleteSubKeyTree removes the key with all its subkeys and
                                    ' values, and False lets a key that is already gone pass
                                    ' silently. An unknown hive matches no branch, so nothing is
                                    ' deleted and no error is shown.
                                    My.Computer.Registry.LocalMachine.DeleteSubKeyTree(value(1), False)
                                ElseIf value(0) = "HKEY_USERS" Then
                                    My.Computer.Registry.Users.DeleteSubKeyTree(value(1), False)
                                ElseIf value(0) = "HKEY_CURRENT_USER" Then
                                    My.Computer.Registry.CurrentUser.DeleteSubKeyTree(value(1), False)
                                ElseIf value(0) = "HKEY_CLASSES_ROOT" Then
                                    My.Computer.Registry.ClassesRoot.DeleteSubKeyTree(value(1), False)
                                ElseIf value(0) = "HKEY_CURRENT_CONFIG" Then
                                    My.Computer.Registry.CurrentConfig.DeleteSubKeyTree(value(1), False)
                                End If
                            Catch ex As Exception
                                MsgBox(ex.Message, MsgBoxStyle.Critical)
                            End Try
                        Else
                            Try
                                ' The process is ended first only when its main module path equals
                                ' the item text exactly, as a case-sensitive string match, since a
                                ' running executable generally cannot be deleted. Any failure in
                                ' killps is ignored so the delete is still tried.
                                If GetProcesses.Contains(ListView1.Items(i).Text) Then killps(ListView1.Items(i).Text)
                            Catch
                            End Try

                            ' If the delete throws while the file still exists, typically because
                            ' it is in use, MoveFileEx with no destination and
                            ' MOVEFILE_DELAY_UNTIL_REBOOT asks Windows to remove it at the next
                            ' restart, and rebootneed is shown. A file that is already gone is
                            ' skipped without a message.
                            Try
                                If IO.File.Exists(ListView1.Items(i).Text) Then
                                    IO.File.Delete(ListView1.Items(i).Text)
                                End If
                            Catch
                                If IO.File.Exists(ListView1.Items(i).Text) Then
                                    MoveFileEx(ListView1.Items(i).Text, Nothing, MOVEFILE_DELAY_UNTIL_REBOOT)
                                    rebootneed.Show()
                                End If
                            End Try
                        End If
                    End If

                End If
            Next
            ' Items are removed only after the index loop finishes, so the indexes used above stay
            ' valid while it runs.
            For Each itm As Object In ListView1.CheckedItems
                ListView1.Items.Remove(itm)
            Next
            GetProcesses.Clear()
            MsgBox(removed, MsgBoxStyle.Information)
        Else
            MsgBox(selectfile, MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' Whitelists every checked item by adding it to the in-memory localwhitelist and appending it
    ''' as a line to localwhitelist.db in the startup folder. The file is opened in append mode for
    ''' each item, so lines from earlier runs are kept.
    ''' </summary>
    Private Sub Button24_Click(sender As Object, e As EventArgs) Handles Button24.Click
        If ListView1.CheckedItems.Count > 0 Then
            For i As Integer = 0 To ListView1.Items.Count - 1
                If ListView1.Items.Item(i).Checked Then
                    Try
                        Dim objWriter As New System.IO.StreamWriter(Application.StartupPath & "\localwhitelist.db", True)
                        If ListView1.Items(i).SubItems(1).Text = "Registry.Value" Then
                            ' A registry value is stored as "key\valuename", in memory and in the
                            ' file. For example, "HKEY_CURRENT_USER\Software\Run|Foo" becomes
                            ' "HKEY_CURRENT_USER\Software\Run\Foo".
                            localwhitelist.Add(ListView1.Items(i).Text.Split("|")(0) & "\" & ListView1.Items(i).Text.Split("|")(1))
                            objWriter.WriteLine(ListView1.Items(i).Text.Split("|")(0) & "\" & ListView1.Items(i).Text.Split("|")(1))
                            objWriter.Close()
                        Else
                            ' Registry keys and file paths are stored unchanged, as one line each.
                            localwhitelist.Add(ListView1.Items(i).Text)
                            objWriter.WriteLine(ListView1.Items(i).Text)
                            objWriter.Close()
                        End If
                    Catch ex As Exception
                        ' An item that could not be written stays in the view, unchecked.
                        ListView1.Items(i).Checked = False
                        MsgBox(ex.Message, MsgBoxStyle.Critical)
                    End Try
                End If
            Next

            ' Failed items were unchecked in the catch, so this is true only if at least one item
            ' got through without an exception, and only those items leave the view.
            Dim done As Boolean = ListView1.CheckedItems.Count > 0
            For Each itm As Object In ListView1.CheckedItems
                ListView1.Items.Remove(itm)
            Next
            If done Then MsgBox(whitelisted, MsgBoxStyle.Information)
        Else
            MsgBox(selectfile, MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' Clears the view only; nothing is deleted or whitelisted.
    ''' </summary>
    Private Sub Button17_Click(sender As Object, e As EventArgs) Handles Button17.Click
        ListView1.Items.Clear()
    End Sub

    ' Context Menu Start
    Private Sub CopyClipToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyClipToolStripMenuItem.Click
        If ListView1.SelectedItems.Count > 0 Then
            ' Clipboard.SetText replaces the clipboard each time, so with several items selected
            ' only the last one's text remains.
            For Each Selecteditems As ListViewItem In ListView1.SelectedItems
                Clipboard.SetText(Selecteditems.Text)
            Next
        Else
            MsgBox(selectfile, MsgBoxStyle.Information)
        End If
    End Sub


    ''' <summary>
    ''' Opens each selected item where it lives: registry keys and values in regedit, anything else
    ''' in Explorer. Regedit is pointed at a key through the LastKey value it reads when it starts,
    ''' so any running copy is ended first and a fresh one is launched.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem4.Click
        If ListView1.SelectedItems.Count > 0 Then
            For Each Selecteditems As ListViewItem In ListView1.SelectedItems
                If Selecteditems.SubItems(1).Text = "Registry.Key" Then
                    Dim fakeprocess As Process() = Process.GetProcesses
                    For Each Proses As Process In fakeprocess
                        ' A process that has ended since the list was taken is passed over.
                        Try
                            If Proses.ProcessName = "regedit" Then
                                Proses.Kill()
                            End If
                        Catch ex As Exception
                        End Try
                    Next
                    ' CreateSubKey also makes regedit's key where regedit has never run.
                    Dim fakeregedit As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Applets\Regedit")
                    fakeregedit.SetValue("LastKey", Selecteditems.Text)
                    fakeregedit.Close()
                    Process.Start("regedit.exe")
                ElseIf Selecteditems.SubItems(1).Text = "Registry.Value" Then
                    ' Only the part before "|" is used, so regedit opens the key that holds the
                    ' value, not the value itself.
                    Dim fakemodified() As String = Selecteditems.Text.Split("|")
                    Dim fakeprocess1 As Process() = Process.GetProcesses
                    For Each Proses As Process In fakeprocess1
                        ' A process that has ended since the list was taken is passed over.
                        Try
                            If Proses.ProcessName = "regedit" Then
                                Proses.Kill()
                            End If
                        Catch ex As Exception
                        End Try
                    Next
                    Dim fakeregedit1 As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Applets\Regedit")
                    fakeregedit1.SetValue("LastKey", fakemodified(0))
                    fakeregedit1.Close()
                    Process.Start("regedit.exe")
                Else
                    ' The "/select," switch opens the containing folder with the file highlighted.
                    Process.Start("explorer.exe", "/select," & Selecteditems.Text)
                End If
            Next
        Else
            MsgBox(selectfile, MsgBoxStyle.Information)
        End If
    End Sub
    ''' <summary>
    ''' Opens the submission page in the default browser through the shell.
    ''' </summary>
    Private Sub AddToWhitelistToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddToWhitelistToolStripMenuItem.Click
        Process.Start("http://www.vendor.example/submit.html")
    End Sub

    ''' <summary>
    ''' Removes the selected items with the same steps as Button16, but each item leaves the view as
    ''' soon as it is handled, whatever the outcome. One summary message is shown at the end.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem3.Click
        If ListView1.SelectedItems.Count > 0 Then
            Dim GetProcesses As List(Of String) = New List(Of String)
            For Each P As Process In Process.GetProcesses
                Try
                    GetProcesses.Add(P.MainModule.FileName)
                Catch ex As Exception
                End Try
            Next
            For Each Selectitem As ListViewItem In ListView1.SelectedItems
                If Selectitem.SubItems(1).Text = "Registry.Value" Then
                    Try
                        Dim value() As String = Selectitem.Text.Replace("HKEY_LOCAL_MACHINE\", "HKEY_LOCAL_MACHINE|").Replace("HKEY_CURRENT_USER\", "HKEY_CURRENT_USER|").Replace("HKEY_CLASSES_ROOT\", "HKEY_CLASSES_ROOT|").Replace("HKEY_USERS\", "HKEY_USERS|").Replace("HKEY_CURRENT_CONFIG\", "HKEY_CURRENT_CONFIG|").Split("|")
                        Dim key As RegistryKey = Nothing
                        If value(0) = "HKEY_LOCAL_MACHINE" Then
                            key = My.Computer.Registry.LocalMachine.OpenSubKey(value(1), True)
                        ElseIf value(0) = "HKEY_USERS" Then
                            key = My.Computer.Registry.Users.OpenSubKey(value(1), True)
                        ElseIf value(0) = "HKEY_CURRENT_USER" Then
                            key = My.Computer.Registry.CurrentUser.OpenSubKey(value(1), True)
                        ElseIf value(0) = "HKEY_CLASSES_ROOT" Then
                            key = My.Computer.Registry.ClassesRoot.OpenSubKey(value(1), True)
                        ElseIf value(0) = "HKEY_CURRENT_CONFIG" Then
                            key = My.Computer.Registry.CurrentConfig.OpenSubKey(value(1), True)
                        End If
                        key.DeleteValue(value(2), False)
                        key.Close()
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical)
                    End Try
                Else
                    If Selectitem.SubItems(1).Text = "Registry.Key" Then
                        Try
                            Dim value() As String = Selectitem.Text.Replace("HKEY_LOCAL_MACHINE\", "HKEY_LOCAL_MACHINE|").Replace("HKEY_CURRENT_USER\", "HKEY_CURRENT_USER|").Replace("HKEY_CLASSES_ROOT\", "HKEY_CLASSES_ROOT|").Replace("HKEY_USERS\", "HKEY_USERS|").Replace("HKEY_CURRENT_CONFIG\", "HKEY_CURRENT_CONFIG|").Split("|")
                            If value(0) = "HKEY_LOCAL_MACHINE" Then
                                My.Computer.Registry.LocalMachine.DeleteSubKeyTree(value(1), False)
                            ElseIf value(0) = "HKEY_USERS" Then
                                My.Computer.Registry.Users.DeleteSubKeyTree(value(1), False)
                            ElseIf value(0) = "HKEY_CURRENT_USER" Then
                                My.Computer.Registry.CurrentUser.DeleteSubKeyTree(value(1), False)
                            ElseIf value(0) = "HKEY_CLASSES_ROOT" Then
                                My.Computer.Registry.ClassesRoot.DeleteSubKeyTree(value(1), False)
                            ElseIf value(0) = "HKEY_CURRENT_CONFIG" Then
                                My.Computer.Registry.CurrentConfig.DeleteSubKeyTree(value(1), False)
                            End If
                        Catch ex As Exception
                            MsgBox(ex.Message, MsgBoxStyle.Critical)
                        End Try
                    Else
                        Try
                            ' As in Button16, the process is ended only on an exact match with a
                            ' readable main module path. Failures are ignored so the delete still
                            ' runs.
                            If GetProcesses.Contains(Selectitem.Text) Then killps(Selectitem.Text)
                        Catch
                        End Try

                        Try
                            ' A file whose delete throws is left for deletion at the next restart,
                            ' as in Button16.
                            If IO.File.Exists(Selectitem.Text) Then
                                IO.File.Delete(Selectitem.Text)
                            End If
                        Catch
                            If IO.File.Exists(Selectitem.Text) Then
                                MoveFileEx(Selectitem.Text, Nothing, MOVEFILE_DELAY_UNTIL_REBOOT)
                                rebootneed.Show()
                            End If
                        End Try
                    End If
                End If
                ListView1.Items.Remove(Selectitem)
            Next
            MsgBox(removed, MsgBoxStyle.Information)
        Else
            MsgBox(selectfile, MsgBoxStyle.Information)
        End If
    End Sub
    ' Context Menu End


End Class
