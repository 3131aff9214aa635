' Removes an installed program without showing its window. The form's Load handler first reads an
' optional language file to set the closing message and control texts. It then ends the program's
' running processes and deletes its folders, scheduled task, registry entries and shortcuts. Next
' it shows the message and starts a hidden command shell that removes the uninstaller's own
' folder. Each cleanup step sits in its own Try, so a failure skips only that step, and
' deleteStartupEntry is called just before the install folder is deleted.
Imports Microsoft.Win32
Imports System.IO
Imports System.Threading.Thread
Public Class uninstaller

    ''' <summary>
    ''' Text of the closing message box. It is set to the English default when no language file is
    ''' found, or taken from the "uninstalled" key of the form's language section.
    ''' </summary>
    Dim uninstalled As String
    ''' <summary>
    ''' Name of the shell verb key that is removed under both "*\shell" and "Folder\shell".
    ''' </summary>
    Dim contextmenuitem As String = "telvevik_context"
    ''' <summary>
    ''' GetPathRoot keeps the trailing backslash, e.g. "C:\", so "C:\" &amp; "telvevik" gives
    ''' "C:\telvevik".
    ''' </summary>
    Dim cdrive As String = Path.GetPathRoot(Application.StartupPath)

    ''' <summary>
    ''' Hides the form at once, so the only visible output is the closing message box.
    ''' </summary>
    Private Sub uninstaller_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.ShowInTaskbar = False
        Me.Hide()
        Dim lngread As IO.StreamReader
        Dim lng As String
        Dim parts As String()
        Dim reading As String
        Dim placement As String
        Dim strTmp As String
        Dim rles() As String
        Dim rle1() As String
        Dim n() As Control
        Dim xz() As Control
        Dim langfile As String
        ' currentlng.dat is checked before lng. The chosen file's trimmed content names the
        ' language, so "de" selects language\de.lng.
        If File.Exists(Application.StartupPath & "\currentlng.dat") Then
            langfile = Application.StartupPath & "\currentlng.dat"
        ElseIf File.Exists(Application.StartupPath & "\lng") Then
            langfile = (Application.StartupPath & "\lng")
        Else
            uninstalled = "Telvevik has been uninstalled successfully"
            GoTo lngjump
        End If
        Dim langfilereader As New IO.StreamReader(langfile)
        lng = langfilereader.ReadToEnd.Trim
        langfilereader.Close()
        ' The same English fallback when the chosen language has no file.
        If Not File.Exists(Application.StartupPath & "\language\" & lng & ".lng") Then
            uninstalled = "Telvevik has been uninstalled successfully"
            GoTo lngjump
        End If
        lngread = New IO.StreamReader(Application.StartupPath & "\language\" & lng & ".lng")
        Dim lang As String = lngread.ReadToEnd
        lngread.Close()
        Try

            ' Any exception while parsing, such as a line with no "=", ends parsing silently and
            ' keeps whatever was already applied.
            For Each line In lang.Split(vbNewLine)
                ' Trim drops surrounding whitespace and leftover line-break characters, and a
                ' literal "\n" in the file becomes a real line break in control text.
                line = line.Trim.Replace("\n", vbCrLf)
                If line.Length = 0 Then GoTo emptylineskip
                If reading <> 1 Then
                    If line.Contains("[") Then
                        If line.Contains(Me.Name) Then
                            reading = 1
                        Else
                            reading = 0
                        End If
                    Else
                        reading = 0
                    End If
                End If
                If placement <> 1 Then
                    If line.Contains("[") Then
                        If line = "[" & Me.Name & "_placement]" Then
                            placement = 1
                            reading = 0
                        Else
                            placement = 0
                        End If
                    Else
                        placement = 0
                    End If
                End If
                ' A header line containing the form's name opens a text section. The placement
                ' header "[<form name>_placement]" also contains that name, so the next check sets
                ' reading back to 0 and opens the placement section instead.
                If line.Contains("[") Then
                    If line.Contains(Me.Name) Then
                        reading = 1
                    Else
                        reading = 0
                    End If
                End If
                If line.Contains("[") Then
                    If line = "[" & Me.Name & "_placement]" Then
                        placement = 1
                        reading = 0
                    Else
                        placement = 0
                    End If
                End If
                If placement = 1 Then
                    If line <> "[" & Me.Name & "_placement]" Then
                        ' A placement line such as "Button1=10,20" moves the one control named
                        ' Button1, found anywhere in the form, to (10,20). A name matching zero or
                        ' several controls is ignored.
                        rles = line.Split("=")
                        n = Controls.Find(rles(0), True)
                        strTmp = rles(1)
                        parts = strTmp.Split(",")
                        If n.Count = 1 Then
                            n(0).Location = New Point(parts(0), parts(1))
                        End If
                    End If
                End If
                If reading = 1 Then
                    ' In a text section, "Label1=Bye" sets Label1's text, and the key
                    ' "uninstalled" replaces the closing message.
                    rle1 = line.Split("=")
                    xz = Controls.Find(rle1(0), True)
                    If xz.Count = 1 Then
                        xz(0).Text = rle1(1)
                    End If
                    If rle1(0) = "uninstalled" Then
                        uninstalled = rle1(1)
                    End If
                End If
emptylineskip:
            Next
        Catch ex As Exception
        End Try
lngjump:
        ' Processes are ended before any files are deleted, since a running program can keep its
        ' files open.
        Try
            ' ProcessName has no ".exe" and is compared exactly. A process that has ended since the
            ' list was taken, or can't be killed, is passed over.
            For Each proc As Process In Process.GetProcesses
              Try
                If proc.ProcessName = "Telvevik Personal Guard" Then
                    proc.Kill()
                End If
                If proc.ProcessName = "The passguard" Then
                    proc.Kill()
                End If
                If proc.ProcessName = "The padlock" Then
                    proc.Kill()
                End If
                If proc.ProcessName = "Wfilter" Then
                    proc.Kill()
                End If
                If proc.ProcessName = "Startup" Then
                    proc.Kill()
                End If
              Catch ex As Exception
              End Try
            Next
        Catch ex As Exception
        End Try
        Try
            deleteStartupEntry()
            ' Deletes the install folder at the drive root recursively. If that fails, the
            ' remaining steps still run.
            Directory.Delete(cdrive & "telvevik", True)
        Catch ex As Exception
        End Try
        Try
            If File.Exists(cdrive & "startup.xml") Then
                File.Delete(cdrive & "startup.xml")
            End If
        Catch ex As Exception
        End Try
        Try
            ' /F removes the task without asking for confirmation.
            Shell("SchTasks /Delete /TN ""Telvevik startup"" /F", vbHide)
        Catch ex As Exception
        End Try

        Try
            ' DeleteSubKey with False raises nothing when the entry is absent. Writing under
            ' LocalMachine may need elevation, and any failure is swallowed.
            My.Computer.Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Uninstall", True).DeleteSubKey("Telvevik Personal Guard", False)
        Catch ex As Exception
        End Try
        Try
            My.Computer.Registry.ClassesRoot.DeleteSubKeyTree("*\shell\" & contextmenuitem, False)
            My.Computer.Registry.ClassesRoot.DeleteSubKeyTree("Folder\shell\" & contextmenuitem, False)
        Catch ex As Exception
        End Try
        Try
            Dim startFolder As String
            startFolder = Environment.GetFolderPath(Environment.SpecialFolder.StartMenu)
            File.Delete(startFolder & "\Telvevik.lnk")
        Catch ex As Exception
        End Try
        Try
            Dim pathDesktop As String
            pathDesktop = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
            File.Delete(pathDesktop & "\Telvevik.lnk")
        Catch ex As Exception
        End Try
        Try
            Dim userpath As String
            userpath = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) + "\Zenbetec"
            If Directory.Exists(userpath) Then
                ' Only subfolders whose path, with spaces read as underscores, contains the
                ' program's folder name are deleted; other folders there stay.
                For Each strTmp In Directory.GetDirectories(userpath)
                    ' Mono keeps the spaces of the program's name that .NET writes as "_".
                    If strTmp.Replace(" ", "_").Contains("Telvevik_Personal_Guard") Then Directory.Delete(strTmp, True)
                Next
            End If
        Catch ex As Exception
        End Try
        Try
            Dim commondatapath As String
            commondatapath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\telvevik"
            If Directory.Exists(commondatapath) Then
                Directory.Delete(commondatapath, True)
            End If
        Catch ex As Exception
        End Try

        ' The message box blocks, so self-deletion starts only after the user closes it.
        MsgBox(uninstalled, MsgBoxStyle.Information)

        Try
            Dim windr = Environment.GetFolderPath(Environment.SpecialFolder.SystemX86)
            Dim del As New ProcessStartInfo
            del.UseShellExecute = True
            del.WindowStyle = ProcessWindowStyle.Hidden
            ' ping sends one echo and waits up to a second. This gives the process time to exit
            ' and release its folder before RD /S /Q quietly removes it.
            del.Arguments = "/C ping 192.0.2.2 -n 1 -w 1000 > nul&RD /S /Q """ & Application.StartupPath & """"
            del.FileName = windr & "\cmd.exe"
            System.Diagnostics.Process.Start(del)
        Catch ex As Exception
            MsgBox(ex.ToString)
            Application.Exit()
        End Try
        Application.Exit()
    End Sub

    Sub deleteStartupEntry()
        ' On Error Resume Next lets the method end quietly when the Run key can't be opened and
        ' appsubkey is Nothing.
        On Error Resume Next
        Dim appsubkey As RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey _
            ("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", True)

        ' False means a missing value raises no error.
        appsubkey.DeleteValue("Xvirusstart", False)
    End Sub
End Class
