Imports Melvera

''' <summary>
''' The windows Form1 opens: History (quarantine), password setup (pass) with login, the exit
''' confirmation (areyousure). Dialogs they open modally are answered by a Dialogs timer.
''' </summary>
Public Class WindowsTests

    ''' <summary>
    ''' Answers modal windows while a call blocks. Each tick closes and counts the open message
    ''' boxes; when there are none, it hands every other open form to the test's handler, posted
    ''' (BeginInvoke) so that a message box the handler opens does not block the tick.
    ''' </summary>
    Private Class Dialogs
        Implements IDisposable
        ''' <summary>
        ''' The interval is 150 ms, so a modal window waits about one tick before it is answered.
        ''' Tick comes from a Windows Forms timer, which runs on the UI thread and keeps firing
        ''' while a modal loop pumps messages.
        ''' </summary>
        Private ReadOnly timer As New Timer With {.Interval = 150}
        ''' <summary>
        ''' Counts every message box closed since construction. Tests read it inside the Using
        ''' block, before Dispose.
        ''' </summary>
        Public MessageBoxes As Integer
        Public Sub New(handler As Action(Of Form))
            AddHandler timer.Tick,
                Sub()
                    ' Only visible forms count, so a form that exists but is not shown is never
                    ' closed or handed to the handler.
                    Dim open = Application.OpenForms.Cast(Of Form).Where(Function(w) w.Visible).ToArray()
                    ' Message boxes are recognised by their type name containing "MessageBox", not
                    ' by a type check.
                    Dim boxes = open.Where(Function(w) w.GetType().Name.Contains("MessageBox")).ToArray()
                    For Each b In boxes
                        MessageBoxes += 1
                        b.Close()
                    Next
                    ' Returning after closing a box means the handler only runs on a tick with no
                    ' box open. With a Nothing handler the timer only closes message boxes.
                    If boxes.Length > 0 OrElse handler Is Nothing Then Exit Sub
                    For Each w In open
                        ' Every visible form, the main form included, is handed over, so each
                        ' handler filters by type. A form that is still open on a later tick is
                        ' handed over again.
                        w.BeginInvoke(handler, w)
                    Next
                End Sub
            ' The timer starts here, so the Dialogs must be created before the call that blocks,
            ' as each Using block does.
            timer.Start()
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            ' After disposal nothing answers windows anymore, so a modal opened later would block
            ' the test.
            timer.Dispose()
        End Sub
    End Class

    Private Shared ReadOnly Property History As Melvera.quarantine
        Get
            ' Returns the My.Forms default instance. After Close disposes it, the next access
            ' creates a fresh one, so each test sees a new History.
            Return Melvera.My.MyProject.Forms.quarantine
        End Get
    End Property

    ''' <summary>
    ''' This is the same settings object the application reads, so values set here are seen by its
    ''' forms.
    ''' </summary>
    Private Shared ReadOnly Settings As Melvera.My.MySettings = Melvera.My.MySettings.Default

    Private Shared Function QuarantineLines() As String()
        Dim data = Path.Combine(AppDir, "quarantine", "quarantinedata.txt")
        ' A missing data file yields an empty array, so the DoesNotContain checks pass when
        ' nothing was ever quarantined.
        Return If(File.Exists(data), File.ReadAllLines(data), New String() {})
    End Function

    ' Quarantines a new file the way the scanner does (dela) and opens History on it.
    Private Shared Function QuarantineAndOpenHistory(content As String) As String
        Dim f = MainForm()
        Directory.CreateDirectory(Path.Combine(AppDir, "quarantine"))
        ' A GUID in "N" format (32 hex digits, no dashes) gives each call its own path, so tests
        ' do not collide on one file.
        Dim victim = Path.Combine(Path.GetTempPath(), "wintest_" & Guid.NewGuid().ToString("N") & ".exe")
        File.WriteAllText(victim, content)
        ' The threat name set here is what the tests later find in the item's third column.
        SetF(f, "malware", "Test.Threat")
        CallM(f, "dela", victim)
        ' After quarantine the original path must be gone.
        Assert.False(File.Exists(victim))
        History.Show()
        History.Button13.PerformClick()
        Return victim
    End Function

    Private Shared Function HistoryItem(victim As String) As ListViewItem
        ' Matches on the first column, the original path. It returns Nothing when absent, which
        ' the tests assert after a restore or delete.
        Return History.ListView1.Items.Cast(Of ListViewItem).FirstOrDefault(Function(i) i.Text = victim)
    End Function

    <Fact>
    Public Sub History_RestorePutsTheOriginalFileBack()
        Dim victim = QuarantineAndOpenHistory("original bytes")
        Dim item = HistoryItem(victim)
        Assert.NotNull(item)
        ' The second column holds the path of the quarantined copy. Its existence is checked
        ' before and after the restore.
        Dim copy = item.SubItems(1).Text
        Assert.Equal("Test.Threat", item.SubItems(2).Text)
        Assert.True(File.Exists(copy))

        item.Selected = True
        ' A Nothing handler only closes boxes. Restore is expected to show exactly one.
        Using d As New Dialogs(Nothing)
            History.Button2.PerformClick()
            Assert.Equal(1, d.MessageBoxes)
        End Using

        Assert.Equal("original bytes", File.ReadAllText(victim))
        Assert.False(File.Exists(copy))
        ' Data lines start with the original path followed by "|", so removal is checked by that
        ' prefix.
        Assert.DoesNotContain(QuarantineLines(), Function(l) l.StartsWith(victim & "|"))
        Assert.Null(HistoryItem(victim))
        ' The restored file is the test's own temp file, so it is removed here.
        File.Delete(victim)
        History.Close()
    End Sub

    <Fact>
    Public Sub History_DeleteRemovesTheCopyAndTheLine()
        Dim victim = QuarantineAndOpenHistory("to be deleted")
        Dim item = HistoryItem(victim)
        Dim copy = item.SubItems(1).Text
        item.Selected = True
        Using d As New Dialogs(Nothing)
            ' Delete's message boxes are closed but not counted in an assertion.
            History.Button3.PerformClick()
        End Using

        Assert.False(File.Exists(copy))
        Assert.False(File.Exists(victim))
        Assert.DoesNotContain(QuarantineLines(), Function(l) l.StartsWith(victim & "|"))
        Assert.Null(HistoryItem(victim))
        History.Close()
    End Sub

    <Fact>
    Public Sub History_RestoreOfAMissingCopyShowsTheErrorAndKeepsTheLine()
        Dim victim = QuarantineAndOpenHistory("gone")
        Dim item = HistoryItem(victim)
        ' Removing the copy makes the following restore fail.
        File.Delete(item.SubItems(1).Text)
        item.Selected = True
        Using d As New Dialogs(Nothing)
            History.Button2.PerformClick()
            Assert.Equal(1, d.MessageBoxes)
        End Using
        Assert.False(File.Exists(victim))
        ' The failed restore must leave the data line in place.
        Assert.Contains(QuarantineLines(), Function(l) l.StartsWith(victim & "|"))
        ' Cleans up through Delete, which takes a line whose copy is gone.
        HistoryItem(victim).Selected = True
        Using d As New Dialogs(Nothing)
            History.Button3.PerformClick()
        End Using
        Assert.DoesNotContain(QuarantineLines(), Function(l) l.StartsWith(victim & "|"))
        History.Close()
    End Sub

    Private Shared Sub ResetPassword()
        ' Puts every protect flag back to True and clears the password, so each password test
        ' starts from the same state.
        Settings.passwordset = False
        Settings.password = ""
        Settings.protectupdate = True
        Settings.protectscan = True
        Settings.protecttoolbox = True
        Settings.protectshields = True
        Settings.protecthistory = True
        Settings.protectsettings = True
        ' No Dialogs is running here, so clearing CheckBox24 between setting loadset True and
        ' False must not open a modal window, or this would hang.
        SetF(MainForm(), "loadset", True)
        MainForm().CheckBox24.Checked = False
        SetF(MainForm(), "loadset", False)
    End Sub

    ' Answers the pass dialog: the password twice, History protected, Settings not, then Save.
    Private Shared Sub FillPass(f As Form, password As String)
        Dim p = TryCast(f, Melvera.pass)
        If p Is Nothing Then Exit Sub
        ' Both boxes get the same text, so the mismatch refusal is not triggered.
        p.TextBox1.Text = password
        p.TextBox2.Text = password
        ' Per the assertions that follow, CheckBox5 ends up as protecthistory and CheckBox6 as
        ' protectsettings.
        p.CheckBox5.Checked = True
        p.CheckBox6.Checked = False
        p.Button2.PerformClick()
    End Sub

    <Fact>
    Public Sub Password_SetThroughCheckBox24_ThenHistoryAsksForIt()
        Dim f = MainForm()
        ResetPassword()
        Try
            ' The non-ASCII character checks that the saved password round-trips and is matched by
            ' login exactly.
            Using New Dialogs(Sub(w) FillPass(w, "s3cret ü"))
                ' Checking the box opens pass modally. This line blocks until FillPass saves.
                f.CheckBox24.Checked = True
            End Using
            Assert.True(Settings.passwordset)
            Assert.True(Settings.protecthistory)
            Assert.False(Settings.protectsettings)
            Assert.True(f.CheckBox24.Checked)

            ' A wrong password is refused (login's message), then login is cancelled: History stays shut.
            Dim tries As New Queue(Of String)({"wrong"})
            Dim answer As Action(Of Form) =
                Sub(w)
                    Dim l = TryCast(w, Melvera.login)
                    If l Is Nothing Then Exit Sub
                    ' Each queued answer is typed and submitted. Once the queue is empty, login is
                    ' cancelled.
                    If tries.Count > 0 Then
                        l.TextBox1.Text = tries.Dequeue()
                        l.Button2.PerformClick()
                    Else
                        l.Button1.PerformClick()
                    End If
                End Sub
            Using d As New Dialogs(answer)
                CallM(f, "Label14_Click", f, EventArgs.Empty)
                ' Two boxes are expected: one for the wrong password and one when cancel is
                ' refused access.
                Assert.Equal(2, d.MessageBoxes) ' wrong password, then access denied
            End Using
            Assert.False(History.Visible)

            ' The right one opens History.
            tries.Enqueue("s3cret ü")
            Using d As New Dialogs(answer)
                CallM(f, "Label14_Click", f, EventArgs.Empty)
                ' A correct login shows no message box.
                Assert.Equal(0, d.MessageBoxes)
            End Using
            Assert.True(History.Visible)
            History.Close()
        Finally
            ResetPassword()
        End Try
    End Sub

    <Fact>
    Public Sub Password_CancelledLeavesCheckBox24Unchecked()
        Dim f = MainForm()
        ResetPassword()
        Try
            ' Only pass is answered, by its cancel button. The checkbox must then revert.
            Using New Dialogs(Sub(w) If TypeOf w Is Melvera.pass Then CType(w, Melvera.pass).Button3.PerformClick())
                f.CheckBox24.Checked = True
            End Using
            Assert.False(f.CheckBox24.Checked)
            Assert.False(Settings.passwordset)
            Assert.Equal("", Settings.password)
        Finally
            ResetPassword()
        End Try
    End Sub

    <Fact>
    Public Sub Password_MismatchIsRefusedAndNothingSaved()
        Dim f = MainForm()
        ResetPassword()
        Try
            ' Counts handings of pass, not separate windows. After the mismatch box is closed, the
            ' same still-open pass form is handed over again and gets cancelled.
            Dim shown = 0
            Dim answer As Action(Of Form) =
                Sub(w)
                    Dim p = TryCast(w, Melvera.pass)
                    If p Is Nothing Then Exit Sub
                    shown += 1
                    If shown = 1 Then
                        p.TextBox1.Text = "one"
                        p.TextBox2.Text = "two"
                        p.Button2.PerformClick()
                    Else
                        p.Button3.PerformClick()
                    End If
                End Sub
            Using d As New Dialogs(answer)
                f.CheckBox24.Checked = True
                ' Exactly one box is expected, the mismatch message.
                Assert.Equal(1, d.MessageBoxes)
            End Using
            Assert.False(Settings.passwordset)
            Assert.False(f.CheckBox24.Checked)
        Finally
            ResetPassword()
        End Try
    End Sub

    <Fact>
    Public Sub TrayClose_NoKeepsTheProgram_AndAsksAgainNextTime()
        Dim f = MainForm()
        ' Each time areyousure is handed over, it is answered with No (Button3). Asserting 2 shows
        ' it is asked again on the second close.
        Dim asked = 0
        Using New Dialogs(Sub(w)
                              If TypeOf w Is Melvera.areyousure Then
                                  asked += 1
                                  CType(w, Melvera.areyousure).Button3.PerformClick()
                              End If
                          End Sub)
            CallM(f, "CloseToolStripMenuItem_Click", f, EventArgs.Empty)
            CallM(f, "CloseToolStripMenuItem_Click", f, EventArgs.Empty)
        End Using
        Assert.Equal(2, asked)
        Assert.False(f.IsDisposed)
        ' The main form must still be open, not just undisposed.
        Assert.Contains(f, Application.OpenForms.Cast(Of Form))
    End Sub

    ''' <summary>
    ''' The behaviour alerts rise from below the screen 2 pixels a tick and stop on it, also when
    ''' they rise an odd number of pixels (as a form scaled to another height does).
    ''' </summary>
    <Fact>
    Public Sub Alerts_RisingAnOddHeightStopOnTheScreen()
        MainForm()
        Dim exe = Path.Combine(Path.GetTempPath(), "wintest_" & Guid.NewGuid().ToString("N") & ".exe")
        ' The alerts show this path in Label1, so a real temp file backs it and is deleted in
        ' Finally.
        File.WriteAllText(exe, "MZ alert")
        Dim h As New Melvera.hidalert, s As New Melvera.scriptalert
        h.Label1.Text = exe
        s.Label1.Text = exe
        Dim area = Screen.PrimaryScreen.WorkingArea
        Try
            For Each a As Form In {h, s}
                ' Makes the rise distance odd. For example, with a 1040-pixel area and a 200-pixel
                ' form the distance is 840, even, so the height becomes 201 and the distance 839,
                ' which 2-pixel steps never hit exactly.
                If (area.Height - a.Height) Mod 2 = 0 Then a.Height += 1
                a.Show()
            Next
            ' Waits up to 10000 ms for both rise timers to stop.
            Assert.True(WaitUntil(Function() Not h.Timer1.Enabled AndAlso Not s.Timer1.Enabled, 10000))
            ' Both forms must end fully inside the working area.
            Assert.True(h.Top >= 0 AndAlso h.Bottom <= area.Bottom AndAlso s.Top >= 0 AndAlso s.Bottom <= area.Bottom)
        Finally
            h.Close()
            s.Close()
            File.Delete(exe)
        End Try
    End Sub

    ''' <summary>
    ''' Yes ends the process, so TrayClose_Yes runs in a second test run of its own (the Exit
    ''' trait, left out of the main run): that process ends, with the settings saved.
    ''' </summary>
    <Fact>
    Public Sub TrayClose_YesSavesTheSettingsAndEndsTheProcess()
        ' A fresh marker ensures a value left by an earlier run cannot pass the check.
        Dim marker = Guid.NewGuid().ToString("N")
        ' Runs only the tests with trait Run=Exit in a separate xunit console under mono, from the
        ' application directory, with output redirected.
        Dim info As New ProcessStartInfo("mono", "xunit.console.exe Melvera.Tests.dll -noshadow -noappdomain -trait Run=Exit") With {.WorkingDirectory = AppDir, .UseShellExecute = False, .RedirectStandardOutput = True}
        info.EnvironmentVariables("EXIT_MARKER") = marker
        Using p = Process.Start(info)
            ' Reading stdout asynchronously drains the pipe, so the child does not stall on a full
            ' buffer.
            p.BeginOutputReadLine()
            Assert.True(p.WaitForExit(120000), "the process did not end")
        End Using
        ' The in-memory settings still hold the old value. Reload reads what the child saved.
        Settings.Reload()
        Assert.Equal(marker, Settings.lastautoscan)
    End Sub

    <Fact, Trait("Run", "Exit")>
    Public Sub TrayClose_Yes()
        Dim f = MainForm()
        ' The marker is set only in memory. The parent finds it only if closing with Yes saved the
        ' settings.
        Settings.lastautoscan = Environment.GetEnvironmentVariable("EXIT_MARKER")
        Using New Dialogs(Sub(w)
                              If TypeOf w Is Melvera.areyousure Then CType(w, Melvera.areyousure).Button2.PerformClick()
                          End Sub)
            CallM(f, "CloseToolStripMenuItem_Click", f, EventArgs.Empty)
            ' The condition is never true, so this just waits up to 60000 ms for Yes to end the
            ' process.
            WaitUntil(Function() False, 60000)
        End Using
    End Sub

End Class
