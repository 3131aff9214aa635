' Scans the queued paths, flags files by signer, MD5 hash and byte-pattern rules, quarantines hits
' when set to, and can run registry rules from reglist.db first. scanner walks scannerlist, reads
' each file into the shared bytes hex dump, and checks it against the malvendor, whitelist, md5s
' and bytelist lists. Every form update goes through Invoke, and each report is followed by
' showthreatcount so the counter stays in step. dela does the quarantine, regscan runs the
' registry rules using loadregdb, and savelog writes the finished ListView1 rows to a log. The
' scan ends with a fixed sequence of UI updates and clears scannerlist, dirdb and the stopwatch.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Text
Imports System.Windows.Forms.ListViewItem

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works through scannerlist one path at a time and reports through Invoke, so every label,
    ''' list and counter change runs on the form's thread. It relies on scannerlist already being
    ''' filled and on localwhitelist, whitelist, md5s, malvendor and bytelist being loaded.
    ''' </summary>
    Private Sub scanner()
        ' With Resume Next, a statement that throws (a locked file, a denied read, a bad
        ' certificate) is passed over and the next statement runs, so one bad file never ends the
        ' loop.
        On Error Resume Next
        ' The registry rules run only on a non-custom scan. A custom scan consumes the flag here,
        ' so the next scan is a full one again unless the flag is set again.
        If iscustomscan = False Then
            regscan()
        Else
            iscustomscan = False
        End If

        ' dirdb is rebuilt from localwhitelist on every scan: only entries that exist as
        ' directories go in, each ending in a backslash.
        dirdb.Clear()
        For Each item In localwhitelist
            If item <> "" Then
                ' A drive root such as "C:\" already ends in a backslash and is 3 characters long.
                ' Any other folder gets one added, so "C:\Tools" becomes "C:\Tools\" and the later
                ' prefix test does not also match "C:\ToolsOld\a.exe".
                If item.Length <> 3 Then
                    item = item + "\"
                End If
                If Directory.Exists(item) Then
                    dirdb.Add(item)
                End If
            End If
        Next
        ' scanqueued runs only after dirdb is ready and before the first file is checked.
        Invoke(New MethodInvoker(AddressOf scanqueued))

        For Each item In scannerlist
            ' Button10 (Cancel Scan) sets cancelbtn: the scan ends before the next file.
            If cancelbtn = True Then
                cancelbtn = False
                Exit Sub
            End If
            ' ScannedFile carries the path and this form so its report methods, invoked later on
            ' the form's thread, know which file and which form to update.
            Dim scanfile As New ScannedFile With {
                .filepath = item,
                .form = Me
            }

            ' viruss holds the path of the file now being checked. It changes on every pass,
            ' including for files that are skipped further down.
            viruss = scanfile.filepath
            Dim bytedetect = False
            Dim virusfound = False
            Dim detected = 0
            Dim vendversiondetected = 0
            Dim bytefound = False

            Dim extension = Path.GetExtension(scanfile.filepath).ToLower
            ' scanned counts every path taken from the list, including those skipped just below as
            ' whitelisted, under a whitelisted folder, .infected, empty or too large.
            scanned += 1
            If localwhitelist.Contains(scanfile.filepath) Then
                Continue For
            End If
            ' Prefix test against the whitelisted folders. The first folder that matches ends the
            ' search, and vendversiondetected = 1 then skips the file.
            If dirdb.Count <> 0 Then
                For Each itemy In dirdb
                    If itemy <> "" Then
                        If scanfile.filepath.StartsWith(itemy) Then
                            vendversiondetected = 1
                            Exit For
                        End If
                    End If
                Next
                If vendversiondetected = 1 Then Continue For
            End If

            ' dela names every quarantine copy with this extension, so quarantined copies are
            ' never scanned again.
            If extension = ".infected" Then
                Continue For

            End If
            Dim info As New IO.FileInfo(scanfile.filepath)
            Dim size = info.Length
            ' A file of length 0 holds nothing to find, and a link has length 0 on Windows. Under
            ' Mono device and /proc files report 0 and links (/dev/stdin, /dev/fd) the length of
            ' their target's name: read, they never end or block.
            If size = 0 Or (info.Attributes And FileAttributes.ReparsePoint) <> 0 Then Continue For
            Dim filelength As String
            filelength = size.ToString
            ' With the size limit on, a file at or above the chosen limit is skipped entirely.
            ' Each limit is megabytes times 1048576, e.g. 10 × 1048576 = 10485760. If scansize
            ' holds any other text, bytedetect stays False and the file still goes on to hashing.
            If My.Settings.scansizet = True Then
                If My.Settings.scansize = "5MB" Then
                    If filelength < 5242880 Then
                        bytedetect = True
                    Else
                        Continue For
                    End If
                ElseIf My.Settings.scansize = "10MB" Then
                    If filelength < 10485760 Then
                        bytedetect = True
                    Else
                        Continue For
                    End If
                ElseIf My.Settings.scansize = "25MB" Then
                    If filelength < 26214400 Then
                        bytedetect = True
                    Else
                        Continue For
                    End If
                ElseIf My.Settings.scansize = "50MB" Then
                    If filelength < 52428800 Then
                        bytedetect = True
                    Else
                        Continue For
                    End If
                ElseIf My.Settings.scansize = "100MB" Then
                    If filelength < 104857600 Then
                        bytedetect = True
                    Else
                        Continue For
                    End If
                End If

            Else
                ' With the limit off, files under 25 MB get byte rules. Larger files are not
                ' skipped: they skip the byte rules but are still hashed.
                If filelength < 26214400 Then
                    bytedetect = True
                End If
            End If
            ' The file can vanish between being queued and being read. If so, it is neither read,
            ' hashed nor reported.
            If File.Exists(scanfile.filepath) Then
                If bytedetect = True Then

                    Dim filez As New FileInfo(scanfile.filepath)
                    Dim numBytes As Long = filez.Length
                    ' The whole file is read into memory in one call, which is why reading is kept
                    ' to files under the size limits above.
                    Dim readstream As New FileStream(scanfile.filepath, FileMode.Open, FileAccess.Read, FileShare.Read)
                    Dim br As New BinaryReader(readstream)
                    ' data starts empty for each file, so a file that cannot be opened or read
                    ' leaves an empty dump, not the previous file's.
                    Dim data As Byte() = {}
                    data = br.ReadBytes(CInt(numBytes))

                    ' BitConverter writes each byte as two uppercase hex digits joined by hyphens,
                    ' so n bytes give 3n−1 characters. A whole-byte pattern like "4D-5A" can only
                    ' match where a hyphen falls after two digits, so it always lines up on byte
                    ' boundaries.
                    bytes = BitConverter.ToString(data)
                    br.Close()
                    readstream.Close()

                    ' With scanexe on, only files starting with 4D-5A go on, and bytes is cleared
                    ' for the skipped ones. With it off, other files are still hashed, but
                    ' bytedetect = False keeps them out of the byte rules.
                    If My.Settings.scanexe = True Then
                        If bytes.StartsWith("4D-5A") = True Then

                        Else
                            bytes = ""
                            Continue For
                        End If
                    Else

                        If bytes.StartsWith("4D-5A") = True Then

                        Else
                            bytedetect = False
                        End If

                    End If

                Else
                    ' Files too large for byte reading cannot be checked for 4D-5A, so with
                    ' scanexe on the extension decides instead: only .exe, .dll, .scr and .js go
                    ' on to hashing.
                    If My.Settings.scanexe = True Then
                        If extension = ".exe" Or extension = ".dll" Or extension = ".scr" Or extension = ".js" Then
                        Else
                            Continue For
                        End If

                    End If

                End If

                ' The MD5 is computed for every file that reaches this point, whatever its size,
                ' reading through an 8 KB buffered stream rather than the in-memory dump.
                Dim md5 As New MD5CryptoServiceProvider()
                Dim fs As New System.IO.FileStream(scanfile.filepath, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read, 8192)
                md5.ComputeHash(fs)
                Dim hash As Byte() = {}
                hash = md5.Hash
                ' The hash becomes 32 uppercase hex digits. whitelist and md5s are compared as
                ' text against this form, so their entries must be written the same way.
                Dim stringBuilder As New StringBuilder()
                For Each b As Byte In hash

                    stringBuilder.Append(String.Format("{0:X2}", b))

                Next

                fs.Close()

                ' A hash on the whitelist ends all checks for this file: no signer, hash or byte
                ' rule is tried.
                If whitelist.Contains(stringBuilder.ToString) Then
                    bytes = ""
                Else
                    scanfile.vendor = ""
                    ' The signer match is tried only when checkfile returns True for the path. A
                    ' match sets detected = 1, which turns off both the md5s lookup and the byte
                    ' rules below.
                    If checkfile(scanfile.filepath) = True Then

                        ' malvendor lines are "subject-text|detection-name". The first entry whose
                        ' text appears anywhere in the signer's subject wins. Its name goes into
                        ' scanfile.vendor.
                        For i = 0 To malvendor.Count - 1

                            Dim linev = malvendor(i)
                            Dim parts() As String = linev.Split("|")
                            '========Compare the subject of the file's signing certificate with the vendor list====
                            Dim cer As System.Security.Cryptography.X509Certificates.X509Certificate = System.Security.Cryptography.X509Certificates.X509Certificate.CreateFromSignedFile(scanfile.filepath)
                            Dim certificate As New System.Security.Cryptography.X509Certificates.X509Certificate2(cer)
                            Dim subjectname As String = certificate.SubjectName.Name()
                            ' Contains is a case-sensitive substring test, so a short or empty
                            ' subject-text part in malvendor matches many signers.
                            If subjectname.Contains(parts(0)) Then
                                detected = 1
                                scanfile.vendor = parts(1)
                                Exit For

                            End If
                        Next
                    End If
                    ' md5s is consulted only when no signer matched. A hit sets virusfound, which
                    ' is reported after the byte rules unless one of them reports first.
                    If detected = 0 Then

                        If md5s.Contains(stringBuilder.ToString) Then
                            virusfound = True
                        End If

                    End If
                    If detected = 1 Then



                        ' The signer match is reported immediately, and nothing later reports this
                        ' file again, since the byte rules need detected = 0.
                        Invoke(New MethodInvoker(AddressOf scanfile.reportvendor))
                        Invoke(New MethodInvoker(AddressOf showthreatcount))

                    End If
                    ' Byte rules run only when no signer matched, heuristics are on, the file was
                    ' read into bytes and it still exists.
                    If detected = 0 Then
                        If My.Settings.scanheur = True Then
                            If bytedetect = True Then
                                If File.Exists(scanfile.filepath) Then
                                    ' The rules are skipped only when the dump holds that text and
                                    ' checkfile also accepts the file. Either condition alone
                                    ' still lets the rules run.
                                    If Not (bytes.Contains("43-00-6F-00-6D-00-70-00-61-00-6E-00-79-00-4E-00-61-00-6D-00-65-00-00-00-00-00-4D-00-69-00-63-00-72-00-6F-00-73-00-6F-00-66-00-74-00-20-00-43-00-6F-00-72-00-70-00-6F-00-72-00-61-00-74-00-69-00-6F-00-6E") AndAlso checkfile(scanfile.filepath)) Then  'CompanyNameMicrosoft Corporation ----- informations, in a validly signed file
                                        ' countbytes counts every bytelist pattern found so far,
                                        ' including lines with an empty second field. Each later
                                        ' match is tested against the current level's threshold.
                                        Dim countbytes = 0
                                        For i = 0 To bytelist.Count - 1
                                            Dim match As New ScannedFile.PatternMatch With {
                            .file = scanfile
                        }
                                            ' A bytelist line is comma-separated: field 0 is the
                                            ' hex pattern searched for in bytes, and field 1 must
                                            ' be non-empty for the line to report. match keeps the
                                            ' fields so report can use them.
                                            match.entry = bytelist(i).Split(",")
                                            If bytes.Contains(match.entry(0)) Then
                                                countbytes += 1

                                                If match.entry(1) <> "" Then
                                                    ' A line whose text contains "adware" in any case is
                                                    ' reported whatever checkfile says. Any other line
                                                    ' is reported only when checkfile returns False for
                                                    ' the file.
                                                    If bytelist(i).ToLower.Contains("adware") Then
                                                        ' When the hash also matched, a line containing
                                                        ' "suspicious" is never reported, and a report sets
                                                        ' bytefound so the hash report below is left out.
                                                        ' Without a hash match, reports never set bytefound.
                                                        If virusfound = True Then
                                                            If Not bytelist(i).ToLower.Contains("suspicious") Then
                                                                If My.Settings.scanhlevel = "Low" Then
                                                                    If countbytes > 2 Then
                                                                        Invoke(New MethodInvoker(AddressOf match.report))
                                                                        Invoke(New MethodInvoker(AddressOf showthreatcount))
                                                                        bytefound = True
                                                                        Exit For
                                                                    End If
                                                                ElseIf My.Settings.scanhlevel = "Medium" Then
                                                                    If countbytes > 1 Then
                                                                        Invoke(New MethodInvoker(AddressOf match.report))
                                                                        Invoke(New MethodInvoker(AddressOf showthreatcount))
                                                                        bytefound = True

                                                                        Exit For
                                                                    End If

                                                                Else
                                                                    Invoke(New MethodInvoker(AddressOf match.report))
                                                                    Invoke(New MethodInvoker(AddressOf showthreatcount))
                                                                    bytefound = True

                                                                    Exit For
                                                                End If
                                                            End If
                                                        Else

                                                            ' Without a hash match, the threshold test is the
                                                            ' same, but bytefound stays False.
                                                            If My.Settings.scanhlevel = "Low" Then
                                                                If countbytes > 2 Then

                                                                    Invoke(New MethodInvoker(AddressOf match.report))
                                                                    Invoke(New MethodInvoker(AddressOf showthreatcount))
                                                                    Exit For
                                                                End If
                                                            ElseIf My.Settings.scanhlevel = "Medium" Then
                                                                If countbytes > 1 Then
                                                                    Invoke(New MethodInvoker(AddressOf match.report))
                                                                    Invoke(New MethodInvoker(AddressOf showthreatcount))
                                                                    Exit For
                                                                End If

                                                            Else

                                                                Invoke(New MethodInvoker(AddressOf match.report))
                                                                Invoke(New MethodInvoker(AddressOf showthreatcount))
                                                                Exit For
                                                            End If
                                                        End If
                                                    Else
                                                        ' A non-adware line is reported only when checkfile
                                                        ' returns False for the file. checkfile is called
                                                        ' again for each such line that matches.
                                                        If checkfile(scanfile.filepath) = False Then
                                                            If virusfound = True Then
                                                                If Not bytelist(i).ToLower.Contains("suspicious") Then
                                                                    If My.Settings.scanhlevel = "Low" Then
                                                                        If countbytes > 2 Then
                                                                            Invoke(New MethodInvoker(AddressOf match.report))
                                                                            Invoke(New MethodInvoker(AddressOf showthreatcount))
                                                                            bytefound = True

                                                                            Exit For
                                                                        End If
                                                                    ElseIf My.Settings.scanhlevel = "Medium" Then
                                                                        If countbytes > 1 Then
                                                                            Invoke(New MethodInvoker(AddressOf match.report))
                                                                            Invoke(New MethodInvoker(AddressOf showthreatcount))
                                                                            bytefound = True

                                                                            Exit For
                                                                        End If

                                                                    Else
                                                                        Invoke(New MethodInvoker(AddressOf match.report))
                                                                        Invoke(New MethodInvoker(AddressOf showthreatcount))
                                                                        bytefound = True

                                                                        Exit For
                                                                    End If
                                                                End If
                                                            Else
                                                                If My.Settings.scanhlevel = "Low" Then
                                                                    If countbytes > 2 Then
                                                                        Invoke(New MethodInvoker(AddressOf match.report))
                                                                        Invoke(New MethodInvoker(AddressOf showthreatcount))
                                                                        Exit For
                                                                    End If
                                                                ElseIf My.Settings.scanhlevel = "Medium" Then
                                                                    If countbytes > 1 Then
                                                                        Invoke(New MethodInvoker(AddressOf match.report))
                                                                        Invoke(New MethodInvoker(AddressOf showthreatcount))
                                                                        Exit For
                                                                    End If

                                                                Else
                                                                    Invoke(New MethodInvoker(AddressOf match.report))
                                                                    Invoke(New MethodInvoker(AddressOf showthreatcount))
                                                                    Exit For
                                                                End If
                                                            End If

                                                        End If

                                                    End If
                                                End If

                                            End If

                                        Next

                                    End If

                                End If

                            End If
                        End If
                    End If
                    ' bytefound is True only when both the hash and a byte rule matched. The byte
                    ' rule's report then stands alone and the file is neither hash-reported nor
                    ' auto-quarantined.
                    If bytefound = True Then

                        bytes = ""
                    Else
                        If virusfound = True Then
                            ' With automatic cleaning on, a hash hit is quarantined by dela and
                            ' reported as quarantined. showthreatcount is not called on this path.
                            ' Otherwise it is reported as a hash match and the counter is updated.
                            If My.Settings.cleanauto = True Then
                                dela(scanfile.filepath)
                                Threading.Thread.Sleep(50)
                                Invoke(New MethodInvoker(AddressOf scanfile.reportquarantined))
                            Else

                                Invoke(New MethodInvoker(AddressOf scanfile.reporthash))
                                Invoke(New MethodInvoker(AddressOf showthreatcount))

                            End If
                            ' bytes is cleared after a hash hit. When nothing matched, it keeps
                            ' this file's dump until the next file is read.
                            bytes = ""
                            Continue For
                        End If
                    End If
                End If
            End If



        Next
        ' These UI steps run in this order on the form's thread once the loop ends normally. A
        ' cancel leaves the method early and skips them, along with the list clearing below.
        Invoke(New MethodInvoker(AddressOf Timer1.Stop))
        Invoke(New MethodInvoker(AddressOf showcomplete))
        Invoke(New MethodInvoker(AddressOf fillprogress))
        Invoke(New MethodInvoker(AddressOf showscannedcount))
        Invoke(New MethodInvoker(AddressOf showthreatcount))
        Invoke(New MethodInvoker(AddressOf showscantime))
        Invoke(New MethodInvoker(AddressOf resetpausebutton))
        Invoke(New MethodInvoker(AddressOf disablecancel))
        Invoke(New MethodInvoker(AddressOf resetscanbutton))

        ' scannerlist is emptied only here, so the next scan starts from a fresh queue.
        scannerlist.Clear()
        dirdb.Clear()
        watch.Stop()
        watch.Reset()
        ' The log is written after all results are in ListView1, because savelog reads its rows.
        If My.Settings.scanlog = True Then
            Invoke(New MethodInvoker(AddressOf savelog))

        End If

        ' isscanning drops only after the log is written and all UI updates are done.
        isscanning = False
        Invoke(New MethodInvoker(AddressOf showthreatstab))

    End Sub

    ''' <summary>
    ''' Copies the file into the quarantine folder, records the move, then deletes the original. If
    ''' any step throws, it falls back to removal at restart.
    ''' </summary>
    Private Sub dela(ByRef aa As String) 'quarantine
        Try
            ' killps runs first. Any exception it raises is ignored, and quarantine goes on.
            killps(aa)

        Catch ex As Exception
        End Try

        Dim newpath As String

        ' The copy is named: the getfilenameonly result, then day-month-year-hour-minutes-seconds,
        ' then ".infected". "h" is the 12-hour clock without AM/PM, so morning and evening times
        ' can give the same name.
        newpath = Application.StartupPath & "\quarantine\" & getfilenameonly(aa) & "" & System.DateTime.Now.Day & "-" & System.DateTime.Now.Month & "-" & System.DateTime.Now.Year & "-" & TimeOfDay.ToString("h-mm-ss") & ".infected"
        Try


            If File.Exists(aa) Then

                ' File.Copy does not overwrite. A name already in the folder throws and sends the
                ' file to the restart fallback.
                File.Copy(aa, newpath)

                ' Each record is "original path|quarantine path|malware", appended one line per
                ' file to quarantinedata.txt. The original is deleted only after the record is
                ' written.
                Dim vv = aa + "|" + newpath + "|" + malware
                '=====add to database quarantine Note
                Dim writer As System.IO.StreamWriter
                writer = New System.IO.StreamWriter(Application.StartupPath + "\quarantine\quarantinedata.txt", True)
                writer.WriteLine(vv)
                writer.Close()
                File.Delete(aa)
            End If
        Catch ex As Exception
            ' If the original still exists after a failure, Label1's text goes into rtpdb.
            ' MoveFileEx with no target and the delay flag asks Windows to delete the file at the
            ' next restart.
            If File.Exists(aa) Then
                rtpdb.Add(Label1.Text)
                MoveFileEx(aa, Nothing, MOVEFILE_DELAY_UNTIL_REBOOT)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Adds the main module path of each running process to scannerlist, leaving out paths already
    ''' queued, so a memory scan reuses the file scanner.
    ''' </summary>
    Private Sub getmemory()
        On Error Resume Next
        Dim myProcesses() As Process = Process.GetProcesses()
        For Each myProcess As Process In myProcesses
            ' Processes whose module list cannot be read throw. Resume Next keeps the loop going
            ' through the remaining processes.
            If myProcess.Modules(0).FileName <> vbNullString Then
                If Not scannerlist.Contains(myProcess.MainModule.FileName) Then
                    scannerlist.Add(myProcess.MainModule.FileName)

                End If

            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns the file's SHA-256 as 64 uppercase hex digits. No return type is declared, so
    ''' callers receive it as Object.
    ''' </summary>
    Public Shared Function getsha(filePath As String)
        Dim _algorithm As SHA256 = SHA256.Create()
        Dim stream As FileStream = File.OpenRead(filePath)

        stream.Position = 0
        Dim hash As Byte()
        hash = _algorithm.ComputeHash(stream)
        Dim shastring As String = String.Empty
        For i As Integer = 0 To hash.Length - 1
            shastring += hash(i).ToString("X2")
        Next
        stream.Close()
        Return shastring
    End Function

    ''' <summary>
    ''' Loads reglist.db from the program folder, one rule per line, into reglist. Any failure is
    ''' ignored.
    ''' </summary>
    Private Sub loadregdb()

        Try
            Dim LineInFile As String
            Dim regloc As String = Application.StartupPath + "\" + "reglist.db"
            ' reglist is cleared only after the file opens. If reglist.db is missing, the
            ' constructor throws first and reglist keeps whatever it held.
            Using sr As New StreamReader(regloc)
                reglist.Clear()
                LineInFile = sr.ReadLine
                Do While LineInFile IsNot Nothing
                    reglist.Add(LineInFile)
                    LineInFile = sr.ReadLine
                Loop


            End Using
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Checks each rule from reglist.db against the registry and reports present keys and matching
    ''' values. reglist is emptied at the end, so every call reloads the file.
    ''' </summary>
    Private Sub regscan()
        ' The registry view is shown before any error handling is set, so a failure here is not
        ' passed over.
        Invoke(New MethodInvoker(AddressOf showregistryscan))
        On Error Resume Next
        loadregdb()
        For o = 0 To reglist.Count - 1
            ' A rule whose check throws (a key that cannot be opened for writing, value data of
            ' another type) is not listed: the scan goes on with the next rule.
            On Error GoTo nextrule
            ' Each rule gets its own RegistryEntry. The report method invoked on the form's thread
            ' reads the fields from it.
            Dim entry As New RegistryEntry With {
                .form = Me
            }
            ' A rule is "kind|hive|path|value name|data", where hive is one of hkml, hku, hkcu,
            ' hkcr or hkcc. A rule with too few fields throws and is passed over.
            entry.fields = reglist(o).Split("|")
            ' Only the exact text "key" makes a key rule. Any other first field is treated as a
            ' value rule.
            If entry.fields(0) = "key" Then
                If entry.fields(1) = "hkml" Then
                    ' The key is opened for writing. A key that exists but cannot be opened that
                    ' way throws, and the rule is passed over.
                    If My.Computer.Registry.LocalMachine.OpenSubKey(entry.fields(2), True) Is Nothing = False Then
                        ' Whitelist entries for keys are the full hive name plus the path, e.g.
                        ' "HKEY_LOCAL_MACHINE\" followed by field 2.
                        If Not localwhitelist.Contains("HKEY_LOCAL_MACHINE\" + entry.fields(2)) Then

                            Invoke(New MethodInvoker(AddressOf entry.localmachinekey))
                            Invoke(New MethodInvoker(AddressOf showthreatcount))
                        End If
                    End If
                ElseIf entry.fields(1) = "hku" Then
                    If My.Computer.Registry.Users.OpenSubKey(entry.fields(2), True) Is Nothing = False Then
                        If Not localwhitelist.Contains("HKEY_USERS\" + entry.fields(2)) Then
                            Invoke(New MethodInvoker(AddressOf entry.userskey))
                            Invoke(New MethodInvoker(AddressOf showthreatcount))
                        End If
                    End If
                ElseIf entry.fields(1) = "hkcu" Then
                    If My.Computer.Registry.CurrentUser.OpenSubKey(entry.fields(2), True) Is Nothing = False Then
                        If Not localwhitelist.Contains("HKEY_CURRENT_USER\" + entry.fields(2)) Then
                            Invoke(New MethodInvoker(AddressOf entry.currentuserkey))
                            Invoke(New MethodInvoker(AddressOf showthreatcount))
                        End If
                    End If
                ElseIf entry.fields(1) = "hkcr" Then
                    If My.Computer.Registry.ClassesRoot.OpenSubKey(entry.fields(2), True) Is Nothing = False Then
                        If Not localwhitelist.Contains("HKEY_CLASSES_ROOT\" + entry.fields(2)) Then
                            Invoke(New MethodInvoker(AddressOf entry.classesrootkey))
                            Invoke(New MethodInvoker(AddressOf showthreatcount))
                        End If
                    End If
                ElseIf entry.fields(1) = "hkcc" Then
                    If My.Computer.Registry.CurrentConfig.OpenSubKey(entry.fields(2), True) Is Nothing = False Then
                        If Not localwhitelist.Contains("HKEY_CURRENT_CONFIG\" + entry.fields(2)) Then

                            Invoke(New MethodInvoker(AddressOf entry.currentconfigkey))
                            Invoke(New MethodInvoker(AddressOf showthreatcount))
                        End If
                    End If
                End If
            Else
                ' A value rule is reported when the value's data, compared as text, equals field
                ' 5. Its whitelist entry adds the value name: hive, path, then "\" and the value
                ' name.
                If entry.fields(1) = "hkml" Then
                    ' For hkml the registry is read before the whitelist check. The other hives
                    ' check the whitelist first. The result is the same either way.
                    If My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\" + entry.fields(2), entry.fields(3), Nothing) = entry.fields(4) Then
                        If Not localwhitelist.Contains("HKEY_LOCAL_MACHINE\" + entry.fields(2) + "\" + entry.fields(3)) Then
                            Invoke(New MethodInvoker(AddressOf entry.localmachinevalue))
                            Invoke(New MethodInvoker(AddressOf showthreatcount))
                        End If
                    End If
                ElseIf entry.fields(1) = "hku" Then
                    If Not localwhitelist.Contains("HKEY_USERS\" + entry.fields(2) + "\" + entry.fields(3)) Then
                        If My.Computer.Registry.GetValue("HKEY_USERS\" + entry.fields(2), entry.fields(3), Nothing) = entry.fields(4) Then

                            Invoke(New MethodInvoker(AddressOf entry.usersvalue))
                            Invoke(New MethodInvoker(AddressOf showthreatcount))
                        End If
                    End If
                ElseIf entry.fields(1) = "hkcu" Then
                    If Not localwhitelist.Contains("HKEY_CURRENT_USER\" + entry.fields(2) + "\" + entry.fields(3)) Then
                        If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" + entry.fields(2), entry.fields(3), Nothing) = entry.fields(4) Then
                            Invoke(New MethodInvoker(AddressOf entry.currentuservalue))
                            Invoke(New MethodInvoker(AddressOf showthreatcount))
                        End If
                    End If
                ElseIf entry.fields(1) = "hkcr" Then
                    If Not localwhitelist.Contains("HKEY_CLASSES_ROOT\" + entry.fields(2) + "\" + entry.fields(3)) Then
                        If My.Computer.Registry.GetValue("HKEY_CLASSES_ROOT\" + entry.fields(2), entry.fields(3), Nothing) = entry.fields(4) Then
                            Invoke(New MethodInvoker(AddressOf entry.classesrootvalue))
                            Invoke(New MethodInvoker(AddressOf showthreatcount))
                        End If
                    End If
                ElseIf entry.fields(1) = "hkcc" Then
                    If Not localwhitelist.Contains("HKEY_CURRENT_CONFIG\" + entry.fields(2) + "\" + entry.fields(3)) Then
                        If My.Computer.Registry.GetValue("HKEY_CURRENT_CONFIG\" + entry.fields(2), entry.fields(3), Nothing) = entry.fields(4) Then
                            Invoke(New MethodInvoker(AddressOf entry.currentconfigvalue))
                            Invoke(New MethodInvoker(AddressOf showthreatcount))
                        End If
                    End If
                End If
            End If
' After an error, control jumps here. GoTo -1 clears that error so the handler set at the top of
' the loop can catch an error in the next rule too.
nextrule:
            On Error GoTo -1
        Next
        On Error Resume Next

        ' reglist is cleared after the pass, so stale rules never carry over to the next scan.
        reglist.Clear()

    End Sub

    ''' <summary>
    ''' Appends a summary and one line per ListView1 row to a new log file. Any error, such as a
    ''' missing logs folder, loses the log without notice.
    ''' </summary>
    Private Sub savelog()
        Try
            ' The name uses the same day-month-year-h-mm-ss pattern as quarantine copies. Append
            ' mode only matters if two logs are written within the same second on the 12-hour
            ' clock.
            Dim writer As New System.IO.StreamWriter(Application.StartupPath & "\logs\scanlog" & "" & System.DateTime.Now.Day & "-" & System.DateTime.Now.Month & "-" & System.DateTime.Now.Year & "-" & TimeOfDay.ToString("h-mm-ss") & ".txt", True)
            writer.WriteLine(scanreport)
            writer.WriteLine(datetime1 & " " & System.DateTime.Now)
            ' The totals are the scanned counter, including skipped paths, and the row count of
            ' ListView1.
            writer.WriteLine(scannedfiles + " " + scanned)
            writer.WriteLine(detectedthreats & " " & ListView1.Items.Count)
            ' Each row is written as "text|second column", so every row must have at least two
            ' subitems for the log to be finished.
            For Each item As ListViewItem In ListView1.Items
                writer.WriteLine(item.Text + "|" + item.SubItems(1).Text)

            Next
            writer.WriteLine("--------------------------------------------------------------------------")
            writer.Close()
        Catch ex As Exception

        End Try
    End Sub


End Class
