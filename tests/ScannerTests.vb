Imports System.Security.Cryptography
Imports Microsoft.Win32

''' <summary>
''' The scanner (Form1.Scanner.vb, Form1.Scan.vb, ScanClasses.vb): quick, full and custom scans, the
''' registry scan, the threat list and its actions, pause/resume/cancel, the scan log and the
''' scheduled scan, then the scanner's rules. Test files are harmless files made here; the
''' databases are written beside the program and restored afterwards.
''' </summary>
Public Class ScannerTests
    Implements IDisposable

    Private ReadOnly F As Melvera.Form1 = MainForm()
    Private ReadOnly S As Melvera.My.MySettings = Melvera.My.MySettings.Default
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "scantest_" & Guid.NewGuid().ToString("N").Substring(0, 8))
    Private ReadOnly saved As New Dictionary(Of String, Object)
    Private ReadOnly whitelistText As String
    Private ReadOnly cleanup As New List(Of Action)

    Public Sub New()
        For Each n In {"scanexe", "scanheur", "scanhlevel", "scansizet", "scansize", "cleanauto", "scanlog", "sche", "schetime", "lastautoscan", "passwordset"}
            saved(n) = S(n)
        Next
        S.scanexe = False : S.scanheur = True : S.scanhlevel = "High" : S.scansizet = True : S.scansize = "10MB" : S.cleanauto = False
        Dim wl = Path.Combine(AppDir, "localwhitelist.db")
        whitelistText = If(File.Exists(wl), File.ReadAllText(wl), Nothing)
        Directory.CreateDirectory(dir)
        If Not F.Visible Then F.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If F.isscanning Then F.Button10.PerformClick()
        WaitUntil(Function() CType(CallM(F, "runningscans"), List(Of Threading.Thread)).Count = 0, 60000)
        For Each a In cleanup
            Try : a() : Catch : End Try
        Next
        For Each kv In saved
            S(kv.Key) = kv.Value
        Next
        Dbs()
        Dim wl = Path.Combine(AppDir, "localwhitelist.db")
        If whitelistText Is Nothing Then File.Delete(wl) Else File.WriteAllText(wl, whitelistText)
        F.localwhitelist.RemoveAll(Function(x) x.StartsWith(dir))
        F.ListView1.Items.Clear()
        F.hometab.BringToFront()
        Directory.Delete(dir, True)
    End Sub

