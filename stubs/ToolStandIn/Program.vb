''' <summary>
''' Stand-in, not part of the product: the toolbox tiles start other products of the maker from
''' the program folder (Wfilter.exe, The passguard.exe, The padlock.exe). This one program is
''' copied there under those names so the tiles can be tried; it opens a window that names the
''' file it was started as.
''' </summary>
Module Program
    Sub Main()
        Dim name As String = Path.GetFileNameWithoutExtension(Application.ExecutablePath)
        Dim form As New Form
        form.Text = name
        form.Size = New Size(360, 140)
        form.StartPosition = FormStartPosition.CenterScreen
        Dim label As New Label
        label.Dock = DockStyle.Fill
        label.TextAlign = ContentAlignment.MiddleCenter
        label.Text = name & " (stand-in for another product, started from " & Application.StartupPath & ")"
        form.Controls.Add(label)
        Application.Run(form)
    End Sub
End Module
