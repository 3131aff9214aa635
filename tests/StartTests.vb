Imports System.Runtime.InteropServices
Imports Melvera

''' <summary>The main window: start, language, settings and their defaults, window handling.</summary>
Public Class StartTests

    Private ReadOnly S As Melvera.My.MySettings = Melvera.My.MySettings.Default

    <Fact>
    Public Sub MainWindowOpensWithItsTrayIconAndShields()
        Dim f = MainForm()
        Assert.True(f.Visible)
        Assert.True(f.NotifyIcon1.Visible)
        Assert.Equal("Enabled", f.Button19.Text)
        Assert.Equal("You are secure!", f.Label10.Text)
        Assert.Equal("UPDATE", f.Button5.Text)
    End Sub

    <Fact>
    Public Sub ChoosingALanguageChangesTheTextsOfTheWindows()
        Dim f = MainForm()
        Dim english = File.ReadAllText(Path.Combine(AppDir, "language", "English.lng"))
        File.WriteAllText(Path.Combine(AppDir, "language", "Test.lng"),
                          english.Replace("Enable=Enabled", "Enable=An").Replace("secure=You are secure!", "secure=Sicher!").Replace("low=Low", "low=Niedrig") &
                          vbCrLf & "[login]" & vbCrLf & "Button2=Weiter" & vbCrLf)
        Try
            f.ComboBox1.Items.Add("Test")
            f.ComboBox1.SelectedItem = "Test"
            Assert.Equal("Test", S.lang)
            Assert.Equal("An", f.Button19.Text)
            Assert.Equal("Sicher!", f.Label10.Text)
            ' The combos hold the new captions and still map them to the stored values.
            f.ComboBox7.SelectedItem = "Niedrig"
            Assert.Equal("Low", S.scanhlevel)
            Dim l = Melvera.My.MyProject.Forms.login
            l.Show()
            Assert.Equal("Weiter", l.Button2.Text)
            l.Close()
        Finally
            S.scanhlevel = "High"
            f.ComboBox1.SelectedItem = "English"
            f.ComboBox1.Items.Remove("Test")
            File.Delete(Path.Combine(AppDir, "language", "Test.lng"))
        End Try
        Assert.Equal("Enabled", f.Button19.Text)
        Assert.Equal("High", f.ComboBox7.Text)
    End Sub

    <Fact>
    Public Sub SettingsAreSavedAndShownAgainAfterARestart()
        Dim f = MainForm()
        f.CheckBox7.Checked = True          ' scan only executables
        f.CheckBox13.Checked = False        ' file guard size limit
        f.ComboBox2.SelectedItem = "50MB"
        f.ComboBox4.SelectedItem = "Ask the user"
        f.ComboBox9.SelectedItem = "Monthly"
        Try
            S.Reload()
            Assert.True(S.scanexe)
            Assert.False(S.fgsizet)
            Assert.Equal("50MB", S.scansize)
            Assert.Equal("Ask the User", S.fgaction)
            Assert.Equal("Monthly", S.schetime)
            ' What the controls show comes from the saved settings.
            f.CheckBox7.Checked = False
            S.scanexe = True
            CallM(f, "loadsettings", "load")
            Assert.True(f.CheckBox7.Checked)
            Assert.False(f.CheckBox13.Checked)
            Assert.Equal("Ask the user", f.ComboBox4.Text)
            Assert.Equal("Monthly", f.ComboBox9.Text)
        Finally
            ' Back to the defaults, the server addresses kept at this machine.
            S.scanexe = False : S.fgsizet = True : S.scansize = "10MB" : S.fgaction = "Clean" : S.schetime = "Weekly"
            S.Save()
            CallM(f, "loadsettings", "load")
        End Try
    End Sub

    <Fact>
    Public Sub RestoreSettingsToDefaultRestoresThem()
        Dim f = MainForm()
        f.CheckBox8.Checked = False
        f.ComboBox3.SelectedItem = "Lowest Priority"
        f.ComboBox8.SelectedItem = "Low"
        Using AutoClose()
            CallM(f, "Button21_Click", f.Button21, EventArgs.Empty)
        End Using
        Assert.True(S.scanheur)
        Assert.True(f.CheckBox8.Checked)
        Assert.Equal("High Priority", S.scanprior)
        Assert.Equal("High Priority", f.ComboBox3.Text)
        Assert.Equal("High", S.fghlevel)
        ' The Explorer menu command quotes the program and the chosen path (%1): either may hold spaces.
        Assert.Equal("""" & AppDir & "\shellfolder.exe"" ""%1""", Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("Folder\Shell\telvevik_context\Command").GetValue(""))
        ' Back to the test defaults through the controls, so that they show them too.
        f.CheckBox4.Checked = False
        f.CheckBox1.Checked = False
    End Sub

    ''' <summary>Hidden out of the taskbar as after -boot: under Mono the window is rebuilt and raises Load again.</summary>
    <Fact>
    Public Sub WindowHidesToTrayReopensAndDrags()
        Dim f = MainForm()
        Dim languages = f.ComboBox1.Items.Count
        f.ShowInTaskbar = False
        f.Button1.PerformClick()
        Pump()
        Assert.False(f.Visible)
        Assert.False(f.IsDisposed)
        CallM(f, "NotifyIcon1_MouseDoubleClick", f.NotifyIcon1, New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))
        Pump()
        Assert.True(f.Visible)
        ' Form1_Load's work ran once: the languages are not listed again.
        Assert.Equal(languages, f.ComboBox1.Items.Count)
        ' The rebuilt window stacks the pages, and the controls of a page, as their order says.
        For Each parent As Control In {f, f.toolboxtab}
            Dim shown = parent.Controls.Cast(Of Control).Where(Function(c) c.Visible).ToArray
            Assert.Equal(shown.Select(Function(c) c.Name), XStack(parent, shown).Select(Function(c) c.Name))
        Next
        f.Location = New Point(100, 100)
        Cursor.Position = New Point(150, 110)
        CallM(f, "FormMenu_MouseDown", f, New MouseEventArgs(MouseButtons.Left, 1, 50, 10, 0))
        Cursor.Position = New Point(250, 160)
        CallM(f, "FormMenu_MouseMove", f, New MouseEventArgs(MouseButtons.Left, 0, 50, 10, 0))
        CallM(f, "FormMenu_MouseUp", f, New MouseEventArgs(MouseButtons.Left, 1, 50, 10, 0))
        Assert.Equal(New Point(200, 150), f.Location)
    End Sub

    <DllImport("libX11")>
    Private Shared Function XOpenDisplay(name As IntPtr) As IntPtr
    End Function
    <DllImport("libX11")>
    Private Shared Function XCloseDisplay(display As IntPtr) As Integer
    End Function
    <DllImport("libX11")>
    Private Shared Function XQueryTree(display As IntPtr, w As IntPtr, ByRef root As IntPtr, ByRef parent As IntPtr, ByRef children As IntPtr, ByRef count As Integer) As Integer
    End Function

    ''' <summary>
    ''' The X windows under w, bottom first, and the window w lies in. Under Mono a control's Handle
    ''' is its client window, which lies in the control's outer window.
    ''' </summary>
    Private Shared Function Tree(display As IntPtr, w As IntPtr, ByRef outer As IntPtr) As IntPtr()
        Dim root, list As IntPtr, count As Integer
        XQueryTree(display, w, root, outer, list, count)
        Dim windows(count - 1) As IntPtr
        If count > 0 Then Marshal.Copy(list, windows, 0, count)
        Return windows
    End Function

    ''' <summary>The controls as the X server stacks their windows in parent, top first: what the user sees.</summary>
    Private Shared Function XStack(parent As Control, controls() As Control) As Control()
        Dim display = XOpenDisplay(IntPtr.Zero), outer As IntPtr
        Try
            Dim byWindow = controls.ToDictionary(Function(c)
                                                     Tree(display, c.Handle, outer)
                                                     Return outer
                                                 End Function)
            Return Tree(display, parent.Handle, outer).Reverse.Where(Function(w) byWindow.ContainsKey(w)).Select(Function(w) byWindow(w)).ToArray
        Finally
            XCloseDisplay(display)
        End Try
    End Function

    ''' <summary>At start the programs of the Run keys (the values' commands) are known to the behaviour guard.</summary>
    <Fact>
    Public Sub StartRecordsTheProgramsOfTheRunKeys()
        Dim f = MainForm()
        Dim name = "starttest" & Now.Ticks, exe = "C:\Tools\" & name & ".exe", guard = GetF(f, "behaviorguard")
        Dim run = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run")
        ' The running guard leaves the value alone in game mode, until it has seen it gone again.
        S.gamemode = True
        run.SetValue(name, """" & exe & """")
        Try
            CallM(f, "prepreg")
        Finally
            ' prepreg starts a guard of its own: the one running since the start stays.
            CType(GetF(f, "behaviorguard"), Threading.Thread).Abort()
            SetF(f, "behaviorguard", guard)
            run.DeleteValue(name)
            WaitUntil(Function() CStr(GetF(f, "r2count")) = CStr(run.ValueCount), 6000)
            S.gamemode = False
            run.Close()
        End Try
        Assert.Contains(exe, CType(GetF(f, "behdb"), List(Of String)))
    End Sub

    <Fact>
    Public Sub MissingDatabaseAsksForAnUpdate()
        Dim f = MainForm()
        Dim seen As New List(Of String)
        Using AutoClose(seen)
            CallM(f, "checkdb")
        End Using
        Assert.Empty(seen)
        File.Move(Path.Combine(AppDir, "reglist.db"), Path.Combine(AppDir, "reglist.db.bak"))
        Try
            Using AutoClose(seen)
                CallM(f, "checkdb")
            End Using
        Finally
            File.Move(Path.Combine(AppDir, "reglist.db.bak"), Path.Combine(AppDir, "reglist.db"))
        End Try
        Assert.Single(seen)
    End Sub

End Class