#Region "Helpers"
    ''' <summary>Writes the databases the scanner reads (the others empty) and lets the program load them.</summary>
    Private Sub Dbs(Optional md5s() As String = Nothing, Optional heur() As String = Nothing, Optional vendors() As String = Nothing, Optional reg() As String = Nothing)
        WriteDb("viruslist.db", If(md5s, {}))
        WriteDb("heurlist.db", If(heur, {}))
        WriteDb("malvendor.db", If(vendors, {}))
        WriteDb("reglist.db", If(reg, {}))
        CallM(F, "loaddb")
    End Sub

    ''' <summary>A test file in the test folder: an "MZ" header makes it look executable to the scanner.</summary>
    Private Function MakeFile(name As String, content As String, Optional mz As Boolean = False) As String
        Dim p = Path.Combine(dir, name.Replace("\"c, Path.DirectorySeparatorChar))
        Directory.CreateDirectory(Path.GetDirectoryName(p))
        File.WriteAllText(p, If(mz, "MZ", "") & content)
        Return p
    End Function

    Private Shared Function HashOf(file As String) As String
        Using m = MD5.Create(), stream = IO.File.OpenRead(file)
            Return BitConverter.ToString(m.ComputeHash(stream)).Replace("-", "")
        End Using
    End Function

    ''' <summary>Hex form of a text as the scanner compares patterns ("41-42").</summary>
    Private Shared Function Hex(pattern As String) As String
        Return BitConverter.ToString(System.Text.Encoding.ASCII.GetBytes(pattern))
    End Function

    ''' <summary>The threat list: path → threat name.</summary>
    Private Function Found() As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)
        For Each it As ListViewItem In F.ListView1.Items
            d(it.Text) = it.SubItems(1).Text
        Next
        Return d
    End Function

    Private Sub WaitScanEnd()
        Assert.True(WaitUntil(Function() Not F.isscanning, 60000), "the scan did not end")
        Pump(200)
    End Sub

    ''' <summary>A custom scan of a folder or file as the program starts it (usbscan).</summary>
    Private Function Custom(Optional target As String = Nothing) As Dictionary(Of String, String)
        F.usbscan(If(target, dir))
        WaitScanEnd()
        Return Found()
    End Function

    Private Sub Check(ParamArray paths() As String)
        F.ListView1.SelectedItems.Clear()
        For Each it As ListViewItem In F.ListView1.Items
            it.Checked = paths.Contains(it.Text)
            it.Selected = it.Checked
        Next
    End Sub
#End Region

#Region "Jobs"
    <Fact>
    Public Sub CustomScanFindsAKnownHashAndAHeuristicPattern()
        Dim bad = MakeFile("sub\known.bin", "harmless test file for the hash list")
        Dim heur = MakeFile("sub\deeper\pattern.exe", "...HARMLESS-TEST-PATTERN...", mz:=True)
        Dim clean = MakeFile("clean.txt", "nothing here")
        Dbs(md5s:={HashOf(bad)}, heur:={Hex("HARMLESS-TEST-PATTERN") & ",Heur.TestPattern"})
        Dim threats = Custom()
        Assert.Equal("Trojan.Generic", threats(bad))
        Assert.Equal("Heur.TestPattern", threats(heur))
        Assert.False(threats.ContainsKey(clean))
        Assert.Equal(3, CInt(F.files.Text))
        Assert.Equal("2", F.threats.Text)
        Assert.Equal("Scan complete", F.TextBox1.Text)
        Assert.Equal("RUN A SCAN", F.Button6.Text)
        Assert.False(F.Button14.Enabled)
        ' With threats found the list is shown.
        Assert.Equal(0, F.Controls.GetChildIndex(F.threatstab))
        CallM(F, "Label7_Click", F.Label7, EventArgs.Empty)
        Assert.Equal(0, F.Controls.GetChildIndex(F.hometab))
        F.Button15.PerformClick()
        Assert.Equal(0, F.Controls.GetChildIndex(F.threatstab))
    End Sub

    ''' <summary>
    ''' Each file is judged on its own content: the version string "CompanyName Microsoft
    ''' Corporation" spares no unsigned file, and a file held open for writing, scanned after one
    ''' with a pattern, is not judged by that file's bytes.
    ''' </summary>
    <Fact>
    Public Sub EachScannedFileIsJudgedByItsOwnContent()
        Dim ms = MakeFile("ms.exe", String.Concat(("CompanyName" & vbNullChar & vbNullChar & "Microsoft Corporation").Select(Function(c) c & vbNullChar)) & " HARMLESS-TEST-PATTERN", mz:=True)
        Dim locked = MakeFile("locked.exe", "locked", mz:=True)
        Dbs(heur:={Hex("HARMLESS-TEST-PATTERN") & ",Heur.TestPattern"})
        Assert.Equal("Heur.TestPattern", Custom(ms)(ms))
        Using hold As New FileStream(locked, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
            Assert.False(Custom(locked).ContainsKey(locked))
        End Using
    End Sub

    <Fact>
    Public Sub CustomScanOfOneFileQueuesJustThatFile()
        Dim bad = MakeFile("one.bin", "harmless single file")
        MakeFile("two.bin", "harmless other file")
        Dbs(md5s:={HashOf(bad)})
        Dim threats = Custom(bad)
        Assert.Equal({bad}, threats.Keys.ToArray())
        Assert.Equal("1", F.files.Text)
    End Sub

    ''' <summary>
    ''' A PE file signed by a certificate whose subject matches malvendor.db. checkfile needs the
    ''' chain to verify: under Mono that needs the test root in the user's BTLS trust folder
    ''' (AppData/.mono/new-certs/Trust), which the test puts there and removes again. The file
    ''' is made with Mono's makecert, cert2spc and signcode, and openssl names the root's file.
    ''' </summary>
    <Fact>
    Public Sub CustomScanFindsAFileSignedByAListedVendor()
        Dim tools = "/usr/lib/mono/4.5/"
        Dim run = Sub(exe As String, args As String)
                      Dim p = Process.Start(New ProcessStartInfo(exe, args) With {.WorkingDirectory = dir, .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
                      p.StandardOutput.ReadToEnd()
                      p.WaitForExit()
                      Assert.True(p.ExitCode = 0, exe & " " & args)
                  End Sub
        Dim pe = Path.Combine(dir, "signed.exe")
        File.Copy(Path.Combine(AppDir, "Telvevik Personal Guard.exe"), pe)
        run("mono", tools & "makecert.exe -r -n ""CN=Scan Test Root"" -sv root.pvk root.cer")
        run("mono", tools & "makecert.exe -n ""CN=Harmless Test Vendor, O=Harmless Test Vendor"" -iv root.pvk -ic root.cer -sv sign.pvk -eku 1.3.6.1.5.5.7.3.3 sign.cer")
        run("mono", tools & "cert2spc.exe sign.cer root.cer sign.spc")
        run("mono", tools & "signcode.exe -spc sign.spc -v sign.pvk signed.exe")
        run("openssl", "x509 -inform DER -in root.cer -out root.pem")
        Dim p2 = Process.Start(New ProcessStartInfo("openssl", "x509 -in root.pem -noout -subject_hash") With {.WorkingDirectory = dir, .UseShellExecute = False, .RedirectStandardOutput = True})
        Dim hash = p2.StandardOutput.ReadToEnd().Trim()
        Dim trust = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), ".mono/new-certs/Trust")
        Directory.CreateDirectory(trust)
        Dim rootFile = Path.Combine(trust, hash & ".0")
        File.Copy(Path.Combine(dir, "root.pem"), rootFile, True)
        cleanup.Add(Sub() File.Delete(rootFile))
        For Each made In Directory.GetFiles(dir)
            If made <> pe Then File.Delete(made)
        Next
        Dbs(vendors:={"Harmless Test Vendor|Adware.HarmlessVendor"})
        Assert.Equal("Adware.HarmlessVendor", Custom()(pe))
    End Sub

    ''' <summary>Quick scan: a running program (a copy of sleep made here) whose file hash is listed.</summary>
    <Fact>
    Public Sub QuickScanFindsARunningProgramWithAListedHash()
        Dim exe = Path.Combine(dir, "harmless_proc")
        ' A copy of sleep with a hash of its own, so that no other program matches the database.
        Process.Start("sh", "-c ""cat /bin/sleep > '" & exe & "' && echo " & Guid.NewGuid().ToString("N") & " >> '" & exe & "' && chmod +x '" & exe & "'""").WaitForExit()
        ' The file guard would act on the new program first.
        Melvera.My.MySettings.Default.fileguard = False
        cleanup.Add(Sub() Melvera.My.MySettings.Default.fileguard = True)
        Dim p = Process.Start(exe, "120")
        cleanup.Add(Sub() p.Kill())
        Dbs(md5s:={HashOf(exe)})
        F.Button6.PerformClick()
        Assert.True(F.Button23.Visible And F.Button3.Visible And F.Button4.Visible And F.Button8.Visible)
        F.Button23.PerformClick()
        Assert.True(F.isscanning)
        Assert.False(F.Button23.Visible)
        Assert.Equal(0, F.Controls.GetChildIndex(F.scannertab))
        WaitScanEnd()
        Assert.Equal("Trojan.Generic", Found()(exe))
    End Sub

    ''' <summary>The registry scan (part of quick and full scans) in Mono's registry; Remove Selected deletes both.</summary>
    <Fact>
    Public Sub RegistryScanFindsAListedKeyAndValue()
        Dim sub1 = "Software\MelveraScanTest" & Guid.NewGuid.ToString("N")
        Using k = Registry.CurrentUser.CreateSubKey(sub1)
            k.SetValue("Run", "harmless.exe")
            k.SetValue("Other", "harmless.exe")
            k.SetValue("Bin", New Byte() {1, 2})
        End Using
        cleanup.Add(Sub() Registry.CurrentUser.DeleteSubKeyTree(sub1, False))
        ' A value whose data differs or is of another type (bytes), and one under a key that does
        ' not exist, are not listed.
        Dbs(reg:={"key|hkcu|" & sub1, "x|hkcu|" & sub1 & "|Run|harmless.exe", "x|hkcu|" & sub1 & "|Other|different.exe", "x|hkcu|" & sub1 & "|Bin|harmless.exe", "x|hkcu|" & sub1 & "Missing|Run|harmless.exe"})
        CallM(F, "Button23_Click", F.Button23, EventArgs.Empty)
        WaitScanEnd()
        Dim threats = Found()
        Dim keyText = "HKEY_CURRENT_USER\" & sub1
        Dim valueText = "HKEY_CURRENT_USER\" & sub1 & "|Run|harmless.exe"
        Assert.Equal("Registry.Key", threats(keyText))
        Assert.Equal("Registry.Value", threats(valueText))
        Assert.Equal(2, threats.Count)
        Check(valueText)
        Using AutoClose()
            F.Button16.PerformClick()
        End Using
        Assert.Null(Registry.CurrentUser.OpenSubKey(sub1).GetValue("Run"))
        Check(keyText)
        Using AutoClose()
            F.Button16.PerformClick()
        End Using
        Assert.Null(Registry.CurrentUser.OpenSubKey(sub1))
    End Sub

    ''' <summary>
    ''' Whitelist Selected of a value holds when the whitelist is read again at the next start;
    ''' Quarantine Selected of a value (data with "\" and quotes) is brought back by History's
    ''' Restore, through reg.exe import of its .reg backup into Mono's registry files.
    ''' </summary>
    <Fact>
    Public Sub RegistryValueWhitelistHoldsAfterARestartAndItsQuarantineRestores()
        Dim sub1 = "Software\MelveraScanTest" & Guid.NewGuid.ToString("N"), data = "C:\Tools\a ""b"".exe"
        Using k = Registry.CurrentUser.CreateSubKey(sub1)
            k.SetValue("Run", data)
            k.SetValue("Other", data)
        End Using
        cleanup.Add(Sub() Registry.CurrentUser.DeleteSubKeyTree(sub1, False))
        cleanup.Add(Sub() F.localwhitelist.Remove("HKEY_CURRENT_USER\" & sub1 & "\Other"))
        Dbs(reg:={"x|hkcu|" & sub1 & "|Run|" & data, "x|hkcu|" & sub1 & "|Other|" & data})
        CallM(F, "Button23_Click", F.Button23, EventArgs.Empty)
        WaitScanEnd()
        Dim run = "HKEY_CURRENT_USER\" & sub1 & "|Run|" & data
        Assert.Equal(2, Found().Count)
        Using AutoClose()
            Check("HKEY_CURRENT_USER\" & sub1 & "|Other|" & data)
            F.Button24.PerformClick()          ' Whitelist Selected
            Check(run)
            F.Button13.PerformClick()          ' Quarantine Selected
        End Using
        CallM(F, "loadwhitelist")
        CallM(F, "Button23_Click", F.Button23, EventArgs.Empty)
        WaitScanEnd()
        Assert.Empty(Found())

        ' Mono writes the key's file 3 s after the delete; the user restores later.
        Dim values = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), ".mono/registry/CurrentUser", sub1.ToLowerInvariant.Replace("\", "/"), "values.xml")
        Assert.True(WaitUntil(Function() Not File.ReadAllText(values).Contains("""Run""")))
        Dim history = Melvera.My.MyProject.Forms.quarantine
        history.Show()
        Try
            history.ListView1.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "HKEY_CURRENT_USER\" & sub1 & "\Run").Selected = True
            Using AutoClose()
                history.Button2.PerformClick()     ' Restore
            End Using
            Assert.DoesNotContain(history.ListView1.Items.Cast(Of ListViewItem), Function(i) i.Text.Contains(sub1))
        Finally
            history.Close()
        End Try
        Dim restored = Xml.Linq.XElement.Load(values).Elements("value").Where(Function(v) CStr(v.Attribute("name")) = "Run").Select(Function(v) v.Value)
        Assert.Equal({data}, restored.ToArray)
    End Sub

    ''' <summary>
    ''' Whitelist Selected that cannot write the whitelist (a folder stands in for it: root writes
    ''' any file) keeps the item listed; Quarantine of a key whose export fails keeps the key.
    ''' </summary>
    <Fact>
    Public Sub WhitelistOrQuarantineThatFailsKeepsTheItem()
        Dim sub1 = "Software\MelveraScanTest" & Guid.NewGuid.ToString("N"), keyText = "HKEY_CURRENT_USER\" & sub1
        Registry.CurrentUser.CreateSubKey(sub1).Close()
        cleanup.Add(Sub() Registry.CurrentUser.DeleteSubKeyTree(sub1, False))
        Dbs(reg:={"key|hkcu|" & sub1})
        CallM(F, "Button23_Click", F.Button23, EventArgs.Empty)
        WaitScanEnd()
        Dim wl = Path.Combine(AppDir, "localwhitelist.db"), path0 = Environment.GetEnvironmentVariable("PATH")
        File.Delete(wl)
        Directory.CreateDirectory(wl)
        cleanup.Add(Sub() Directory.Delete(wl))
        File.WriteAllText(Path.Combine(dir, "reg.exe"), "#!/bin/sh" & vbLf & "exit 1" & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(dir, "reg.exe")).WaitForExit()
        Environment.SetEnvironmentVariable("PATH", dir & ":" & path0)
        Dim seen As New List(Of String)
        Try
            Using AutoClose(seen)
                Check(keyText)
                F.Button24.PerformClick()          ' Whitelist Selected
                Assert.True(Found().ContainsKey(keyText))
                Assert.NotEmpty(seen)
                Check(keyText)
                F.ToolStripMenuItem2.PerformClick() ' Quarantine
            End Using
        Finally
            Environment.SetEnvironmentVariable("PATH", path0)
        End Try
        Assert.NotNull(Registry.CurrentUser.OpenSubKey(sub1))
    End Sub

    ''' <summary>Open File Path of a key or value sets the key regedit opens at, also before regedit's first run.</summary>
    <Fact>
    Public Sub OpenFilePathSetsTheKeyRegeditOpensAt()
        Const applet = "Software\Microsoft\Windows\CurrentVersion\Applets\Regedit"
        For Each item In {({"HKEY_CURRENT_USER\Software\A", "Registry.Key"}), ({"HKEY_CURRENT_USER\Software\B|Run|x.exe", "Registry.Value"})}
            Registry.CurrentUser.DeleteSubKeyTree(applet, False)
            F.ListView1.Items.Clear()
            F.ListView1.Items.Add(New ListViewItem(item)).Selected = True
            F.ToolStripMenuItem4.PerformClick()
            Assert.Equal(item(0).Split("|"c)(0), Registry.CurrentUser.OpenSubKey(applet).GetValue("LastKey"))
        Next
    End Sub

    ''' <summary>
    ''' Full scan: every ready drive through listfiles, to its end. Under Linux the drives are "/"
    ''' and its mounts, with /proc and /dev files that never end when read.
    ''' </summary>
    <Fact>
    Public Sub FullScanOfEveryDriveEndsAndFindsAPlantedFile()
        Dim planted = Path.Combine(Path.GetTempPath(), "fullscan_" & Guid.NewGuid().ToString("N") & ".bin")
        File.WriteAllText(planted, "harmless planted file " & planted)
        cleanup.Add(Sub() File.Delete(planted))
        Dbs(md5s:={HashOf(planted)})
        F.Button6.PerformClick()
        F.Button3.PerformClick()
        Assert.True(F.isscanning)
        Assert.True(WaitUntil(Function() Not F.isscanning, 300000), "the full scan did not end")
        Assert.Equal("Trojan.Generic", Found()(planted))
    End Sub

    ''' <summary>Pause stops the scan until Resume; Cancel (here while paused) ends it.</summary>
    <Fact>
    Public Sub ScanPausesResumesAndCancels()
        ' Every file is listed: the scan thread waits while the UI thread shows each one (Invoke),
        ' and Pause is clicked when the second is shown.
        For n = 1 To 40
            File.WriteAllBytes(Path.Combine(dir, "f" & n & ".bin"), New Byte(1023) {})
        Next
        Dbs(md5s:={HashOf(Path.Combine(dir, "f1.bin"))})
        Dim scanned As Func(Of Integer) = Function() CInt(GetF(F, "scanned"))
        Dim pauseAtTwo As EventHandler = Sub()
                                             If F.threats.Text = "2" Then F.Button14.PerformClick()
                                         End Sub
        For Each resumeIt In {True, False}
            AddHandler F.threats.TextChanged, pauseAtTwo
            F.usbscan(dir)
            Assert.True(WaitUntil(Function() F.Button14.Text = "Resume Scan"))
            RemoveHandler F.threats.TextChanged, pauseAtTwo
            Pump(300)
            Dim paused = scanned()
            Pump(800)
            Assert.Equal(paused, scanned())
            Assert.True(F.isscanning)
            Assert.False(F.Timer1.Enabled)
            If resumeIt Then
                F.Button14.PerformClick()
                Assert.Equal("Pause Scan", F.Button14.Text)
                WaitScanEnd()
                Assert.Equal(40, scanned())
            Else
                F.Button10.PerformClick()
                Assert.True(WaitUntil(Function() Not CType(GetF(F, "custom"), Threading.Thread).IsAlive))
                Assert.False(F.isscanning)
                Assert.False(F.Button14.Enabled)
                Assert.Equal("Pause Scan", F.Button14.Text)
                Assert.InRange(scanned(), paused, 39)
            End If
        Next
    End Sub

    <Fact>
    Public Sub ScanLogIsWritten()
        Dim bad = MakeFile("logged.bin", "harmless logged file")
        Dbs(md5s:={HashOf(bad)})
        S.scanlog = True
        Custom()
        ' One log a second: scans within the same second share it.
        Dim logs = Directory.GetFiles(Path.Combine(AppDir, "logs"), "scanlog*.txt")
        Assert.Contains(logs, Function(l) File.ReadAllText(l).Contains(bad & "|Trojan.Generic"))
    End Sub

    ''' <summary>Remove, Quarantine, Whitelist Selected act on the checked items, Allow All clears the list; whitelisted files are skipped next time.</summary>
    <Fact>
    Public Sub ThreatListButtonsActOnTheCheckedItems()
        Dim a = MakeFile("a.bin", "harmless a"), b = MakeFile("b.bin", "harmless b"), c = MakeFile("c.bin", "harmless c"), d = MakeFile("d.bin", "harmless d")
        Dbs(md5s:={HashOf(a), HashOf(b), HashOf(c), HashOf(d)})
        Assert.Equal(4, Custom().Count)
        Dim qdata = Path.Combine(AppDir, "quarantine", "quarantinedata.txt")
        Using AutoClose()
            Check(a)
            F.Button16.PerformClick()          ' Remove Selected
            Assert.False(File.Exists(a))
            Check(b)
            F.Button13.PerformClick()          ' Quarantine Selected
            Assert.False(File.Exists(b))
            Assert.Contains(b & "|", File.ReadAllText(qdata))
            Check(c)
            F.Button24.PerformClick()          ' Whitelist Selected
            Assert.True(File.Exists(c))
            Assert.Contains(c, F.localwhitelist)
            Assert.Contains(c, File.ReadAllLines(Path.Combine(AppDir, "localwhitelist.db")))
            Assert.Equal({d}, Found().Keys.ToArray())
            F.Button17.PerformClick()          ' Allow All
            Assert.Empty(Found())
            Assert.True(File.Exists(d))
        End Using
        Assert.Equal({d}, Custom().Keys.ToArray())
    End Sub

    ''' <summary>The list's context menu acts on the selected items. Open File Path (explorer/regedit) and Report False Positive (a browser) are not taken.</summary>
    <Fact>
    Public Sub ThreatListContextMenuActsOnTheSelectedItems()
        Dim a = MakeFile("a.bin", "harmless ctx a"), b = MakeFile("b.bin", "harmless ctx b"), c = MakeFile("c.bin", "harmless ctx c")
        Dbs(md5s:={HashOf(a), HashOf(b), HashOf(c)})
        Custom()
        Using AutoClose()
            Check(a)
            F.CopyClipToolStripMenuItem.PerformClick()
            Assert.Equal(a, Clipboard.GetText())
            F.ToolStripMenuItem2.PerformClick()              ' Quarantine
            Assert.False(File.Exists(a))
            Check(b)
            F.ToolStripMenuItem3.PerformClick()              ' Remove
            Assert.False(File.Exists(b))
            Check(c)
            F.AddToWhitelistToolStripMenuItem1.PerformClick() ' Add to Whitelist
            Assert.Contains(c, F.localwhitelist)
        End Using
        Assert.Empty(Found())
    End Sub

    ''' <summary>The period counts from the stored lastautoscan across a restart; ticking the box by hand restarts it.</summary>
    <Fact>
    Public Sub ScheduledScanStartsWhenItsPeriodHasPassed()
        F.CheckBox26.Checked = False
        S.sche = True
        S.schetime = "Daily"
        S.lastautoscan = CStr(Date.Now.AddHours(-2))
        CallM(F, "Timer5_Tick", F.Timer5, EventArgs.Empty)
        Assert.False(F.isscanning)
        S.lastautoscan = CStr(Date.Now.AddDays(-2))
        ' As at a restart, the settings are shown again.
        CallM(F, "loadsettings", "load")
        Assert.True(F.CheckBox26.Checked)
        CallM(F, "Timer5_Tick", F.Timer5, EventArgs.Empty)
        Assert.True(F.isscanning)
        Assert.True(CType(GetF(F, "quick"), Threading.Thread).IsAlive)
        Assert.True(Date.Parse(S.lastautoscan) > Date.Now.AddMinutes(-1))
        WaitScanEnd()
        S.lastautoscan = CStr(Date.Now.AddDays(-2))
        F.CheckBox26.Checked = False
        F.CheckBox26.Checked = True
        Assert.True(Date.Parse(S.lastautoscan) > Date.Now.AddMinutes(-1))
        F.CheckBox26.Checked = False
    End Sub
#End Region

#Region "Rules"
    <Fact>
    Public Sub FilesOverTheSizeLimitAreSkipped()
        Dim big = Path.Combine(dir, "big.bin")
        File.WriteAllBytes(big, New Byte(5 * 1048576 + 10) {})
        Dbs(md5s:={HashOf(big)})
        S.scansize = "5MB"
        Assert.Empty(Custom())
        S.scansize = "10MB"
        Assert.True(Custom().ContainsKey(big))
        ' With the limit off a file is still hashed.
        S.scansizet = False
        Assert.True(Custom().ContainsKey(big))
    End Sub

    <Fact>
    Public Sub OnlyExecutablesSkipsFilesWithoutAnExeHeader()
        Dim plain = MakeFile("plain.exe", "harmless text named exe")
        Dim exe = MakeFile("real.bin", "harmless with header", mz:=True)
        Dbs(md5s:={HashOf(plain), HashOf(exe)})
        S.scanexe = True
        Assert.Equal({exe}, Custom().Keys.ToArray())
        S.scanexe = False
        Assert.Equal(2, Custom().Count)
    End Sub

    ''' <summary>Low reports on the third matching pattern, Medium on the second, High on the first; without heuristics none.</summary>
    <Fact>
    Public Sub HeuristicLevelsNeedMorePatternsTheLowerTheyAre()
        Dim two = MakeFile("two.exe", "..HARMLESS-ONE..HARMLESS-TWO..", mz:=True)
        Dbs(heur:={Hex("HARMLESS-ONE") & ",Heur.One", Hex("HARMLESS-TWO") & ",Heur.Two", Hex("HARMLESS-THREE") & ",Heur.Three"})
        S.scanhlevel = "Low"
        Assert.Empty(Custom())
        S.scanhlevel = "Medium"
        Assert.Equal("Heur.Two", Custom()(two))
        S.scanhlevel = "High"
        Assert.Equal("Heur.One", Custom()(two))
        S.scanheur = False
        Assert.Empty(Custom())
    End Sub

    ''' <summary>With cleanauto a listed file is quarantined during the scan and still listed.</summary>
    <Fact>
    Public Sub AutomaticQuarantineMovesTheFileAndListsIt()
        Dim bad = MakeFile("auto.bin", "harmless auto quarantined")
        Dbs(md5s:={HashOf(bad)})
        S.cleanauto = True
        Assert.Equal("Trojan.Generic", Custom()(bad))
        Assert.False(File.Exists(bad))
        Assert.Contains(bad & "|", File.ReadAllText(Path.Combine(AppDir, "quarantine", "quarantinedata.txt")))
        Assert.Equal("1", F.threats.Text)
    End Sub

    <Fact>
    Public Sub NoScanStartsWhileAnotherRuns()
        MakeFile("x.bin", "harmless")
        Dim quick = GetF(F, "quick")
        F.usbscan(dir)
        ' The scan waits for the UI thread (Invoke) before it can end, so it still runs here.
        Dim seen As New List(Of String)
        Using AutoClose(seen)
            CallM(F, "Button23_Click", F.Button23, EventArgs.Empty)
        End Using
        Assert.Single(seen)
        Assert.Same(quick, GetF(F, "quick"))
        WaitScanEnd()
    End Sub
#End Region

End Class
