Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' The database update (Button5, checkupdate) against the update server stand-in
''' (stubs/UpdateServer) on 127.0.0.1.
''' </summary>
Public Class UpdateTests

    Private Shared ReadOnly Dbs As String() = {"viruslist.db", "dailylist.db", "heurlist.db", "whitelist.db", "dailywl.db", "reglist.db", "malvendor.db"}

    ''' <summary>
    ''' Binding to port 0 makes the system pick an unused loopback port, which is read and then
    ''' released. A later listener can take it, or nothing listens there at all, as the
    ''' failed-update test needs.
    ''' </summary>
    Private Shared Function FreePort() As Integer
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim port As Integer = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Return port
    End Function

    ''' <summary>
    ''' Runs body with the seven databases and updateserver restored afterwards; a message box
    ''' shown meanwhile is closed and counted in told.
    ''' </summary>
    Private Shared Sub Keeping(body As Action(Of Melvera.Form1))
        Dim f = MainForm()
        ' The bytes of each database are read before body runs, because tests overwrite them with
        ' WriteDb and an update may replace them. The Finally writes them back.
        Dim saved = Dbs.ToDictionary(Function(n) n, Function(n) File.ReadAllBytes(Path.Combine(AppDir, n)))
        Dim server As String = Melvera.My.MySettings.Default.updateserver
        ' told is shared and reset on each run. The timer ticks on the UI thread, so it closes
        ' boxes only while WaitUntil or Pump handles messages.
        told = 0
        Dim closer As New Timer With {.Interval = 200}
        AddHandler closer.Tick, Sub()
                                    For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList
                                        ' Only forms whose type name contains "MessageBox" are
                                        ' closed and counted. AutoClose, by contrast, closes any
                                        ' modal form.
                                        If frm.GetType.Name.Contains("MessageBox") Then
                                            told += 1
                                            frm.Close()
                                        End If
                                    Next
                                End Sub
        closer.Start()
        Try
            body(f)
        Finally
            closer.Stop()
            Melvera.My.MySettings.Default.updateserver = server
            For Each kv In saved
                File.WriteAllBytes(Path.Combine(AppDir, kv.Key), kv.Value)
            Next
            ' After the files are restored, loaddb reloads them so the form's lists, such as md5s,
            ' match the files again for the next test.
            CallM(f, "loaddb")
        End Try
    End Sub
    Private Shared told As Integer

    ''' <summary>
    ''' The form counts as idle while Button5 shows its updatecap caption. A running update shows
    ''' another caption, so this is the tests' running-or-done signal.
    ''' </summary>
    Private Shared Function Idle(f As Melvera.Form1) As Boolean
        Return f.Button5.Text = CStr(GetF(f, "updatecap"))
    End Function

    <Fact>
    Public Sub UpdateFromStandInChangesWhatAScanFinds()
        Keeping(Sub(f)
                    Dim dir = Path.Combine(Path.GetTempPath(), "upd_" & Guid.NewGuid.ToString("N"))
                    Dim data = Path.Combine(dir, "data")
                    Directory.CreateDirectory(data)
                    Dim sample = Path.Combine(dir, "sample.exe")
                    ' The random GUID makes the sample's content, and so its MD5, new on each run.
                    ' Only the downloaded list can therefore flag it.
                    File.WriteAllText(sample, "MZ melvera update test " & Guid.NewGuid.ToString)
                    Dim md5 As String
                    Using h = System.Security.Cryptography.MD5.Create()
                        ' Removing the dashes from BitConverter's pairs leaves 32 hex digits, the
                        ' same form as the lines of viruslist.db.
                        md5 = BitConverter.ToString(h.ComputeHash(File.ReadAllBytes(sample))).Replace("-", "")
                    End Using
                    For Each n In Dbs
                        File.WriteAllText(Path.Combine(data, n), "")
                    Next
                    File.WriteAllText(Path.Combine(data, "viruslist.db"), md5 & vbCrLf)
                    WriteDb("viruslist.db", "00000000000000000000000000000000")
                    CallM(f, "loaddb")
                    ' Label5's text is kept so the test can check that loading the new databases
                    ' changed it.
                    Dim before = f.Label5.Text

                    Dim port = FreePort()
                    Dim srv As New Global.UpdateServer.Server(port, data)
                    srv.Start()
                    Try
                        Melvera.My.MySettings.Default.updateserver = "http://127.0.0.1:" & port & "/update/"
                        f.Button5.PerformClick()
                        ' The caption has already changed right after the click, so the update
                        ' runs in the background and WaitUntil must pump until it ends.
                        Assert.False(Idle(f))
                        Assert.True(WaitUntil(Function() Idle(f)), "update did not end")
                    Finally
                        srv.Stop()
                    End Try

                    Assert.Equal(md5, File.ReadAllLines(Path.Combine(AppDir, "viruslist.db"))(0))
                    Assert.NotEqual(before, f.Label5.Text)
                    Assert.Equal(0, told)
                    ' Button11 is visible during an update and hidden once it ends, as
                    ' CancelStopsAnUpdate also checks.
                    Assert.False(f.Button11.Visible)

                    ' usbscan scans the temp folder, and isscanning is polled until the scan ends.
                    ' The sample must then be listed in ListView1.
                    f.usbscan(dir)
                    Assert.True(WaitUntil(Function() Not f.isscanning, 60000), "scan did not end")
                    Assert.Contains(f.ListView1.Items.Cast(Of ListViewItem), Function(i) i.Text = sample)
                    Directory.Delete(dir, True)
                End Sub)
    End Sub

    <Fact>
    Public Sub FailedUpdateIsToldAndKeepsTheOldDatabases()
        Keeping(Sub(f)
                    ' A recognisable hash marks the old database, so the test can check it is kept
                    ' both on disk and in md5s.
                    WriteDb("viruslist.db", "11111111111111111111111111111111")
                    CallM(f, "loaddb")
                    ' Nothing listens on this port: the server is down.
                    Melvera.My.MySettings.Default.updateserver = "http://127.0.0.1:" & FreePort() & "/"

                    f.Button5.PerformClick()
                    Assert.True(WaitUntil(Function() Idle(f) AndAlso told > 0), "update did not end with a message")

                    ' After the failure, Label42 shows the form's internetcheck text.
                    Assert.Equal(CStr(GetF(f, "internetcheck")), f.Label42.Text)
                    Assert.Equal({"11111111111111111111111111111111"}, File.ReadAllLines(Path.Combine(AppDir, "viruslist.db")))
                    Assert.Contains("11111111111111111111111111111111", f.md5s)
                End Sub)
    End Sub

    <Fact>
    Public Sub CancelStopsAnUpdate()
        Keeping(Sub(f)
                    WriteDb("viruslist.db", "22222222222222222222222222222222")
                    ' A server that takes the connections but never answers keeps the downloads
                    ' running until they are cancelled.
                    Dim mute As New TcpListener(IPAddress.Loopback, 0)
                    mute.Start()
                    Try
                        Melvera.My.MySettings.Default.updateserver = "http://127.0.0.1:" & CType(mute.LocalEndpoint, IPEndPoint).Port & "/"
                        f.Button5.PerformClick()
                        ' One second gives the background download time to connect and show the
                        ' cancel button.
                        Pump(1000)
                        Assert.False(Idle(f))
                        Assert.True(f.Button11.Visible)
                        f.Button11.PerformClick()
                        Assert.True(WaitUntil(Function() Idle(f), 10000), "cancel did not end the update")
                    Finally
                        mute.Stop()
                    End Try
                    Assert.False(f.Button11.Visible)
                    ' Cancelling leaves the old database on disk byte for byte.
                    Assert.Equal({"22222222222222222222222222222222"}, File.ReadAllLines(Path.Combine(AppDir, "viruslist.db")))
                End Sub)
    End Sub

End Class
