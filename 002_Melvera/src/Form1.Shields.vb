Imports System.ComponentModel
Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Shields"
    ''' <summary>
    ''' Button19 turns the file guard off and on. rtpthread reads the fileguard setting on each
    ''' pass; the watcher raises events as prepproc sets it, only with fgaccess on.
    ''' </summary>
    Private Sub Button19_Click(sender As Object, e As EventArgs) Handles Button19.Click
        If Button19.Text = Enable Then
            My.Settings.fileguard = False
            Button19.Text = Disabled
            Try
                FileSystemWatcher1.EnableRaisingEvents = False
            Catch ex As Exception
            End Try
        Else
            My.Settings.fileguard = True
            Button19.Text = Enable
            Try
                FileSystemWatcher1.EnableRaisingEvents = My.Settings.fgaccess
            Catch ex As Exception
            End Try
        End If
        My.Settings.Save()
        actioncentercheck()
    End Sub

    ''' <summary>
    ''' Button18 turns the behaviour guard off and on. behaviorthread reads the behguard setting on
    ''' each pass.
    ''' </summary>
    Private Sub Button18_Click(sender As Object, e As EventArgs) Handles Button18.Click
        If Button18.Text = Enable Then
            My.Settings.behguard = False
            Button18.Text = Disabled
        Else
            My.Settings.behguard = True
            Button18.Text = Enable
        End If
        My.Settings.Save()
        actioncentercheck()
    End Sub

    ''' <summary>
    ''' Button12 turns the USB guard off and on. Timer2 watches the drives while it is on.
    ''' </summary>
    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        If Button12.Text = Enable Then
            My.Settings.usbguard = False
            Button12.Text = Disabled
            Timer2.Stop()
        Else
            My.Settings.usbguard = True
            Button12.Text = Enable
            Timer2.Start()
        End If
        My.Settings.Save()
        actioncentercheck()
    End Sub
#End Region

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        If My.Settings.passwordset = True Then
            If My.Settings.protectsettings = True Then
                login.formw = "settings"
                login.ShowDialog()
                ' settallow is reset after use, so the password is asked for every time.
                If settallow = False Then
                    MsgBox(accessdenied, MsgBoxStyle.Exclamation, Me.Text)
                    Exit Sub
                Else
                    settallow = False
                End If
            End If
        End If
        settingstab.BringToFront()
        settingstab.Visible = True
    End Sub

#Region "Menu texts"
    ''' <summary>
    ''' load_lng only stores the menu captions, so they are applied each time a menu opens.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(sender As Object, e As CancelEventArgs) Handles ContextMenuStrip1.Opening
        ToolStripMenuItem1.Text = MenuItem1
        CheckForUpdatesToolStripMenuItem1.Text = CheckForUpdatesMenuItem1
        ProtectionToolStripMenuItem.Text = ProtectionMenuItem
        EnableGameModeToolStripMenuItem.Text = EnableGameModeMenuItem
        CloseToolStripMenuItem.Text = CloseMenuItem
    End Sub

    Private Sub ContextMenuStrip2_Opening(sender As Object, e As CancelEventArgs) Handles ContextMenuStrip2.Opening
        ToolStripMenuItem2.Text = MenuItem2
        ToolStripMenuItem3.Text = MenuItem3
        AddToWhitelistToolStripMenuItem1.Text = AddtoWhitelistMenuItem1
        AddToWhitelistToolStripMenuItem.Text = AddtoWhitelistMenuItem
        ToolStripMenuItem4.Text = MenuItem4
        CopyClipToolStripMenuItem.Text = CopyClipMenuItem
    End Sub
#End Region

#Region "USB guard"
    ''' <summary>
    ''' Every 8 seconds: a ready removable or fixed drive that is not in usbdb (usbload recorded
    ''' those present at start) is added and shown in a usbalert, unless game mode is on. Drives
    ''' that are gone leave usbdb, so they are shown again when they come back.
    ''' </summary>
    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        Try
            Dim present As New List(Of String)
            For Each drive As DriveInfo In DriveInfo.GetDrives()
                If drive.IsReady AndAlso (drive.DriveType = DriveType.Removable Or drive.DriveType = DriveType.Fixed) Then
                    Dim root As String = drive.RootDirectory.ToString
                    present.Add(root)
                    If Not usbdb.Contains(root) Then
                        usbdb.Add(root)
                        If My.Settings.gamemode = False Then
                            Dim alert As New usbalert
                            alert.Label1.Text = root
                            alert.Show()
                        End If
                    End If
                End If
            Next
            usbdb.RemoveAll(Function(root) Not present.Contains(root))
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "Right click scan"
    ''' <summary>
    ''' shellfile.exe and shellfolder.exe (the Explorer menu commands) write the chosen path to
    ''' this file in the telvevik\antivirus folder of appData, which Form1_Load creates.
    ''' </summary>
    Private ReadOnly Property rscanfile As String
        Get
            Return Path.Combine(appData, "telvevik", "antivirus", "rscan")
        End Get
    End Property

    ''' <summary>
    ''' Every 5 seconds: a path left by the Explorer menu is taken into rscan and scanned with
    ''' usbscan. While a scan runs the file waits for a later tick.
    ''' </summary>
    Private Sub Timer4_Tick(sender As Object, e As EventArgs) Handles Timer4.Tick
        If isscanning Then Exit Sub
        Try
            If File.Exists(rscanfile) Then
                rscan = File.ReadAllText(rscanfile).Trim
                File.Delete(rscanfile)
                If rscan <> "" Then
                    Me.ShowInTaskbar = True
                    Me.Show()
                    usbscan(rscan)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "Toolbox tiles"
    Private Sub Panel3_Click(sender As Object, e As EventArgs) Handles Panel3.Click
        rpmanager.Show()
    End Sub

    Private Sub RestorePointTile_MouseEnter(sender As Object, e As EventArgs) Handles Panel3.MouseEnter, PictureBox8.MouseEnter
        Panel3.BackColor = Color.FromArgb(10, 10, 10)
    End Sub

    Private Sub RestorePointTile_MouseLeave(sender As Object, e As EventArgs) Handles Panel3.MouseLeave, PictureBox8.MouseLeave, Label22.MouseLeave
        Panel3.BackColor = Color.FromArgb(30, 30, 30)
    End Sub

    ''' <summary>
    ''' The Logs tile opens the logs folder that Form1_Load creates and the scan and update logs
    ''' are written to, in Explorer (quoted: Mono's Process.Start takes an unquoted "\" as an escape).
    ''' </summary>
    Private Sub LogsTile_Click(sender As Object, e As EventArgs) Handles Panel25.Click, Label25.Click, PictureBox12.Click
        Try
            Process.Start("explorer.exe", """" & Application.StartupPath & "\logs""")
        Catch ex As Exception
            MsgBox(erroroccurred, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub LogsTile_MouseEnter(sender As Object, e As EventArgs) Handles Panel25.MouseEnter, Label25.MouseEnter, PictureBox12.MouseEnter
        Panel25.BackColor = Color.FromArgb(10, 10, 10)
    End Sub

    Private Sub LogsTile_MouseLeave(sender As Object, e As EventArgs) Handles Panel25.MouseLeave, Label25.MouseLeave, PictureBox12.MouseLeave
        Panel25.BackColor = Color.FromArgb(30, 30, 30)
    End Sub
#End Region

End Class
