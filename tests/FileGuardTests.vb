Imports System.Security.Cryptography
Imports System.Threading

''' <summary>
''' The real-time file guard: the watcher queues new files, rtpthread screens them, the rtpthreat
''' alert shows what it did or offers the choice, and the first run checks the running programs.
''' </summary>
Public Class FileGuardTests

    ''' <summary>
    ''' The shared default settings instance, so every change a test makes is seen by the running
    ''' guard and lasts until Restore resets it.
    ''' </summary>
    Private ReadOnly S As Melvera.My.MySettings = Melvera.My.MySettings.Default
    Private ReadOnly Dir As String = Path.Combine(AppDir, "fg")

    ''' <summary>
    ''' xUnit builds a new instance for each test, so both folders are ensured before every test.
    ''' CreateDirectory does nothing when a folder already exists.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(Dir)
        Directory.CreateDirectory(Path.Combine(AppDir, "quarantine"))
    End Sub

    ''' <summary>A harmless file: "MZ" and the text, so that "only executables" lets it through.</summary>
    Private Function Drop(name As String, text As String, Optional mz As Boolean = True) As String
        ' A new name each run: localwhitelist.db keeps what a run allowed.
        Dim p = Path.Combine(Dir, Now.Ticks & "-" & name)
        ' With mz False the file starts with the text itself. The "only executables" setting then
        ' skips it, which the .tmp and .dat cases rely on.
        File.WriteAllText(p, If(mz, "MZ", "") & text)
        Return p
    End Function

    ''' <summary>
    ''' Gives the file's MD5 as uppercase hex with no separators (bytes 0A FF become "0AFF"). This
    ''' is the form the tests add to md5s.
    ''' </summary>
    Private Function HashOf(p As String) As String
        Using m = System.Security.Cryptography.MD5.Create(), fs = File.OpenRead(p)
            Return String.Concat(m.ComputeHash(fs).Select(Function(b) b.ToString("X2")))
        End Using
    End Function

    Private Function Alert() As Melvera.rtpthreat
        ' Returns Nothing while no alert is open. Tests poll it inside WaitUntil because the alert
        ' appears only once screening reaches the file.
        Return Application.OpenForms.OfType(Of Melvera.rtpthreat)().FirstOrDefault()
    End Function

    ''' <summary>The guard running with the test's known-bad hashes; settings as the defaults.</summary>
    Private Function Guard(ParamArray bad() As String) As Melvera.Form1
        ' The hashes go into the form's live md5s list and are not written to any database file.
        Dim f = MainForm()
        Dim md5s = DirectCast(GetF(f, "md5s"), List(Of String))
        For Each p In bad
            md5s.Add(HashOf(p))
        Next
        Return f
    End Function

    Private Sub Queue(f As Melvera.Form1, ParamArray paths() As String)
        ' Locking the list object serializes this AddRange with any other code that locks the same
        ' list.
        Dim q = DirectCast(GetF(f, "rtpfs"), List(Of String))
        SyncLock q
            q.AddRange(paths)
        End SyncLock
    End Sub

    ' A watched stand-in drive: Mono's watcher joins its path ("<SystemDrive>\") and the file name
    ' as they are, so it is a folder named "<name>\" with <name> a link to it (see the report).
    Private Function StandInDrive(name As String) As String
        Dim drive = Path.Combine(Dir, name)
        ' The shell first removes the link and the backslash-suffixed folder left by an earlier
        ' run. It then makes the folder "<name>\" and links <name> to it. WaitForExit ensures both
        ' exist before the watcher is pointed there.
        Process.Start("/bin/sh", "-c ""rm -rf '" & drive & "' '" & drive & "\'; mkdir '" & drive & "\' && ln -s '" & drive & "\' '" & drive & "'""").WaitForExit()
        Return drive
    End Function

    ''' <summary>Closes an alert left open and restores the settings a test changed.</summary>
    Private Sub Restore(f As Melvera.Form1)
        ' Any open alert is closed so the next test waits for a fresh one. Pump lets the close be
        ' handled before the flags are reset.
        If Alert() IsNot Nothing Then Alert().Close()
        Pump(50)
        ' The guard holds while an alert waits for a choice, so this flag is cleared for the next
        ' test.
        f.rtpalert = False
        ' These are the values the tests assume. gamemode goes back to False so later tests see
        ' alerts again.
        S.fgaction = "Clean" : S.gamemode = False : S.fgexe = True : S.fgsizet = False
        S.fgsize = "10MB" : S.fghlevel = "High" : S.fgheur = True
    End Sub

    <Fact>
    Public Sub KnownBadFileCreatedInTheWatchedFolderIsCleanedAndShown()
        Dim drive = StandInDrive("drive")
        Dim f = MainForm()
        ' The form outlives the test, so its original watch path is kept for Finally.
        Dim old = f.FileSystemWatcher1.Path
        Try
            f.FileSystemWatcher1.Path = drive & "\"
            f.FileSystemWatcher1.EnableRaisingEvents = True
            Dim probe = Path.Combine(Dir, "probe.bin")
            ' The tick count makes the content, and so its hash, new to this run.
            File.WriteAllText(probe, "MZ known bad " & Now.Ticks)
            ' The hash is listed before the copy, so the copy in the watched folder matches by
            ' hash alone.
            Guard(probe)
            File.Copy(probe, Path.Combine(drive, "new.exe"))
            Assert.True(WaitUntil(Function() Alert() IsNot Nothing AndAlso Alert().Label4.Text = Alert().cleaned))
            Assert.False(File.Exists(Path.Combine(drive, "new.exe")))
            ' Trojan.Generic is the name given to a hash match, unlike the heuristic names checked
            ' later.
            Assert.Equal("Trojan.Generic", Alert().Label3.Text)
            Assert.EndsWith("new.exe", Alert().TextBox1.Text)
            ' Button2 is a choice shown only under "Ask the User". After an automatic action it
            ' stays hidden.
            Assert.False(Alert().Button2.Visible)
            ' A record of the path plus "|" shows that cleaning quarantined the file rather than
            ' only deleting it.
            Assert.Contains(Alert().TextBox1.Text & "|", File.ReadAllText(Path.Combine(AppDir, "quarantine", "quarantinedata.txt")))
            Alert().Button1.PerformClick()
            Assert.False(f.rtpalert)
        Finally
            f.FileSystemWatcher1.Path = old
            Restore(f)
        End Try
    End Sub

    <Fact>
    Public Sub RenamedFileIsScreenedUnderItsNewNameAndRemoved()
        Dim drive = StandInDrive("drive2")
        Dim f = MainForm()
        Dim old = f.FileSystemWatcher1.Path
        Try
            ' "Remove" deletes the file and leaves no quarantine record, and the alert shows the
            ' removed text.
            S.fgaction = "Remove"
            f.FileSystemWatcher1.Path = drive & "\"
            f.FileSystemWatcher1.EnableRaisingEvents = True
            ' Created as .txt (skipped), then renamed to .exe: the new name is queued.
            File.WriteAllText(Path.Combine(drive, "doc.txt"), "MZ renamed bad " & Now.Ticks)
            Guard(Path.Combine(drive, "doc.txt"))
            ' The pause lets the create event pass and the .txt be skipped, so only the rename can
            ' raise the alert.
            Pump(500)
            File.Move(Path.Combine(drive, "doc.txt"), Path.Combine(drive, "doc.exe"))
            Assert.True(WaitUntil(Function() Alert() IsNot Nothing AndAlso Alert().Label4.Text = Alert().removed))
            Assert.False(File.Exists(Path.Combine(drive, "doc.exe")))
        Finally
            f.FileSystemWatcher1.Path = old
            Restore(f)
        End Try
    End Sub

    <Fact>
    Public Sub AFileWrittenAfterItWasScreenedIsScreenedAgain()
        Dim drive = StandInDrive("drive3")
        Dim f = MainForm()
        Dim old = f.FileSystemWatcher1.Path
        ' Watched below to see when the queue has drained.
        Dim rtpfs = DirectCast(GetF(f, "rtpfs"), List(Of String))
        Try
            f.FileSystemWatcher1.Path = drive & "\"
            f.FileSystemWatcher1.EnableRaisingEvents = True
            Dim probe = Drop("late.bin", "late bad " & Now.Ticks)
            Guard(probe)
            ' Created empty, screened (and let go: not an executable), then written.
            File.WriteAllText(Path.Combine(drive, "late.exe"), "")
            ' Both conditions are needed: late.exe recorded in rtpdb and an empty rtpfs. Together
            ' they ensure the rewrite below comes after the first pass.
            Assert.True(WaitUntil(Function() f.rtpdb.Exists(Function(p) p.EndsWith("late.exe")) AndAlso rtpfs.Count = 0))
            ' Overwriting a path that is already in rtpdb must still raise an alert, which shows
            ' it is screened again and not treated as done.
            File.Copy(probe, Path.Combine(drive, "late.exe"), True)
            Assert.True(WaitUntil(Function() Alert() IsNot Nothing AndAlso Alert().Label4.Text = Alert().cleaned))
            Assert.False(File.Exists(Path.Combine(drive, "late.exe")))
        Finally
            f.FileSystemWatcher1.Path = old
            Restore(f)
        End Try
    End Sub

    <Fact>
    Public Sub AskTheUserOffersQuarantineRemoveAndAllowAndEachWorks()
        ' One file per choice, so each alert can be matched to its file by path.
        Dim a = Drop("ask1.exe", "ask one " & Now.Ticks)
        Dim b = Drop("ask2.exe", "ask two " & Now.Ticks)
        Dim c = Drop("ask3.exe", "ask three " & Now.Ticks)
        Dim f = Guard(a, b, c)
        Try
            S.fgaction = "Ask the User"
            ' Each file is queued alone and answered before the next, because the guard holds
            ' while rtpalert is set.
            For Each item In {Tuple.Create(a, "Quarantine"), Tuple.Create(b, "Remove"), Tuple.Create(c, "Allow")}
                Queue(f, item.Item1)
                Assert.True(WaitUntil(Function() Alert() IsNot Nothing AndAlso Alert().Label4.Text = Alert().found))
                Dim al = Alert()
                Assert.Equal(item.Item1, al.Label1.Text)
                Assert.True(al.Button2.Visible, "choice shown")
                Assert.True(f.rtpalert, "guard waits")
                Select Case item.Item2
                    ' Button2 quarantines, Button3 removes and Button4 allows. The checks after
                    ' the loop verify each result on disk.
                    Case "Quarantine" : al.Button2.PerformClick()
                    Case "Remove" : al.Button3.PerformClick()
                    Case Else : al.Button4.PerformClick()
                End Select
                ' Each of the three answers clears rtpalert as soon as the button is clicked.
                Assert.False(f.rtpalert)
                Pump(50)
            Next
            Assert.False(File.Exists(a))
            Assert.Contains(a & "|", File.ReadAllText(Path.Combine(AppDir, "quarantine", "quarantinedata.txt")))
            Assert.False(File.Exists(b))
            ' Removal leaves no quarantine record, unlike file a.
            Assert.DoesNotContain(b & "|", File.ReadAllText(Path.Combine(AppDir, "quarantine", "quarantinedata.txt")))
            Assert.True(File.Exists(c))
            Assert.Contains(c, f.localwhitelist)
            ' Allow writes the path to the in-memory list and to localwhitelist.db, which is why
            ' Drop uses fresh names.
            Assert.Contains(c, File.ReadAllLines(Path.Combine(AppDir, "localwhitelist.db")))
        Finally
            ' Only the in-memory entry is removed. The database line stays, but no later run
            ' reuses this path.
            f.localwhitelist.Remove(c)
            Restore(f)
        End Try
    End Sub

    <Fact>
    Public Sub HeuristicPatternsAlertAtTheChosenLevel()
        Dim one = Drop("h1.exe", "HEURA " & Now.Ticks)
        Dim two = Drop("h2.exe", "HEURA HEURB " & Now.Ticks)
        ' No hashes are listed, so only the patterns below can flag these files.
        Dim f = Guard()
        Dim bytelist = DirectCast(GetF(f, "bytelist"), List(Of String))
        ' The live pattern list is replaced, so a copy is kept for Finally.
        Dim saved = bytelist.ToList()
        Try
            S.fghlevel = "Medium"
            bytelist.Clear()
            ' An entry is dash-separated hex bytes, a comma, then the name given on a match.
            bytelist.Add("48-45-55-52-41,Trojan.A")   ' HEURA
            bytelist.Add("48-45-55-52-42,Trojan.B")   ' HEURB
            ' At Medium one matching pattern is not enough: only h2 (two) is shown.
            Queue(f, one, two)
            Assert.True(WaitUntil(Function() Alert() IsNot Nothing AndAlso Alert().Visible))
            ' h1 matches only one pattern and raises no alert, so the first alert shown is h2's.
            Assert.Equal(two, Alert().Label1.Text)
            ' At Medium a heuristic hit is shown as Heur.Generic with the heurmedium text, not as
            ' the pattern's own name.
            Assert.Equal("Heur.Generic", Alert().Label3.Text)
            Assert.Equal(Alert().heurmedium, Alert().Label4.Text)
            ' The choice acts on it.
            Alert().Button3.PerformClick()
            ' h2 is gone while h1 remains, so h1 was let go and not acted on.
            Assert.False(File.Exists(two))
            Assert.True(File.Exists(one))
        Finally
            bytelist.Clear() : bytelist.AddRange(saved)
            Restore(f)
        End Try
    End Sub

    ''' <summary>
    ''' Each file is judged on its own: a signed copy of the program (a pattern in its DOS stub)
    ''' is spared only while it is as signed; the version string "CompanyName Microsoft
    ''' Corporation" spares no unsigned file; a .tmp file let go, or a file held open for writing,
    ''' leaves nothing that flags the next file.
    ''' </summary>
    <Fact>
    Public Sub EachFileIsJudgedByItsOwnIntactContent()
        Dim ctl = Drop("ctl.exe", "control " & Now.Ticks)
        Dim f = Guard(ctl)   ' first: the program's profile is where the test root goes
        Dim work = Path.Combine(Dir, "sign" & Now.Ticks)
        Directory.CreateDirectory(work)
        ' Runs a tool in the work folder and fails the test on a nonzero exit. It returns trimmed
        ' stdout, which the subject-hash call needs.
        Dim run = Function(exe As String, args As String)
                      Dim p = Process.Start(New ProcessStartInfo(exe, args) With {.WorkingDirectory = work, .UseShellExecute = False, .RedirectStandardOutput = True})
                      Dim out = p.StandardOutput.ReadToEnd()
                      p.WaitForExit()
                      Assert.True(p.ExitCode = 0, exe & " " & args)
                      Return out.Trim()
                  End Function
        Dim tools = "/usr/lib/mono/4.5/"
        Dim signed = Path.Combine(work, "signed.exe"), tampered = Path.Combine(work, "tampered.exe")
        Dim b = File.ReadAllBytes(Path.Combine(AppDir, "Telvevik Personal Guard.exe"))
        ' The pattern is written before signing, so the signed copy carries HEURX and is spared
        ' only by its signature.
        Text.Encoding.ASCII.GetBytes("HEURX").CopyTo(b, &H4E)
        File.WriteAllBytes(signed, b)
        run("mono", tools & "makecert.exe -r -n ""CN=Guard Test Root"" -sv root.pvk root.cer")
        run("mono", tools & "makecert.exe -n ""CN=Guard Test Vendor"" -iv root.pvk -ic root.cer -sv sign.pvk -eku 1.3.6.1.5.5.7.3.3 sign.cer")
        run("mono", tools & "cert2spc.exe sign.cer root.cer sign.spc")
        run("mono", tools & "signcode.exe -spc sign.spc -v sign.pvk signed.exe")
        run("openssl", "x509 -inform DER -in root.cer -out root.pem")
        Dim trust = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), ".mono/new-certs/Trust")
        Directory.CreateDirectory(trust)
        ' The root is trusted through a PEM file named by its subject hash plus ".0". Finally
        ' deletes it.
        Dim root = Path.Combine(trust, run("openssl", "x509 -in root.pem -noout -subject_hash") & ".0")
        File.Copy(Path.Combine(work, "root.pem"), root, True)
        b = File.ReadAllBytes(signed)
        ' Flipping one bit after signing breaks the signature but keeps the pattern, so
        ' tampered.exe must be flagged.
        b(&H60) = b(&H60) Xor 1   ' changed after signing, in the stub's text
        File.WriteAllBytes(tampered, b)
        Dim tmp = Drop("left.tmp", "not an executable " & Now.Ticks, mz:=False)
        ' Each character is followed by a null byte, giving the text in UTF-16LE, followed by the
        ' pattern in plain ASCII.
        Dim ms = Drop("ms.exe", String.Concat(("CompanyName" & vbNullChar & vbNullChar & "Microsoft Corporation").Select(Function(c) c & vbNullChar)) & " HEURX " & Now.Ticks)
        Dim locked = Drop("locked.exe", "locked " & Now.Ticks)
        Dim bytelist = DirectCast(GetF(f, "bytelist"), List(Of String))
        Dim saved = bytelist.ToList()
        ' Pumps first so the previous alert's close is handled, then waits for the next alert and
        ' returns its path.
        Dim nextAlert = Function()
                            Pump(50)
                            Assert.True(WaitUntil(Function() Alert() IsNot Nothing AndAlso Alert().Visible))
                            Return Alert().Label1.Text
                        End Function
        Try
            S.fghlevel = "High" : S.fgexe = True   ' the .tmp file is let go as not an executable
            bytelist.Clear()
            bytelist.Add("48-45-55-52-58,Trojan.X")   ' HEURX
            ' FileShare.None keeps every other open of locked.exe out while it is queued.
            Using hold As New FileStream(locked, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
                ' Queue order fixes the expected alerts: tampered, then ms, then ctl (by hash).
                ' tmp, signed and locked give none.
                Queue(f, tmp, signed, tampered, ms, locked, ctl)
                Assert.Equal(tampered, nextAlert())
                Assert.Equal("Heur.Suspicious", Alert().Label3.Text)
                Alert().Button3.PerformClick()
                Assert.Equal(ms, nextAlert())
                Alert().Button3.PerformClick()
                ' ctl comes next only if locked.exe raised no alert of its own.
                Assert.Equal(ctl, nextAlert())
            End Using
            Assert.True(File.Exists(signed))
        Finally
            bytelist.Clear() : bytelist.AddRange(saved)
            File.Delete(root)
            Restore(f)
        End Try
    End Sub

    <Fact>
    Public Sub WhitelistedFoldersAndSkippedExtensionsAreLeftAlone()
        Dim wl = Path.Combine(Dir, "allowed")
        Directory.CreateDirectory(wl)
        ' Watcher paths carry a backslash before the file name (see the first test).
        Dim inwl = wl & "\in.exe"
        File.WriteAllText(inwl, "MZ whitelisted " & Now.Ticks)
        Dim txt = Drop("notes.txt", "skipped ext " & Now.Ticks)
        Dim ctl = Drop("control.exe", "control " & Now.Ticks)
        ' All three hashes are listed, so a file that stays on disk was skipped, not missed.
        Dim f = Guard(inwl, txt, ctl)
        Try
            S.gamemode = True
            ' The folder is whitelisted, not the file, so anything under it is passed.
            f.localwhitelist.Add(wl)
            Queue(f, inwl, txt, ctl)
            ' ctl is queued last, so its removal marks the end of the batch. The pump gives time
            ' for any late action.
            Assert.True(WaitUntil(Function() Not File.Exists(ctl)))
            Pump(300)
            Assert.True(File.Exists(inwl))
            Assert.True(File.Exists(txt))
        Finally
            f.localwhitelist.Remove(wl)
            Restore(f)
        End Try
    End Sub

    <Fact>
    Public Sub SizeLimitSkipsLargerFiles()
        Dim big = Path.Combine(Dir, "big.exe")
        Using fs = File.Create(big)
            ' Two bytes are written, then SetLength extends the file to 5 × 1024 × 1024 =
            ' 5,242,880 bytes.
            fs.WriteByte(77) : fs.WriteByte(90)
            fs.SetLength(5 * 1024 * 1024)
        End Using
        Dim ctl = Drop("small.exe", "small " & Now.Ticks)
        Dim f = Guard(big, ctl)
        Try
            S.gamemode = True
            S.fgsizet = True
            ' At this setting the test expects big.exe, at exactly 5,242,880 bytes, to be skipped
            ' while the small control is removed.
            S.fgsize = "5MB"
            Queue(f, big, ctl)
            Assert.True(WaitUntil(Function() Not File.Exists(ctl)))
            Pump(300)
            Assert.True(File.Exists(big))
        Finally
            ' big.exe has a fixed name, so it is deleted rather than left for the next run.
            File.Delete(big)
            Restore(f)
        End Try
    End Sub

    <Fact>
    Public Sub OnlyExecutablesSkipsOtherFilesUntilItIsTurnedOff()
        Dim plain = Drop("plain.dat", "not an executable " & Now.Ticks, mz:=False)
        Dim ctl = Drop("ctl.exe", "exe " & Now.Ticks)
        Dim f = Guard(plain, ctl)
        Try
            S.gamemode = True
            Queue(f, plain, ctl)
            Assert.True(WaitUntil(Function() Not File.Exists(ctl)))
            Pump(300)
            Assert.True(File.Exists(plain))
            ' Queuing the same path again with fgexe off shows that the earlier skip came only
            ' from that setting.
            S.fgexe = False
            Queue(f, plain)
            Assert.True(WaitUntil(Function() Not File.Exists(plain)))
        Finally
            Restore(f)
        End Try
    End Sub

    <Fact>
    Public Sub SilentModeActsWithoutAnAlert()
        Dim p = Drop("silent.exe", "silent " & Now.Ticks)
        Dim f = Guard(p)
        Try
            S.gamemode = True
            Queue(f, p)
            Assert.True(WaitUntil(Function() Not File.Exists(p)))
            ' Gives a late alert time to appear before asserting that there is none.
            Pump(500)
            Assert.Null(Alert())
            Assert.False(f.rtpalert)
        Finally
            Restore(f)
        End Try
    End Sub

    <Fact>
    Public Sub FirstRunChecksRunningProgramsAlertsOnAListedOneAndWhitelistsTheRest()
        Dim prog = Path.Combine(Dir, "listed" & Now.Ticks)
        ' A copy of sleep gives a real running process whose file the test controls.
        File.Copy("/bin/sleep", prog, True)
        File.AppendAllText(prog, "listed " & Now.Ticks)   ' its own hash, not that of every sleep
        ' The copy needs the execute bit before Process.Start can run it.
        Process.Start("/bin/chmod", "+x """ & prog & """").WaitForExit()
        Dim f = MainForm()
        Dim md5s = DirectCast(GetF(f, "md5s"), List(Of String))
        Dim bytelist = DirectCast(GetF(f, "bytelist"), List(Of String))
        ' Both lists are cleared below, so copies are kept for Finally.
        Dim saved = bytelist.ToList(), savedmd5 = md5s.ToList()
        ' Only the listed program's hash: the check acts on every running program.
        md5s.Clear()
        md5s.Add(HashOf(prog))
        ' postinitial (the watcher and a second rtpthread) is not started again in the tests.
        Dim postthread As New Thread(Sub()
                             End Sub)
        ' An unstarted dummy thread stands where the form keeps postinitialthread. Its state
        ' leaving Unstarted shows the check reached the point where it starts that thread.
        SetF(f, "postinitialthread", postthread)
        ' sleep is asked to run 120 seconds, so it is still running when the check looks at
        ' running programs.
        Dim running = Process.Start(prog, "120")
        Try
            bytelist.Clear()
            S.fgexe = False   ' the listed program is not a Windows executable here
            S.first = True
            CallM(f, "prepproc")
            Assert.False(S.first)
            Assert.NotNull(Application.OpenForms.OfType(Of Melvera.initialscan)().FirstOrDefault())
            ' The long timeout covers the check going through every running program.
            Assert.True(WaitUntil(Function() Alert() IsNot Nothing AndAlso Alert().Label4.Text = Alert().cleaned, 120000))
            Assert.Equal(prog, Alert().Label1.Text)
            Alert().Close()
            Assert.True(WaitUntil(Function() postthread.ThreadState <> System.Threading.ThreadState.Unstarted, 120000))
            Assert.Null(Application.OpenForms.OfType(Of Melvera.initialscan)().FirstOrDefault())
            Dim wl = File.ReadAllLines(Path.Combine(AppDir, "localwhitelist.db"))
            ' The test runner's own executable is whitelisted, while the listed program is not and
            ' its file is gone.
            Assert.Contains(Process.GetCurrentProcess().MainModule.FileName, wl)
            Assert.DoesNotContain(prog, wl)
            Assert.False(File.Exists(prog))
        Finally
            ' Removing the file does not end the process, so it is killed if still running.
            If Not running.HasExited Then running.Kill()
            bytelist.Clear() : bytelist.AddRange(saved)
            md5s.Clear() : md5s.AddRange(savedmd5)
            ' first is reset so a later start does not repeat the first-run check.
            S.first = False
            Restore(f)
        End Try
    End Sub

End Class
