' A borderless window that lists running processes, showing each one's private memory, whether it
' responds, its start time and its ID, and ends the ones the user selects. On Load, a language
' file sets control texts, column headers, control positions and the strings used in rows and
' menus; then a background thread fills the list, passing each UI change to the form's thread
' through Invoke, and finally shows the form, which the Shown handler hid. Selected rows are ended
' either with Process.Kill or, after a confirmation, with the native ZwTerminateProcess. Both
' paths refuse the program's own process, poll with waitgone and drop a row only once its ID has
' left the process list. Dragging FormMenu moves the window.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

Public Class Tmanager
    ''' <summary>
    ''' Native call that ends the process behind a handle with the given exit status; the force
    ''' handler passes exit status 0 and does not read the returned status code.
    ''' </summary>
    Declare Function ZwTerminateProcess Lib "ntdll.dll" (<[In](), [Optional]()> ByVal ProcessHandle As IntPtr, <[In]()> ByVal ExitStatus As Integer) As Integer
    ''' <summary>
    ''' Drag state plus the cursor's offset from the window's top-left corner, captured on MouseDown
    ''' so that MouseMove keeps the grab point under the cursor.
    ''' </summary>
    Dim drag As Boolean
    Dim mousex As Integer
    Dim mousey As Integer
    ''' <summary>
    ''' Localized texts; they stay Nothing until load_lng finds their keys in the language file.
    ''' </summary>
    Dim confirmation_title As String
    Dim confirmation As String
    Dim processes As String
    Dim id As String
    Dim initialized As String
    Dim working As String
    Dim name1 As String
    Dim memory As String
    ''' <summary>
    ''' Defaults used when the language file lacks the matching key.
    ''' </summary>
    Dim yes As String = "yes"
    Dim no As String = "no"
    Dim refreshlist As String = "Refresh list"
    Dim force As String = "Force Terminate process"
    Dim killprocess As String = "Kill process"
    Private Sub FormMenu_MouseDown(sender As Object, e As MouseEventArgs) Handles FormMenu.MouseDown
        drag = True
        ' Example: with the window's Left at 100 and the cursor at X 130, mousex is 30; moving the
        ' cursor to X 200 sets Left to 170.
        mousex = Windows.Forms.Cursor.Position.X - Me.Left
        mousey = Windows.Forms.Cursor.Position.Y - Me.Top
    End Sub
    Private Sub FormMenu_MouseMove(sender As Object, e As MouseEventArgs) Handles FormMenu.MouseMove
        If drag = True Then
            Me.Top = Windows.Forms.Cursor.Position.Y - mousey
            Me.Left = Windows.Forms.Cursor.Position.X - mousex
        End If
    End Sub
    Private Sub FormMenu_MouseUp(sender As Object, e As MouseEventArgs) Handles FormMenu.MouseUp
        drag = False
    End Sub
    ''' <summary>
    ''' Runs on a worker thread from Load, or on the UI thread from the refresh menu, where Invoke
    ''' runs each lambda at once.
    ''' </summary>
    Private Sub loadprocess()
        Threading.Thread.Sleep(100)
        Dim pp As New Process
        Dim i As Integer = 0
        ListView1.Items.Clear()
        For Each pp In Process.GetProcesses
            Dim start As String
            Try
                ' StartTime throws for processes whose start time cannot be read, so those are
                ' left out of the list entirely.
                start = pp.StartTime.ToString.Trim
            Catch ex As Exception
                Continue For
            End Try
            Dim row As ListViewItem = Nothing
            Try
                Me.Invoke(Sub() row = ListView1.Items.Add(pp.ProcessName))
                ' Private bytes are shown as whole KB with group separators, e.g. 5,242,880 bytes
                ' gives 5120, formatted with the current culture's separator.
                Me.Invoke(Sub() row.SubItems.Add(FormatNumber(Math.Round(pp.PrivateMemorySize64 / 1024), 0)))
                If pp.Responding = True Then
                    Me.Invoke(Sub() row.SubItems.Add(Me.yes))
                Else
                    Me.Invoke(Sub() row.SubItems.Add(Me.no))
                End If
                Me.Invoke(Sub() row.SubItems.Add(pp.StartTime.ToString.Trim))
                ' The ID goes in sub-item 4, which both kill handlers read back.
                Me.Invoke(Sub() row.SubItems.Add(pp.Id))
                i += 1
            Catch ex As Exception
                ' A process that ends or denies access meanwhile leaves no partial row, as the kill
                ' handlers read its ID.
                If row IsNot Nothing Then Me.Invoke(Sub() ListView1.Items.Remove(row))
            End Try
        Next
        ' Sorting belongs to the whole ListView and orders rows by item text, which is the process
        ' name.
        Me.Invoke(Sub() ListView1.Columns.Item(0).ListView.Sorting = Windows.Forms.SortOrder.Ascending)
        Me.Invoke(Sub() Label1.Text = processes & " " & ListView1.Items.Count)
        ' Reveals the form only after the list is filled; the 100 ms pause at the start normally
        ' lets the Shown handler hide it first.
        Me.Invoke(Sub() Me.Show())
    End Sub
    Sub formhide() Handles Me.Shown
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Reads language\&lt;lang&gt;.lng next to the executable. A bracketed header containing the
    ''' form name opens a text section of key=value lines, while the header "[&lt;form
    ''' name&gt;_placement]" opens a section of name=x,y lines.
    ''' </summary>
    Sub load_lng()
        Dim inputreader As New System.IO.StreamReader(Application.StartupPath & "\language\" & My.Settings.lang & ".lng")

        Dim linesstring As String = inputreader.ReadToEnd
        inputreader.Close()
        Dim moved As String
        Dim found As String


        Try
            ' The file is split on CR only, and the Trim below removes the LF left by CRLF line
            ' endings.
            Dim lines As String() = linesstring.Split(ControlChars.Cr)
            Dim s As String
            For Each s In lines
                ' A literal \n in a value becomes a line break.
                s = s.Trim.Replace("\n", ControlChars.CrLf)
                If (s.Length = 0) Then
                    Continue For
                Else


                    ' found and moved carry over from line to line, and only a header line changes
                    ' them; a non-header line keeps the current section.
                    If found <> 1 Then
                        If s.Contains("[") = True Then
                            If s.ToLower.Contains(Me.Name.ToLower) = True Then
                                found = 1
                            Else
                                found = 0
                            End If
                        Else
                            found = 0
                        End If
                    End If
                    If moved <> 1 Then
                        If s.Contains("[") Then
                            If (s.ToLower = "[" & Name.ToLower & "_placement]") Then
                                moved = 1
                                found = 0
                            Else
                                moved = 0
                            End If
                        Else
                            moved = 0
                        End If
                    End If
                    If s.Contains("[") = True Then
                        If s.ToLower.Contains(Me.Name.ToLower) = True Then
                            found = 1
                        Else
                            found = 0
                        End If
                    End If
                    ' This runs after the section check, so a placement header, which also
                    ' contains the form name, ends with moved 1 and found 0.
                    If s.Contains("[") Then
                        If (s.ToLower = "[" & Name.ToLower & "_placement]") Then
                            moved = 1
                            found = 0
                        Else
                            moved = 0
                        End If
                    End If

                    If moved = 1 Then
                        If (s.ToLower <> "[" & Name.ToLower & "_placement]") Then
                            ' For example, "Button9=20,40" moves Button9 to (20, 40). A line with
                            ' no '=' or no comma throws, and the outer Catch then stops reading
                            ' the rest of the file.
                            Dim ss As String() = s.Split("=")
                            Dim ff As Control() = Me.Controls.Find(ss(0), True)
                            Dim sss As String() = ss(1).Split(",")
                            If (ff.Count = 1) Then ff(0).Location = New Point(CInt(sss(0)), CInt(sss(1)))
                        End If
                    End If
                    If found = 1 Then
                        ' The value is the text between the first and second '=', so anything
                        ' after a second '=' is lost. Header lines also pass through here, but
                        ' they match no key.
                        Dim ss As String() = s.Split("=")
                        Dim ff As Control() = Me.Controls.Find(ss(0), True)

                        ' Any key that names a control anywhere on the form, nested ones included,
                        ' sets that control's Text.
                        If (ff.Count = 1) Then ff(0).Text = ss(1)
                        If ss(0) = "processes" Then
                            processes = ss(1)
                        End If
                        If ss(0) = "confirmation" Then
                            confirmation = ss(1)
                        End If
                        If ss(0) = "yes" Then
                            yes = ss(1)
                        End If
                        If ss(0) = "no" Then
                            no = ss(1)
                        End If
                        If ss(0) = "confirmation_title" Then
                            confirmation_title = ss(1)
                        End If
                        If ss(0) = "name1" Then
                            name1 = ss(1)

                            ' Column order: name, memory, responding, start time, ID.
                            ListView1.Columns(0).Text = name1
                        End If
                        If ss(0) = "memory" Then
                            memory = ss(1)
                            ListView1.Columns(1).Text = memory
                        End If
                        If ss(0) = "working" Then
                            working = ss(1)
                            ListView1.Columns(2).Text = working
                        End If
                        If ss(0) = "initialized" Then
                            initialized = ss(1)
                            ListView1.Columns(3).Text = initialized
                        End If
                        If ss(0) = "id" Then
                            id = ss(1)
                            ListView1.Columns(4).Text = id
                        End If
                        If ss(0) = "Label5" Then
                            ' Label5's value also becomes the window title.
                            Text = ss(1)
                        End If
                        If ss(0) = "force" Then
                            force = ss(1)
                        End If
                        If ss(0) = "Button9" Then
                            ' Button9's value also labels the context menu's Kill item.
                            killprocess = ss(1)
                        End If
                        If ss(0) = "refreshlist" Then
                            refreshlist = ss(1)
                        End If
                    End If
                End If
            Next
        Catch ezq As Exception

        End Try
    End Sub

    Sub Tmanager_Load() Handles MyBase.Load

        Try
            ' A missing language file makes the StreamReader throw before load_lng's own Try, so
            ' this catch lets the form load with its default texts.
            load_lng()
        Catch ex As Exception

        End Try
        Dim t As New Threading.Thread(AddressOf loadprocess)
        ' As a background thread, it does not keep the program running after the window closes.
        t.IsBackground = True
        t.Priority = Threading.ThreadPriority.AboveNormal
        t.Start()
    End Sub


    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        Dim move As String = 0
        Try
            For Each item As ListViewItem In ListView1.SelectedItems
                ' GetProcessById throws if the process has already exited; the Catch then shows
                ' the message, and the remaining selected rows are skipped.
                Dim pp As Process = Process.GetProcessById(item.SubItems(4).Text)
                ' The program's own ID opens the areyousure dialog instead of being killed.
                If item.SubItems(4).Text = Process.GetCurrentProcess.Id Then
                    areyousure.ShowDialog()
                Else
                    Process.GetProcessById(item.SubItems(4).Text).Kill()
                    waitgone(item.SubItems(4).Text)
                    move = 1
                    Dim pk() As Process = Process.GetProcesses
                    For Each p As Process In pk
                        ' The row stays if the ID is still present after waitgone's 5 s limit.
                        If p.Id = item.SubItems(4).Text Then move = 0
                    Next
                    If move = 1 Then ListView1.Items.Remove(item)
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Ending a process only starts it: waits, at most 5 s, until the process has left the list,
    ''' so that the kill handlers drop its row. WaitForExit does not wait for a process that this
    ''' program did not start.
    ''' </summary>
    Private Sub waitgone(id As String)
        ' 50 tries × 100 ms gives the 5 s limit.
        For w As Integer = 1 To 50
            ' The string ID is converted for comparison with the Integer Id; the method returns as
            ' soon as no process has that ID.
            If Not Process.GetProcesses.Any(Function(p) p.Id = id) Then Exit Sub
            Threading.Thread.Sleep(100)
        Next
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        WindowState = FormWindowState.Minimized
    End Sub


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub UpdateListToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UpdateListToolStripMenuItem.Click
        ' Rebuilds the list on the UI thread, so the window is blocked for the pause and the scan.
        loadprocess()
    End Sub

    Private Sub KillProcessToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles KillProcessToolStripMenuItem.Click
        ' Reuses the Kill button's handler so that both paths behave the same.
        Button9.PerformClick()
    End Sub

    Private Sub ForceTerminateProcessToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ForceTerminateProcessToolStripMenuItem.Click
        Dim comfirm As MsgBoxResult
        Dim move As String = 0
        ' Uses the localized confirmation texts; these are Nothing if the language file did not
        ' supply them.
        comfirm = MsgBox(confirmation, MsgBoxStyle.YesNo, confirmation_title)
        If comfirm = MsgBoxResult.Yes Then
            Try
                For Each item As ListViewItem In ListView1.SelectedItems
                    If item.SubItems(4).Text = Process.GetCurrentProcess.Id Then
                        areyousure.ShowDialog()
                    Else
                        Dim pp As Process = Process.GetProcessById(item.SubItems(4).Text)
                        ' Reading pp.Handle needs access to the process, so a denied handle throws
                        ' and the message is shown.
                        ZwTerminateProcess(pp.Handle, 0)
                        waitgone(item.SubItems(4).Text)
                        move = 1
                        Dim pk() As Process = Process.GetProcesses
                        For Each p As Process In pk
                            If p.Id = item.SubItems(4).Text Then move = 0
                        Next
                        If move = 1 Then ListView1.Items.Remove(item)
                    End If
                Next
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Menu items are not in Me.Controls, so load_lng cannot reach them; their texts are applied
    ''' each time the menu opens.
    ''' </summary>
    Private Sub TranslateContextMenu(sender As Object, e As CancelEventArgs) Handles ContextMenuStrip1.Opening
        ForceTerminateProcessToolStripMenuItem.Text = Me.force
        KillProcessToolStripMenuItem.Text = Me.killprocess
        UpdateListToolStripMenuItem.Text = Me.refreshlist
    End Sub

    Private Sub ListView1_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles ListView1.ColumnClick
        ' Only the name column toggles the order; clicks on other columns are ignored.
        If e.Column = 0 Then
            If ListView1.Columns(0).ListView.Sorting = SortOrder.Ascending Then
                ListView1.Columns(0).ListView.Sorting = SortOrder.Descending
            Else
                ListView1.Columns(0).ListView.Sorting = SortOrder.Ascending
            End If
        End If
    End Sub

    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged

    End Sub

    Private Sub Label2_Click(sender As Object, e As EventArgs) Handles Label2.Click
        ' Opens the web page with the system's default handler.
        Process.Start("http://telvevik.example/telvevik-personal-cleaner.html")
    End Sub

    Private Sub Label2_MouseEnter(sender As Object, e As EventArgs) Handles Label2.MouseEnter
        ' The sender is used late-bound; hovering turns the label green, and MouseLeave restores
        ' WhiteSmoke.
        sender.ForeColor = Color.FromArgb(28, 147, 64)
    End Sub

    Private Sub Label2_MouseLeave(sender As Object, e As EventArgs) Handles Label2.MouseLeave
        sender.ForeColor = Color.WhiteSmoke
    End Sub
End Class
