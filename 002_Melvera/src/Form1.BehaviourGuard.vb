Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Runtime.InteropServices.Marshal
Imports System.Threading
Imports Microsoft.Win32
Imports System.Security.Cryptography

Partial Public Class Form1
    Inherits Form

    ''' <summary>
    ''' Runs forever on its own thread, polling rather than waiting on events. When the file guard
    ''' or behaviour guard is on, it walks the process list only when it has changed, queuing each
    ''' new executable for the file guard and putting it through the hidden-file, name and
    ''' reputation checks. With the behaviour guard on it then checks running scripts and the four
    ''' startup keys. Handled paths go into behdb so later passes skip them, and localwhitelist
    ''' paths are skipped throughout.
    ''' </summary>
    Private Sub behaviorthread()
        Do
            ' Settings are read again on each pass, so switching a guard on or off takes effect
            ' after at most one pause.
            If My.Settings.fileguard = True Or My.Settings.behguard = True Then
                Dim obj = Process.GetProcesses
                ' The joined ids act as a fingerprint of the process list; processcount keeps the
                ' last one, so a pass with the same ids, e.g. "4,88,1020" twice, skips the whole
                ' per-process walk. Any start or exit changes the string and the whole list is
                ' walked again, with behdb and rtpdb keeping earlier paths from being redone.
                Dim ids As String = String.Join(",", obj.Select(Function(x) x.Id))
                If ids = processcount Then
                Else
                    processcount = ids
                    ' The Try is per process: MainModule throws for processes this one may not
                    ' open, such as system processes, and any failure in the checks below,
                    ' including a file read or cloud request error, skips just that process for
                    ' this pass.
                    For Each prc As Process In obj
                        Try
                            If Not prc.MainModule.FileName = Nothing Then
                                If My.Settings.fileguard = True Then
                                    If Not localwhitelist.Contains(prc.MainModule.FileName) Then
                                        ' rtpdb remembers every path already added, so each
                                        ' executable is added to rtpfs once however often it is
                                        ' started.
                                        If Not rtpdb.Contains(prc.MainModule.FileName) Then
                                            ' Under the lock the file guard's worker and the watchers use.
                                            SyncLock rtpfs
                                                rtpfs.Add(prc.MainModule.FileName)
                                                rtpdb.Add(prc.MainModule.FileName)
                                            End SyncLock
                                        End If
                                    End If
                                End If
                                ' The behaviour checks are independent of the file guard step
                                ' above, so one path can be queued for the file guard and also
                                ' judged here.
                                If My.Settings.behguard = True Then
                                    If Not localwhitelist.Contains(prc.MainModule.FileName) Then
                                        ' behdb holds paths that already have a verdict, whatever
                                        ' it was, so a path is hashed and checked again only while
                                        ' it is not in behdb.
                                        If Not behdb.Contains(prc.MainModule.FileName) Then
                                            ' The file's MD5 is built as 32 uppercase hex digits,
                                            ' the form compared against whitelist below and sent
                                            ' in the cloud lookup.
                                            Dim objMD5 As New System.Security.Cryptography.MD5CryptoServiceProvider
                                            Dim objFS As New System.IO.FileStream(prc.MainModule.FileName, FileMode.Open, FileAccess.Read, FileShare.Read, 8192)
                                            objMD5.ComputeHash(objFS)
                                            Dim HashValue As Byte()
                                            HashValue = objMD5.Hash
                                            Dim objSB As New StringBuilder
                                            Dim b As Byte
                                            For Each b In HashValue
                                                objSB.Append(String.Format("{0:X2}", b))
                                            Next
                                            objFS.Close()
                                            ' The hidden-file check runs only with bgiprocess on,
                                            ' and the name and reputation checks only with
                                            ' bgsmart; both can apply to the same process in one
                                            ' pass.
                                            If My.Settings.bgiprocess = True Then
                                                Dim attrs = My.Computer.FileSystem.GetFileInfo(prc.MainModule.FileName)
                                                Dim attributes As FileAttributes = attrs.Attributes
                                                ' Only the Hidden attribute bit is tested, so a
                                                ' hidden executable with other attributes set still
                                                ' matches.
                                                If (attributes And FileAttributes.Hidden) > 0 Then
                                                    ' In game mode no alert is shown, but the path still
                                                    ' goes into behdb, so it is not raised later once
                                                    ' game mode ends.
                                                    If My.Settings.gamemode = False Then
                                                        If Not objSB.ToString = "00" Then
                                                            ' A hidden file whose hash is on whitelist goes into
                                                            ' localwhitelist, so later passes skip it before
                                                            ' hashing.
                                                            If Not whitelist.Contains(objSB.ToString) Then
                                                                ' startupalertb is raised before the alert opens;
                                                                ' the alert clears it on close, and the script check
                                                                ' below stays quiet while it is set.
                                                                startupalertb = True
                                                                showhidalert(prc.MainModule.FileName)
                                                                behdb.Add(prc.MainModule.FileName)
                                                            Else
                                                                localwhitelist.Add(prc.MainModule.FileName)
                                                                behdb.Add(prc.MainModule.FileName)
                                                            End If
                                                        End If
                                                    Else
                                                        behdb.Add(prc.MainModule.FileName)
                                                    End If
                                                End If
                                            End If
                                            If (My.Settings.bgsmart = True) Then
                                                ' Names that hide an executable or script behind a
                                                ' document or media extension, e.g.
                                                ' "invoice.pdf.exe", alert at once; the path also
                                                ' goes into behdb, which keeps the reputation step
                                                ' below from raising a second smart alert for it.
                                                If (prc.MainModule.FileName.ToLower.EndsWith(".pdf.exe") Or prc.MainModule.FileName.ToLower.EndsWith(".doc.exe") Or prc.MainModule.FileName.ToLower.EndsWith(".mp3.exe") Or prc.MainModule.FileName.ToLower.EndsWith(".mp4.exe") Or prc.MainModule.FileName.ToLower.EndsWith(".png.exe") Or prc.MainModule.FileName.ToLower.EndsWith(".jpg.exe") Or prc.MainModule.FileName.ToLower.ToLower.EndsWith(".gif.exe") Or prc.MainModule.FileName.ToLower.EndsWith(".doc.js") Or prc.MainModule.FileName.ToLower.EndsWith(".mp3.js") Or prc.MainModule.FileName.ToLower.EndsWith(".mp4.js") Or prc.MainModule.FileName.ToLower.EndsWith(".png.js") Or prc.MainModule.FileName.ToLower.EndsWith(".jpg.js") Or prc.MainModule.FileName.ToLower.ToLower.EndsWith(".gif.js") Or prc.MainModule.FileName.ToLower.ToLower.EndsWith(".zip.js") Or prc.MainModule.FileName.ToLower.ToLower.EndsWith(".rar.js")) Then
                                                    startupalertb = True
                                                    behdb.Add(prc.MainModule.FileName)
                                                    showsmartalert(prc.MainModule.FileName)
                                                End If
                                                Dim fl1 As New System.IO.FileInfo(prc.MainModule.FileName)
                                                Dim fl1l As Long = fl1.Length
                                                Dim fl1send = fl1l.ToString
                                                ' fl1send is the length as text and is converted
                                                ' back for the comparison; only files under 5242880
                                                ' bytes (5 MiB, 5 × 1024 × 1024) get the reputation
                                                ' check, and larger ones, unless recorded above,
                                                ' stay out of behdb and are hashed again on each
                                                ' changed process list.
                                                If fl1send < 5242880 Then
                                                    ' Only files for which checkfile returns False are
                                                    ' scored; others get no verdict here.
                                                    If checkfile(prc.MainModule.FileName) = False Then
                                                        ' level is a score out of 3: 2 for an empty
                                                        ' CompanyName or one not in My.Settings.company, and
                                                        ' 1 for a file created within the last two days.
                                                        ' Only 3 passes "level > 2", so both must hold: a
                                                        ' new file with no company scores 3 and is looked up
                                                        ' in the cloud, while a new file from a listed
                                                        ' company scores 1 and is just recorded in behdb.
                                                        level = 0
                                                        Dim info As FileVersionInfo = FileVersionInfo.GetVersionInfo(prc.MainModule.FileName)
                                                        Dim attrs = My.Computer.FileSystem.GetFileInfo(prc.MainModule.FileName)
                                                        If info.CompanyName = "" Then
                                                            level = level + 2
                                                        Else
                                                            If Not My.Settings.company.Contains(info.CompanyName) Then
                                                                level = level + 2
                                                            End If
                                                        End If
                                                        If attrs.CreationTime > System.DateTime.Now.AddDays(-2) Then
                                                            level = level + 1
                                                        End If
                                                        If level > 2 Then
                                                            ' The lookup posts "data=" plus the MD5 hex as form
                                                            ' data to the My.Settings.cloudscan address; the
                                                            ' reply is "notfound" or two counts separated by a
                                                            ' comma.
                                                            Dim wb As New WebClient
                                                            wb.Headers("content-type") = "application/x-www-form-urlencoded"
                                                            wb.UseDefaultCredentials = True
                                                            Dim wresp As String = wb.UploadString(My.Settings.cloudscan, "data=" & objSB.ToString)
                                                            If Not wresp.ToLower = "notfound" Then
                                                                Dim wr As String() = wresp.Split(",")
                                                                ' The counts are converted implicitly from text, so
                                                                ' a reply that is not two numbers throws and the
                                                                ' Catch drops the process for this pass.
                                                                Dim c1 As Integer = wr(0)
                                                                Dim c2 As Integer = wr(1)
                                                                ' Only a margin of 2 or more decides: "5,2" (3) adds
                                                                ' the path to whitelist, "1,4" (-3) gives the cloud
                                                                ' alert, and "3,2" (1) or "2,2" (0) gives neither
                                                                ' and leaves the verdict to the block below.
                                                                If c1 - c2 > 1 Then
                                                                    whitelist.Add(prc.MainModule.FileName)
                                                                Else
                                                                    If c1 - c2 < -1 Then
                                                                        startupalertb = True
                                                                        behdb.Add(prc.MainModule.FileName)
                                                                        showcloudalert(prc.MainModule.FileName)
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                        ' Runs after the cloud step for every score of 3: a
                                                        ' path whitelisted above is just recorded, a path
                                                        ' already in behdb from the name or cloud alert gets
                                                        ' nothing more, and any other, including a
                                                        ' "notfound" reply or a close vote, gets the smart
                                                        ' alert.
                                                        If level > 2 Then
                                                            If whitelist.Contains(prc.MainModule.FileName) Then
                                                                behdb.Add(prc.MainModule.FileName)
                                                            Else
                                                                If Not behdb.Contains(prc.MainModule.FileName) Then
                                                                    startupalertb = True
                                                                    behdb.Add(prc.MainModule.FileName)
                                                                    showsmartalert(prc.MainModule.FileName)
                                                                End If
                                                            End If
                                                        Else
                                                            behdb.Add(prc.MainModule.FileName)
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Catch ex As Exception
                        End Try
                    Next
                End If
            End If
            ' These checks run on every pass, whether or not the process list changed, and even
            ' when the file guard is off.
            If My.Settings.behguard = True Then
