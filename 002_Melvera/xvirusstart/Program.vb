''' <summary>
''' xvirusstart.exe: the command of the "Telvevik startup" logon task (startup.xml, written by
''' Form1's verifyTask). It starts the main program from its own folder with -boot, with which
''' Form1_Load keeps the window hidden and out of the taskbar.
''' </summary>
Module Program
    Sub Main()
        Dim start As New ProcessStartInfo(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Telvevik Personal Guard.exe"), "-boot")
        start.WindowStyle = ProcessWindowStyle.Hidden
        Process.Start(start)
    End Sub
End Module
