Imports System.IO
Imports System.Net.Mail
Imports System.Net.NetworkInformation
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Text
Imports System.Threading
Imports System.Timers
Imports System.Windows.Forms
Imports Microsoft.Win32

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The first-run check, run on a background thread, screens the executable of each running
    ''' process once and remembers the clean ones. Each path is skipped if it is already whitelisted
    ''' or repeated. Otherwise it goes through a size limit, an MZ-header or extension test, an MD5
    ''' lookup against whitelist and md5s, and optionally byte-pattern heuristics. Alerts reach the
    ''' UI through Invoke with the alert steps and wait on rtpalert. Paths left in localways at the
    ''' end are appended to localwhitelist.db. Then the progress window closes and postinitialthread
    ''' starts the file guard.
    ''' </summary>
    Private Sub initialscana()
        On Error Resume Next
        Dim proclist As New List(Of String)
        Dim ignorelist As New List(Of String)
        Dim localways As New List(Of String)
        Dim allprocess() As Process
        allprocess = Process.GetProcesses
        For Each item As Process In allprocess
            On Error Resume Next
            If item.MainModule.FileName = vbNullString Then

            Else
                proclist.Add(item.MainModule.FileName)
            End If
        Next
        Dim readncheck As Boolean
        For Each item In proclist
            ' Files are screened 200 ms apart. While an alert is open (rtpalert True), the loop
            ' waits in 2-second steps, so only one alert is up at a time.
            Thread.Sleep(200)
            Do Until rtpalert = False
                Thread.Sleep(2000)


            Loop

            readncheck = False
            element = item
            On Error Resume Next

            ' The extension is only consulted when the file's bytes were not read.
            Dim ext = Path.GetExtension(item).ToLower
            ' ignorelist drops paths seen earlier in this run, such as several processes of one
            ' program. Only the first sighting enters localways as a candidate for the whitelist.
            If localwhitelist.Contains(item) Then

                GoTo skipper
            ElseIf ignorelist.Contains(item) Then
                GoTo skipper
            Else
                ignorelist.Add(item)
                localways.Add(item)

            End If

            On Error Resume Next
            Err.Clear()

            ' s is a String, so each comparison below converts it back to a number. For example, a
            ' 6 MB file (6291456) with fgsize "10MB" is below 10485760, so its bytes are read.
            Dim fi As New IO.FileInfo(item)
            Dim sizer As Long = fi.Length
            Dim s As String = sizer.ToString
            If My.Settings.fgsizet = True Then
                If My.Settings.fgsize = "5MB" Then
                    If s < (5.0 * 1024 * 1024) Then
                        readncheck = True
                    Else
                        GoTo skipper
                    End If
                ElseIf My.Settings.fgsize = "10MB" Then
                    If s < (10.0 * 1024 * 1024) Then
                        readncheck = True
                    Else
                        GoTo skipper
                    End If
                ElseIf My.Settings.fgsize = "25MB" Then
                    If s < (25.0 * 1024 * 1024) Then
                        readncheck = True
                    Else
                        GoTo skipper
                    End If
                ElseIf My.Settings.fgsize = "50MB" Then
                    If s < (50.0 * 1024 * 1024) Then
                        readncheck = True
                    Else
                        GoTo skipper
                    End If
                ElseIf My.Settings.fgsize = "100MB" Then
                    If s < (100.0 * 1024 * 1024) Then
                        readncheck = True
                    Else
                        GoTo skipper
                    End If
                Else
                End If

            Else
                ' Without fgsizet the limit is 25 MB, but a larger file is not skipped. It is only
                ' left unread, so it still gets the extension and hash checks, without heuristics.
                ' An unrecognised fgsize value likewise leaves readncheck False.
                If s < (25.0 * 1024 * 1024) Then
                    readncheck = True
                Else

                End If
            End If

            If IO.File.Exists(item) = True Then
            Else
                GoTo skipper
            End If


            If readncheck = True Then
                Dim reader As IO.FileStream

                Dim info As IO.FileInfo = New IO.FileInfo(item)
                Dim numBytes As Long = info.Length
                reader = New IO.FileStream(item, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
                Dim bin As IO.BinaryReader = New IO.BinaryReader(reader)
                ' Empty for each file, so a file that cannot be read leaves no earlier file's bytes.
                Dim bytess As Byte() = {}
                ' byt holds the whole file as dash-separated hex, such as "4D-5A-90-00". "4D-5A"
                ' is the MZ header of Windows executables.
                bytess = bin.ReadBytes(CType(numBytes, Integer))
                byt = BitConverter.ToString(bytess)

                bin.Close()
                reader.Close()
                If My.Settings.fgexe = True Then
                    If byt.StartsWith("4D-5A") = True Then

                    Else
                        byt = ""
                        GoTo skipper
                    End If
                Else
                    ' Without fgexe a non-MZ file is still hashed, but clearing readncheck keeps
                    ' it out of the heuristics.
                    If byt.StartsWith("4D-5A") = True Then

                    Else
                        readncheck = False
                    End If
                End If
            Else
                If My.Settings.fgexe = True Then
                    ' An unread file only counts as an executable here by its extension.
                    If ext = ".exe" Or ext = ".dll" Or ext = ".scr" Then
                    Else
                        GoTo skipper
                    End If

                Else

                End If


            End If


            ' The hash becomes 32 upper-case hex digits with no separators, since byte 0x0A gives
            ' "0A". That is the form whitelist and md5s are matched against.
            Dim md5Hasher As New MD5CryptoServiceProvider()
            Dim Stream As FileStream
            Stream = New FileStream(item, FileMode.Open, FileAccess.Read, FileShare.Read, 8192)
            md5Hasher.ComputeHash(Stream)
            Dim Hash() As Byte = md5Hasher.Hash
            Dim sb As New System.Text.StringBuilder()
            For Each hashByte As Byte In Hash
                sb.Append(String.Format("{0:X2}", hashByte))
            Next
            Stream.Close()
            If whitelist.Contains(sb.ToString) Then
                byt = ""

            ElseIf md5s.Contains(sb.ToString) Then
                ' A detected file is taken out of localways so it never reaches the local
                ' whitelist.
                localways.Remove(item)
                If My.Settings.fgaction = "Clean" Or My.Settings.fgaction = "Quarantine" Or My.Settings.fgaction = "Remove" Then

                    ' In game mode the configured action is still taken and only the alert is
                    ' suppressed. With "Ask the User", game mode leaves the file untouched.
                    Invoke(New myDelegate(AddressOf hashaction))
                    If My.Settings.gamemode = False Then
                        rtpalert = True
                        Invoke(New myDelegate(AddressOf showrtpthreat))
                        ' alertactiontaken runs after the alert is shown and turns off its choice
                        ' buttons.
                        Invoke(New myDelegate(AddressOf alertactiontaken))
                    Else

                    End If
                ElseIf My.Settings.fgaction = "Ask the User" Then
                    If My.Settings.gamemode = False Then
                        rtpalert = True
                        Invoke(New myDelegate(AddressOf hashask))
                        Invoke(New myDelegate(AddressOf alertfound))

                    Else

                    End If
                End If
                byt = ""
            Else
                ' Heuristics need readncheck, so they only see files whose bytes were read and
                ' passed the MZ test.
                If My.Settings.fgheur = True Then
                    If readncheck = True Then


                        If IO.File.Exists(item) = True Then
                            Dim contcalc As Boolean
                            For i = 0 To bytelist.Count - 1
                                With bytelist.Item(i)
                                    ' Field 0 is a hex pattern searched for in byt, and an entry
                                    ' with an empty field 1 is ignored. An entry with "adware"
                                    ' anywhere raises Heur.Adware. Any other entry raises
                                    ' Heur.Suspicious only when checkfile returns False.
                                    Dim bytes = bytelist(i).Split(",")
                                    If byt.Contains(bytes(0)) Then
                                        If bytes(1) = vbNullString Then
                                        Else
                                            If bytelist(i).ToLower.Contains("adware") Then
                                                localways.Remove(item)
                                                If My.Settings.gamemode = False Then

                                                    rtpalert = True
                                                    Invoke(New myDelegate(AddressOf heuradware))
                                                    Invoke(New myDelegate(AddressOf alertheurhigh))
                                                    Invoke(New myDelegate(AddressOf showrtpthreat))
                                                    ' Exit For stops at the first alert. In game mode
                                                    ' the loop goes on silently, but the file is still
                                                    ' kept out of the whitelist.
                                                    Exit For
                                                Else
                                                End If
                                            Else
                                                If checkfile(item) = False Then
                                                    localways.Remove(item)
                                                    If My.Settings.gamemode = False Then
                                                        rtpalert = True
                                                        Invoke(New myDelegate(AddressOf heursuspicious))
                                                        Invoke(New myDelegate(AddressOf alertheurhigh))

                                                        Invoke(New myDelegate(AddressOf showrtpthreat))


                                                        Exit For
                                                    Else
                                                    End If
                                                End If
                                            End If

                                        End If

                                    End If
                                End With
                            Next

                        End If

                    End If
                End If
            End If
skipper:
            ' Any error since Err.Clear, such as a locked or unreadable file, keeps the path out
            ' of the whitelist. Under On Error Resume Next, that error would otherwise go
            ' unnoticed.
            If Err.Number <> 0 Then
                localways.Remove(item)
            End If


        Next
        ' Appends, so the list grows across runs. Files skipped for size, type or absence are
        ' whitelisted too, and later runs pass over them at the localwhitelist check.
        Dim reswriter As New IO.StreamWriter(Application.StartupPath & "\localwhitelist.db", True)
        For Each item In localways
            If item = "" Then
            Else
                localwhitelist.Add(item)
                reswriter.WriteLine(item)
            End If

        Next
        reswriter.Close()
        localways.Clear()
        proclist.Clear()
        ignorelist.Clear()
        ' The progress window is closed before the guard starts. Both calls go through Invoke,
        ' onto the UI thread.
        Invoke(New MethodInvoker(AddressOf closeinitialscan))
        Invoke(New MethodInvoker(AddressOf postinitialthread.Start))


    End Sub
    Private Sub postinitial()
        Try
            ' The watcher covers the whole system drive. It only raises events when both fileguard
            ' and fgaccess are on.
            FileSystemWatcher1.Path = Environ("SystemDrive") & "\"
            If My.Settings.rightclickscan = True Then
                ' Timer4 is started through Invoke, so it starts on the UI thread.
                Invoke(New MethodInvoker(AddressOf Timer4.Start))
            End If
            If My.Settings.fileguard = True Then
                If My.Settings.fgaccess = True Then
                    FileSystemWatcher1.EnableRaisingEvents = True
                Else
                    FileSystemWatcher1.EnableRaisingEvents = False
                End If
            Else
                FileSystemWatcher1.EnableRaisingEvents = False
            End If


            ' rtpthread runs as a background thread, so it does not keep the application alive on
            ' exit. Any exception in this method ends it silently.
            fileguard = New System.Threading.Thread(AddressOf rtpthread)
            fileguard.IsBackground = True
            fileguard.Priority = System.Threading.ThreadPriority.Normal
            fileguard.Start()
        Catch ex As Exception

        End Try
    End Sub
End Class
