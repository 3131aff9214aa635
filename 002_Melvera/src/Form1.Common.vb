' Handles the main form's shared chores: tab and tray-menu events, password-gated entry to
' updates, shields and settings, the security status derived from three toggle buttons, and
' starting a custom drive scan on a background thread. It also loads the hash and whitelist
' databases from text files beside the executable, collects file paths from a root and up to two
' folder levels below it into scannerlist, and cleans, quarantines or removes detected files.
' Before acting on a file it ends a process whose image path matches, and it falls back to
' deletion or a move at reboot when the file is locked. The access flags such as updallow are set
' by the login dialog and reset after each use, so every gated action asks again while protection
' is on. checkfile accepts a file only when its Authenticode digest matches and its certificate
' chain verifies.
Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Tab Navigation"
    ''' <summary>
    ''' Selects this tab: DarkGray on Label12 marks it as the active one, which the MouseLeave
    ''' handler below checks to keep it bold, while the other two labels go back to WhiteSmoke and
    ''' regular weight.
    ''' </summary>
    Private Sub label12_Click(sender As Object, e As EventArgs) Handles Label12.Click
        Label16.ForeColor = Color.WhiteSmoke
        Label15.ForeColor = Color.WhiteSmoke
        Label12.ForeColor = Color.DarkGray
        Label20.Font = New Drawing.Font("Segoe UI", 12, FontStyle.Bold)
        ' Label20 is made bold and its click routine is called directly, so the tab opens with
        ' that sub-item already selected.
        label20_Click()
        Label15.Font = New Drawing.Font("Segoe UI", 12, FontStyle.Regular)
        Label16.Font = New Drawing.Font("Segoe UI", 12, FontStyle.Regular)
        Panel1.BackColor = Color.FromArgb(34, 194, 84)
        Panel18.BackColor = Color.Transparent
        Panel4.BackColor = Color.Transparent
        procsettab.BringToFront()
    End Sub
    Private Sub label12_MouseEnter(sender As Object, e As EventArgs) Handles Label12.MouseEnter
        Label12.Font = New Drawing.Font("Segoe UI", 12, FontStyle.Bold)
    End Sub
    ''' <summary>
    ''' The empty branch keeps the bold font while the label is DarkGray, that is, while its tab is
    ''' active; otherwise the hover bolding is undone.
    ''' </summary>
    Private Sub label12_MouseLeave(sender As Object, e As EventArgs) Handles Label12.MouseLeave
        If Label12.ForeColor = Color.DarkGray Then
        Else
            Label12.Font = New Drawing.Font("Segoe UI", 12, FontStyle.Regular)
        End If
    End Sub
#End Region

#Region "ToolStripMenu"
    ''' <summary>
    ''' Double-clicking the tray icon restores the hidden form and its taskbar button.
    ''' </summary>
    Private Sub NotifyIcon1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
        Me.Show()
        Me.ShowInTaskbar = True
    End Sub
    Private Sub ToolStripMenuItem1_Click_1(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
        Me.Show()
        Me.ShowInTaskbar = True
    End Sub
    ''' <summary>
    ''' Refused while a scan runs. When a password is set and updates are protected, the login
    ''' dialog must set updallow; the flag is cleared right after, so the next attempt needs a new
    ''' login.
    ''' </summary>
    Private Sub CheckForUpdatesToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles CheckForUpdatesToolStripMenuItem1.Click
        If isscanning = True Then
            MsgBox(Inprogress, MsgBoxStyle.Information, Me.Text)
            Exit Sub
        Else
            If My.Settings.passwordset = True Then
                If My.Settings.protectupdate = True Then
                    login.formw = "update"
                    login.ShowDialog()
                    If updallow = False Then
                        MsgBox(accessdenied, MsgBoxStyle.Exclamation, Me.Text)
                        Exit Sub
                    Else
                        updallow = False
                    End If
                End If
            End If
        End If

        ' The update starts only while Button5 shows updatecap, the same state usbscan requires
        ' before it will start a scan.
        If Button5.Text = updatecap Then
            startupdate("2")
        End If
    End Sub
    ''' <summary>
    ''' The form is shown before the password check, so it stays visible even when access is denied.
    ''' </summary>
    Private Sub ProtectionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProtectionToolStripMenuItem.Click
        Me.ShowInTaskbar = True
        Me.Show()
        Me.BringToFront()
        If My.Settings.passwordset = True Then
            If My.Settings.protectshields = True Then
                login.formw = "shield"
                login.ShowDialog()
                If procallow = False Then
                    MsgBox(accessdenied, MsgBoxStyle.Exclamation, Me.Text)
                    Exit Sub
                Else
                    ' procallow is consumed here so that one successful login opens the shields
                    ' tab only once.
                    procallow = False
                End If
            End If
        End If
        shieldstab.BringToFront()
        shieldstab.Visible = True
        Label3.Text = closepopup
    End Sub
    Private Sub EnableGameModeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EnableGameModeToolStripMenuItem.Click
        Me.ShowInTaskbar = True
        Me.Show()
        Me.BringToFront()
        If My.Settings.passwordset = True Then
            If My.Settings.protectsettings = True Then
                login.formw = "settings"
                login.ShowDialog()
                If settallow = False Then
                    MsgBox(accessdenied, MsgBoxStyle.Exclamation, Me.Text)
                    Exit Sub
                Else
                    ' Same one-shot pattern as the shields entry, using settallow.
                    settallow = False
                End If
            End If
        End If
        settingstab.BringToFront()
        settingstab.Visible = True
    End Sub
    Private Sub CloseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CloseToolStripMenuItem.Click
        ' The confirmation dialog is opened only if it has no window handle yet, which keeps a
        ' second copy from opening while one is already up.
        If areyousure.IsHandleCreated = False Then
            areyousure.ShowDialog()
        End If
    End Sub
#End Region

#Region "ActionCenter Checks"
    ''' <summary>
    ''' Status comes from the captions of Button19, Button18 and Button12: all Enable gives secure,
    ''' all Disabled gives unsecure, and any mix gives partial1.
    ''' </summary>
    Private Sub actioncentercheck()
        If Button19.Text = Enable And Button18.Text = Enable And Button12.Text = Enable Then
            Label10.Text = secure
            Label31.Text = shield1
        ElseIf Button19.Text = Disabled And Button18.Text = Disabled And Button12.Text = Disabled Then
            Label10.Text = unsecure
            Label31.Text = shield2
        Else
            Label31.Text = shield3
            Label10.Text = partial1
        End If

        ' The second block styles the status picked above: green (28,147,64) for secure, red
        ' (226,63,63) for unsecure and orange (230,130,0) for partial, with the tray icon in the
        ' matching colour.
        If Label10.Text = secure Then
            PictureBox9.Image = My.Resources.appbar_check
            PictureBox9.BackColor = Color.FromArgb(28, 147, 64)
            Label10.Text = secure
            Label13.Text = goods
            Label10.ForeColor = Color.FromArgb(28, 147, 64)
            NotifyIcon1.Icon = My.Resources.Xgreen
        ElseIf Label10.Text = unsecure Then
            PictureBox9.Image = My.Resources.appbar_close
            PictureBox9.BackColor = Color.FromArgb(226, 63, 63)
            Label10.Text = unsecure
            Label13.Text = bads
            Label10.ForeColor = Color.FromArgb(226, 63, 63)
            NotifyIcon1.Icon = My.Resources.Xred
        Else
            PictureBox9.Image = My.Resources.appbar_close
            PictureBox9.BackColor = Color.FromArgb(230, 130, 0)
            Label10.Text = partial1
            Label13.Text = oks
            Label10.ForeColor = Color.FromArgb(230, 130, 0)
            NotifyIcon1.Icon = My.Resources.Xorange
        End If
    End Sub
#End Region

#Region "Custom Drive Scan"
    ''' <summary>
    ''' The drive or folder is handed over through FolderBrowserDialog1.SelectedPath, because the
    ''' customscan thread is started without arguments.
    ''' </summary>
    Public Sub usbscan(deviceletter As String)
        ' A caption other than updatecap means a scan or update is already running, so a second
        ' one is refused.
        If Button5.Text <> updatecap Then
            MsgBox(Alreadychecking, MsgBoxStyle.Information, Nothing)
            Return
        End If

        Try
            FolderBrowserDialog1.SelectedPath = deviceletter
            scanprep(True)
            custom = New System.Threading.Thread(AddressOf customscan)
            ' As a background thread the scan does not keep the process alive when the form
            ' closes; any error in starting it is swallowed.
            custom.IsBackground = True
            custom.Start()
            scannertab.BringToFront()
        Catch ex As Exception
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' One whitelist entry per line. The list is cleared only after the file opens, so when the
    ''' file is missing the previous entries stay.
    ''' </summary>
    Private Sub loadwhitelist()
        Try
            Dim line As String
            Using findb As New System.IO.StreamReader(Application.StartupPath & "\localwhitelist.db")
                localwhitelist.Clear()
                Do
                    line = findb.ReadLine()
                    If Not line Is Nothing Then
                        localwhitelist.Add(line)
                    End If
                Loop Until line Is Nothing
            End Using
        Catch ex As Exception
        End Try
    End Sub

#Region "Delete AB Part"
    ''' <summary>
    ''' The matching process is ended first so the file is less likely to be locked; a failure there
    ''' is ignored and the file action still runs.
    ''' </summary>
    Private Sub delab(virus As String, action As String)
        Try
            killps(virus)
        Catch ex As Exception
        End Try
        If action = "Clean" Then
            ' The quarantine name is the file name plus day-month-year-time; for x.exe at 14:07:09
            ' on day 5 of month 3 it is x.exe5-3-<year>-2-07-09.infected, because h gives a
            ' 12-hour hour.
            Dim neww As String = Application.StartupPath & "\quarantine\" & getfilenameonly(virus) & DateAndTime.Day(Date.Now) & "-" & DateAndTime.Month(Date.Now) & "-" & DateAndTime.Year(Date.Now) & "-" & DateAndTime.TimeOfDay.ToString("h-mm-ss") & ".infected"
            Try
                If IO.File.Exists(virus) Then
                    ' In Clean the copy is made before the log line is written, so a failed copy
                    ' leaves no log entry, and the original is deleted only after both succeed.
                    File.Copy(virus, neww)
                    Dim linec As String = virus & "|" & neww & "|" & malware
                    Dim writeline As System.IO.StreamWriter
                    ' Create a file for writing.
                    writeline = New System.IO.StreamWriter(Application.StartupPath & "\quarantine\quarantinedata.txt", True)
                    ' Write the strings to the file, each on its own line.
                    writeline.WriteLine(linec)
                    writeline.Close()
                    lastquarantined = neww
                    File.Delete(virus)
                End If
            Catch ex As Exception
                ' If copying or logging fails, plain deletion is tried. If that fails too,
                ' MoveFileEx with no target and the delay flag schedules deletion at the next
                ' restart, and the user is told a reboot is needed.
                Try
                    If IO.File.Exists(virus) Then
                        File.Delete(virus)
                    End If
                Catch ex2 As Exception
                    If IO.File.Exists(virus) Then
                        MoveFileEx(virus, Nothing, MOVEFILE_DELAY_UNTIL_REBOOT)
                        rtpdb.Add(Label1.Text)
                        rebootneed.Show()
                    End If
                End Try
            End Try
        ElseIf action = "Quarantine" Then
            ' Quarantine uses the same naming, but it writes the log line and sets lastquarantined
            ' before copying, so the entry exists even if the copy then fails.
            Dim neww As String = Application.StartupPath & "\quarantine\" & getfilenameonly(virus) & DateAndTime.Day(Date.Now) & "-" & DateAndTime.Month(Date.Now) & "-" & DateAndTime.Year(Date.Now) & "-" & DateAndTime.TimeOfDay.ToString("h-mm-ss") & ".infected"
            Try
                If IO.File.Exists(virus) Then
                    Dim linec As String = virus & "|" & neww & "|" & malware
                    Dim writeline As System.IO.StreamWriter
                    ' Create a file for writing.
                    writeline = New System.IO.StreamWriter(Application.StartupPath & "\quarantine\quarantinedata.txt", True)
                    ' Write the strings to the file, each on its own line.
                    writeline.WriteLine(linec)
                    writeline.Close()
                    lastquarantined = neww
                    File.Copy(virus, neww)
                    File.Delete(virus)
                End If
            Catch ex As Exception
                If IO.File.Exists(virus) Then
                    ' The fallback keeps the same quarantine target name that was already written
                    ' to the log; flag 1 lets the move at restart replace the copy already made.
                    MoveFileEx(virus, neww, 5)
                    rtpdb.Add(Label1.Text)
                    rebootneed.Show()
                End If
            End Try
        ElseIf action = "Remove" Then
            ' Remove deletes without keeping a copy, trying twice before scheduling deletion at
            ' restart.
            Try
                If IO.File.Exists(virus) Then
                    File.Delete(virus)
                End If
            Catch ex As Exception
                Try
                    If IO.File.Exists(virus) Then
                        File.Delete(virus)
                    End If
                Catch ex2 As Exception
                    If IO.File.Exists(virus) Then
                        MoveFileEx(virus, Nothing, MOVEFILE_DELAY_UNTIL_REBOOT)
                        rtpdb.Add(Label1.Text)
                        rebootneed.Show()
                    End If
                End Try
            End Try
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Collects file paths from aDir, its subfolders and their subfolders, three levels in all;
    ''' deeper folders are not visited. Errors such as denied folders are suppressed by On Error
    ''' Resume Next.
    ''' </summary>
    Private Sub listfiles(ByVal aDir As String)
        On Error Resume Next
        Dim Dir As New IO.DirectoryInfo(aDir)
        Dim allFiles As IO.FileInfo() = Dir.GetFiles("*.*")
        Dim allSubDirs As IO.DirectoryInfo() = Dir.GetDirectories

        For Each Fi As IO.FileInfo In allFiles
            If Fi.FullName <> Nothing Then
                ' The Contains test keeps a path from being added twice when the same tree is
                ' listed again; ffcount counts only new paths and feeds the progress text in
                ' viruss.
                If scannerlist.Contains(Fi.FullName) = False Then
                    scannerlist.Add(Fi.FullName)
                    ffcount = ffcount + 1
                    viruss = loadingscan & "- " & ffcount
                End If
            End If
        Next

        For Each Di As IO.DirectoryInfo In allSubDirs
            Dim subAllFiles As IO.FileInfo() = Di.GetFiles("*.*")
            Dim subAllSubDirs As IO.DirectoryInfo() = Di.GetDirectories
            For Each Fi As IO.FileInfo In subAllFiles
                If Fi.FullName <> Nothing Then
                    If scannerlist.Contains(Fi.FullName) = False Then
                        scannerlist.Add(Fi.FullName)
                        ffcount = ffcount + 1
                        viruss = loadingscan & "- " & ffcount
                    End If
                End If
            Next
            For Each Di2 As IO.DirectoryInfo In subAllSubDirs
                Dim subAllFiles2 As IO.FileInfo() = Di2.GetFiles("*.*")
                Dim subAllSubDirs2 As IO.DirectoryInfo() = Di2.GetDirectories

                For Each Fi As IO.FileInfo In subAllFiles2
                    If Fi.FullName <> Nothing Then
                        If scannerlist.Contains(Fi.FullName) = False Then
                            scannerlist.Add(Fi.FullName)
                            ffcount = ffcount + 1
                            viruss = loadingscan & "- " & ffcount
                        End If
                    End If
                Next
            Next


        Next

    End Sub

    ''' <summary>
    ''' Writes a Task Scheduler definition only when startup.xml is missing, so an existing file is
    ''' never updated, even if the install path or user changes.
    ''' </summary>
    Private Sub verifyTask()
        Try
            Dim objWriter As System.IO.StreamWriter
            If Not System.IO.Directory.Exists(cdrive & "telvevik\") Then
                System.IO.Directory.CreateDirectory(cdrive & "telvevik\")
            End If
            If Not System.IO.File.Exists(cdrive & "telvevik\startup.xml") Then
                ' The writer uses Unicode encoding to match the UTF-16 declaration written on the
                ' next line.
                objWriter = My.Computer.FileSystem.OpenTextFileWriter(cdrive & "telvevik\startup.xml", False, System.Text.Encoding.Unicode)
                objWriter.WriteLine("<?xml version=""1.0"" encoding=""UTF-16""?>")
                objWriter.WriteLine("<Task xmlns=""http://schemas.microsoft.com/windows/2004/02/mit/task"">")
                objWriter.WriteLine("  <RegistrationInfo>")
                objWriter.WriteLine("    <Author>examplevendor</Author>")
                objWriter.WriteLine("  </RegistrationInfo>")
                objWriter.WriteLine("  <Triggers>")
                objWriter.WriteLine("    <LogonTrigger>")
                objWriter.WriteLine("      <StartBoundary>2015-09-23T14:03:00</StartBoundary>")
                objWriter.WriteLine("      <Enabled>true</Enabled>")
                objWriter.WriteLine("    </LogonTrigger>")
                objWriter.WriteLine("  </Triggers>")
                objWriter.WriteLine("  <Principals>")
                objWriter.WriteLine("    <Principal id=""Author"">")
                ' The task runs as the current user at logon with the highest available rights;
                ' PT0S removes the run time limit and the battery settings keep it from being
                ' blocked or stopped on battery power.
                objWriter.WriteLine("      <UserId>" & My.User.Name & "</UserId>")
                objWriter.WriteLine("      <LogonType>InteractiveToken</LogonType>")
                objWriter.WriteLine("      <RunLevel>HighestAvailable</RunLevel>")
                objWriter.WriteLine("    </Principal>")
                objWriter.WriteLine("  </Principals>")
                objWriter.WriteLine("  <Settings>")
                objWriter.WriteLine("    <DisallowStartIfOnBatteries>false</DisallowStartIfOnBatteries>")
                objWriter.WriteLine("    <StopIfGoingOnBatteries>false</StopIfGoingOnBatteries>")
                objWriter.WriteLine("    <ExecutionTimeLimit>PT0S</ExecutionTimeLimit>")
                objWriter.WriteLine("  </Settings>")
                objWriter.WriteLine("  <Actions Context=""Author"">")
                objWriter.WriteLine("    <Exec>")
                objWriter.WriteLine("      <Command>""" & Application.StartupPath & "\xvirusstart.exe""</Command>")
                objWriter.WriteLine("    </Exec>")
                objWriter.WriteLine("  </Actions>")
                objWriter.WriteLine("</Task>")
                objWriter.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Function getfilenamewithext(fullpath As String) As String
        Return System.IO.Path.GetFileName(fullpath)
    End Function
    ''' <summary>
    ''' The resource must be a byte array, or the cast throws; an existing file at FilePath is
    ''' overwritten, not appended to.
    ''' </summary>
    Public Sub SaveFromResources(FilePath As String, ByVal File As Object)
        Dim Buffer() As Byte = CType(File, Byte())
        My.Computer.FileSystem.WriteAllBytes(FilePath, Buffer, False)
    End Sub
    ''' <summary>
    ''' Despite its name this returns the name with its extension, the same as getfilenamewithext;
    ''' getfilenameonly2 is the variant that drops the extension.
    ''' </summary>
    Private Function getfilenameonly(fullpath As String) As String
        Return System.IO.Path.GetFileName(fullpath)
    End Function


    Private Function getfilenameonly2(fullpath As String) As String
        Return System.IO.Path.GetFileNameWithoutExtension(fullpath)
    End Function

#Region "Kill Process"
    ''' <summary>
    ''' Compares each process's main module path with pss, ignoring case. Processes whose modules
    ''' cannot be read raise Win32Exception and are skipped as n/a. Only the first match is
    ''' terminated, because the loop exits after it.
    ''' </summary>
    Private Sub killps(pss As String)
        Dim procsss() As System.Diagnostics.Process
        Dim FileName As String
        Dim CurProc As System.Diagnostics.Process

        'Get all running processes 
        procsss = System.Diagnostics.Process.GetProcesses()

        For Each CurProc In procsss
            Try
                'Get the image path of the process
                FileName = CurProc.Modules.Item(0).FileName
            Catch ex As System.ComponentModel.Win32Exception
                FileName = "n/a"
            End Try

            If FileName <> "n/a" Then
                'See if the image path equals the path you want to kill 
                If String.Compare(FileName, pss, System.StringComparison.InvariantCultureIgnoreCase) = 0 Then
                    'Kill the process
                    ZwTerminateProcess(CurProc.Handle, 0)
                    Exit Sub
                End If
            End If
        Next
    End Sub
#End Region

    ''' <summary>
    ''' Loads six line-based lists. md5s and whitelist are each cleared once, before their main
    ''' file, and the daily file is then appended to them.
    ''' </summary>
    Private Sub loaddb()
        Try
            Dim line As String
            Using finddb As New System.IO.StreamReader(Application.StartupPath & "\viruslist.db")
                md5s.Clear()
                Do
                    line = finddb.ReadLine()
                    If Not line Is Nothing Then
                        md5s.Add(line)
                    End If
                Loop Until line Is Nothing
            End Using
        Catch ex As Exception
        End Try
        ' If viruslist.db could not be opened, md5s was not cleared, so these lines are added to
        ' whatever it already held.
        Try
            Dim line As String
            Using finddb As New System.IO.StreamReader(Application.StartupPath & "\dailylist.db")
                Do
                    line = finddb.ReadLine()
                    If Not line Is Nothing Then
                        md5s.Add(line)
                    End If
                Loop Until line Is Nothing
            End Using
        Catch ex As Exception
        End Try

        Try
            Dim line As String
            Using findb As New System.IO.StreamReader(Application.StartupPath & "\whitelist.db")
                whitelist.Clear()
                Do
                    line = findb.ReadLine()
                    If Not line Is Nothing Then
                        whitelist.Add(line)
                    End If
                Loop Until line Is Nothing
            End Using
        Catch ex As Exception
        End Try
        Try
            Dim line As String
            Using findb As New System.IO.StreamReader(Application.StartupPath & "\dailywl.db")
                Do
                    line = findb.ReadLine()
                    If Not line Is Nothing Then
                        whitelist.Add(line)
                    End If
                Loop Until line Is Nothing
            End Using
        Catch ex As Exception
        End Try
        ' heurlist.db fills bytelist and malvendor.db fills malvendor, each cleared only after its
        ' file opens.
        Try
            Dim line As String
            Using findb As New System.IO.StreamReader(Application.StartupPath & "\heurlist.db")
                bytelist.Clear()
                Do
                    line = findb.ReadLine()
                    If Not line Is Nothing Then
                        bytelist.Add(line)
                    End If
                Loop Until line Is Nothing
            End Using
        Catch ex As Exception
        End Try
        Try
            Dim line As String
            Using finddb As New System.IO.StreamReader(Application.StartupPath & "\malvendor.db")
                malvendor.Clear()
                Do
                    line = finddb.ReadLine()
                    If Not line Is Nothing Then
                        malvendor.Add(line)
                    End If
                Loop Until line Is Nothing
            End Using
        Catch ex As Exception
        End Try
    End Sub

#Region "File badge  Check"
    ''' <summary>
    ''' Returns False for an unsigned file, because CreateFromSignedFile throws, and for a file
    ''' changed after it was signed. Otherwise it returns the result of the certificate chain check.
    ''' </summary>
    Private Function checkfile(ByVal filep As String)
        ' The function has no declared return type, so it returns Object holding a Boolean.
        Dim cert2 As New System.Security.Cryptography.X509Certificates.X509Certificate2
        Try
            Dim cert1 As System.Security.Cryptography.X509Certificates.X509Certificate
            cert1 = System.Security.Cryptography.X509Certificates.X509Certificate.CreateFromSignedFile(filep)
            cert2 = New System.Security.Cryptography.X509Certificates.X509Certificate2(cert1)
            ' The signature (the PKCS #7 block in the PE certificate table) must be intact, and the
            ' file digest it signs, at the end of its content, must equal the file's Authenticode
            ' hash: the file up to that table without the checksum and the table's directory entry.
            Dim b As Byte() = File.ReadAllBytes(filep)
            ' The 32-bit value at 0x3C is the offset of the PE signature. The optional header
            ' begins 24 bytes after it, and magic 0x20B marks PE32+, so the certificate table
            ' directory entry sits at pe+168 instead of pe+152.
            Dim pe As Integer = BitConverter.ToInt32(b, &H3C)
            Dim dir As Integer = pe + If(BitConverter.ToUInt16(b, pe + 24) = &H20B, 168, 152)
            Dim table As Integer = BitConverter.ToInt32(b, dir)
            Dim cms As New System.Security.Cryptography.Pkcs.SignedCms
            ' The directory entry holds the table's file offset and size; the first 8 bytes there
            ' are the WIN_CERTIFICATE header, so the PKCS #7 data starts at table+8 and is size-8
            ' bytes long.
            cms.Decode(b.Skip(table + 8).Take(BitConverter.ToInt32(b, dir + 4) - 8).ToArray())
            ' Passing True checks only the signature itself; the certificate chain is checked by
            ' cert2.Verify at the end.
            cms.CheckSignature(True)
            ' The digest algorithm named by the first signer is used; if it cannot be created, the
            ' null hash throws and the catch returns False.
            Dim hash As System.Security.Cryptography.HashAlgorithm = System.Security.Cryptography.HashAlgorithm.Create(cms.SignerInfos(0).DigestAlgorithm.FriendlyName)
            ' The three ranges skip the 4-byte checksum at pe+88 and the 8-byte directory entry,
            ' and stop at the table. With pe at 128 in a PE32 file they are 0 to 216, 220 to 280
            ' and 288 to table.
            hash.TransformBlock(b, 0, pe + 88, Nothing, 0)
            hash.TransformBlock(b, pe + 92, dir - pe - 92, Nothing, 0)
            hash.TransformFinalBlock(b, dir + 8, table - dir - 8)
            Dim signed As Byte() = cms.ContentInfo.Content
            ' The expected digest is the last hash-length bytes of the signed content, so a file
            ' changed after signing fails here before the chain is checked.
            If Not signed.Skip(signed.Length - hash.Hash.Length).SequenceEqual(hash.Hash) Then Return False
            Return cert2.Verify()
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

End Class
