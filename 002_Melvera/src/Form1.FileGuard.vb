' Screens files that the FileSystemWatcher handlers queue, on a background loop, and wires the
' tool-box tab's buttons. The three watcher handlers add paths to rtpfs under its lock. rtpthread
' polls every two seconds, screens a snapshot of that queue, and then removes the paths it
' recorded in rtpremove. Each file is tested in this order: the local path whitelist, an extension
' skip list, a size cap, a byte dump, an MD5 lookup in whitelist and md5s, a signer check against
' malvendor, and byte-pattern heuristics from bytelist. A hit runs UI work through Me.Invoke and
' sets rtpalert, which holds the loop before the next file until the flag is False again.
Imports System.IO
Imports Microsoft.Win32
Imports System.Threading
Imports System.Text
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.NetworkInformation


Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Loops forever, so it must run on a thread other than the UI thread. All UI work inside goes
    ''' through Me.Invoke, which blocks this loop until the UI thread has run the call. Shared
    ''' fields such as byt, sigdetect1 and adwaredetection are set here and read by the invoked
    ''' methods.
    ''' </summary>
    Private Sub rtpthread()
        While True
            ' While the fileguard setting is off, the queue is left untouched and the setting is
            ' read again every 4 seconds. Paths queued meanwhile wait until it is on.
            If My.Settings.fileguard Then
                If rtpfs.Count > 0 Then

                    ' From here to the end of the method, a statement that throws is skipped and
                    ' the next one runs. An unreadable, locked or vanished file therefore does not
                    ' end the thread, and later steps see whatever values the failed steps left
                    ' behind.
                    On Error Resume Next
                    ' The watcher handlers add to rtpfs on the UI thread while a pass runs, so the
                    ' pass goes through a copy taken under the list's lock.
                    Dim queued() As String
                    SyncLock rtpfs
                        queued = rtpfs.ToArray()
                    End SyncLock
                    For Each element In queued
                        ' Polls every 2 seconds while an alert raised by this loop is still
                        ' flagged, so a new file is not screened until rtpalert is False.
                        While rtpalert = True
                            Thread.Sleep(2000)
                        End While
                        SyncLock rtpfs
                            ' The path is recorded before screening starts, so every Continue For
                            ' below still removes it from the queue at the end of the pass.
                            rtpremove.Add(element)
                        End SyncLock
                        ' GBI becomes True only for a file under the size cap, and True means a
                        ' byte dump is taken into byt. Later it is set False again for a dump that
                        ' does not start with 4D-5A. The signer and heuristic steps run only while
                        ' it is True.
                        Dim GBI As Boolean = False
                        Dim infolder As Integer = 0
                        Dim bytesize As String
                        ' The extension is lowercased, so the skip-list comparisons match whatever
                        ' the case. A path with no extension gives "".
                        Dim extension As String = Path.GetExtension(element).ToLower
                        ' A path that no longer exists, for example one deleted or renamed away,
                        ' is not screened, but it still leaves the queue.
                        If System.IO.File.Exists(element) Then
                            ' An exact path on the local whitelist is not screened at all.
                            If localwhitelist.Contains(element) Then
                            Else
                                ' Folder entries get a trailing "\" unless they are three
                                ' characters long, so "C:\Tools" matches "C:\Tools\a.exe" but not
                                ' "C:\Toolsx\a.exe". A drive root such as "C:\" already ends in
                                ' the separator. StartsWith here is case-sensitive, and the change
                                ' to i does not alter the list.
                                For Each i As String In localwhitelist
                                    If i <> "" Then
                                        If i.Length <> 3 Then
                                            i = i + "\"
                                        End If
                                        If element.StartsWith(i) Then
                                            infolder = 1
                                        End If
                                    End If
                                Next
                                If infolder <> 1 Then
                                    ' Files with these extensions are never hashed or scanned.
                                    If extension = ".infected" Or extension = ".wid" Or extension = ".ci" Or extension = ".dir" Or extension = ".log" Or extension = ".txt" Or extension = ".db" Then
                                    Else
                                        ' A .tmp file starts with sigdetect1 set, any other file
                                        ' with it clear. Unless the checkfile branch below
                                        ' resets it, a .tmp file reaches the signer alert even
                                        ' when no vendor matched.
                                        If extension = ".tmp" Then
                                            sigdetect1 = 1
                                        Else
                                            sigdetect1 = 0
                                        End If
                                        Dim info As New FileInfo(element)
                                        ' bytesize holds the length as text, and comparisons such
                                        ' as bytesize < 5242880 convert it back to a number. For
                                        ' example, a 3000000-byte file under the "5MB" cap gives
                                        ' 3000000 < 5242880, so GBI is True.
                                        Dim size As Long = info.Length
                                        bytesize = size.ToString
                                        ' With fgsizet on, fgsize picks the cap, with 1 MB counted
                                        ' as 1048576 bytes (for example, 10MB is 10485760). A file
                                        ' at or above the cap is dropped entirely. If fgsize holds
                                        ' any other text, no cap matches, GBI stays False, and the
                                        ' file goes on to hashing without a dump.
                                        If My.Settings.fgsizet Then
                                            If My.Settings.fgsize = "5MB" Then
                                                If bytesize < 5242880 Then
                                                    GBI = True
                                                Else
                                                    Continue For
                                                End If
                                            Else
                                                If My.Settings.fgsize = "10MB" Then
                                                    If bytesize < 10485760 Then
                                                        GBI = True
                                                    Else
                                                        Continue For
                                                    End If
                                                Else
                                                    If My.Settings.fgsize = "25MB" Then
                                                        If bytesize < 26214400 Then
                                                            GBI = True
                                                        Else
                                                            Continue For
                                                        End If
                                                    Else
                                                        If My.Settings.fgsize = "50MB" Then
                                                            If bytesize < 52428800 Then
                                                                GBI = True
                                                            Else
                                                                Continue For
                                                            End If
                                                        Else
                                                            If My.Settings.fgsize = "100MB" Then
                                                                If bytesize < 104857600 Then
                                                                    GBI = True
                                                                Else
                                                                    Continue For
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        Else
                                            ' With fgsizet off, the cap is 25 MB, but a larger
                                            ' file is not dropped. GBI stays False, and the file
                                            ' still reaches the hash lookup below.
                                            If bytesize < 26214400 Then
                                                GBI = True
                                            End If
                                        End If
                                        If GBI = True Then
                                            If System.IO.File.Exists(element) Then
                                                Dim FI As New FileInfo(element)
                                                Dim FL As Long = FI.Length
                                                ' FileShare.Read lets other readers in, but the open
                                                ' fails if another process already holds the file
                                                ' for writing. The error is skipped and the dump
                                                ' comes out empty.
                                                Dim FS As New FileStream(element, FileMode.Open, FileAccess.Read, FileShare.Read)
                                                Dim BR As New BinaryReader(FS)
                                                ' The whole file is loaded into memory, which is why
                                                ' the size cap matters. BitConverter.ToString turns
                                                ' n bytes into 3n − 1 characters, for example bytes
                                                ' 4D 5A become "4D-5A". A 5 MB file therefore
                                                ' becomes a string of about 15.7 million characters.
                                                ' BA starts empty for each file, so a file that
                                                ' cannot be opened or read leaves an empty dump, not
                                                ' the previous file's.
                                                Dim BA As Byte() = {}
                                                ' ReadBytes takes an Integer count. Every path that
                                                ' reaches this point keeps FL below 104857600, so
                                                ' the conversion fits.
                                                BA = BR.ReadBytes(FL)
                                                byt = BitConverter.ToString(BA)
                                                BR.Close()
                                                FS.Close()
                                                ' With fgexe on, a dump that does not start with
                                                ' 4D-5A ends screening for the file. With it off,
                                                ' the file is still hashed, but clearing GBI skips
                                                ' the signer and heuristic steps.
                                                If My.Settings.fgexe Then
                                                    If byt.StartsWith("4D-5A") Then
                                                    Else
                                                        byt = ""
                                                        Continue For
                                                    End If
                                                Else
                                                    If byt.StartsWith("4D-5A") Then
                                                    Else
                                                        GBI = False
                                                    End If
                                                End If
                                            Else
                                                Continue For
                                            End If
                                        Else
                                            ' For a file that got no dump, fgexe can only judge by
                                            ' the extension. Only .exe, .dll, .scr and .com go on
                                            ' to hashing.
                                            If My.Settings.fgexe Then
                                                If extension = ".exe" Or extension = ".dll" Or extension = ".scr" Or extension = ".com" Then

                                                Else
                                                    Continue For
                                                End If
                                            End If
                                        End If
                                        ' The MD5 is taken over the whole file, read in 8192-byte
                                        ' chunks, with no size cap, so large files are hashed too.
                                        ' After ComputeHash, md5.Hash holds 16 bytes.
                                        Dim md5 As New MD5CryptoServiceProvider
                                        Dim stream As New FileStream(element, FileMode.Open, FileAccess.Read, FileShare.Read, 8192)
                                        md5.ComputeHash(stream)
                                        ' Likewise an unread file gets an empty hash, not the
                                        ' previous file's.
                                        Dim binary() As Byte = {}
                                        binary = md5.Hash
                                        Dim strb As New StringBuilder
                                        Dim b As Byte
                                        ' "{0:X2}" gives two uppercase hex digits per byte (for
                                        ' example, 10 becomes "0A"), so the hash is 32 characters.
                                        ' Entries in whitelist and md5s must use this uppercase
                                        ' form to match.
                                        For Each b In binary
                                            strb.Append(String.Format("{0:X2}", b))
                                        Next
                                        stream.Close()
                                        ' A hash on the whitelist clears the dump and ends
                                        ' screening for this file.
                                        If whitelist.Contains(strb.ToString) Then
                                            byt = ""
                                        Else
                                            If md5s.Contains(strb.ToString) Then
                                                ' "Clean", "Quarantine" and "Remove" run hashaction
                                                ' at once, even in game mode. Only the alerts are
                                                ' held back in game mode. "Ask the User" does
                                                ' nothing in game mode. Any other fgaction value
                                                ' takes no step beyond clearing byt.
                                                If My.Settings.fgaction = "Clean" Or My.Settings.fgaction = "Quarantine" Or My.Settings.fgaction = "Remove" Then
                                                    Me.Invoke(New myDelegate(AddressOf hashaction))
                                                    If My.Settings.gamemode = False Then
                                                        rtpalert = True
                                                        Me.Invoke(New myDelegate(AddressOf showrtpthreat))
                                                        Me.Invoke(New myDelegate(AddressOf alertactiontaken))
                                                    End If
                                                Else
                                                    If My.Settings.fgaction = "Ask the User" Then
                                                        If My.Settings.gamemode = False Then
                                                            rtpalert = True
                                                            Me.Invoke(New myDelegate(AddressOf hashask))
                                                            Me.Invoke(New myDelegate(AddressOf alertfound))
                                                        End If
                                                    End If
                                                End If
                                                byt = ""
                                            Else

                                                ' The signer is read only for files that were
                                                ' dumped. When checkfile returns False, sigdetect1
                                                ' is cleared, which also undoes the .tmp preset.
                                                If GBI = True Then
                                                    If checkfile(element) = True Then
                                                        If System.IO.File.Exists(element) Then
                                                            ' The subject is a distinguished name, such as
                                                            ' "CN=Example Co, O=Example Co". For a file with no
                                                            ' signature, CreateFromSignedFile throws and
                                                            ' certfile stays Nothing. VB compares Nothing as
                                                            ' equal to "", so the vendor loop is skipped.
                                                            Dim certificate As X509Certificate = X509Certificate.CreateFromSignedFile(element)
                                                            Dim cert2 As New X509Certificate2(certificate)
                                                            Dim certfile As String = cert2.SubjectName.Name

                                                            If certfile <> "" Then
                                                                ' Each malvendor entry is "subject text|label", and
                                                                ' the first entry whose text appears anywhere in the
                                                                ' subject wins. For example, "Example
                                                                ' Co|Adware.Example" matches the subject above, sets
                                                                ' sigdetect1 to 1 and stores "Adware.Example" in
                                                                ' adwaredetection. The match is a case-sensitive
                                                                ' substring test.
                                                                For x As Integer = 0 To malvendor.Count - 1
                                                                    Dim l As String = malvendor(x)
                                                                    Dim st() As String = l.Split("|")
                                                                    If certfile.Contains(st(0)) Then
                                                                        sigdetect1 = 1
                                                                        adwaredetection = st(1)
                                                                        Exit For
                                                                    End If

                                                                Next
                                                            End If
                                                            certfile = ""
                                                        Else
                                                            Continue For
                                                        End If
                                                    Else
                                                        sigdetect1 = 0
                                                    End If
                                                End If
                                                ' sigdetect1 is 1 here after a vendor match or the
                                                ' .tmp preset. It is reset first so the next file
                                                ' starts clear. adwarethreat, showrtpthreat and
                                                ' alertvendor then run in that order on the UI
                                                ' thread.
                                                If sigdetect1 = 1 Then
                                                    sigdetect1 = 0
                                                    rtpalert = True
                                                    Me.Invoke(New myDelegate(AddressOf adwarethreat))
                                                    Me.Invoke(New myDelegate(AddressOf showrtpthreat))
                                                    Me.Invoke(New myDelegate(AddressOf alertvendor))
                                                    byt = ""
                                                Else
                                                    ' With no dump text there is nothing for the pattern
                                                    ' checks to search.
                                                    If byt = "" Then
                                                        Continue For
                                                    Else
                                                        ' A dump containing this fixed byte sequence
                                                        ' (CompanyName Microsoft Corporation) bypasses
                                                        ' the heuristics entirely, but only in a validly
                                                        ' signed file.
                                                        If byt.Contains("43-00-6F-00-6D-00-70-00-61-00-6E-00-79-00-4E-00-61-00-6D-00-65-00-00-00-00-00-4D-00-69-00-63-00-72-00-6F-00-73-00-6F-00-66-00-74-00-20-00-43-00-6F-00-72-00-70-00-6F-00-72-00-61-00-74-00-69-00-6F-00-6E") AndAlso checkfile(element) Then
                                                        Else
                                                            If sigdetect1 = 0 Then
                                                                ' Heuristics need the fgheur setting and a dump
                                                                ' taken for this file (GBI True).
                                                                If My.Settings.fgheur Then
                                                                    If GBI = True Then
                                                                        ' bytec counts the matches of all bytelist entries,
                                                                        ' with or without a level. It is declared as String,
                                                                        ' but VB converts it for + 1 and for > comparisons:
                                                                        ' "0" + 1 gives 1, which is stored as "1". setting
                                                                        ' keeps the level of the last matching entry, for
                                                                        ' the Medium check after the loop.
                                                                        Dim setting As String = "0"
                                                                        Dim bytec As String = 0
                                                                        If System.IO.File.Exists(element) Then
                                                                            ' Each bytelist entry is "pattern,level". The
                                                                            ' pattern must use the same hyphenated form as byt,
                                                                            ' such as "AA-BB-CC", for Contains to find it.
                                                                            For x As Integer = 0 To bytelist.Count - 1
                                                                                Dim s() As String = bytelist(x).Split(",")
                                                                                If byt.Contains(s(0)) Then
                                                                                    bytec = bytec + 1
                                                                                    ' An entry with an empty level still adds to bytec
                                                                                    ' but raises nothing by itself.
                                                                                    If s(1) <> "" Then
                                                                                        ' "adware" anywhere in the entry line, in any case,
                                                                                        ' picks the adware branch. Other matched entries are
                                                                                        ' treated as suspicious only when checkfile returns
                                                                                        ' False.
                                                                                        If bytelist(x).ToLower.Contains("adware") Then
                                                                                            If My.Settings.gamemode Then
                                                                                            Else
                                                                                                ' Low alerts when an entry with a level matches
                                                                                                ' after at least two earlier matches. For example,
                                                                                                ' matches at entries 1 (no level), 2 and 4 give
                                                                                                ' bytec 1, 2 and 3, and the alert comes at entry 4.
                                                                                                ' Medium only records the level. Any other fghlevel
                                                                                                ' value alerts at the first adware match that has a
                                                                                                ' level. Exit For stops the pattern scan after an
                                                                                                ' alert.
                                                                                                If My.Settings.fghlevel = "Low" Then
                                                                                                    If bytec > 2 Then
                                                                                                        rtpalert = True
                                                                                                        Me.Invoke(New myDelegate(AddressOf adwarethreat))
                                                                                                        Me.Invoke(New myDelegate(AddressOf alertheurlow))
                                                                                                        Me.Invoke(New myDelegate(AddressOf showrtpthreat))
                                                                                                        Exit For
                                                                                                    End If
                                                                                                Else
                                                                                                    If My.Settings.fghlevel = "Medium" Then
                                                                                                        setting = s(1)
                                                                                                    Else
                                                                                                        rtpalert = True
                                                                                                        Me.Invoke(New myDelegate(AddressOf heuradware))
                                                                                                        Me.Invoke(New myDelegate(AddressOf alertheurhigh))
                                                                                                        Me.Invoke(New myDelegate(AddressOf showrtpthreat))
                                                                                                        Exit For
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        Else
                                                                                            ' checkfile is called again for each non-adware
                                                                                            ' match that has a level. Signed files that pass it
                                                                                            ' never raise the suspicious alert.
                                                                                            If checkfile(element) = False Then
                                                                                                If My.Settings.gamemode Then
                                                                                                Else
                                                                                                    If My.Settings.fghlevel = "Low" Then
                                                                                                        If bytec > 2 Then
                                                                                                            rtpalert = True
                                                                                                            Me.Invoke(New myDelegate(AddressOf heursuspicious))
                                                                                                            Me.Invoke(New myDelegate(AddressOf alertheurlow))
                                                                                                            Me.Invoke(New myDelegate(AddressOf showrtpthreat))
                                                                                                            Exit For
                                                                                                        End If
                                                                                                    Else
                                                                                                        If My.Settings.fghlevel = "Medium" Then
                                                                                                            setting = s(1)
                                                                                                        Else
                                                                                                            rtpalert = True
                                                                                                            Me.Invoke(New myDelegate(AddressOf heursuspicious))
                                                                                                            Me.Invoke(New myDelegate(AddressOf alertheurhigh))
                                                                                                            Me.Invoke(New myDelegate(AddressOf showrtpthreat))
                                                                                                            Exit For
                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    End If

                                                                                End If
                                                                            Next
                                                                        Else
                                                                            Continue For
                                                                        End If
                                                                        ' Medium alerts once after the loop when some
                                                                        ' matched entry set a level other than "0" and at
                                                                        ' least two entries matched in all. For example, one
                                                                        ' "AA-BB,2" match plus one match with no level gives
                                                                        ' bytec 2 and setting "2", so heurgeneric runs.
                                                                        If sigdetect1 = 0 Then
                                                                            If setting <> "0" Then
                                                                                If My.Settings.fghlevel = "Medium" Then
                                                                                    If bytec > 1 Then
                                                                                        rtpalert = True
                                                                                        Me.Invoke(New myDelegate(AddressOf heurgeneric))
                                                                                        Me.Invoke(New myDelegate(AddressOf alertheurmedium))
                                                                                        Me.Invoke(New myDelegate(AddressOf showrtpthreat))
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                    ' Cleared so the next file starts with no signer
                                                    ' result.
                                                    sigdetect1 = 0
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next
                    ' Handled paths are removed after the For Each ends, under the list's lock.
                    ' A path that a watcher queued again while the pass ran stays for the next pass.
                    SyncLock rtpfs
                        For Each element In rtpremove
                            If rtpfs.Contains(element) Then
                                rtpfs.Remove(element)
                            End If
                        Next
                        ' Cleared under the lock, so the next pass records only its own paths.
                        rtpremove.Clear()
                    End SyncLock
                End If
                ' Pauses 2 seconds between passes, even when the queue was empty.
                Thread.Sleep(2000)
            Else
                Thread.Sleep(4000)
            End If
        End While
    End Sub

    Private Sub FileSystemWatcher1_Changed(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles FileSystemWatcher1.Changed
        ' A path still waiting in rtpfs (not yet taken by this pass of rtpthread) is not queued
        ' again by any of the three watcher handlers; once taken, a later change to the same file
        ' queues it again, so its new content is screened too. rtpdb remembers every path ever
        ' queued.
        SyncLock rtpfs
            If rtpfs.Contains(e.FullPath) And Not rtpremove.Contains(e.FullPath) Then
            Else
                rtpfs.Add(e.FullPath)
                If Not rtpdb.Contains(e.FullPath) Then rtpdb.Add(e.FullPath)
            End If
        End SyncLock

    End Sub

    ''' <summary>
    ''' Same queuing rule as Changed, for newly created files.
    ''' </summary>
    Private Sub FileSystemWatcher1_Created(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles FileSystemWatcher1.Created
        SyncLock rtpfs
            If rtpfs.Contains(e.FullPath) And Not rtpremove.Contains(e.FullPath) Then
            Else
                rtpfs.Add(e.FullPath)
                If Not rtpdb.Contains(e.FullPath) Then rtpdb.Add(e.FullPath)
            End If
        End SyncLock

    End Sub

    ''' <summary>
    ''' Only the new name, e.FullPath, is queued; the old path is not touched.
    ''' </summary>
    Private Sub FileSystemWatcher1_Renamed(ByVal sender As Object, ByVal e As System.IO.RenamedEventArgs) Handles FileSystemWatcher1.Renamed
        SyncLock rtpfs
            If rtpfs.Contains(e.FullPath) And Not rtpremove.Contains(e.FullPath) Then
            Else
                rtpfs.Add(e.FullPath)
                If Not rtpdb.Contains(e.FullPath) Then rtpdb.Add(e.FullPath)
            End If
        End SyncLock

    End Sub

    ''' <summary>
    ''' Raised when the watcher fails, for example when its internal buffer overflows. Changes lost
    ''' at that moment are not queued.
    ''' </summary>
    Private Sub fsw_error() Handles FileSystemWatcher1.Error
        On Error Resume Next
        ' Sets the watcher's event buffer to 16000 bytes. On Error Resume Next skips the
        ' assignment if the watcher rejects it.
        FileSystemWatcher1.InternalBufferSize = 16000
    End Sub

    ''' <summary>
    ''' The login dialog is shown only when a password is set and the tool box is protected.
    ''' Otherwise the tab opens directly.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        If My.Settings.passwordset = True Then
            If My.Settings.protecttoolbox Then
                login.formw = "toolbox"
                login.ShowDialog()
                ' toolallow is read after the modal dialog closes. It is set back to False so that
                ' each opening needs a new login.
                If toolallow = False Then
                    MsgBox(accessdenied, MsgBoxStyle.Exclamation, Me.Text)
                    Exit Sub
                Else
                    toolallow = False
                End If
            End If
        End If

        ' Tabs are switched by bringing the chosen panel in front of its siblings.
        toolboxtab.BringToFront()
    End Sub

    ''' <summary>
    ''' Goes back to the home tab.
    ''' </summary>
    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click
        hometab.BringToFront()
    End Sub

    ''' <summary>
    ''' PictureBox11, Label24 and Panel24 act as one button: each opens Wfirewall and darkens
    ''' Panel24 while the pointer is over it.
    ''' </summary>
    Private Sub PictureBox11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox11.Click
        Wfirewall.Show()
    End Sub

    ''' <summary>
    ''' Hover colour is 10,10,10, and leaving restores 30,30,30. The same pair is used by every
    ''' grouped button below.
    ''' </summary>
    Private Sub PictureBox11_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox11.MouseEnter
        Panel24.BackColor = Color.FromArgb(10, 10, 10)
    End Sub

    Private Sub PictureBox11_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox11.MouseLeave
        Panel24.BackColor = Color.FromArgb(30, 30, 30)
    End Sub

    Private Sub Label24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label24.Click
        Wfirewall.Show()
    End Sub

    Private Sub Label24_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label24.MouseEnter
        Panel24.BackColor = Color.FromArgb(10, 10, 10)
    End Sub

    Private Sub Label24_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label24.MouseLeave
        Panel24.BackColor = Color.FromArgb(30, 30, 30)
    End Sub

    Private Sub Panel24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Panel24.Click
        Wfirewall.Show()
    End Sub

    Private Sub Panel24_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel24.MouseEnter
        Panel24.BackColor = Color.FromArgb(10, 10, 10)
    End Sub

    Private Sub Panel24_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel24.MouseLeave
        Panel24.BackColor = Color.FromArgb(30, 30, 30)
    End Sub



    ''' <summary>
    ''' Label23, PictureBox10 and Panel23 all start Wfilter.exe from the program's folder. If the
    ''' start throws, for example because the file is absent, the erroroccurred message is shown
    ''' instead.
    ''' </summary>
    Private Sub Label23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label23.Click
        Try
            Process.Start(Application.StartupPath & "\Wfilter.exe")
        Catch ex As Exception
            MsgBox(erroroccurred, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub Label23_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label23.MouseEnter
        Panel23.BackColor = Color.FromArgb(10, 10, 10)
    End Sub

    Private Sub Label23_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label23.MouseLeave
        Panel23.BackColor = Color.FromArgb(30, 30, 30)
    End Sub

    Private Sub PictureBox10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox10.Click
        Try
            Process.Start(Application.StartupPath & "\Wfilter.exe")
        Catch ex As Exception
            MsgBox(erroroccurred, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub PictureBox10_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox10.MouseEnter
        Panel23.BackColor = Color.FromArgb(10, 10, 10)
    End Sub

    Private Sub PictureBox10_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox10.MouseLeave
        Panel23.BackColor = Color.FromArgb(30, 30, 30)
    End Sub

    Private Sub Panel23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Panel23.Click
        Try
            Process.Start(Application.StartupPath & "\Wfilter.exe")
        Catch ex As Exception
            MsgBox(erroroccurred, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub Panel23_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel23.MouseEnter
        Panel23.BackColor = Color.FromArgb(10, 10, 10)
    End Sub

    Private Sub Panel23_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel23.MouseLeave
        Panel23.BackColor = Color.FromArgb(30, 30, 30)
    End Sub

    ''' <summary>
    ''' Label29, PictureBox16 and Panel29 all start "The passguard.exe" from the program's folder,
    ''' with the same error message on failure.
    ''' </summary>
    Private Sub Label29_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label29.Click
        Try
            Process.Start(Application.StartupPath & "\The passguard.exe")
        Catch ex As Exception
            MsgBox(erroroccurred, MsgBoxStyle.Critical)
        End Try
    End Sub


    Private Sub Label29_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label29.MouseEnter
        Panel29.BackColor = Color.FromArgb(10, 10, 10)
    End Sub

    Private Sub Label29_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label29.MouseLeave
        Panel29.BackColor = Color.FromArgb(30, 30, 30)
    End Sub

    Private Sub PictureBox16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox16.Click
        Try
            Process.Start(Application.StartupPath & "\The passguard.exe")
        Catch ex As Exception
            MsgBox(erroroccurred, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub PictureBox16_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox16.MouseEnter
        Panel29.BackColor = Color.FromArgb(10, 10, 10)
    End Sub

    Private Sub PictureBox16_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox16.MouseLeave
        Panel29.BackColor = Color.FromArgb(30, 30, 30)
    End Sub

    Private Sub Panel29_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Panel29.Click
        Try
            Process.Start(Application.StartupPath & "\The passguard.exe")
        Catch ex As Exception
            MsgBox(erroroccurred, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub Panel29_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel29.MouseEnter
        Panel29.BackColor = Color.FromArgb(10, 10, 10)
    End Sub

    Private Sub Panel29_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel29.MouseLeave
        Panel29.BackColor = Color.FromArgb(30, 30, 30)
    End Sub

    ''' <summary>
    ''' PictureBox14, Label27 and Panel27 all start "The padlock.exe" from the program's folder,
    ''' with the same error message on failure.
    ''' </summary>
    Private Sub PictureBox14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox14.Click
        Try
            Process.Start(Application.StartupPath & "\The padlock.exe")
        Catch ex As Exception
            MsgBox(erroroccurred, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub PictureBox14_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox14.MouseEnter
        Panel27.BackColor = Color.FromArgb(10, 10, 10)
    End Sub

    Private Sub PictureBox14_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox14.MouseLeave
        Panel27.BackColor = Color.FromArgb(30, 30, 30)
    End Sub

    Private Sub Label27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label27.Click
        Try
            Process.Start(Application.StartupPath & "\The padlock.exe")
        Catch ex As Exception
            MsgBox(erroroccurred, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub Label27_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label27.MouseEnter
        Panel27.BackColor = Color.FromArgb(10, 10, 10)
    End Sub

    Private Sub Label27_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label27.MouseLeave
        Panel27.BackColor = Color.FromArgb(30, 30, 30)
    End Sub

    Private Sub Panel27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Panel27.Click
        Try
            Process.Start(Application.StartupPath & "\The padlock.exe")
        Catch ex As Exception
            MsgBox(erroroccurred, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub Panel27_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel27.MouseEnter
        Panel27.BackColor = Color.FromArgb(10, 10, 10)
    End Sub

    Private Sub Panel27_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel27.MouseLeave
        Panel27.BackColor = Color.FromArgb(30, 30, 30)
    End Sub

    ''' <summary>
    ''' Label26, PictureBox13 and Panel26 all show the Tmanager form and share Panel26's hover
    ''' colour.
    ''' </summary>
    Private Sub Label26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label26.Click
        Tmanager.Show()
    End Sub

    Private Sub Label26_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label26.MouseEnter
        Panel26.BackColor = Color.FromArgb(10, 10, 10)
    End Sub


    Private Sub Label26_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label26.MouseLeave
        Panel26.BackColor = Color.FromArgb(30, 30, 30)
    End Sub

    Private Sub PictureBox13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox13.Click
        Tmanager.Show()
    End Sub

    Private Sub PictureBox13_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox13.MouseEnter
        Panel26.BackColor = Color.FromArgb(10, 10, 10)
    End Sub


    Private Sub PictureBox13_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox13.MouseLeave
        Panel26.BackColor = Color.FromArgb(30, 30, 30)
    End Sub

    Private Sub Panel26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Panel26.Click
        Tmanager.Show()
    End Sub

    Private Sub Panel26_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel26.MouseEnter
        Panel26.BackColor = Color.FromArgb(10, 10, 10)
    End Sub

    Private Sub Panel26_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel26.MouseLeave
        Panel26.BackColor = Color.FromArgb(30, 30, 30)
    End Sub

    ''' <summary>
    ''' Label22 and PictureBox8 both show the rpmanager form.
    ''' </summary>
    Private Sub Label22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label22.Click
        rpmanager.Show()
    End Sub


    Private Sub PictureBox8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox8.Click
        rpmanager.Show()
    End Sub


    ''' <summary>
    ''' Hovering Label22 darkens Panel3.
    ''' </summary>
    Private Sub Label22_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label22.MouseEnter
        Panel3.BackColor = Color.FromArgb(10, 10, 10)
    End Sub

End Class
