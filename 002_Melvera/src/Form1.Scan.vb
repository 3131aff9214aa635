Imports System.IO
Imports System.Threading

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Run a scan"
    ''' <summary>
    ''' Shows the three scan kinds and Cancel in place of the RUN A SCAN button. While a scan runs,
    ''' the button leads back to its progress.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        If isscanning = True Then
            scannertab.BringToFront()
            Exit Sub
        End If
        If My.Settings.passwordset Then
            If My.Settings.protectscan Then
                login.formw = "scan"
                login.ShowDialog()
                ' Cleared after use, so each opening asks for the password again.
                If scanallow = False Then
                    MsgBox(accessdenied, MsgBoxStyle.Exclamation, Text)
                    Exit Sub
                Else
                    scanallow = False
                End If
            End If
        End If
        scanoptions(True)
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        scanoptions(False)
    End Sub

    ''' <summary>
    ''' The four small buttons lie on Button6, which is in front of them, so it is hidden while they
    ''' show.
    ''' </summary>
    Private Sub scanoptions(show As Boolean)
        Button23.Visible = show
        Button3.Visible = show
        Button4.Visible = show
        Button8.Visible = show
        Button6.Visible = Not show
    End Sub

    Private Sub Button23_Click(sender As Object, e As EventArgs) Handles Button23.Click
        If scanrefused() Then Exit Sub
        scanprep(False)
        quick = New Thread(AddressOf quickscan)
        scanthread(quick)
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If scanrefused() Then Exit Sub
        scanprep(False)
        full = New Thread(AddressOf fullscan)
        scanthread(full)
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        If scanrefused() Then Exit Sub
        FolderBrowserDialog1.Description = selectdir
        If FolderBrowserDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        ' iscustomscan skips the registry scan, as for usbscan.
        scanprep(True)
        custom = New Thread(AddressOf customscan)
        scanthread(custom)
    End Sub

    ''' <summary>
    ''' A scan does not start while an update runs (Button5 shows it, as usbscan checks) or while
    ''' another scan runs.
    ''' </summary>
    Private Function scanrefused() As Boolean
        If Button5.Text <> updatecap Then
            MsgBox(Alreadychecking, MsgBoxStyle.Information, Nothing)
            Return True
        End If
        If isscanning = True Then
            MsgBox(Inprogress, MsgBoxStyle.Information, Text)
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' The resets before a scan thread starts (the buttons, usbscan, the scheduled scan);
    ''' customscanflag skips the registry scan.
    ''' </summary>
    Private Sub scanprep(customscanflag As Boolean)
        scanoptions(False)
        cancelbtn = False
        iscustomscan = customscanflag
        viruss = loadingscan
        ListView1.Items.Clear()
        scanned = "0"
        ffcount = 0
        files.Text = "0"
        threats.Text = "0"
        timesec.Text = "00:00:00"
        scannerlist.Clear()
        ProgressBar2.Value = "0"
        Button6.Image = My.Resources.appbar_magnify_browse
        ' The stopwatch is reset before starting, so the elapsed time shown begins at zero for
        ' each scan.
        watch.Reset()
        watch.Start()
        Timer1.Start()
        Button10.Enabled = True
        isscanning = True
    End Sub

    ''' <summary>
    ''' Starts the scan thread, with the priority chosen in the settings when scanpriort is on.
    ''' </summary>
    Private Sub scanthread(t As Thread)
        t.IsBackground = True
        If My.Settings.scanpriort = True Then
            If My.Settings.scanprior = "Highest Priority" Then
                t.Priority = ThreadPriority.Highest
            ElseIf My.Settings.scanprior = "High Priority" Then
                t.Priority = ThreadPriority.AboveNormal
            ElseIf My.Settings.scanprior = "Normal Priority" Then
                t.Priority = ThreadPriority.Normal
            ElseIf My.Settings.scanprior = "Low Priority" Then
                t.Priority = ThreadPriority.BelowNormal
            ElseIf My.Settings.scanprior = "Lowest Priority" Then
                t.Priority = ThreadPriority.Lowest
            End If
        End If
        t.Start()
        scannertab.BringToFront()
    End Sub

    ''' <summary>Quick scan: the programs that are running.</summary>
    Private Sub quickscan()
        getmemory()
        scanner()
    End Sub

    ''' <summary>Full scan: every ready drive, through listfiles.</summary>
    Private Sub fullscan()
        For Each drive As DriveInfo In DriveInfo.GetDrives()
            If drive.IsReady Then
                listfiles(drive.RootDirectory.FullName)
            End If
        Next
        scanner()
    End Sub

    ''' <summary>
    ''' Custom scan (Button4, usbscan): FolderBrowserDialog1's folder through listfiles. A file (the
    ''' right-click scan of a file) is queued as it is.
    ''' </summary>
    Private Sub customscan()
        If File.Exists(FolderBrowserDialog1.SelectedPath) Then
            scannerlist.Add(FolderBrowserDialog1.SelectedPath)
        Else
            listfiles(FolderBrowserDialog1.SelectedPath)
        End If
        scanner()
    End Sub
#End Region

