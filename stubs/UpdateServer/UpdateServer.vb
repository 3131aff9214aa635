' Stand-in for the vendor's update server and cloud scan that Melvera calls (the settings
' My.Settings.updateserver and My.Settings.cloudscan). An HttpListener on 127.0.0.1:
'   GET  <any path>/<name>        the file <name> of the data folder (viruslist.db, dailylist.db,
'                                 heurlist.db, whitelist.db, dailywl.db, reglist.db, malvendor.db)
'   POST <any path>/cloudscan.php body data=<md5>: "good,bad" from the line md5,good,bad of
'                                 cloud.txt in the data folder, or "notfound"
' Usage: UpdateServer.exe <port> [data folder]   (the folder defaults to "data" beside the program)
Imports System.Net
Imports System.Text
Imports System.Threading

Public Class Server

    Private ReadOnly listener As New HttpListener
    Private ReadOnly datadir As String
    Private worker As Thread

    Public Sub New(port As Integer, datadir As String)
        Me.datadir = datadir
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
    End Sub

    Public Sub Start()
        listener.Start()
        worker = New Thread(AddressOf serve)
        worker.IsBackground = True
        worker.Start()
    End Sub

    Public Sub [Stop]()
        listener.Close()
    End Sub

    Private Sub serve()
        Do
            Dim ctx As HttpListenerContext
            Try
                ctx = listener.GetContext()
            Catch ex As Exception
                Exit Sub ' stopped
            End Try
            Try
                answer(ctx)
            Catch ex As Exception
                Console.WriteLine(ex.Message)
            End Try
        Loop
    End Sub

    Private Sub answer(ctx As HttpListenerContext)
        ' Only the last part of the path counts, so no request reaches outside the data folder.
        Dim name As String = Path.GetFileName(Uri.UnescapeDataString(ctx.Request.Url.AbsolutePath))
        Dim body As Byte() = Nothing
        If name.ToLower = "cloudscan.php" AndAlso ctx.Request.HttpMethod = "POST" Then
            Dim form As String
            Using r As New StreamReader(ctx.Request.InputStream, ctx.Request.ContentEncoding)
                form = r.ReadToEnd()
            End Using
            Dim md5 As String = ""
            For Each pair In form.Split("&"c)
                If pair.StartsWith("data=") Then md5 = Uri.UnescapeDataString(pair.Substring(5).Replace("+", " ")).Trim
            Next
            body = Encoding.ASCII.GetBytes(cloud(md5))
        ElseIf name <> "" AndAlso File.Exists(Path.Combine(datadir, name)) Then
            body = File.ReadAllBytes(Path.Combine(datadir, name))
        End If

        If body Is Nothing Then
            ctx.Response.StatusCode = 404
        Else
            ctx.Response.ContentType = "text/plain"
            ctx.Response.ContentLength64 = body.Length
            ctx.Response.OutputStream.Write(body, 0, body.Length)
        End If
        Console.WriteLine(ctx.Request.HttpMethod & " " & ctx.Request.Url.AbsolutePath & " " & ctx.Response.StatusCode)
        ctx.Response.Close()
    End Sub

    Private Function cloud(md5 As String) As String
        Dim list As String = Path.Combine(datadir, "cloud.txt")
        If md5 <> "" AndAlso File.Exists(list) Then
            For Each line In File.ReadAllLines(list)
                Dim f As String() = line.Split(","c)
                If f.Length = 3 AndAlso String.Equals(f(0).Trim, md5, StringComparison.OrdinalIgnoreCase) Then
                    Return CInt(f(1)) & "," & CInt(f(2))
                End If
            Next
        End If
        Return "notfound"
    End Function

End Class

Module Program
    Sub Main(args As String())
        If args.Length < 1 Then
            Console.WriteLine("usage: UpdateServer.exe <port> [data folder]")
            Environment.Exit(1)
        End If
        Dim dir As String = If(args.Length > 1, args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data"))
        Dim s As New Server(CInt(args(0)), Path.GetFullPath(dir))
        s.Start()
        Console.WriteLine("update server on http://127.0.0.1:" & args(0) & "/ serving " & Path.GetFullPath(dir))
        Thread.Sleep(Timeout.Infinite)
    End Sub
End Module
