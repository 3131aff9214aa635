''' <summary>
''' shellfolder.exe: the Explorer menu command for a folder ("<folder>\shellfolder.exe" "%1",
''' written by Form1 under HKEY_CLASSES_ROOT\Folder\Shell\telvevik_context\Command). It hands the
''' chosen path to the running Telvevik: the path goes to appData\telvevik\antivirus\rscan, which
''' Form1's Timer4 takes and scans with usbscan.
''' </summary>
Module Program
    Sub Main(args As String())
        ' %1 is quoted in the command, so a path with spaces comes as one argument.
        If args.Length = 0 Then Exit Sub
        Dim folder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "telvevik", "antivirus")
        Directory.CreateDirectory(folder)
        File.WriteAllText(Path.Combine(folder, "rscan"), String.Join(" ", args))
    End Sub
End Module
