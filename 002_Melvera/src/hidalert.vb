' Shows a slide-in alert for the executable whose path is in Label1, and lets the user decide what
' happens to it. On load the form checks that the file exists and that its first two bytes match
' the hex text "4D-5A". It then suspends every running process started from that path, loads its
' captions from the language file and starts Timer1 to slide the form up from the bottom-right
' corner. Each button ends the alert by clearing Form1.startupalertb and closing the form. Button2
' kills the process and quarantines or deletes the file, Button1 resumes the process, and Button3
' whitelists the path and then resumes it.
Imports System.IO
Imports System.Threading
Imports System.Runtime.InteropServices

Public Class hidalert

    Declare Function MoveFileEx Lib "kernel32" Alias "MoveFileExA" (ByVal lpExistingFileName As String, ByVal lpNewFileName As String, ByVal dwFlags As Integer) As Integer
    Public Const MOVEFILE_DELAY_UNTIL_REBOOT = &H4
    ''' <summary>
    ''' Win32 thread access rights passed to OpenThread; of these, only SUSPEND_RESUME is used here.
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
    ''' Current top edge of the form while it slides. It starts at the working-area height, so the
    ''' form begins just below the visible area, and Timer1 lowers it by 2 pixels per tick.
    ''' </summary>
    Private _y As Integer
    ''' <summary>
    ''' Set by Form1 for the smart alerts ("smart", "smart2"): the language key whose text goes to
    ''' Label3.
    ''' </summary>
    Public alertkey As String
    ''' <summary>
    ''' Drag state for moving the borderless form by FormMenu. mousex and mousey hold the cursor's
    ''' offset from the form's top-left corner, taken on mouse-down, so the form keeps its grip
    ''' point while it is dragged.
    ''' </summary>
    Dim drag As Boolean
    Dim mousex As Integer
    Dim mousey As Integer
    Declare Function OpenThread Lib "kernel32.dll" (ByVal dwDesiredAccess As ThreadAccess, ByVal bInheritHandle As Boolean, ByVal dwThreadId As UInt32) As IntPtr
    Declare Function SuspendThread Lib "kernel32.dll" (ByVal hThread As IntPtr) As UInt32
    Declare Function ResumeThread Lib "kernel32.dll" (ByVal hThread As IntPtr) As UInt32
    Declare Function CloseHandle Lib "kernel32.dll" (ByVal hHandle As IntPtr) As Boolean
    <DllImport("ntdll.dll", EntryPoint:="ZwTerminateProcess")>
    Public Shared Function ZwTerminateProcess(<[In](), [Optional]()> ByVal ProcessHandle As IntPtr, <[In]()> ByVal ExitStatus As Integer) As Integer
    End Function
    Sub New()
        MyBase.New()
        Me._y = Screen.PrimaryScreen.WorkingArea.Height
        InitializeComponent()
    End Sub

    Private Sub FormMenu_MouseDown(sender As Object, e As MouseEventArgs) Handles FormMenu.MouseDown
        drag = True
        mousex = Windows.Forms.Cursor.Position.X - Me.Left
        mousey = Windows.Forms.Cursor.Position.Y - Me.Top
    End Sub

    Private Sub FormMenu_MouseMove(sender As Object, e As MouseEventArgs) Handles FormMenu.MouseMove

        If drag Then
            Me.Top = Windows.Forms.Cursor.Position.Y - mousey
            Me.Left = Windows.Forms.Cursor.Position.X - mousex
        End If
    End Sub

    Private Sub FormMenu_MouseUp(sender As Object, e As MouseEventArgs) Handles FormMenu.MouseUp
        drag = False
    End Sub

    ''' <summary>
    ''' Suspends a process one thread at a time. A thread that cannot be opened is skipped, and each
    ''' handle that is opened is closed straight after use. SuspendThread raises each thread's
    ''' suspend count, so ResumeProcess must be called once for each suspend before the threads run
    ''' again.
    ''' </summary>
    Private Sub SuspendProcess(process As Process)

        For Each thread2 As ProcessThread In process.Threads
            Dim pOpenThread As IntPtr = OpenThread(ThreadAccess.SUSPEND_RESUME, False, thread2.Id)

            If pOpenThread = IntPtr.Zero Then
                  Continue For
            End If

            Call SuspendThread(pOpenThread)

            Call CloseHandle(pOpenThread)
        Next

    End Sub

    ''' <summary>
    ''' Mirror of SuspendProcess: decrements each thread's suspend count, skipping any thread that
    ''' cannot be opened.
    ''' </summary>
    Private Sub ResumeProcess(process As Process)

        For Each thread As Diagnostics.ProcessThread In process.Threads
            Dim pOpenThread As IntPtr = OpenThread(ThreadAccess.SUSPEND_RESUME, False, thread.Id)

            If pOpenThread = IntPtr.Zero Then
                Continue For
            End If

            Call ResumeThread(pOpenThread)

            Call CloseHandle(pOpenThread)
        Next

    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        Me._y = Me._y - 2
        Me.Location = New Point(Screen.PrimaryScreen.WorkingArea.Width - Me.Width, Me._y)
        ' The form stops once it has risen to its full height, e.g. a 250-pixel-high form starting
        ' at the working-area bottom stops after 125 ticks.
        If Me._y <= Screen.PrimaryScreen.WorkingArea.Height - Me.Height Then
            ' The sound only plays when the setting is on and the flagged file still exists once
            ' the slide has finished.
            If My.MySettings.Default.bgsound = True Then
                If System.IO.File.Exists(Label1.Text) = True Then
                    My.Computer.Audio.Play(My.Resources.telvevik_alert, AudioPlayMode.Background)
                End If
            End If
            Timer1.Stop()
        End If
    End Sub

    ''' <summary>
    ''' Applies the language file chosen by the lang setting. Lines are split on line breaks and
    ''' trimmed, and a literal "\n" becomes a real line break. A header containing this form's name
    ''' starts text mode; the exact header "[hidalert_placement]" starts placement mode and turns
    ''' text mode off. In text mode "Button1=Allow" sets Button1.Text to "Allow". In placement mode
    ''' "Label3=10,20" moves Label3 to (10,20). Only the text before the second "=" is used as the
    ''' value, and any exception silently stops the remaining lines.
    ''' </summary>
    Public Sub load_lng()
        Dim oldlocation, location As String
        Dim sr As New IO.StreamReader(Application.StartupPath & "\language\" & My.MySettings.Default.lang & ".lng")
        Dim speater As String = sr.ReadToEnd
        sr.Close()
        Try
            For Each line As String In speater.Split(vbCrLf)
                line = line.Trim.Replace("\n", vbCrLf)
                If line.Length Then
                    Dim tokens() As String
                    Dim ctc As Control()
                    If location <> 1 Then
                        If line.Contains("[") Then
                            If line.ToLower.Contains(Me.Name.ToLower) Then
                                location = 1
                            Else
                                location = 0
                            End If
                        Else
                            location = 0
                        End If
                    End If
                    If oldlocation <> 1 Then
                        If line.Contains("[") Then
                            If line.ToLower = "[" & Me.Name.ToLower & "_placement]" Then
                                oldlocation = 1
                                location = 0
                            Else
                                oldlocation = 0
                            End If
                        Else
                            oldlocation = 0
                        End If
                    End If
                    If line.Contains("[") Then
                        If line.ToLower.Contains(Me.Name.ToLower) Then
                            location = 1
                        Else
                            location = 0
                        End If
                    End If
                    If line.Contains("[") Then
                        If line.ToLower = "[" & Me.Name.ToLower & "_placement]" Then
                            oldlocation = 1
                            location = 0
                        Else
                            oldlocation = 0
                        End If
                    End If
                    If oldlocation = 1 Then
                        If line.ToLower <> "[" & Me.Name.ToLower & "_placement]" Then
                            tokens = line.Split("=")
                            ctc = Me.Controls.Find(tokens(0), True)
                            Dim tokens1() As String
                            tokens1 = tokens(1).Split(",")
                            If ctc.Count = 1 Then
                                ctc(0).Location = New Point(tokens1(0), tokens1(1))
                            End If
                        End If
                    End If
                    If location = 1 Then
                        tokens = line.Split("=")
                        ctc = Me.Controls.Find(tokens(0), True)
                        If ctc.Count = 1 Then
                            ctc(0).Text = tokens(1)
                        End If
                        ' Label5 also sets the window title, and the key named by alertkey fills
                        ' Label3, so the same section can carry several alert messages.
                        If tokens(0) = "Label5" Then Me.Text = tokens(1)
                        If tokens(0) = alertkey Then Label3.Text = tokens(1)
                    End If

                End If
            Next
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Any failed check clears Form1.startupalertb and closes the form before the timer starts or
    ''' anything is suspended.
    ''' </summary>
    Public Sub hidalert_Load() Handles MyBase.Load
        Dim alertclosed As Integer = 0
        If System.IO.File.Exists(Label1.Text) = False Then
            Form1.startupalertb = False
            alertclosed = 1
            Me.Close()
        Else
            TextBox1.Text = Label1.Text
            Dim fs As FileStream = Nothing

            Try
                If Label1.Text = "" Then
                    Form1.startupalertb = False
                    alertclosed = 1
                    Me.Close()
                    Exit Sub
                End If
                If System.IO.File.Exists(Label1.Text) = False Then
                    Form1.startupalertb = False
                    alertclosed = 1
                    Me.Close()
                    Exit Sub
                End If
                ' The whole file is read so that its bytes can be turned into hex text such as
                ' "4D-5A-..."; only the first five characters, which are the first two bytes, are
                ' compared. A file under two bytes makes Substring throw, and the Catch then
                ' closes the alert.
                Dim timage As FileInfo = New IO.FileInfo(Label1.Text)
                Dim imageFileLength As Long = timage.Length
                fs = New IO.FileStream(Label1.Text, FileMode.Open, FileAccess.Read, FileShare.Read)
                Dim br As BinaryReader = New IO.BinaryReader(fs)
                Dim imageData As Byte()
                imageData = br.ReadBytes(imageFileLength)
                Dim imageDataString As String
                imageDataString = BitConverter.ToString(imageData)
                br.Close()
                If Not imageDataString.Substring(0, 5) = "4D-5A" Then
                    Form1.startupalertb = False
                    alertclosed = 1
                    Me.Close()
                    Exit Sub
                End If
            Catch ex As Exception
                If fs IsNot Nothing Then fs.Close()
                Form1.startupalertb = False
                alertclosed = 1
                Me.Close()
                Exit Sub
            End Try

            ' Places the form at the right edge, just below the working area, so that Timer1 can
            ' slide it up into view.
            Me.Location = New Point(Screen.PrimaryScreen.WorkingArea.Width - Me.Width, Screen.PrimaryScreen.WorkingArea.Height)
            If alertclosed = 0 Then
                alertclosed = 1
                Timer1.Start()
            End If
            Dim ttip As New ToolTip 'Add toop tip to Text Box 
            ttip.SetToolTip(TextBox1, TextBox1.Text)
            Try
                'Suspend the Process
                For Each proc As Process In Process.GetProcesses
                    Try
                        If proc.MainModule.FileName = Label1.Text Then
                            SuspendProcess(proc)
                        End If
                    Catch ex As Exception
                    End Try
                Next
            Catch ex As Exception
            End Try
            Try
                load_lng()
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Function getfilenameonly(fullpath As String) As String
        Return Path.GetFileName(fullpath)

    End Function

    ''' <summary>
    ''' Finds the first process whose first module path matches Label1, ignoring case, and ends it
    ''' through ZwTerminateProcess. It returns after that first match, so at most one process is
    ''' terminated. Processes whose modules cannot be read count as "n/a" and are skipped.
    ''' </summary>
    Private Sub killps()
        For Each p As Process In Process.GetProcesses()
            Dim modName As String
            Try
                modName = p.Modules(0).FileName
            Catch ex As Exception
                modName = "n/a"
            End Try
            If modName <> "n/a" Then
                If String.Compare(modName, Me.Label1.Text, StringComparison.InvariantCultureIgnoreCase) = 0 Then
                    Try
                        ZwTerminateProcess(p.Handle, 0)
                    Catch ex As Exception
                    End Try
                    Return
                End If
            End If
        Next

    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Try
            killps()
        Catch ex As Exception
        End Try
        ' Waits half a second after the kill so that the executable can be copied and deleted.
        Threading.Thread.Sleep(500)
        Try
            If System.IO.File.Exists(Label1.Text) Then
                'Lets Copy to the Quarantine
                Dim finalquarantinelocation As String = Application.StartupPath + "\quarantine\" + getfilenameonly(Label1.Text) + Date.Now.Day.ToString + "-" + Date.Now.Month.ToString + "-" + Date.Now.Year.ToString + "-" + TimeOfDay.ToString("h-mm-ss") + ".infected"
                System.IO.File.Copy(Label1.Text, finalquarantinelocation)
                ' Each quarantine record is one appended line in quarantinedata.txt: original
                ' path|quarantine path|Behav:HideProcess.
                Dim loglineb As String = Label1.Text & "|" + finalquarantinelocation + "|Behav:HideProcess"
                Dim sw2 As New StreamWriter(Application.StartupPath + "\quarantine\quarantinedata.txt", True)
                sw2.WriteLine(loglineb)
                sw2.Close()
                System.IO.File.Delete(Label1.Text)
                Form1.startupalertb = False
                Me.Close()
            Else
                Form1.startupalertb = False
                Me.Close()
            End If

        Catch ex As Exception
            ' If any quarantine step throws, the file is only deleted and no quarantine record is
            ' written.
            deletef()
        End Try
        Try
            ' Refreshes the quarantine window through its Button13, but only if that window's
            ' handle already exists.
            If quarantine.IsHandleCreated = True Then quarantine.Button13.PerformClick()

        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Deletes the flagged file. If the delete throws and the file is still there, MoveFileEx with
    ''' no new name and the delay-until-reboot flag schedules the file's removal at the next
    ''' restart, and rebootneed tells the user. The alert closes in every case.
    ''' </summary>
    Private Sub deletef()
        Try
            If System.IO.File.Exists(Label1.Text) Then
                System.IO.File.Delete(Label1.Text)
            End If

        Catch ex As Exception
            If System.IO.File.Exists(Label1.Text) Then
                MoveFileEx(Label1.Text, Nothing, MOVEFILE_DELAY_UNTIL_REBOOT)
                rebootneed.Show()

            End If
        End Try
        Form1.startupalertb = False
        Me.Close()
    End Sub


    ''' <summary>
    ''' Lets the flagged program continue: every process started from this path is resumed, which
    ''' balances the suspend done in hidalert_Load.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            For Each P As Process In Process.GetProcesses
                Try
                    If P.MainModule.FileName = Me.Label1.Text Then
                        ResumeProcess(P)
                    End If
                Catch ex As Exception
                End Try
            Next

        Catch ex As Exception
        End Try
        Form1.startupalertb = False
        Me.Close()

    End Sub

    ''' <summary>
    ''' Adds the path to the in-memory whitelist and appends it to localwhitelist.db, then resumes
    ''' the matching processes the same way Button1 does.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Form1.localwhitelist.Add(Me.Label1.Text)
        Dim sw As New StreamWriter(Application.StartupPath + "\localwhitelist.db", True)
        sw.WriteLine(Me.Label1.Text)
        sw.Close()
        Try
            For Each P As Process In Process.GetProcesses
                Try
                    If P.MainModule.FileName = Me.Label1.Text Then
                        ResumeProcess(P)
                    End If
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
        End Try
        Form1.startupalertb = False
        Me.Close()
    End Sub
End Class