#Region "script"
                If (My.Settings.bgscript = True) Then
                    Try
                        ' The cheap name lookup comes first, so the WMI query for each script
                        ' host's command line runs only while a WScript process exists.
                        Dim scripts = Process.GetProcessesByName("WScript")
                        If scripts.Count > 0 Then
                            Dim wmi
                            ' WMI is reached through late binding on an untyped object, so
                            ' ExecQuery and CommandLine are resolved at run time.
                            wmi = GetObject("WinMgmts:Root\Cimv2")
                            Dim processes, scriptprocess
                            processes = wmi.ExecQuery("Select * From Win32_Process where name = 'wscript.exe'")
                            For Each scriptprocess In processes
                                Dim cmd As String = scriptprocess.CommandLine
                                ' The pattern takes quoted runs or runs of non-spaces, strips the
                                ' quotes and drops host switches starting with "//". For
                                ' "C:\Windows\System32\WScript.exe" //B "C:\a b\x.vbs" arg the
                                ' tokens are the host path, C:\a b\x.vbs and arg, so cmds(1) is
                                ' the script.
                                Dim cmds As String() = RegularExpressions.Regex.Matches(cmd, """[^""]*""|\S+").Cast(Of RegularExpressions.Match).Select(Function(m) m.Value.Trim("""")).Where(Function(a) Not a.StartsWith("//")).ToArray
                                If Not localwhitelist.Contains(cmds(1)) Then
                                    If Not behdb.Contains(cmds(1)) Then
                                        Dim dts = My.Computer.FileSystem.GetFileInfo(cmds(1))
                                        ' Only scripts whose file was created within the last day
                                        ' are considered; older ones are not put in behdb and are
                                        ' looked at again on later passes.
                                        If dts.CreationTime > System.DateTime.Now.AddDays(-1) Then
                                            ' While another alert is open the script is neither
                                            ' shown nor recorded, so it is picked up again once
                                            ' that alert closes.
                                            If Not startupalertb = True Then
                                                If My.Settings.gamemode = False Then
                                                    startupalertb = True
                                                    behdb.Add(cmds(1))
                                                    showscriptalert(cmds(1))
                                                Else
                                                    behdb.Add(cmds(1))
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    Catch ex As Exception
                    End Try
                End If
#End Region
#Region "startup"
                ' The four Run and RunOnce keys below are handled alike, each with its own saved
                ' value count (rcount, r2count, r3count, r4count) and its own number for
                ' showstartalert; game mode skips all four.
                If (My.Settings.bgstartup = True) Then
#Region "HKEY_LOCAL_MACHINE1"
                    If My.Settings.gamemode = False Then
                        Dim Run As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run")
                        If Run Is Nothing Then
                        Else
                            ' A key is rescanned only when its value count differs from the last
                            ' pass, so an entry changed in place, or one removed while another is
                            ' added, leaves the count alone and is not looked at.
                            If Not rcount = Run.ValueCount Then
                                rcount = Run.ValueCount
                                Dim i As Integer = 0
                                For i = 0 To Run.ValueCount - 1
                                    Try
                                        ' The command is cut down to a path: quotes are removed
                                        ' and everything from the first "/" on is dropped, so
                                        ' "C:\Tools\app.exe" becomes C:\Tools\app.exe. A value
                                        ' that cannot become text throws here, and the Try skips
                                        ' just that value.
                                        Dim cmd As String = Run.GetValue(Run.GetValueNames.GetValue(i))
                                        If cmd.Contains("""") Then
                                            cmd = cmd.Replace("""", "")
                                        End If
                                        If cmd.Contains("/") Then
                                            Dim cmds As String() = cmd.Split("/")
                                            cmd = cmds(0)
                                        End If
                                        If Not localwhitelist.Contains(cmd) Then
                                            If Not behdb.Contains(cmd) Then
                                                ' When cmd is not an existing file, e.g. "C:\app.exe
                                                ' -silent" with its arguments still attached, there
                                                ' is nothing to hash, so the entry is alerted at
                                                ' once.
                                                If File.Exists(cmd) Then
                                                    Dim objMD5 As New System.Security.Cryptography.MD5CryptoServiceProvider
                                                    Dim objFS As New System.IO.FileStream(cmd, FileMode.Open, FileAccess.Read, FileShare.Read, 8192)
                                                    objMD5.ComputeHash(objFS)
                                                    Dim HashValue As Byte()
                                                    HashValue = objMD5.Hash
                                                    Dim hashvalues As New StringBuilder
                                                    For Each b In HashValue
                                                        hashvalues.Append(String.Format("{0:X2}", b))
                                                    Next
                                                    objFS.Close()
                                                    ' A hash on whitelist moves the path to
                                                    ' localwhitelist, which later passes check before
                                                    ' hashing.
                                                    If Not whitelist.Contains(hashvalues.ToString) Then
                                                        startupalertb = True
                                                        behdb.Add(cmd)
                                                        ' The alert gets the raw value, quotes and switches
                                                        ' included, the key number 1 for HKLM Run, and the
                                                        ' value name, which together identify the entry.
                                                        showstartalert(Run.GetValue(Run.GetValueNames.GetValue(i)), "1", Run.GetValueNames(i))
                                                    Else
                                                        localwhitelist.Add(cmd)
                                                        behdb.Add(cmd)
                                                    End If
                                                Else
                                                    startupalertb = True
                                                    showstartalert(Run.GetValue(Run.GetValueNames.GetValue(i)), "1", Run.GetValueNames(i))
                                                    behdb.Add(cmd)
                                                End If
                                            End If
                                        End If
                                    Catch ex As Exception
                                    End Try
                                Next
                                i = 0
                            End If
                            ' The key is reopened and closed on each pass, so no handle is held
                            ' while the thread sleeps.
                            Run.Close()
                        End If
#End Region
#Region "HKEY_CURRENT_USER1"
                        ' The HKCU keys are opened writable, unlike the HKLM ones, which are
                        ' opened for reading only.
                        Dim Run1 As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", True)
                        If Run1 Is Nothing Then
                        Else
                            ' Same count test as above, against r2count; a change in HKCU Run does
                            ' not rescan the other keys, and its alerts carry number 2.
                            If Not r2count = Run1.ValueCount Then
                                r2count = Run1.ValueCount
                                Dim i As Integer = 0
                                For i = 0 To Run1.ValueCount - 1
                                    Try
                                        Dim cmd As String = Run1.GetValue(Run1.GetValueNames.GetValue(i))
                                        If cmd.Contains("""") Then
                                            cmd = cmd.Replace("""", "")
                                        End If
                                        If cmd.Contains("/") Then
                                            Dim cmds As String() = cmd.Split("/")
                                            cmd = cmds(0)
                                        End If
                                        If Not localwhitelist.Contains(cmd) Then
                                            If Not behdb.Contains(cmd) Then
                                                If My.Settings.gamemode = False Then
                                                    If File.Exists(cmd) Then
                                                        Dim objMD5 As New System.Security.Cryptography.MD5CryptoServiceProvider
                                                        Dim objFS As New System.IO.FileStream(cmd, FileMode.Open, FileAccess.Read, FileShare.Read, 8192)
                                                        objMD5.ComputeHash(objFS)
                                                        Dim HashValue As Byte()
                                                        HashValue = objMD5.Hash
                                                        Dim hashvalues As New StringBuilder
                                                        For Each b In HashValue
                                                            hashvalues.Append(String.Format("{0:X2}", b))
                                                        Next
                                                        objFS.Close()
                                                        If Not whitelist.Contains(hashvalues.ToString) Then
                                                            startupalertb = True
                                                            showstartalert(Run1.GetValue(Run1.GetValueNames.GetValue(i)), "2", Run1.GetValueNames(i))
                                                            behdb.Add(cmd)
                                                        Else
                                                            localwhitelist.Add(cmd)
                                                            behdb.Add(cmd)
                                                        End If
                                                    Else
                                                        startupalertb = True
                                                        showstartalert(Run1.GetValue(Run1.GetValueNames.GetValue(i)), "2", Run1.GetValueNames(i))
                                                        behdb.Add(cmd)
                                                    End If
                                                End If
                                            End If
                                        End If
                                    Catch ex As Exception
                                    End Try
                                Next
                                i = 0
                            End If
                            Run1.Close()
                        End If
#End Region
#Region "HKEY_LOCAL_MACHINE2"
                        ' HKLM RunOnce: same steps, number 3 for the alert.
                        Dim RunOnce As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\RunOnce")
                        If RunOnce Is Nothing Then
                        Else
                            If Not r3count = RunOnce.ValueCount Then
                                r3count = RunOnce.ValueCount
                                Dim i As Integer = 0
                                For i = 0 To RunOnce.ValueCount - 1
                                    Try
                                        Dim cmd As String = RunOnce.GetValue(RunOnce.GetValueNames.GetValue(i))
                                        If cmd.Contains("""") Then
                                            cmd = cmd.Replace("""", "")
                                        End If
                                        If cmd.Contains("/") Then
                                            Dim cmds As String() = cmd.Split("/")
                                            cmd = cmds(0)
                                        End If
                                        If Not localwhitelist.Contains(cmd) Then
                                            If Not behdb.Contains(cmd) Then
                                                If My.Settings.gamemode = False Then
                                                    If File.Exists(cmd) Then
                                                        Dim objMD5 As New System.Security.Cryptography.MD5CryptoServiceProvider
                                                        Dim objFS As New System.IO.FileStream(cmd, FileMode.Open, FileAccess.Read, FileShare.Read, 8192)
                                                        objMD5.ComputeHash(objFS)
                                                        Dim HashValue As Byte()
                                                        HashValue = objMD5.Hash
                                                        Dim hashvalues As New StringBuilder
                                                        For Each b In HashValue
                                                            hashvalues.Append(String.Format("{0:X2}", b))
                                                        Next
                                                        objFS.Close()
                                                        If Not whitelist.Contains(hashvalues.ToString) Then
                                                            startupalertb = True
                                                            showstartalert(RunOnce.GetValue(RunOnce.GetValueNames.GetValue(i)), "3", RunOnce.GetValueNames(i))
                                                            behdb.Add(cmd)
                                                        Else
                                                            localwhitelist.Add(cmd)
                                                            behdb.Add(cmd)
                                                        End If
                                                    Else
                                                        startupalertb = True
                                                        showstartalert(RunOnce.GetValue(RunOnce.GetValueNames.GetValue(i)), "3", RunOnce.GetValueNames(i))
                                                        behdb.Add(cmd)
                                                    End If
                                                End If
                                            End If
                                        End If
                                    Catch ex As Exception
                                    End Try
                                Next
                                i = 0
                            End If
                            RunOnce.Close()
                        End If
#End Region
#Region "HKEY_CURRENT_USER2"
                        ' HKCU RunOnce, opened writable like HKCU Run; number 4 for the alert.
                        Dim RunOnce1 As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\RunOnce", True)
                        If RunOnce1 Is Nothing Then
                        Else
                            If Not r4count = RunOnce1.ValueCount Then
                                r4count = RunOnce1.ValueCount
                                Dim i As Integer = 0
                                For i = 0 To RunOnce1.ValueCount - 1
                                    Try
                                        Dim cmd As String = RunOnce1.GetValue(RunOnce1.GetValueNames.GetValue(i))
                                        If cmd.Contains("""") Then
                                            cmd = cmd.Replace("""", "")
                                        End If
                                        If cmd.Contains("/") Then
                                            Dim cmds As String() = cmd.Split("/")
                                            cmd = cmds(0)
                                        End If
                                        If Not localwhitelist.Contains(cmd) Then
                                            If Not behdb.Contains(cmd) Then
                                                If My.Settings.gamemode = False Then
                                                    If File.Exists(cmd) Then
                                                        Dim objMD5 As New System.Security.Cryptography.MD5CryptoServiceProvider
                                                        Dim objFS As New System.IO.FileStream(cmd, FileMode.Open, FileAccess.Read, FileShare.Read, 8192)
                                                        objMD5.ComputeHash(objFS)
                                                        Dim HashValue As Byte()
                                                        HashValue = objMD5.Hash
                                                        Dim hashvalues As New StringBuilder
                                                        For Each b In HashValue
                                                            hashvalues.Append(String.Format("{0:X2}", b))
                                                        Next
                                                        objFS.Close()
                                                        If Not whitelist.Contains(hashvalues.ToString) Then
                                                            startupalertb = True
                                                            showstartalert(RunOnce1.GetValue(RunOnce1.GetValueNames.GetValue(i)), "4", RunOnce1.GetValueNames(i))
                                                            behdb.Add(cmd)
                                                        Else
                                                            localwhitelist.Add(cmd)
                                                            behdb.Add(cmd)
                                                        End If
                                                    Else
                                                        startupalertb = True
                                                        showstartalert(RunOnce1.GetValue(RunOnce1.GetValueNames.GetValue(i)), "4", RunOnce1.GetValueNames(i))
                                                        behdb.Add(cmd)
                                                    End If
                                                End If
                                            End If
                                        End If
                                    Catch ex As Exception
                                    End Try
                                Next
                                i = 0
                            End If
                            RunOnce1.Close()
                        End If
#End Region
                    End If
                End If
#End Region
                ' A 2 s pause follows the behaviour checks; with the behaviour guard off the pause
                ' is 4 s, which is also how the loop idles when both guards are off.
                Thread.Sleep(2000)
            Else
                Thread.Sleep(4000)
            End If
        Loop
    End Sub
End Class
