Imports System.Runtime.InteropServices
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports Microsoft.Win32

''' <summary>
''' The behaviour guard (behaviorthread) and its alerts: hidalert (hidden file, smart alerts),
''' scriptalert and startalert. Under Mono a process's MainModule is its ELF file, which hidalert
''' (a Windows-executable alert) refuses at load; so once the guard has asked the UI thread for the
''' alert, the test ends the program and gives the file an "MZ" start before it lets the UI run.
''' </summary>
Public Class BehaviourTests

    Private ReadOnly S As Melvera.My.MySettings = Melvera.My.MySettings.Default
    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "beh_" & Guid.NewGuid.ToString("N"))
    Private Const RunKey As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Run"
    Private ReadOnly started As New List(Of Process)
    Private srv As Global.UpdateServer.Server

    Public Sub New()
        Directory.CreateDirectory(Dir)
        Directory.CreateDirectory(Path.Combine(AppDir, "quarantine"))
    End Sub

    ''' <summary>
    ''' Runs body with the guard as the defaults (file guard off so it leaves the test's programs
    ''' alone) and the cloud scan at the stand-in on 127.0.0.1 (answering from Dir/cloud.txt); the
    ''' setting stays on 127.0.0.1 afterwards, as no test may reach the default address.
    ''' </summary>
    Private Sub Guard(body As Action(Of Melvera.Form1))
        Dim f = MainForm()
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim port As Integer = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        File.WriteAllText(Path.Combine(Dir, "cloud.txt"), "")
        srv = New Global.UpdateServer.Server(port, Dir)
        srv.Start()
        S.cloudscan = "http://127.0.0.1:" & port & "/cloudscan.php"
        S.fileguard = False
        f.startupalertb = False
        Try
            body(f)
        Finally
            ' Each ended before the next test, which then starts its own programs.
            For Each p In started
                Try
                    If Not p.HasExited Then p.Kill()
                    p.WaitForExit()
                Catch
                End Try
            Next
            For Each a In Application.OpenForms.Cast(Of Form).Where(Function(x) TypeOf x Is Melvera.hidalert OrElse TypeOf x Is Melvera.scriptalert OrElse TypeOf x Is Melvera.startalert).ToList
                a.Close()
            Next
            Pump(50)
            srv.Stop()
            S.fileguard = True
            S.gamemode = False
            S.bgsmart = True
            f.startupalertb = False
            Try
                Directory.Delete(Dir, True)
            Catch
            End Try
        End Try
    End Sub

    ''' <summary>A copy of /bin/sleep (mode kept) named name in the test folder, made unique by a tail.</summary>
    Private Function Make(name As String) As String
        Dim p = Path.Combine(Dir, name)
        File.Copy("/bin/sleep", p)
        Using fs As New FileStream(p, FileMode.Append)
            Dim tail = Guid.NewGuid.ToByteArray
            fs.Write(tail, 0, tail.Length)
        End Using
        Return p
    End Function

    ''' <summary>The guard's last look at the processes found those running now (by their ids).</summary>
    Private Shared Function Seen(f As Melvera.Form1) As Boolean
        Return CStr(GetF(f, "processcount")) = String.Join(",", Process.GetProcesses.Select(Function(x) x.Id))
    End Function

    ''' <summary>
    ''' Starts the program at p once the guard has looked at the processes running now (it looks
    ''' again when they change).
    ''' </summary>
    Private Function Run(p As String) As String
        WaitUntil(Function() Seen(MainForm()), 6000)
        started.Add(Process.Start(p, "60"))
        Return p
    End Function

    Private Shared Function HashOf(p As String) As String
        Using m = System.Security.Cryptography.MD5.Create(), fs = File.OpenRead(p)
            Return String.Concat(m.ComputeHash(fs).Select(Function(b) b.ToString("X2")))
        End Using
    End Function

    ''' <summary>
    ''' condition, which every 3 s also starts a sleep of the test's own, so that the guard looks at
    ''' the processes again.
    ''' </summary>
    Private Function Nudged(condition As Func(Of Boolean)) As Func(Of Boolean)
        Dim sw = Stopwatch.StartNew()
        Return Function()
                   If sw.ElapsedMilliseconds > 3000 Then
                       sw.Restart()
                       started.Add(Process.Start("/bin/sleep", "60"))
                   End If
                   Return condition()
               End Function
    End Function

    ''' <summary>Waits without letting the UI thread run, so an alert asked for stays pending.</summary>
    Private Shared Function Hold(condition As Func(Of Boolean), Optional ms As Integer = 20000) As Boolean
        Dim sw = Stopwatch.StartNew()
        Do Until condition() OrElse sw.ElapsedMilliseconds > ms
            Thread.Sleep(20)
        Loop
        Return condition()
    End Function

    Private Shared Function Alert(Of T As Form)(Optional label1 As String = Nothing) As T
        Return Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(a) Not a.IsDisposed AndAlso (label1 Is Nothing OrElse a.Controls.Find("Label1", True).Cast(Of Control).Any(Function(l) l.Text = label1)))
    End Function

    <DllImport("libc")>
    Private Shared Function inotify_init1(flags As Integer) As Integer
    End Function
    <DllImport("libc")>
    Private Shared Function inotify_add_watch(fd As Integer, path As String, mask As UInteger) As Integer
    End Function
    <DllImport("libc", EntryPoint:="read")>
    Private Shared Function readfd(fd As Integer, buffer As Byte(), count As IntPtr) As IntPtr
    End Function
    <DllImport("libc", EntryPoint:="close")>
    Private Shared Function closefd(fd As Integer) As Integer
    End Function

    ''' <summary>
    ''' The guard has asked for an alert on the program at p: a smart alert adds p to behdb just
    ''' before, the hidden-file alert comes right after the guard has opened p's file to hash it
    ''' (inotify tells), and sets startupalertb. An alert asked for before is another program's,
    ''' which the UI may show. Then the program is ended and the file made a Windows executable,
    ''' and the UI thread shows the alert. Past an error the guard asks for none: then no
    ''' hidden-file alert for p comes, and Raised gives Nothing.
    ''' </summary>
    Private Function Raised(f As Melvera.Form1, p As String, Optional hidden As Boolean = False) As Melvera.hidalert
        ' IN_NONBLOCK, IN_OPEN: p was started before the watch, so an open is the guard's.
        Dim watch = inotify_init1(&H800), events(4095) As Byte, opened As Boolean
        inotify_add_watch(watch, p, &H20UI)
        Try
            Assert.True(Hold(Nudged(Function()
                                        opened = opened OrElse readfd(watch, events, New IntPtr(events.Length)).ToInt64 > 0
                                        If If(hidden, opened AndAlso f.startupalertb, Listed(f, "behdb", p)) Then Return True
                                        If f.startupalertb Then Application.DoEvents()
                                        Return False
                                    End Function)), "the guard raised no alert")
        Finally
            closefd(watch)
        End Try
        ' The guard reads the running program's path for the alert after it set those: it ends after.
        Thread.Sleep(200)
        For Each pr In started
            If Not pr.HasExited Then pr.Kill()
            pr.WaitForExit()
        Next
        File.WriteAllText(p, "MZ test " & Guid.NewGuid.ToString)
        Assert.True(WaitUntil(Function() Alert(Of Melvera.hidalert)(p) IsNot Nothing, If(hidden, 6000, 20000)) OrElse hidden, "no hidalert shown")
        Return Alert(Of Melvera.hidalert)(p)
    End Function

    Private Function Listed(f As Melvera.Form1, list As String, item As String) As Boolean
        Dim l = DirectCast(GetF(f, list), List(Of String))
        SyncLock l
            Return l.ToArray.Contains(item)
        End SyncLock
    End Function

    <Fact>
    Public Sub HiddenProgramRaisesHidalertAndQuarantineMovesIt()
        Guard(Sub(f)
                  ' Only the hidden-file alert: the smart alert of another new program would look
                  ' the same to Raised.
                  S.bgsmart = False
                  Dim p As String, a As Melvera.hidalert = Nothing
                  For i = 1 To 5
                      f.startupalertb = False
                      p = Run(Make(".hidden" & Now.Ticks))
                      a = Raised(f, p, True)
                      If a IsNot Nothing Then Exit For
                  Next
                  Assert.NotNull(a)
                  ' The alert slides up and stops on the screen.
                  Assert.True(WaitUntil(Function() Not a.Timer1.Enabled AndAlso a.Top >= 0))
                  Assert.Equal("Behavior: Hidden File", a.Label3.Text)
                  Assert.Equal(p, a.TextBox1.Text)
                  a.Button2.PerformClick()
                  Assert.False(f.startupalertb)
                  Assert.False(File.Exists(p))
                  Assert.StartsWith(p & "|", File.ReadAllLines(Path.Combine(AppDir, "quarantine", "quarantinedata.txt")).Last)
                  Assert.True(a.IsDisposed)
              End Sub)
    End Sub

    <Fact>
    Public Sub DoubleExtensionRaisesSmartAlertAndAllowWhitelists()
        Guard(Sub(f)
                  Dim p = Run(Make("invoice" & Now.Ticks & ".pdf.exe"))
                  Dim a = Raised(f, p)
                  Assert.Equal("smart", a.alertkey)
                  Assert.Equal("Behavior: Suspicious File", a.Label3.Text)
                  a.Button3.PerformClick()
                  Assert.False(f.startupalertb)
                  Assert.Contains(p, f.localwhitelist)
                  Assert.Contains(p, File.ReadAllLines(Path.Combine(AppDir, "localwhitelist.db")))
                  Assert.True(File.Exists(p))
              End Sub)
    End Sub

    <Fact>
    Public Sub UnknownNewProgramNotFoundInTheCloudRaisesSmartAlert()
        Guard(Sub(f)
                  Dim a = Raised(f, Run(Make("unknown" & Now.Ticks)))
                  Assert.Equal("smart", a.alertkey)
              End Sub)
    End Sub

    <Fact>
    Public Sub CloudVerdictBadRaisesSmartAlert2()
        Guard(Sub(f)
                  Dim p = Make("bad" & Now.Ticks)
                  ' The stand-in answers 1 good, 5 bad for this file's hash.
                  File.WriteAllText(Path.Combine(Dir, "cloud.txt"), HashOf(p) & ",1,5")
                  Dim a = Raised(f, Run(p))
                  Assert.Equal("smart2", a.alertkey)
                  Assert.Equal("Cloud: Malicious File", a.Label3.Text)
                  a.Button1.PerformClick()
                  Assert.False(f.startupalertb)
                  Assert.True(a.IsDisposed)
                  Assert.DoesNotContain(p, f.localwhitelist)
              End Sub)
    End Sub

    <Fact>
    Public Sub CloudVerdictGoodWhitelistsWithoutAlert()
        Guard(Sub(f)
                  Dim p = Make("good" & Now.Ticks)
                  File.WriteAllText(Path.Combine(Dir, "cloud.txt"), HashOf(p) & ",5,1")
                  Run(p)
                  Assert.True(WaitUntil(Nudged(Function() Listed(f, "behdb", p))))
                  Assert.True(Listed(f, "whitelist", p))
              End Sub)
    End Sub

    <Fact>
    Public Sub HashWhitelistedHiddenProgramIsTrustedWithoutAlert()
        Guard(Sub(f)
                  Dim p = Make(".trusted" & Now.Ticks)
                  DirectCast(GetF(f, "whitelist"), List(Of String)).Add(HashOf(p))
                  Run(p)
                  Assert.True(WaitUntil(Nudged(Function() Listed(f, "localwhitelist", p))))
              End Sub)
    End Sub

    <Fact>
    Public Sub GameModeSilencesHiddenProgramAlert()
        Guard(Sub(f)
                  S.gamemode = True
                  S.bgsmart = False
                  ' The guard takes the program in (behdb) while the UI thread is held: an alert
                  ' for it would wait for the UI first. Another program's alert on the machine can
                  ' hold the guard up as well, so a new program is tried up to five times.
                  Dim taken = False
                  For i = 1 To 5
                      Dim p = Run(Make(".game" & Now.Ticks))
                      taken = Hold(Nudged(Function() Listed(f, "behdb", p)), 6000)
                      If taken Then Exit For
                      Pump(500)
                  Next
                  Assert.True(taken, "the guard asked for an alert")
              End Sub)
    End Sub

    ''' <summary>A program that starts as another ends is looked at as well.</summary>
    <Fact>
    Public Sub ProgramStartedAsAnotherEndsIsChecked()
        Guard(Sub(f)
                  Dim p = Make("swap" & Now.Ticks)
                  File.WriteAllText(Path.Combine(Dir, "cloud.txt"), HashOf(p) & ",5,1")
                  Run("/bin/sleep")
                  WaitUntil(Function() Seen(f), 6000)
                  ' The sleep ends as the program starts: the number of processes stays the same.
                  Dim old = started.Last
                  started.Add(Process.Start(p, "60"))
                  old.Kill() : old.WaitForExit()
                  Assert.True(WaitUntil(Function() Listed(f, "behdb", p), 8000))
              End Sub)
    End Sub

    ''' <summary>
    ''' A sleep started after the program a ends while the cloud answers on a: the guard comes to
    ''' it when it has exited, and asks the cloud about no hash but those of the files it read.
    ''' </summary>
    <Fact>
    Public Sub ProgramEndingWhileTheGuardLooksIsLeftAlone()
        Guard(Sub(f)
                  Dim a = Make("first" & Now.Ticks), hash = HashOf(a), b As Process = Nothing, asked As New List(Of String)
                  Dim l As New TcpListener(IPAddress.Loopback, 0)
                  l.Start()
                  S.cloudscan = "http://127.0.0.1:" & CType(l.LocalEndpoint, IPEndPoint).Port & "/"
                  l.Stop()
                  Dim h As New HttpListener
                  h.Prefixes.Add(S.cloudscan)
                  h.Start()
                  Dim t As New Thread(Sub()
                                          Try
                                              Do
                                                  Dim c = h.GetContext()
                                                  Dim q = New StreamReader(c.Request.InputStream).ReadToEnd()
                                                  SyncLock asked
                                                      asked.Add(q)
                                                  End SyncLock
                                                  If q.Contains(hash) AndAlso b IsNot Nothing AndAlso Not b.HasExited Then b.Kill() : b.WaitForExit()
                                                  c.Response.OutputStream.Write(Text.Encoding.ASCII.GetBytes("5,1"), 0, 3)
                                                  c.Response.Close()
                                              Loop
                                          Catch
                                          End Try
                                      End Sub) With {.IsBackground = True}
                  t.Start()
                  Try
                      Run(a)
                      b = Process.Start("/bin/sleep", "60")
                      started.Add(b)
                      Assert.True(WaitUntil(Function() Listed(f, "behdb", a)))
                      Pump(1000)
                      SyncLock asked
                          Assert.All(asked, Sub(q) Assert.Matches("^data=[0-9A-F]{32}$", q))
                      End SyncLock
                  Finally
                      h.Close()
                  End Try
              End Sub)
    End Sub

    ''' <summary>
    ''' The first-run check in game mode: a running program that matches a heuristic pattern is
    ''' not written to the local whitelist.
    ''' </summary>
    <Fact>
    Public Sub FirstRunInGameModeKeepsAHeuristicMatchOffTheWhitelist()
        Guard(Sub(f)
                  Dim bytelist = DirectCast(GetF(f, "bytelist"), List(Of String)), saved = bytelist.ToList()
                  Dim postthread As New Thread(Sub()
                                       End Sub)
                  SetF(f, "postinitialthread", postthread)
                  SetF(f, "element", Nothing)
                  Dim p = Run(Make("heur" & Now.Ticks))
                  Try
                      bytelist.Clear()
                      bytelist.Add("48-45-55-52,Trojan.Heur")
                      S.gamemode = True
                      S.first = True
                      CallM(f, "prepproc")
                      ' The check has listed the running programs: the program ends and becomes a
                      ' Windows executable with the pattern ("HEUR").
                      Assert.True(WaitUntil(Function() GetF(f, "element") IsNot Nothing))
                      For Each pr In started
                          pr.Kill()
                          pr.WaitForExit()
                      Next
                      File.WriteAllText(p, "MZ HEUR " & Now.Ticks)
                      Assert.True(WaitUntil(Function() postthread.ThreadState <> System.Threading.ThreadState.Unstarted, 120000))
                      Assert.DoesNotContain(p, File.ReadAllLines(Path.Combine(AppDir, "localwhitelist.db")))
                  Finally
                      bytelist.Clear() : bytelist.AddRange(saved)
                      S.first = False
                  End Try
              End Sub)
    End Sub

    ''' <summary>
    ''' Deletes a value of HKCU Run, or adds one as another program does: in the file Mono keeps the
    ''' key's values in, which a process reads again only after it closed the key (no key of this
    ''' process is opened here, which would do that for the guard).
    ''' </summary>
    Private Shared Sub SetRun(name As String, data As String)
        If data Is Nothing Then
            Using k = Registry.CurrentUser.CreateSubKey(RunKey)
                k.DeleteValue(name, False)
            End Using
            Return
        End If
        Dim f = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), ".mono/registry/CurrentUser", RunKey.ToLowerInvariant.Replace("\", "/"), "values.xml")
        Directory.CreateDirectory(Path.GetDirectoryName(f))
        Dim x = If(File.Exists(f), Xml.Linq.XElement.Load(f), New Xml.Linq.XElement("values"))
        x.Add(New Xml.Linq.XElement("value", New Xml.Linq.XAttribute("name", name), New Xml.Linq.XAttribute("type", "string"), data))
        File.WriteAllText(f, x.ToString)
    End Sub

    Private Shared Function GetRun(name As String) As Object
        Using k = Registry.CurrentUser.CreateSubKey(RunKey)
            Return k.GetValue(name)
        End Using
    End Function

    <Fact>
    Public Sub NewRunValueRaisesStartalertAllowKeepsRemoveDeletes()
        Guard(Sub(f)
                  Dim kept = "behkeep" & Now.Ticks, gone = "behgone" & Now.Ticks
                  Try
                      ' Two rounds of the guard (each new process starts one): it has looked at
                      ' the key before the values come. The data are Windows commands, whose path
                      ' the guard takes up to the first "/".
                      Run("/bin/sleep") : Run("/bin/sleep")
                      WaitUntil(Function() Seen(f), 6000)
                      SetRun(kept, "\opt\" & kept & " /silent")
                      Assert.True(WaitUntil(Function() Alert(Of Melvera.startalert)("\opt\" & kept & " /silent") IsNot Nothing))
                      Dim a = Alert(Of Melvera.startalert)("\opt\" & kept & " /silent")
                      Assert.Equal(kept, a.TextBox2.Text)
                      Assert.Equal("2", a.regkey)
                      a.Button3.PerformClick()
                      Assert.True(a.IsDisposed)
                      Assert.False(f.startupalertb)

                      SetRun(gone, "\opt\" & gone)
                      Assert.True(WaitUntil(Function() Alert(Of Melvera.startalert)("\opt\" & gone) IsNot Nothing))
                      Alert(Of Melvera.startalert)("\opt\" & gone).Button2.PerformClick()
                      Assert.Null(GetRun(gone))
                      Assert.Equal("\opt\" & kept & " /silent", GetRun(kept))
                  Finally
                      SetRun(kept, Nothing)
                      SetRun(gone, Nothing)
                  End Try
              End Sub)
    End Sub

    <Fact>
    Public Sub RunValueOfWhitelistedPathOrInGameModeRaisesNoAlert()
        Guard(Sub(f)
                  Dim listed = "behlisted" & Now.Ticks, quiet = "behquiet" & Now.Ticks
                  ' The guard has looked at the key as it is now (another program may change it).
                  Dim looked As Func(Of Boolean) = Function()
                                                       Using k = Registry.CurrentUser.OpenSubKey(RunKey)
                                                           Return CStr(GetF(f, "r2count")) = CStr(k.ValueCount)
                                                       End Using
                                                   End Function
                  Try
                      f.localwhitelist.Add("\opt\" & listed)
                      SetRun(listed, "\opt\" & listed)
                      Assert.True(WaitUntil(looked))
                      S.gamemode = True
                      SetRun(quiet, "\opt\" & quiet)
                      Pump(5000)
                      Assert.Null(Alert(Of Melvera.startalert)("\opt\" & listed))
                      Assert.Null(Alert(Of Melvera.startalert)("\opt\" & quiet))
                  Finally
                      f.localwhitelist.Remove("\opt\" & listed)
                      SetRun(listed, Nothing)
                      SetRun(quiet, Nothing)
                      ' The guard looks only when the number of values changes: let it see the
                      ' number again, so that the next test's new value is a change.
                      S.gamemode = False
                      WaitUntil(looked, 6000)
                  End Try
              End Sub)
    End Sub

    <Fact>
    Public Sub RunValueIsCheckedByTheProgramItStarts()
        Guard(Sub(f)
                  Dim name = "behdata" & Now.Ticks, p = Make(name), data = p.Replace("/", "\")
                  DirectCast(GetF(f, "whitelist"), List(Of String)).Add(HashOf(p))
                  Try
                      SetRun(name, data)
                      Assert.True(WaitUntil(Function() Listed(f, "localwhitelist", data)))
                      Assert.Null(Alert(Of Melvera.startalert)(data))
                  Finally
                      SetRun(name, Nothing)
                  End Try
              End Sub)
    End Sub

    <Fact>
    Public Sub ScriptalertQuarantinesOrWhitelistsTheScript()
        Guard(Sub(f)
                  Dim js = Path.Combine(Dir, "a" & Now.Ticks & ".vbs")
                  Dim ok = Path.Combine(Dir, "b" & Now.Ticks & ".vbs")
                  File.WriteAllText(js, "WScript.Echo 1")
                  File.WriteAllText(ok, "WScript.Echo 2")
                  f.startupalertb = True
                  CallM(f, "showscriptalert", js)
                  Alert(Of Melvera.scriptalert)(js).Button2.PerformClick()
                  Assert.False(File.Exists(js))
                  Assert.Equal(js & "|", File.ReadAllLines(Path.Combine(AppDir, "quarantine", "quarantinedata.txt")).Last.Substring(0, js.Length + 1))
                  Assert.EndsWith("|Suspicious:NewThreat", File.ReadAllLines(Path.Combine(AppDir, "quarantine", "quarantinedata.txt")).Last)
                  Assert.False(f.startupalertb)

                  CallM(f, "showscriptalert", ok)
                  Alert(Of Melvera.scriptalert)(ok).Button3.PerformClick()
                  Assert.Contains(ok, f.localwhitelist)
                  Assert.True(File.Exists(ok))
                  Assert.Null(Alert(Of Melvera.scriptalert)())
              End Sub)
    End Sub

End Class
