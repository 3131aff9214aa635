Imports System.Diagnostics
Imports System.Threading

''' <summary>
''' The uninstaller (001_Unin) run as the product runs it: Unin.exe in an install folder, started
''' with Mono. Its HOME (AppData, LocalAppData, Desktop, HKCU) and its Mono registry (HKLM, HKCR)
''' are scratch folders, filled as the main program and its installer leave them.
''' </summary>
Public Class UninstallerTests

    ''' <summary>Mono keeps a registry key as a folder (lower case) and its values in values.xml.</summary>
    Private Shared Function RegKey(store As String, key As String, name As String, value As String) As String
        Dim dir = Path.Combine(store, key.ToLowerInvariant().Replace("\", "/"))
        Directory.CreateDirectory(dir)
        File.WriteAllText(Path.Combine(dir, "values.xml"), "<values><value name=""" & name & """ type=""string"">" & value & "</value></values>")
        Return dir
    End Function

    ''' <summary>
    ''' The language choice as an editor leaves it (a line break at the end), and a choice whose
    ''' language has no file (the message falls back to English): both uninstall.
    ''' </summary>
    <Theory>
    <InlineData("English" & vbCrLf)>
    <InlineData("Dutch")>
    Public Sub Uninstall_RemovesTheProductsTraces_ThenShowsItsMessage(language As String)
        Dim root = Path.Combine(Path.GetTempPath(), "unintest_" & Guid.NewGuid().ToString("N"))
        Dim inst = Path.Combine(root, "inst"), home = Path.Combine(root, "home"), mreg = Path.Combine(root, "mreg")
        Dim cdrive = Path.GetPathRoot(inst)
        Dim unin As Process = Nothing, main As Process = Nothing
        Try
            Directory.CreateDirectory(Path.Combine(inst, "language"))
            For Each f In Directory.GetFiles(AppDir, "System.*.dll").Concat({Path.Combine(AppDir, "Unin.exe")})
                File.Copy(f, Path.Combine(inst, Path.GetFileName(f)))
            Next
            File.Copy(Path.Combine(AppDir, "language", "English.lng"), Path.Combine(inst, "language", "English.lng"))
            File.WriteAllText(Path.Combine(inst, "currentlng.dat"), language)
            File.WriteAllText(Path.Combine(inst, "viruslist.db"), "")
            Directory.CreateDirectory(Path.Combine(cdrive, "telvevik"))
            File.WriteAllText(Path.Combine(cdrive, "telvevik", "startup.xml"), "<Task/>")
            Dim appData = Path.Combine(home, ".config", "telvevik")
            Directory.CreateDirectory(Path.Combine(appData, "antivirus"))
            ' The settings folder as Mono names it (.NET on Windows writes "_" for the spaces).
            Dim zenbetec = Path.Combine(home, ".local", "share", "Zenbetec")
            Directory.CreateDirectory(Path.Combine(zenbetec, "Telvevik Personal Guard.exe_Url_x"))
            Directory.CreateDirectory(Path.Combine(zenbetec, "Other"))
            Directory.CreateDirectory(Path.Combine(home, "Desktop"))
            File.WriteAllText(Path.Combine(home, "Desktop", "Telvevik.lnk"), "")
            Dim run = RegKey(Path.Combine(home, ".mono", "registry", "CurrentUser"), "Software\Microsoft\Windows\CurrentVersion\Run", "Xvirusstart", inst & "\xvirusstart.exe")
            Dim uninstKey = RegKey(Path.Combine(mreg, "LocalMachine"), "Software\Microsoft\Windows\CurrentVersion\Uninstall\Telvevik Personal Guard", "DisplayName", "Telvevik Personal Guard")
            Dim fileMenu = RegKey(Path.Combine(mreg, "ClassesRoot"), "*\Shell\telvevik_context\Command", "", inst & "\shellfile.exe %1")
            Dim folderMenu = RegKey(Path.Combine(mreg, "ClassesRoot"), "Folder\Shell\telvevik_context\Command", "", inst & "\shellfolder.exe %1")
            ' The running main program, by its process name (its executable's, as start.sh gives it).
            File.Copy("/bin/sleep", Path.Combine(inst, "Telvevik Personal Guard"))
            main = Process.Start(New ProcessStartInfo(Path.Combine(inst, "Telvevik Personal Guard"), "60") With {.UseShellExecute = False})

            Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(inst, "Unin.exe") & """") With {.UseShellExecute = False, .WorkingDirectory = inst}
            psi.EnvironmentVariables("HOME") = home
            psi.EnvironmentVariables("MONO_REGISTRY_PATH") = mreg
            psi.EnvironmentVariables("MONO_IOMAP") = "all"
            psi.EnvironmentVariables.Remove("XDG_CONFIG_HOME")
            psi.EnvironmentVariables.Remove("XDG_DATA_HOME")
            unin = Process.Start(psi)

            ' AppData\telvevik goes last; then the message waits for the user.
            Assert.True(WaitUntil(Function() Not Directory.Exists(appData), 60000))
            Thread.Sleep(1000)
            Assert.False(unin.HasExited)
            Assert.True(main.WaitForExit(5000))
            Assert.False(Directory.Exists(Path.Combine(cdrive, "telvevik")))
            ' Mono writes a changed key to its file 3 s later.
            Assert.True(WaitUntil(Function() Not File.ReadAllText(Path.Combine(run, "values.xml")).Contains("Xvirusstart"), 10000))
            Assert.False(Directory.Exists(uninstKey))
            Assert.False(Directory.Exists(Path.GetDirectoryName(fileMenu)))
            Assert.False(Directory.Exists(Path.GetDirectoryName(folderMenu)))
            Assert.False(File.Exists(Path.Combine(home, "Desktop", "Telvevik.lnk")))
            Assert.Equal({Path.Combine(zenbetec, "Other")}, Directory.GetDirectories(zenbetec))
            ' The self-delete needs Windows' cmd.exe: its start fails here and the folder stays.
            Assert.True(File.Exists(Path.Combine(inst, "viruslist.db")))
        Finally
            For Each p In {unin, main}
                If p IsNot Nothing AndAlso Not p.HasExited Then p.Kill()
            Next
            Directory.Delete(root, True)
        End Try
    End Sub

End Class
