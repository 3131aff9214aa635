Imports System.IO
Imports System.Net
Imports System.Threading

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set by a download that failed or was cancelled; the databases on disk are then left as they
    ''' are. upderror holds the message for the user, updcancel tells a cancel by Button11.
    ''' </summary>
    Dim updfailed As Boolean
    Dim updcancel As Boolean
    Dim upderror As String
    Dim updlock As New Object

    ''' <summary>
    ''' Runs on updatework. silent "1" is the start-up update (nothing is asked or told, and the
    ''' start-up steps Form1_Load skipped run at the end), "2" an update the user asked for (a
    ''' failure is told), "0" the automatic one of Timer6. The seven databases are downloaded as
    ''' text from My.Settings.updateserver and written over the old files only when all seven
    ''' arrived.
    ''' </summary>
    Private Sub checkupdate()
        mupdatec = False
        dupdatec = False
        hupdatec = False
        wupdatec = False
        wupdatec2 = False
        regupdatec = False
        vendorupdatec = False
        updnumber = "0"
        updfailed = False
        updcancel = False
        upderror = erroroccurred
        ' Started from Form1_Load, the window may not exist yet; a call reaches the UI thread only
        ' once it does. Posted, as at the end: under Mono, Invoke while Form1_Load still runs
        ' started Timer3 on this thread, where it never ticks.
        Do Until IsHandleCreated
            Thread.Sleep(50)
        Loop
        BeginInvoke(New MethodInvoker(AddressOf Timer3.Start))

        Try
            Dim server As String = My.Settings.updateserver
            mdownlaod = New WebClient
            ddownlaod = New WebClient
            hdownlaod = New WebClient
            wdownlaod = New WebClient
            wdownlaod2 = New WebClient
            regdownlaod = New WebClient
            vendordownlaod = New WebClient
            mdownlaod.DownloadStringAsync(New Uri(server & "viruslist.db"))
            ddownlaod.DownloadStringAsync(New Uri(server & "dailylist.db"))
            hdownlaod.DownloadStringAsync(New Uri(server & "heurlist.db"))
            wdownlaod.DownloadStringAsync(New Uri(server & "whitelist.db"))
            wdownlaod2.DownloadStringAsync(New Uri(server & "dailywl.db"))
            regdownlaod.DownloadStringAsync(New Uri(server & "reglist.db"))
            vendordownlaod.DownloadStringAsync(New Uri(server & "malvendor.db"))
        Catch ex As Exception
            updfailed = True
        End Try

        Do Until updfailed Or (mupdatec And dupdatec And hupdatec And wupdatec And wupdatec2 And regupdatec And vendorupdatec)
            Thread.Sleep(100)
        Loop

        If updfailed Then
            canceldownloads()
        Else
            Try
                File.WriteAllText(Application.StartupPath & "\viruslist.db", mupd)
                File.WriteAllText(Application.StartupPath & "\dailylist.db", dupd)
                File.WriteAllText(Application.StartupPath & "\heurlist.db", hupd)
                File.WriteAllText(Application.StartupPath & "\whitelist.db", whiteupd)
                File.WriteAllText(Application.StartupPath & "\dailywl.db", whiteupd2)
                File.WriteAllText(Application.StartupPath & "\reglist.db", regupd)
                File.WriteAllText(Application.StartupPath & "\malvendor.db", vendorupd)
            Catch ex As Exception
                updfailed = True
            End Try
        End If

        ' Posted, not Invoke: under Mono, Invoke while Form1_Load still runs can run updateend on
        ' this thread, and prepproc's windows and timers must be the UI thread's.
        BeginInvoke(New MethodInvoker(AddressOf updateend))
    End Sub

    ''' <summary>
    ''' The WebClients are started from updatework, which has no synchronisation context, so this
    ''' runs on thread-pool threads: it only stores the text, sets the flag and counts updnumber;
    ''' Timer3 shows the count.
    ''' </summary>
    Private Sub downlaod_DownloadStringCompleted(sender As Object, e As DownloadStringCompletedEventArgs) Handles mdownlaod.DownloadStringCompleted, ddownlaod.DownloadStringCompleted, hdownlaod.DownloadStringCompleted, wdownlaod.DownloadStringCompleted, wdownlaod2.DownloadStringCompleted, regdownlaod.DownloadStringCompleted, vendordownlaod.DownloadStringCompleted
        If e.Cancelled Then
            updfailed = True
            Exit Sub
        End If
        If e.Error IsNot Nothing Then
            ' No answer at all means the server could not be reached.
            Dim wex As WebException = TryCast(e.Error, WebException)
            If wex IsNot Nothing AndAlso wex.Response Is Nothing Then
                upderror = internetcheck
            End If
            updfailed = True
            Exit Sub
        End If

        If sender Is mdownlaod Then
            mupd = e.Result
            mupdatec = True
        ElseIf sender Is ddownlaod Then
            dupd = e.Result
            dupdatec = True
        ElseIf sender Is hdownlaod Then
            hupd = e.Result
            hupdatec = True
        ElseIf sender Is wdownlaod Then
            whiteupd = e.Result
            wupdatec = True
        ElseIf sender Is wdownlaod2 Then
            whiteupd2 = e.Result
            wupdatec2 = True
        ElseIf sender Is regdownlaod Then
            regupd = e.Result
            regupdatec = True
        ElseIf sender Is vendordownlaod Then
            vendorupd = e.Result
            vendorupdatec = True
        Else
            Exit Sub
        End If
        SyncLock updlock
            updnumber = Val(updnumber) + 1
        End SyncLock
    End Sub

    Private Sub canceldownloads()
        For Each wc As WebClient In {mdownlaod, ddownlaod, hdownlaod, wdownlaod, wdownlaod2, regdownlaod, vendordownlaod}
            Try
                If wc IsNot Nothing Then wc.CancelAsync()
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' The end of checkupdate on the UI thread: the new databases are loaded, Button5 goes back to
    ''' updatecap, the result is shown and logged.
    ''' </summary>
    Private Sub updateend()
        Timer3.Stop()

        If updfailed Then
            If Not updcancel Then
                Label42.Text = upderror
            End If
        Else
            loaddb()
            Label5.Text = lastupdcheck & " " & DateTime.Now
            Label42.Text = updated1
        End If

        If My.Settings.updatelog And Not updcancel Then
            Try
                Dim writer As New System.IO.StreamWriter(Application.StartupPath & "\logs\updatelog" & System.DateTime.Now.Day & "-" & System.DateTime.Now.Month & "-" & System.DateTime.Now.Year & "-" & TimeOfDay.ToString("h-mm-ss") & ".txt", True)
                writer.WriteLine(updatereport)
                writer.WriteLine(datetime1 & " " & System.DateTime.Now)
                If updfailed Then
                    writer.WriteLine(upderror)
                Else
                    writer.WriteLine(upodsuccess)
                End If
                writer.WriteLine("--------------------------------------------------------------------------")
                writer.Close()
            Catch ex As Exception
            End Try
        End If

        Button5.Text = updatecap
        ' Back to the Designer size it shares with Button6 (scaled with the form's font).
        Button5.Size = Button6.Size
        Button5.TextAlign = ContentAlignment.BottomCenter
        Button11.Visible = False

        If updfailed AndAlso Not updcancel AndAlso silent = "2" Then
            MsgBox(upderror, MsgBoxStyle.Exclamation, Text)
        End If

        ' The start-up update stands in for the loading Form1_Load's Else branch does.
        If silent = "1" Then
            If updfailed Then
                loaddb()
            End If
            checkdb()
            loadcomplete = True
            Try
                prepproc()
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Starts checkupdate with Button5 showing the progress: Form1_Load with silent "1", the tray
    ''' menu and Button5 with "2", Timer6 with "0".
    ''' </summary>
    Private Sub startupdate(mode As String)
        Button5.Text = updatingcap & " 0/7"
        Button5.Width = 103
        Button5.Height = 70
        Button5.TextAlign = ContentAlignment.TopCenter
        Button11.Visible = True
        silent = mode
        updatework = New System.Threading.Thread(AddressOf checkupdate)
        ' As a background thread it does not keep the process alive after the form closes.
        updatework.IsBackground = True
        updatework.Priority = Threading.ThreadPriority.AboveNormal
        updatework.Start()
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' No update can start while a scan is running, nor a second one.
        If isscanning = True Then
            MsgBox(Inprogress, MsgBoxStyle.Information, Text)
            Exit Sub
        End If
        If Button5.Text <> updatecap Then
            MsgBox(Alreadychecking, MsgBoxStyle.Information, Text)
            Exit Sub
        End If

        If My.Settings.passwordset Then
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

        startupdate("2")
    End Sub

    ''' <summary>
    ''' Cancels the running update: the downloads stop and the old databases stay.
    ''' </summary>
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        updcancel = True
        updfailed = True
        canceldownloads()
    End Sub

    ''' <summary>
    ''' Every 2 s while an update runs: Button5 shows how many of the seven files have arrived.
    ''' </summary>
    Private Sub Timer3_Tick(sender As Object, e As EventArgs) Handles Timer3.Tick
        Button5.Text = updatingcap & " " & updnumber & "/7"
    End Sub

    ''' <summary>
    ''' Every 3 hours while automatic updates are on, an update unless a scan or an update runs.
    ''' </summary>
    Private Sub Timer6_Tick(sender As Object, e As EventArgs) Handles Timer6.Tick
        If My.Settings.update AndAlso isscanning = False AndAlso Button5.Text = updatecap Then
            startupdate("0")
        End If
    End Sub

End Class
