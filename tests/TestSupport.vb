Imports System.Reflection
Imports System.Threading

''' <summary>
''' Shared helpers for the tests. The program keeps its data beside Application.StartupPath, which
''' for these tests is the test output folder (the xunit console runner is copied there).
''' </summary>
Public Module TestSupport

    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic

    ''' <summary>Calls a member of the form by name, private ones too.</summary>
    Public Function CallM(target As Object, name As String, ParamArray args() As Object) As Object
        Dim t As Type = target.GetType()
        Do While t IsNot Nothing
            For Each m As MethodInfo In t.GetMethods(Flags Or BindingFlags.DeclaredOnly)
                If m.Name = name AndAlso m.GetParameters().Length = args.Length Then
                    Try
                        Return m.Invoke(target, args)
                    Catch ex As TargetInvocationException
                        Throw ex.InnerException
                    End Try
                End If
            Next
            t = t.BaseType
        Loop
        Throw New MissingMethodException(target.GetType().Name, name)
    End Function

    Private Function FindField(t As Type, name As String) As FieldInfo
        Do While t IsNot Nothing
            Dim f = t.GetField(name, Flags)
            If f IsNot Nothing Then Return f
            ' WithEvents fields are stored as _name behind a property.
            f = t.GetField("_" & name, Flags)
            If f IsNot Nothing Then Return f
            t = t.BaseType
        Loop
        Throw New MissingFieldException(name)
    End Function

    ''' <summary>Reads a field of the form by name, private ones too.</summary>
    Public Function GetF(target As Object, name As String) As Object
        Return FindField(target.GetType(), name).GetValue(target)
    End Function

    ''' <summary>Sets a field of the form by name, private ones too.</summary>
    Public Sub SetF(target As Object, name As String, value As Object)
        FindField(target.GetType(), name).SetValue(target, value)
    End Sub

    ''' <summary>Lets the UI thread handle its messages (Invoke calls from the program's threads).</summary>
    Public Sub Pump(Optional ms As Integer = 100)
        Dim sw = Stopwatch.StartNew()
        Do
            Application.DoEvents()
            Thread.Sleep(10)
        Loop While sw.ElapsedMilliseconds < ms
    End Sub

    ''' <summary>Pumps messages until the condition holds; False when the time ran out.</summary>
    Public Function WaitUntil(condition As Func(Of Boolean), Optional timeoutMs As Integer = 20000) As Boolean
        Dim sw = Stopwatch.StartNew()
        Do
            Application.DoEvents()
            If condition() Then Return True
            Thread.Sleep(20)
        Loop While sw.ElapsedMilliseconds < timeoutMs
        Return condition()
    End Function

    ''' <summary>
    ''' Closes every modal window (message boxes, dialogs) that opens while the returned timer
    ''' runs, so that a handler that asks the user does not block the test; their titles go to
    ''' seen. Dispose it to stop.
    ''' </summary>
    Public Function AutoClose(Optional seen As List(Of String) = Nothing) As Windows.Forms.Timer
        Dim t As New Windows.Forms.Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.Modal Then
                                       If seen IsNot Nothing Then seen.Add(f.Text)
                                       f.Close()
                                   End If
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>The program's folder (Application.StartupPath).</summary>
    Public ReadOnly Property AppDir As String
        Get
            Return Application.StartupPath
        End Get
    End Property

    ''' <summary>Writes a database file beside the program, one entry a line.</summary>
    Public Sub WriteDb(name As String, ParamArray lines() As String)
        File.WriteAllLines(Path.Combine(AppDir, name), lines)
    End Sub

    ''' <summary>
    ''' The program's main form as every other form reaches it (My.Forms.Form1), shown once with
    ''' its Form1_Load run. Settings start from their defaults, with the start-up update off, not a
    ''' first run, and the seven databases present (empty unless a test wrote them).
    ''' </summary>
    Public Function MainForm() As Melvera.Form1
        If Not _shown Then
            ' The program's folders in the profile (AppData: the right-click scan's hand-over
            ' file; LocalAppData: the settings, the logon task) are the tests' own, apart from
            ' another copy of the program that runs here.
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(AppDir, "profile", "config"))
            Environment.SetEnvironmentVariable("XDG_DATA_HOME", Path.Combine(AppDir, "profile", "data"))
            ' The Designer watches C:\ and prepproc watches %SystemDrive%\: under Mono a folder
            ' named "C:\" in the working folder stands in for the drive, as in start.sh; "C:" links
            ' to it for the paths that MONO_IOMAP turns into "C:/".
            Environment.CurrentDirectory = AppDir
            Process.Start(New ProcessStartInfo("/bin/sh", "-c ""mkdir -p 'C:\' && ln -sfn 'C:\' C:""") With {.UseShellExecute = False, .WorkingDirectory = AppDir}).WaitForExit()
            Environment.SetEnvironmentVariable("SystemDrive", DriveDir)
            ' The Windows programs the code starts by name: their stand-ins, as in start.sh.
            Environment.SetEnvironmentVariable("PATH", Path.GetFullPath(Path.Combine(AppDir, "../../../../stubs/windows")) & ":" & Environment.GetEnvironmentVariable("PATH"))
            ' Keys every Windows has, which the Explorer menu entries go under.
            Microsoft.Win32.Registry.ClassesRoot.CreateSubKey("Folder\Shell").Close()
            Microsoft.Win32.Registry.ClassesRoot.CreateSubKey("*\Shell").Close()
            Melvera.My.MySettings.Default.Reset()
            ' The vendor's servers are never called: their settings point at a closed local port
            ' unless a test starts the stand-in.
            Melvera.My.MySettings.Default.updateserver = "http://127.0.0.1:9/update/"
            Melvera.My.MySettings.Default.cloudscan = "http://127.0.0.1:9/cloudscan.php"
            Melvera.My.MySettings.Default.update = False
            Melvera.My.MySettings.Default.first = False
            Melvera.My.MySettings.Default.startup = False
            For Each db In {"viruslist.db", "dailylist.db", "heurlist.db", "whitelist.db", "dailywl.db", "reglist.db", "malvendor.db"}
                If Not File.Exists(Path.Combine(AppDir, db)) Then WriteDb(db)
            Next
            Melvera.My.MyProject.Forms.Form1.Show()
            _shown = True
            ' Mono waits at exit for the program's guard threads, which never end; the runner's
            ' exit code is kept and the process ends at once.
            AddHandler AppDomain.CurrentDomain.ProcessExit, Sub()
                                                               Console.Out.Flush()
                                                               _exit(Environment.ExitCode)
                                                           End Sub
            Pump(300)
        End If
        Return Melvera.My.MyProject.Forms.Form1
    End Function
    Private _shown As Boolean

    <System.Runtime.InteropServices.DllImport("libc")>
    Private Sub _exit(status As Integer)
    End Sub

    ''' <summary>The stand-in for drive C:, the folder the file guard watches.</summary>
    Public ReadOnly Property DriveDir As String
        Get
            Return AppDir & "/C:"
        End Get
    End Property

End Module
