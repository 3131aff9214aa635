' Shows a popup that slides up into the bottom-right corner of the primary screen's working area.
' It warns about the file whose path is in Label1 and lets the user quarantine it, allow it, or
' whitelist it. On load it copies the path into TextBox1, starts Timer1 for the slide, and applies
' text and control positions from a language file. Button2 ends running wscript processes, then
' copies the file into the quarantine folder under a timestamped name, logs the move and deletes
' the original; if any of that throws, it falls back to deletef. Button1 and Button3 resume each
' process whose main module path matches, and every button path clears Form1.startupalertb before
' closing.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Threading

Public Class scriptalert
    ''' <summary>
    ''' ANSI strings are passed ByRef as VB strings; deletef calls this with a null new name to have
    ''' the file removed rather than moved.
    ''' </summary>
    <DllImport("kernel32", EntryPoint:="MoveFileExA", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)>
    Public Shared Function MoveFileEx(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpExistingFileName As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpNewFileName As String, ByVal dwFlags As Integer) As Integer
    End Function
    ''' <summary>
    ''' Asks Windows to carry out the move at the next restart instead of now, so a file locked at
    ''' the moment can still be removed.
    ''' </summary>
    Public Const MOVEFILE_DELAY_UNTIL_REBOOT As Integer = 4
    ''' <summary>
    ''' Returns IntPtr.Zero when the thread cannot be opened, for example if it has exited; the
    ''' callers skip such threads.
    ''' </summary>
    <DllImport("kernel32.dll", EntryPoint:="OpenThread", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)>
    Public Shared Function OpenThread(ByVal dwDesiredAccess As ThreadAccess, ByVal bInheritHandle As Boolean, ByVal dwThreadId As UInt32) As IntPtr
    End Function
    <DllImport("kernel32.dll", EntryPoint:="SuspendThread", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)>
    Public Shared Function SuspendThread(ByVal hThread As IntPtr) As UInt32
    End Function
    <DllImport("kernel32.dll", EntryPoint:="ResumeThread", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)>
    Public Shared Function ResumeThread(ByVal hThread As IntPtr) As UInt32
    End Function
    <DllImport("kernel32.dll", EntryPoint:="CloseHandle", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)>
    Public Shared Function CloseHandle(ByVal hHandle As IntPtr) As Boolean
    End Function
    <DllImport("ntdll.dll")>
    Public Shared Function ZwTerminateProcess(<[In](), [Optional]()> ByVal ProcessHandle As IntPtr, <[In]()> ByVal ExitStatus As Integer) As Integer
    End Function
    ''' <summary>
    ''' Access-right bits for OpenThread; the code here only requests SUSPEND_RESUME.
    ''' </summary>
    Public Enum ThreadAccess As Integer
        TERMINATE = (&H1)
        SUSPEND_RESUME = (&H2)
        GET_CONTEXT = (&H8)
        SET_CONTEXT = (&H10)
        SET_INFORMATION = (&H20)
        QUERY_INFORMATION = (&H40)
        SET_THREAD_TOKEN = (&H80)
        IMPERSONATE = (&H100)
        DIRECT_IMPERSONATION = (&H200)
    End Enum
    ''' <summary>
    ''' Holds the form's current top edge while it slides in; it starts at the working-area height,
    ''' which matches the off-screen start position set on load.
    ''' </summary>
    Dim y As Integer = Screen.PrimaryScreen.WorkingArea.Height
    Private drag As Boolean
    Private mousex As Integer
    Private mousey As Integer
    ''' <summary>
    ''' Stores the cursor's offset from the form's top-left corner, so dragging keeps the grabbed
    ''' point under the cursor.
    ''' </summary>
    Private Sub FormMenu_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles FormMenu.MouseDown
        drag = True
        mousex = Windows.Forms.Cursor.Position.X - Me.Left
        mousey = Windows.Forms.Cursor.Position.Y - Me.Top
    End Sub
    Private Sub FormMenu_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles FormMenu.MouseMove
        If drag = True Then
            ' With an offset of (30, 10) and the cursor at (500, 300), the form moves to left 470,
            ' top 290.
            Me.Top = Windows.Forms.Cursor.Position.Y - mousey
            Me.Left = Windows.Forms.Cursor.Position.X - mousex
        End If
    End Sub
    Private Sub FormMenu_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles FormMenu.MouseUp
        drag = False
    End Sub
    ''' <summary>
    ''' Suspends each thread it can open. Windows counts suspensions, so every SuspendThread needs a
    ''' matching ResumeThread before that thread runs again.
    ''' </summary>
    Private Sub SuspendProcess(process As System.Diagnostics.Process)
        For Each pT As System.Diagnostics.ProcessThread In process.Threads
            Dim pOpenThread As IntPtr = OpenThread(ThreadAccess.SUSPEND_RESUME, False, CType(pT.Id, UInteger))
            If pOpenThread = IntPtr.Zero Then
                Continue For
            End If
            SuspendThread(pOpenThread)
            CloseHandle(pOpenThread)
        Next
    End Sub
    ''' <summary>
    ''' Lowers each openable thread's suspend count by one. A thread suspended twice stays suspended
    ''' after a single pass.
    ''' </summary>
    Private Sub ResumeProcess(process As System.Diagnostics.Process)
        For Each pT As System.Diagnostics.ProcessThread In process.Threads
            Dim pOpenThread As IntPtr = OpenThread(ThreadAccess.SUSPEND_RESUME, False, CType(pT.Id, UInteger))
            If pOpenThread = IntPtr.Zero Then
                Continue For
            End If
            ResumeThread(pOpenThread)
            CloseHandle(pOpenThread)
        Next
    End Sub
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' The window rises 2 pixels per tick. It stops once y reaches or passes the docked
        ' position. For example, with a working area 1040 high and a form 258 high, it stops at y
        ' = 782 after 129 ticks.
        y = y - 2
        Me.Location = New Point(Screen.PrimaryScreen.WorkingArea.Width - Me.Width, y)

        If y <= Screen.PrimaryScreen.WorkingArea.Height - Me.Height Then
            ' The alert sound plays once, when the form has docked, and only if the setting is on
            ' and the file still exists.
            If My.Settings.bgsound = True Then
                If File.Exists(Label1.Text) Then
                    My.Computer.Audio.Play(My.Resources.telvevik_alert, AudioPlayMode.Background)
                End If
            End If
            ' Stopping here keeps y from dropping further and pushing the form above its docked
            ' spot.
            Timer1.Stop()
        End If
    End Sub
    Private Function getfilenameonly(ByVal fullpath As String) As String
        Dim filename As String = System.IO.Path.GetFileName(fullpath)
        Return filename
    End Function
    Private Sub killps()
        ' Because of On Error Resume Next, a process that has exited or denies access to its name
        ' or handle does not stop the loop. ProcessName has no extension, so "wscript" matches
        ' wscript.exe.
        For Each prc As Process In Process.GetProcesses()
            On Error Resume Next
            If prc.ProcessName.ToLower = "wscript" Then
                ZwTerminateProcess(prc.Handle, 0)
            End If
        Next
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Try
            killps()
        Catch ex As Exception

        End Try
        ' The pause gives the ended processes time to release the file before it is copied and
        ' deleted.
        Thread.Sleep(500)
        Try
            If File.Exists(Label1.Text) Then
                ' The name is the original file name with day-month-year-h-mm-ss and ".infected"
                ' appended, with no separator before the day; for "a.vbs", the date and time
                ' follow right after ".vbs". The hour is on a 12-hour clock.
                Dim toquarantine As String = Application.StartupPath + "\quarantine\" + getfilenameonly(Label1.Text) & System.DateTime.Now.Day() & "-" & System.DateTime.Now.Month() & "-" & System.DateTime.Now.Year() & "-" & TimeOfDay.ToString("h-mm-ss") + ".infected"
                File.Copy(Label1.Text, toquarantine)
                ' Each record is original path, quarantined path and a fixed label, separated by
                ' "|", one per line.
                Dim FileNameX = Label1.Text & "|" & toquarantine & "|Suspicious:NewThreat"
                Dim sw As New StreamWriter(Application.StartupPath + "\quarantine\quarantinedata.txt", True)
                sw.WriteLine(FileNameX)
                sw.Close()
                ' The original is deleted only after the copy and its record are written.
                File.Delete(Label1.Text)
                Form1.startupalertb = False
                Me.Close()
            Else
                Form1.startupalertb = False
                Me.Close()
            End If
        Catch ex As Exception
            ' Any failure in copying, logging or deleting falls back to deleting the file without
            ' keeping a quarantine copy.
            deletef()
        End Try
        Try
            ' If the quarantine form has a window, clicking its Button13 makes it update for the
            ' new entry.
            If quarantine.IsHandleCreated Then
                quarantine.Button13.PerformClick()
            End If
        Catch ex As Exception

        End Try


    End Sub
    ''' <summary>
    ''' Tries a normal delete first. If that throws and the file is still there, it queues deletion
    ''' for the next reboot and shows rebootneed.
    ''' </summary>
    Private Sub deletef()
        Try
            If File.Exists(Label1.Text) Then
                File.Delete(Label1.Text)
            End If
        Catch ex As Exception
            If File.Exists(Label1.Text) Then
                MoveFileEx(Label1.Text, Nothing, MOVEFILE_DELAY_UNTIL_REBOOT)
                rebootneed.Show()
            End If
        End Try
        Form1.startupalertb = False
        Me.Close()
    End Sub
    ''' <summary>
    ''' Resumes only processes whose main module path equals Label1 exactly; processes started from
    ''' other paths stay as they are.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            Dim prl() As Process = System.Diagnostics.Process.GetProcesses()
            Dim k As Integer
            k = 0
            While k < prl.Length
                ' A process that cannot be inspected, for example by MainModule, is skipped.
                Try
                    If prl(k).MainModule.FileName = Label1.Text Then
                        ResumeProcess(prl(k))
                    End If
                Catch ex As Exception
                End Try
                k += 1
            End While
        Catch ex As Exception

        End Try
        Form1.startupalertb = False
        Me.Close()
    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' The path is added to the in-memory list and appended, one path per line, to
        ' localwhitelist.db before the matching processes are resumed.
        Form1.localwhitelist.Add(Label1.Text)
        Dim oWrite As System.IO.StreamWriter
        oWrite = New System.IO.StreamWriter(Application.StartupPath + "\localwhitelist.db", True)
        oWrite.WriteLine(Label1.Text)
        oWrite.Close()
        Try
            Dim prl() As Process = System.Diagnostics.Process.GetProcesses()
            Dim k As Integer
            k = 0
            While k < prl.Length
                Try
                    If prl(k).MainModule.FileName = Label1.Text Then
                        ResumeProcess(prl(k))
                    End If
                Catch ex As Exception
                End Try
                k += 1
            End While

        Catch ex As Exception

        End Try
        Form1.startupalertb = False
        Me.Close()
    End Sub
    ''' <summary>
    ''' Two flags follow the current section of the language file. s1 is set inside "[&lt;form
    ''' name&gt;_placement]", whose lines read Name=x,y. s2 is set after any other header containing
    ''' the form name, whose lines read Name=text. Any other header clears both flags.
    ''' </summary>
    Public Sub load_lng()
        Dim txtreader As New System.IO.StreamReader(Application.StartupPath & "\language\" & My.Settings.lang & ".lng")
        Dim alltext As String = txtreader.ReadToEnd
        txtreader.Close()
        Try
            ' Splitting on CR leaves each LF at the start of the next line, and Trim removes it. A
            ' literal \n in a text becomes a real line break.
            Dim color_strings = alltext.Split(Chr(13))
            Dim s1, s2 As String
            For Each color_string In color_strings
                color_string = color_string.Trim().Replace("\n", vbCrLf)
                If color_string.Length = 0 Then
                    Continue For ' Skip blank lines.
                End If
                If Not s2 = 1 Then
                    If color_string.Contains("[") Then
                        If color_string.ToLower.Contains(Me.Name.ToLower) Then
                            s2 = 1
                        Else
                            s2 = 0
                        End If
                    Else
                        s2 = 0
                    End If
                End If
                If Not s1 = 1 Then
                    If color_string.Contains("[") Then
                        If color_string.ToLower = "[" & Me.Name.ToLower & "_placement]" Then
                            s1 = 1
                            s2 = 0
                        Else
                            s1 = 0
                        End If
                    Else
                        s1 = 0
                    End If
                End If
                If color_string.Contains("[") Then
                    If color_string.ToLower.Contains(Me.Name.ToLower) Then
                        s2 = 1
                    Else
                        s2 = 0
                    End If
                End If
                ' A placement header also contains the form name, so s2 is cleared here; otherwise
                ' its coordinate lines would also be used as control text.
                If color_string.Contains("[") Then
                    If color_string.ToLower = "[" & Me.Name.ToLower & "_placement]" Then
                        s1 = 1
                        s2 = 0
                    Else
                        s1 = 0
                    End If
                End If
                If s1 = 1 Then
                    If Not color_string.ToLower = "[" & Me.Name.ToLower & "_placement]" Then
                        ' For example, "Button1=12,40" moves Button1 to (12, 40).
                        Dim parts As String() = color_string.Split("=")
                        Dim control = Controls.Find(parts(0), True)
                        Dim location As String() = parts(1).Split(",")
                        ' Make sure there is a matching control.
                        If control.Count = 1 Then
                            ' The coordinate strings are converted to integers implicitly. A
                            ' malformed line throws to the outer Catch, and the remaining lines
                            ' are not applied.
                            control(0).Location = New Point(location(0), location(1))
                        End If
                    End If
                End If
                If s2 = 1 Then
                    Dim parts As String() = color_string.Split("=")
                    Dim control = Controls.Find(parts(0), True)
                    ' Make sure there is a matching control.
                    If control.Count = 1 Then
                        control(0).Text = parts(1)
                    End If
                    ' The text for Label5 also becomes the window title.
                    If parts(0) = "Label5" Then
                        Me.Text = parts(1)
                    End If
                End If
            Next color_string
        Catch
            ' Do nothing.
        End Try
    End Sub
    Public Sub suspalert_Load() Handles MyBase.Load
        ' Starts just below the working area so Timer1 can slide the form up into view.
        Me.Location = New Point(Screen.PrimaryScreen.WorkingArea.Width - Me.Width, Screen.PrimaryScreen.WorkingArea.Height)
        Timer1.Start()
        TextBox1.Text = Label1.Text
        ' With no path to report, the form closes straight away without loading language text.
        If Label1.Text = "" Then
            Me.Close()
        Else
            ' The tooltip shows the whole path, which may be too long for the text box.
            Dim ToolTip1 As New ToolTip
            ToolTip1.SetToolTip(Me.TextBox1, Me.TextBox1.Text)
            Try
                load_lng()
            Catch ex As Exception

            End Try
        End If
    End Sub
End Class
