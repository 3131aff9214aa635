' Prepares the main window when it is first loaded: it creates the language, settings, log and
' quarantine folders, fills the language list, and loads the whitelist and settings. It then
' either calls startupdate or loads and checks the database and starts the file guard. prepreg and
' loadbh fill behdb from running processes, wscript scripts and the Run/RunOnce keys before they
' start the behavior thread, and usbload fills usbdb with drive roots before it starts the USB
' timer. The loadstarted flag keeps this start from running twice. The updallow, histallow and
' procallow flags are cleared after each use, so each protected label asks for the password again
' on every click.
Imports System.IO
Imports System.Threading
Imports Microsoft.Win32

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>Under Mono a rebuilt window (ShowInTaskbar) raises Load again: the start runs once.</summary>
    Dim loadstarted As Boolean

    ''' <summary>
    ''' Under Mono the rebuilt window stacks its child windows in reverse order: once it is rebuilt,
    ''' each control is brought to the front again from the last to the first, as on a normal start.
    ''' </summary>
    Private Sub Form1_HandleCreated(sender As Object, e As EventArgs) Handles MyBase.HandleCreated
        ' HandleCreated fires before Load, so on the first creation loadstarted is still False and
        ' nothing runs. Only a rebuilt handle restacks. BeginInvoke delays the restack until the
        ' handle is fully created.
        If loadstarted Then BeginInvoke(New MethodInvoker(Sub() restack(Me)))
    End Sub

    ''' <summary>
    ''' ToList takes a copy, so BringToFront can reorder Controls while the loop runs. Each call
    ''' moves a control to the front. With controls A, B, C the calls go C, then B, then A, which
    ''' leaves A in front as before. The same is done for each child's own controls.
    ''' </summary>
    Private Sub restack(parent As Control)
        For Each c As Control In parent.Controls.Cast(Of Control).Reverse.ToList
            c.BringToFront()
            restack(c)
        Next
    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Without this guard, a rebuilt window would create folders, register menus and start the
        ' guard threads a second time.
        If loadstarted Then Exit Sub
        loadstarted = True

        Dim cmdline As String() = Environment.GetCommandLineArgs
        ' Index 0 is the program path, so arguments start at 1. With -boot the window starts
        ' hidden and out of the taskbar. Load runs while the form is being shown, so both are
        ' posted to run once it is shown.
        For i As Integer = 1 To cmdline.Length - 1
            If cmdline(i) = "-boot" Then
                Me.BeginInvoke(New MethodInvoker(Sub()
                                                     Me.ShowInTaskbar = False
                                                     Me.Hide()
                                                 End Sub))
            End If
        Next

        'lang config dir
        Try
            ' Both branches list the *.lng files. A folder that was just created is normally
            ' empty, so that branch usually adds nothing. Replace strips ".lng", so "en.lng" shows
            ' as "en". Any error is swallowed and leaves the list as it is.
            If Directory.Exists(Application.StartupPath + "\language") Then
                Dim dir As New IO.DirectoryInfo(Application.StartupPath + "\language")
                Dim sub_dir As IO.FileInfo
                For Each sub_dir In dir.GetFiles("*.lng")
                    ComboBox1.Items.Add(sub_dir.Name.Replace(".lng", ""))
                Next
            Else
                Directory.CreateDirectory(Application.StartupPath + "\language")
                Dim dir As New IO.DirectoryInfo(Application.StartupPath + "\language")
                Dim sub_dir As IO.FileInfo
                For Each sub_dir In dir.GetFiles("*.lng")
                    ComboBox1.Items.Add(sub_dir.Name.Replace(".lng", ""))
                Next
            End If
        Catch ex As Exception
        End Try

        'appsettings create dir
        Try
            ' appData comes from elsewhere in the class. CreateDirectory also builds missing
            ' parent folders, so the second call would work even if the first failed.
            If Not Directory.Exists(appData + "\telvevik") Then
                Directory.CreateDirectory(appData + "\telvevik")
            End If

            If Not Directory.Exists(appData + "\telvevik\antivirus\") Then
                Directory.CreateDirectory(appData + "\telvevik\antivirus\")
            End If
        Catch ex As Exception
        End Try

        'log dir
        Try
            If Not Directory.Exists(Application.StartupPath + "\logs") Then
                Directory.CreateDirectory(Application.StartupPath + "\logs")
            End If
        Catch ex As Exception
        End Try

        'load whitelist
        Try
            ' Each step sits in its own Try, so a failure in one does not stop the later steps.
            loadwhitelist()
        Catch ex As Exception
        End Try

        'load settings
        Try
            loadsettings("load")
        Catch ex As Exception
        End Try

        'Startup Update
        If My.Settings.update Then
            startupdate("1")
        Else

            ' loadcomplete is set to True here only after loaddb and checkdb have both returned.
            ' In the update branch this method leaves it unset.
            loaddb()

            checkdb()
            loadcomplete = True

            Try
                ' prepproc either starts the first-run scan or starts the real-time file guard.
                prepproc()
            Catch ex As Exception
            End Try

        End If

        'prepare registry
        Try
            ' prepreg fills behdb and then starts the behavior thread.
            prepreg()
        Catch ex As Exception

        End Try

        'prepare usb
        Try
            usbload()
        Catch ex As Exception

        End Try


        ' The Explorer menu entries are written only in a run where the quarantine folder was
        ' missing. Writing to ClassesRoot needs write access, and any failure is swallowed.
        If Not Directory.Exists(Application.StartupPath + "\quarantine") Then
            Try
                Directory.CreateDirectory(Application.StartupPath + "\quarantine")
            Catch ex As Exception
            End Try

            Try
                If My.Settings.rightclickscan Then

                    Dim folderKey As RegistryKey = Registry.ClassesRoot.OpenSubKey("Folder\Shell\", True)
                    ' A key named after the menu text itself is removed before the fixed key
                    ' "telvevik_context" is created.
                    If Not Registry.ClassesRoot.OpenSubKey("Folder\Shell\" & contextmenuitem) Is Nothing Then
                        folderKey.DeleteSubKeyTree(contextmenuitem)
                    End If

                    ' The new key is closed and then reopened writable by its full path before its
                    ' values are set.
                    folderKey.CreateSubKey("telvevik_context").Close()
                    folderKey.Close()
                    folderKey = Registry.ClassesRoot.OpenSubKey("Folder\Shell\telvevik_context", True)
                    ' Explorer takes the icon from the program's own executable. MUIVerb is the
                    ' text it shows in the menu.
                    folderKey.SetValue("Icon", Reflection.Assembly.GetEntryAssembly.Location)
                    folderKey.SetValue("MUIVerb", contextmenuitem)
                    folderKey.CreateSubKey("Command").Close()
                    folderKey.Close()
                    folderKey = Registry.ClassesRoot.OpenSubKey("Folder\Shell\telvevik_context\Command", True)
                    ' Explorer replaces %1 with the selected folder path when it runs the command.
                    ' Both paths are quoted, as either may hold spaces.
                    folderKey.SetValue("", """" + Application.StartupPath + "\shellfolder.exe"" ""%1""")
                    folderKey.Close()

                    ' "*" applies the same entry to files of every type. It is built the same way
                    ' as the folder entry but calls shellfile.exe.
                    Dim fileKey As RegistryKey = Registry.ClassesRoot.OpenSubKey("*\Shell\", True)
                    If Not Registry.ClassesRoot.OpenSubKey("*\Shell\" & contextmenuitem) Is Nothing Then
                        fileKey.DeleteSubKeyTree(contextmenuitem)
                    End If
                    fileKey.CreateSubKey("telvevik_context").Close()
                    fileKey.Close()
                    fileKey = Registry.ClassesRoot.OpenSubKey("*\Shell\telvevik_context", True)
                    fileKey.SetValue("Icon", Reflection.Assembly.GetEntryAssembly.Location)
                    fileKey.SetValue("MUIVerb", contextmenuitem)
                    fileKey.CreateSubKey("Command").Close()
                    fileKey.Close()
                    fileKey = Registry.ClassesRoot.OpenSubKey("*\Shell\telvevik_context\Command", True)
                    fileKey.SetValue("", """" + Application.StartupPath + "\shellfile.exe"" ""%1""")
                    fileKey.Close()

                End If
            Catch ex As Exception
            End Try
        Else
        End If

        If My.Settings.startup Then
            ' addTask runs on every start while the startup setting is on.
            addTask()
        End If


    End Sub

    ''' <summary>
    ''' On the first run this clears the first flag and records every running program's path in
    ''' rtpdb. It then starts initialscana on a background thread and shows the initialscan window.
    ''' On later runs it points the watcher at the system drive, starts Timer4 for right-click
    ''' scans, and starts rtpthread as the file guard thread.
    ''' </summary>
    Private Sub prepproc()


        If My.Settings.first Then
            My.Settings.first = False

            ' The compatible marker file is deleted after one use and turns bgsmart off. Only this
            ' path calls Save.
            If IO.File.Exists(Application.StartupPath & "\compatible") Then
                File.Delete(Application.StartupPath & "\compatible")
                My.Settings.bgsmart = False
                My.Settings.Save()
            End If

            Dim ProcessorArray() As Process
            Dim Processor As Process
            ProcessorArray = Process.GetProcesses
            For Each Processor In ProcessorArray
                ' MainModule can throw for some processes, for example system processes. Under On
                ' Error Resume Next the error does not end the loop.
                On Error Resume Next
                If Processor.MainModule.FileName <> Nothing Then
                    If Not rtpdb.Contains(Processor.MainModule.FileName) Then
                        rtpdb.Add(Processor.MainModule.FileName)
                    End If
                End If
            Next

            ' A background thread does not keep the program alive after the window closes.
            Dim initialscanworkthread As New Thread(AddressOf initialscana)
            initialscanworkthread.IsBackground = True
            initialscanworkthread.Priority = ThreadPriority.Normal
            initialscanworkthread.Start()
            initialscan.Show()

        Else

            ' SystemDrive is, for example, "C:", so the watcher path becomes "C:\".
            FileSystemWatcher1.Path = Environ("SystemDrive") + "\"

            If My.Settings.rightclickscan Then
                Timer4.Start()
            End If
            If My.Settings.fileguard Then
                ' File events are raised only when both fileguard and fgaccess are on. In every
                ' other case they are switched off.
                If My.Settings.fgaccess Then
                    FileSystemWatcher1.EnableRaisingEvents = True
                Else
                    FileSystemWatcher1.EnableRaisingEvents = False
                End If
            Else
                FileSystemWatcher1.EnableRaisingEvents = False
            End If

            fileguard = New Thread(AddressOf rtpthread)
            fileguard.IsBackground = True
            fileguard.Priority = ThreadPriority.Normal
            fileguard.Start()

        End If


    End Sub

    ''' <summary>
    ''' Adds each running program's path to behdb, then asks WMI through late-bound COM for every
    ''' wscript.exe process and adds the script path taken from its command line.
    ''' </summary>
    Private Sub loadbh()

        Dim ProcessorArray() As Process
        Dim Processor As Process
        ProcessorArray = Process.GetProcesses
        For Each Processor In ProcessorArray
            On Error Resume Next
            If Processor.MainModule.FileName <> Nothing Then
                If Not behdb.Contains(Processor.MainModule.FileName) Then
                    behdb.Add(Processor.MainModule.FileName)
                End If
            End If
        Next

        Dim getProcessCommand As Object
        Dim WMIObject As Object
        Dim WMIResultSet As Object
        Dim WMIQueryString As String
        Dim GetCmdLine As String
        Dim SepArr() As String

        WMIObject = GetObject("WinMgmts:Root\Cimv2")
        WMIQueryString = "Select * From Win32_Process" &
                    " where name = " & "'" & "wscript.exe" & "'"
        WMIResultSet = WMIObject.ExecQuery(WMIQueryString)

        For Each getProcessCommand In WMIResultSet

            On Error Resume Next
            GetCmdLine = getProcessCommand.CommandLine
            ' Chr(Asc(Chr(34))) is just the double-quote character. The command line
            ' "C:\W\wscript.exe" "C:\x\a.vbs" splits into "", C:\W\wscript.exe, " ", C:\x\a.vbs,
            ' "", so index 3 holds the script path.
            SepArr = GetCmdLine.Split(Chr(Asc(Chr(34))))

            ' A command line with fewer than four parts raises an error here, and On Error Resume
            ' Next keeps the loop going.
            If (SepArr(3) <> Nothing) Then
                If Not behdb.Contains(SepArr(3)) Then
                    behdb.Add(SepArr(3))
                End If
            End If

        Next

    End Sub

    ''' <summary>
    ''' Fills behdb from the HKLM and HKCU Run and RunOnce keys after loadbh, then starts
    ''' behaviorthread at BelowNormal priority. A key that is missing opens as Nothing and is
    ''' skipped.
    ''' </summary>
    Private Sub prepreg()

        loadbh()

        Dim i As Integer

        Dim rk_lm_run As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run")
        Dim rk_cu_run As RegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run")
        Dim rk_lm_runonce As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\RunOnce")
        Dim rk_cu_runonce As RegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\RunOnce")

        Dim rk_lm_run_file As String
        If rk_lm_run Is Nothing Then
        Else
            For i = 0 To rk_lm_run.ValueCount - 1
                ' The command of each value (its data), not the value's name.
                rk_lm_run_file = rk_lm_run.GetValue(rk_lm_run.GetValueNames.GetValue(i))
                ' Quotes are removed first, then everything from the first "/" on is cut off.
                ' "C:\A\app.exe" /min becomes C:\A\app.exe /min and then "C:\A\app.exe " with its
                ' trailing space kept. Switches that start with "-" stay in the path.
                If rk_lm_run_file.Contains(Chr(34)) Then
                    rk_lm_run_file = rk_lm_run_file.Replace(Chr(34), "")
                End If
                If rk_lm_run_file.Contains("/") Then
                    Dim data As String() = rk_lm_run_file.Split(Chr(47))
                    rk_lm_run_file = data(0)
                End If
                If behdb.Contains(rk_lm_run_file) Then
                Else
                    behdb.Add(rk_lm_run_file)
                End If
            Next
            i = Nothing
            rk_lm_run.Close()
        End If

        Dim rk_cu_run_file As String
        If rk_cu_run Is Nothing Then
        Else
            ' Runs the same reduction as for the HKLM Run key.
            For i = 0 To rk_cu_run.ValueCount - 1
                rk_cu_run_file = rk_cu_run.GetValue(rk_cu_run.GetValueNames.GetValue(i))
                If rk_cu_run_file.Contains(Chr(34)) Then
                    rk_cu_run_file = rk_cu_run_file.Replace(Chr(34), "")
                End If
                If rk_cu_run_file.Contains("/") Then
                    Dim data As String() = rk_cu_run_file.Split(Chr(47))
                    rk_cu_run_file = data(0)
                End If
                If behdb.Contains(rk_cu_run_file) Then
                Else
                    behdb.Add(rk_cu_run_file)
                End If
            Next
            i = Nothing
            rk_cu_run.Close()
        End If

        Dim rk_lm_runonce_file As String
        If rk_lm_runonce Is Nothing Then
        Else
            For i = 0 To rk_lm_runonce.ValueCount - 1
                rk_lm_runonce_file = rk_lm_runonce.GetValue(rk_lm_runonce.GetValueNames.GetValue(i))
                If rk_lm_runonce_file.Contains(Chr(34)) Then
                    rk_lm_runonce_file = rk_lm_runonce_file.Replace(Chr(34), "")
                End If
                If rk_lm_runonce_file.Contains("/") Then
                    Dim data As String() = rk_lm_runonce_file.Split(Chr(47))
                    rk_lm_runonce_file = data(0)
                End If
                If behdb.Contains(rk_lm_runonce_file) Then
                Else
                    behdb.Add(rk_lm_runonce_file)
                End If
            Next
            i = Nothing
            rk_lm_runonce.Close()
        End If

        Dim rk_cu_runonce_file As String
        If rk_cu_runonce Is Nothing Then
        Else
            For i = 0 To rk_cu_runonce.ValueCount - 1
                rk_cu_runonce_file = rk_cu_runonce.GetValue(rk_cu_runonce.GetValueNames.GetValue(i))
                If rk_cu_runonce_file.Contains(Chr(34)) Then
                    rk_cu_runonce_file = rk_cu_runonce_file.Replace(Chr(34), "")
                End If
                If rk_cu_runonce_file.Contains("/") Then
                    Dim data As String() = rk_cu_runonce_file.Split(Chr(47))
                    rk_cu_runonce_file = data(0)
                End If
                If behdb.Contains(rk_cu_runonce_file) Then
                Else
                    behdb.Add(rk_cu_runonce_file)
                End If
            Next
            rk_cu_runonce.Close()
        End If

        Try

            behaviorguard = New Thread(AddressOf behaviorthread)
            behaviorguard.IsBackground = True
            behaviorguard.Priority = ThreadPriority.BelowNormal
            behaviorguard.Start()

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Stores the root, such as "E:\", of each ready removable or fixed drive in usbdb, without
    ''' duplicates. A drive that is not ready, such as an empty card reader, is skipped. Timer2
    ''' starts only when usbguard is on.
    ''' </summary>
    Private Sub usbload()

        Try
            Dim addrem_base As DriveInfo() = DriveInfo.GetDrives()
            Dim addrem_quick As DriveInfo

            For Each addrem_quick In addrem_base
                If addrem_quick.IsReady AndAlso addrem_quick.DriveType = DriveType.Removable Then
                    If Not usbdb.Contains(addrem_quick.RootDirectory.ToString) Then
                        usbdb.Add(addrem_quick.RootDirectory.ToString)
                    End If
                End If

                If addrem_quick.IsReady AndAlso addrem_quick.DriveType = DriveType.Fixed Then
                    If Not usbdb.Contains(addrem_quick.RootDirectory.ToString) Then
                        usbdb.Add(addrem_quick.RootDirectory.ToString)
                    End If
                End If
            Next

        Catch ex As Exception
        End Try

        Try
            If My.Settings.usbguard Then
                Timer2.Start()
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Stores the cursor's offset from the window's top-left corner. With the cursor at (500,300)
    ''' and the form at (400,250), the offset is (100,50). These three controls share the handler,
    ''' so any of them can drag the window.
    ''' </summary>
    Private Sub FormMenu_MouseDown(sender As Object, e As MouseEventArgs) Handles FormMenu.MouseDown, PictureBox1.MouseDown, Label1.MouseDown
        drag = True
        mousex = Windows.Forms.Cursor.Position.X - Me.Left
        mousey = Windows.Forms.Cursor.Position.Y - Me.Top
    End Sub

    Private Sub FormMenu_MouseMove(sender As Object, e As MouseEventArgs) Handles FormMenu.MouseMove, PictureBox1.MouseMove, Label1.MouseMove
        If drag Then
            ' Setting the corner to the cursor minus the stored offset keeps the grabbed point
            ' under the cursor.
            Me.Top = Windows.Forms.Cursor.Position.Y - mousey
            Me.Left = Windows.Forms.Cursor.Position.X - mousex
        End If
    End Sub

    Private Sub FormMenu_MouseUp(sender As Object, e As MouseEventArgs) Handles FormMenu.MouseUp, PictureBox1.MouseUp, Label1.MouseUp
        drag = False
    End Sub

    ''' <summary>
    ''' Draws a solid dark border around the rectangle being repainted.
    ''' </summary>
    Private Sub Panel22_Paint(sender As Object, e As PaintEventArgs) Handles Panel22.Paint
        ControlPaint.DrawBorder(e.Graphics, e.ClipRectangle, Color.FromArgb(25, 25, 25), ButtonBorderStyle.Solid)
    End Sub

    Private Sub shieldstab_Paint(sender As Object, e As PaintEventArgs) Handles shieldstab.Paint
        ControlPaint.DrawBorder(e.Graphics, e.ClipRectangle, Color.FromArgb(25, 25, 25), ButtonBorderStyle.Solid)
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        Me.WindowState = FormWindowState.Minimized

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Close()

    End Sub

    Private Sub Label5_Click(sender As Object, e As EventArgs) Handles Label5.Click

        ' The label does nothing while a scan is running.
        If isscanning = True Then
            MsgBox(Inprogress, MsgBoxStyle.Information, Text)
            Exit Sub
        End If

        If My.Settings.passwordset Then

            ' When a password is set and updates are protected, the login dialog is shown with
            ' formw "update". Afterwards updallow is checked. The flag is cleared after success,
            ' so the next click asks again.
            If My.Settings.protectupdate Then

                login.formw = "update"
                login.ShowDialog()

                If updallow = False Then
                    MsgBox(accessdenied, MsgBoxStyle.Exclamation, Text)
                    Exit Sub
                Else
                    updallow = False
                End If
            End If
        End If


        ' Runs Button5's Click handlers as though it had been clicked.
        Button5.PerformClick()

    End Sub

    Private Sub Label14_Click(sender As Object, e As EventArgs) Handles Label14.Click

        ' Works the same way as the update label, but uses formw "history" and histallow before
        ' showing the quarantine window.
        If My.Settings.passwordset Then

            If My.Settings.protecthistory Then

                login.formw = "history"
                login.ShowDialog()

                If histallow = False Then
                    MsgBox(accessdenied, MsgBoxStyle.Exclamation, Text)
                    Exit Sub
                Else
                    histallow = False
                End If
            End If
        End If
        quarantine.Show()

    End Sub

    Private Sub Label11_Click(sender As Object, e As EventArgs) Handles Label11.Click
        About.Show()
    End Sub
    Private Sub Label5_MouseEnter(sender As Object, e As EventArgs) Handles Label5.MouseEnter
        ' sender is late bound, so any label that uses this handler gets the green hover color.
        sender.ForeColor = Color.FromArgb(28, 147, 64)
    End Sub
    Private Sub Label5_MouseLeave(sender As Object, e As EventArgs) Handles Label5.MouseLeave
        sender.ForeColor = Color.DarkGray
    End Sub

    Private Sub Label3_Click(sender As Object, e As EventArgs) Handles Label3.Click

        ' The label's text doubles as the popup state. When it reads closepopup, the panel is
        ' open, so this click hides it and restores the text.
        If Label3.Text = closepopup Then
            shieldstab.SendToBack()
            shieldstab.Visible = False
            Label3.Text = mngshields
            Exit Sub
        End If

        If My.Settings.passwordset Then

            If My.Settings.protectshields Then

                ' Opening the panel follows the same password path, using formw "shield" and the
                ' procallow flag.
                login.formw = "shield"
                login.ShowDialog()

                If procallow = False Then
                    MsgBox(accessdenied, MsgBoxStyle.Exclamation, Text)
                    Exit Sub
                Else
                    procallow = False
                End If
            End If
        End If

        ' BringToFront puts the panel above the other controls, and the label then changes to the
        ' close text.
        shieldstab.BringToFront()
        shieldstab.Visible = True
        Label3.Text = closepopup

    End Sub

    Private Sub Label3_MouseEnter(sender As Object, e As EventArgs) Handles Label3.MouseEnter
        sender.ForeColor = Color.FromArgb(28, 147, 64)
    End Sub
    Private Sub Label3_MouseLeave(sender As Object, e As EventArgs) Handles Label3.MouseLeave
        sender.ForeColor = Color.DarkGray
    End Sub

    Private Sub Label11_MouseEnter(sender As Object, e As EventArgs) Handles Label7.MouseEnter, Label11.MouseEnter, Label14.MouseEnter, Label33.MouseEnter
        sender.ForeColor = Color.FromArgb(28, 147, 64)
    End Sub
    Private Sub Label11_MouseLeave(sender As Object, e As EventArgs) Handles Label7.MouseLeave, Label11.MouseLeave, Label14.MouseLeave, Label33.MouseLeave
        ' These labels return to WhiteSmoke, while Label3 and Label5 return to DarkGray.
        sender.ForeColor = Color.WhiteSmoke
    End Sub

End Class
