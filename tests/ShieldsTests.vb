''' <summary>
''' Shields, USB guard, right-click scan, start with Windows, Task Manager, toolbox and tray.
''' </summary>
Public Class ShieldsTests

    ''' <summary>
    ''' These tests start processes, which the behaviour guard looks up in the cloud scan: that
    ''' address is pointed at this machine.
    ''' </summary>
    Public Sub New()
        MainForm()
        Settings.cloudscan = "http://127.0.0.1:9/cloudscan.php"
    End Sub

    Private Shared Function Settings() As Melvera.My.MySettings
        Return Melvera.My.MySettings.Default
    End Function

    Private Shared Function NewFolder() As String
        Dim dir = Path.Combine(Path.GetTempPath(), "shields" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        File.WriteAllText(Path.Combine(dir, "a.txt"), "plain")
        Return dir
    End Function

    ''' <summary>Opens "Manage shields" as the user does (Label3), so its buttons can be clicked.</summary>
    Private Shared Function OpenShields() As Melvera.Form1
        Dim f = MainForm()
        If Not f.shieldstab.Visible Then CallM(f, "Label3_Click", f.Label3, EventArgs.Empty)
        Return f
    End Function

    Private Shared Sub WaitScanEnd(f As Melvera.Form1)
        Assert.True(WaitUntil(Function() Not f.isscanning, 60000), "the scan did not end")
    End Sub

    <Fact>
    Public Sub ShieldButtonsTurnTheGuardsOffAndOnAndTheHomeStatusFollows()
        Dim f = OpenShields()
        Dim enable = CStr(GetF(f, "Enable")), disabled = CStr(GetF(f, "Disabled"))
        Assert.Equal(enable, f.Button19.Text)
        Try
            f.Button19.PerformClick()
            Assert.Equal(disabled, f.Button19.Text)
            Assert.False(Settings.fileguard)
            Assert.False(f.FileSystemWatcher1.EnableRaisingEvents)
            Assert.Equal(GetF(f, "partial1"), f.Label10.Text)

            f.Button18.PerformClick()
            f.Button12.PerformClick()
            Assert.False(Settings.behguard)
            Assert.False(Settings.usbguard)
            Assert.False(f.Timer2.Enabled)
            Assert.Equal(GetF(f, "unsecure"), f.Label10.Text)
            Assert.Equal(GetF(f, "shield2"), f.Label31.Text)
        Finally
            For Each b In {f.Button19, f.Button18, f.Button12}
                If b.Text = disabled Then b.PerformClick()
            Next
        End Try
        Assert.True(Settings.fileguard And Settings.behguard And Settings.usbguard)
        Assert.True(f.Timer2.Enabled)
        Assert.Equal(GetF(f, "secure"), f.Label10.Text)
    End Sub

    Private Shared Function UsbAlerts() As List(Of Melvera.usbalert)
        Return Application.OpenForms.OfType(Of Melvera.usbalert)().ToList()
    End Function

    <Fact>
    Public Sub NewDriveRaisesTheUsbAlertAndAGoneDriveLeavesUsbdb()
        Dim f = MainForm()
        Dim usbdb = CType(GetF(f, "usbdb"), List(Of String))
        ' "/" stands for a drive plugged in since the start; "/gone/" for one pulled out.
        usbdb.Remove("/")
        usbdb.Add("/gone/")
        CallM(f, "Timer2_Tick", f.Timer2, EventArgs.Empty)
        Try
            Assert.Contains("/", usbdb)
            Assert.DoesNotContain("/gone/", usbdb)
            Assert.Contains(UsbAlerts(), Function(a) a.Label1.Text = "/")
        Finally
            For Each a In UsbAlerts()
                a.Close()
            Next
        End Try
    End Sub

    <Fact>
    Public Sub InGameModeANewDriveIsRecordedWithoutAnAlert()
        Dim f = MainForm()
        Dim usbdb = CType(GetF(f, "usbdb"), List(Of String))
        usbdb.Remove("/")
        Settings.gamemode = True
        Try
            CallM(f, "Timer2_Tick", f.Timer2, EventArgs.Empty)
            Assert.Contains("/", usbdb)
            Assert.Empty(UsbAlerts())
        Finally
            Settings.gamemode = False
        End Try
    End Sub

    <Fact>
    Public Sub UsbAlertScanNowScansTheDriveAndDeletesItsAutorun()
        Dim f = MainForm()
        WaitScanEnd(f)
        Dim drive = NewFolder()
        File.WriteAllText(Path.Combine(drive, "AUTORUN.INF"), "[autorun]")
        Dim alert As New Melvera.usbalert
        alert.Label1.Text = drive
        alert.Show()
        Pump()
        Assert.False(File.Exists(Path.Combine(drive, "AUTORUN.INF")))
        alert.Button2.PerformClick()
        Assert.Equal(drive, f.FolderBrowserDialog1.SelectedPath)
        WaitScanEnd(f)
        Assert.Equal("1", CStr(GetF(f, "scanned")))
        Assert.False(alert.Visible)
    End Sub

    <Fact>
    Public Sub ShellfileHandsThePathToTheRunningProgramWhichScansIt()
        Dim f = MainForm()
        WaitScanEnd(f)
        Dim target = Path.Combine(NewFolder(), "a  b.txt")
        File.WriteAllText(target, "plain")
        ' The option turned on registers the menu command, which Explorer runs with the chosen path
        ' for %1: the program it names first, the rest its arguments.
        f.CheckBox2.Checked = False
        f.CheckBox2.Checked = True
        Dim cmd = CStr(Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("*\Shell\telvevik_context\Command").GetValue("")).Replace("%1", target)
        Dim exe = Text.RegularExpressions.Regex.Match(cmd, "^(""[^""]*""|\S+)").Value
        Using p = Process.Start(exe.Trim(""""c), cmd.Substring(exe.Length))
            Assert.True(p.WaitForExit(30000))
        End Using
        ' Timer4, started with the option, takes it on the UI thread.
        Assert.True(WaitUntil(Function() f.FolderBrowserDialog1.SelectedPath = target, 30000))
        WaitScanEnd(f)
        Assert.Equal("1", CStr(GetF(f, "scanned")))
        ' The path was taken: the next tick scans nothing again.
        Assert.False(File.Exists(CStr(CallM(f, "get_rscanfile"))))
    End Sub

    <Fact>
    Public Sub StartWithWindowsRegistersTheLogonTaskForXvirusstart()
        Dim f = MainForm()
        Dim xml = CStr(GetF(f, "cdrive")) & "telvevik\startup.xml"
        ' Where SchTasks' stand-in keeps the registered task.
        Dim task = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Tasks", "Telvevik startup")
        If File.Exists(xml) Then File.Delete(xml)
        If File.Exists(task) Then File.Delete(task)
        Try
            f.CheckBox1.Checked = True
            Assert.True(Settings.startup)
            Assert.True(File.Exists(xml))
            ' Shell does not wait for SchTasks. The task holds the XML (C:\telvevik is every copy's).
            Assert.True(WaitUntil(Function() File.Exists(task)))
            Assert.Contains(Application.StartupPath & "\xvirusstart.exe", File.ReadAllText(task))
        Finally
            f.CheckBox1.Checked = False
            If File.Exists(xml) Then File.Delete(xml)
        End Try
        Assert.False(Settings.startup)
        Assert.True(WaitUntil(Function() Not File.Exists(task)))
    End Sub

    <Fact>
    Public Sub TaskManagerListsTheProcessesAndKillsTheSelectedOne()
        ' The process whose row must go is not a child of the test process (its shell ends at
        ' once), as Mono's WaitForExit waits only for its own children.
        Dim starter = Process.Start(New ProcessStartInfo("/bin/sh", "-c 'sleep 120 & echo $!'") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim killed = starter.StandardOutput.ReadLine()
        Assert.True(starter.WaitForExit(10000))
        ' Also selected: a process that is still listed after the kill, as its parent (the shell,
        ' become "sleep") never collects it.
        Dim keeper = Process.Start(New ProcessStartInfo("/bin/sh", "-c 'sleep 120 & echo $!; exec sleep 120'") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim kept = keeper.StandardOutput.ReadLine()
        Dim tm = Melvera.My.MyProject.Forms.Tmanager
        Dim row = Function(id As String) tm.ListView1.Items.Cast(Of ListViewItem)().FirstOrDefault(Function(r) r.SubItems(4).Text = id)
        Try
            tm.Show()
            Assert.True(WaitUntil(Function() tm.Visible AndAlso tm.ListView1.Items.Count > 1))
            row(killed).Selected = True
            row(kept).Selected = True
            Using AutoClose()
                tm.Button9.PerformClick()
            End Using
            ' The killed process's row goes, the row of the one still listed stays.
            Assert.Null(row(killed))
            Assert.NotNull(row(kept))
        Finally
            Process.Start("kill", killed).WaitForExit()
            keeper.Kill()
            tm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub RestorePointTileOpensTheManager()
        Dim f = MainForm()
        CallM(f, "Panel3_Click", f.Panel3, EventArgs.Empty)
        Try
            Assert.True(Melvera.My.MyProject.Forms.rpmanager.Visible)
        Finally
            Melvera.My.MyProject.Forms.rpmanager.Close()
        End Try
    End Sub

    ''' <summary>The Logs tile opens the logs folder in Explorer: here an explorer.exe first on PATH that keeps what it was given.</summary>
    <Fact>
    Public Sub LogsTileOpensTheLogsFolderInExplorer()
        Dim f = MainForm()
        Dim dir = NewFolder(), path0 = Environment.GetEnvironmentVariable("PATH")
        File.WriteAllText(Path.Combine(dir, "explorer.exe"), "#!/bin/sh" & vbLf & "printf %s ""$*"" > ""$0.args""" & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(dir, "explorer.exe")).WaitForExit()
        Environment.SetEnvironmentVariable("PATH", dir & ":" & path0)
        Dim seen As New List(Of String)
        Try
            Using AutoClose(seen)
                CallM(f, "LogsTile_Click", f.Panel25, EventArgs.Empty)
                Assert.True(WaitUntil(Function() File.Exists(Path.Combine(dir, "explorer.exe.args"))))
            End Using
        Finally
            Environment.SetEnvironmentVariable("PATH", path0)
        End Try
        Assert.Empty(seen)
        Assert.Equal(AppDir & "\logs", File.ReadAllText(Path.Combine(dir, "explorer.exe.args")))
    End Sub

    <Fact>
    Public Sub SettingsButtonOpensTheSettingsTab()
        Dim f = MainForm()
        f.Button7.PerformClick()
        Try
            Assert.True(f.settingstab.Visible)
        Finally
            CallM(f, "Label33_Click", f.Label33, EventArgs.Empty)
        End Try
    End Sub

    <Fact>
    Public Sub TrayMenuProtectionItemOpensTheShields()
        Dim f = MainForm()
        f.ProtectionToolStripMenuItem.PerformClick()
        Try
            Assert.True(f.shieldstab.Visible)
        Finally
            CallM(f, "Label3_Click", f.Label3, EventArgs.Empty)
        End Try
    End Sub

End Class