#Region "Scan progress"
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        timesec.Text = watch.Elapsed.ToString("hh\:mm\:ss")
        files.Text = scanned
        threats.Text = ListView1.Items.Count
        TextBox1.Text = viruss
        ProgressBar2.Maximum = scannerlist.Count
        ProgressBar2.Value = Math.Min(CInt(scanned), ProgressBar2.Maximum)
    End Sub

    ''' <summary>The scan threads (usbscan runs on custom) that are still running.</summary>
    Private Function runningscans() As List(Of Thread)
        Dim list As New List(Of Thread)
        For Each t As Thread In {quick, full, custom}
            If t IsNot Nothing AndAlso t.IsAlive Then
                list.Add(t)
            End If
        Next
        Return list
    End Function

    ''' <summary>
    ''' Pause / resume: the scan thread is suspended, the elapsed time and the progress stop.
    ''' </summary>
    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        If Button14.Text = resumescan Then
            For Each t As Thread In runningscans()
                t.Resume()
            Next
            watch.Start()
            Timer1.Start()
            Button14.Text = pause
        Else
            For Each t As Thread In runningscans()
                t.Suspend()
            Next
            watch.Stop()
            Timer1.Stop()
            Button14.Text = resumescan
        End If
    End Sub

    ''' <summary>
    ''' The scan thread stops before its next file (scanner reads cancelbtn; Thread.Abort cannot end
    ''' a method with On Error Resume Next). A paused thread is resumed so that it can stop.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        cancelbtn = True
        If Button14.Text = resumescan Then
            For Each t As Thread In runningscans()
                t.Resume()
            Next
        End If
        Timer1.Stop()
        watch.Stop()
        isscanning = False
        iscustomscan = False
        Button14.Text = pause
        Button14.Enabled = False
        Button10.Enabled = False
        Button6.Text = runascan
    End Sub

    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        threatstab.BringToFront()
    End Sub

    Private Sub Label7_Click(sender As Object, e As EventArgs) Handles Label7.Click
        hometab.BringToFront()
    End Sub
#End Region

#Region "Scanner UI steps"
    ''' <summary>The queue is complete and the files are scanned from here: pause is possible.</summary>
    Private Sub scanqueued()
        ' Not after a cancel during the file listing or the registry scan.
        If isscanning = False Then Exit Sub
        Button6.Text = scanning
        ProgressBar2.Maximum = scannerlist.Count
        Button14.Enabled = True
    End Sub

    ''' <summary>regscan starts.</summary>
    Private Sub showregistryscan()
        TextBox1.Text = Registryscan
    End Sub

    ' The end of the scan: Timer1 has stopped, so the last values are shown here.
    Private Sub showcomplete()
        TextBox1.Text = Complete
    End Sub
    Private Sub fillprogress()
        ProgressBar2.Maximum = scannerlist.Count
        ProgressBar2.Value = ProgressBar2.Maximum
    End Sub
    Private Sub showscannedcount()
        files.Text = scanned
    End Sub
    ''' <summary>The threat count, after each detection (scanner and regscan) and at the end.</summary>
    Friend Sub showthreatcount()
        threats.Text = ListView1.Items.Count
    End Sub
    Private Sub showscantime()
        timesec.Text = watch.Elapsed.ToString("hh\:mm\:ss")
    End Sub
    Private Sub resetpausebutton()
        Button14.Enabled = False
        Button14.Text = pause
    End Sub
    Private Sub disablecancel()
        Button10.Enabled = False
    End Sub
    Private Sub resetscanbutton()
        Button6.Text = runascan
    End Sub
    ''' <summary>The scan is over (isscanning cleared): the threats found are shown.</summary>
    Private Sub showthreatstab()
        If ListView1.Items.Count > 0 Then
            threatstab.BringToFront()
        End If
    End Sub
#End Region

#Region "Threat list"
    ''' <summary>
    ''' Quarantines the checked items: they are made the selection and ToolStripMenuItem2 (the
    ''' context menu's Quarantine) handles them.
    ''' </summary>
    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        ListView1.SelectedItems.Clear()
        For Each item As ListViewItem In ListView1.CheckedItems
            item.Selected = True
        Next
        ToolStripMenuItem2_Click(sender, e)
    End Sub
#End Region

#Region "Scheduled scan"
    ''' <summary>
    ''' Every 10 minutes with sche on: once schetime's period (Daily, Weekly, Monthly) has passed
    ''' since lastautoscan, a quick scan starts. While an update or a scan runs it waits for the
    ''' next tick.
    ''' </summary>
    Private Sub Timer5_Tick(sender As Object, e As EventArgs) Handles Timer5.Tick
        If My.Settings.sche = False Then Exit Sub
        Dim last As Date
        If Not Date.TryParse(My.Settings.lastautoscan, last) Then last = Date.MinValue
        Dim due As Date
        If My.Settings.schetime = "Daily" Then
            due = last.AddDays(1)
        ElseIf My.Settings.schetime = "Monthly" Then
            due = last.AddMonths(1)
        Else
            due = last.AddDays(7)
        End If
        If Date.Now < due Then Exit Sub
        If Button5.Text <> updatecap Or isscanning = True Then Exit Sub
        My.Settings.lastautoscan = CStr(Date.Now)
        My.Settings.Save()
        scanprep(False)
        quick = New Thread(AddressOf quickscan)
        scanthread(quick)
    End Sub
#End Region

End Class
