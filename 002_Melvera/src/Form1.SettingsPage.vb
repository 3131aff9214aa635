' Handles the settings page of the main form. Each check box or combo box writes its value to
' My.Settings and saves at once. Some handlers also start or stop a timer, register or delete a
' scheduled task through SchTasks, or write Explorer context-menu keys under HKEY_CLASSES_ROOT.
' Combo boxes compare the shown text with variables and store fixed English strings, so a stored
' value is the same whatever text the list shows. While loadset is True, the startup, context-menu
' and password handlers skip their work. The label click handlers switch subpages by bringing a
' panel to the front and marking the chosen label.
Imports System.Net.Sockets
Imports System.Security.Cryptography
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Xml
Imports System.Xml.XPath
Imports System.Xml.Schema
Imports System.IO.Compression
Imports Microsoft.Win32
Imports System.Net.NetworkInformation


Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Restores every setting to its default. The order is: register the startup task and both
    ''' context-menu entries directly, assign the default values, pass "reset" to loadsettings, set
    ''' the timers, then show the restored message.
    ''' </summary>
    Private Sub Button21_Click(sender As Object, e As EventArgs) Handles Button21.Click
        '------------------------------------------------------------------------------------------------------------------------------------------------
        'general reset
        My.Settings.startup = True
        ' Any failure from addTask is swallowed here, so a failed task registration does not stop
        ' the rest of the reset.
        Try
            addTask()
        Catch ex As Exception
        End Try
        My.Settings.rightclickscan = True
        Dim oRegKey As RegistryKey
        Dim zRegKey As RegistryKey
        ' Entries under "Folder\Shell" appear on the right-click menu of folders. The key is
        ' opened writable because subkeys are deleted and created under it.
        oRegKey = Registry.ClassesRoot.OpenSubKey("Folder\Shell\", True)
        ' DeleteSubKeyTree throws when the subkey is missing. So the entry named by
        ' contextmenuitem is deleted only after a separate OpenSubKey lookup finds it.
        If Not Registry.ClassesRoot.OpenSubKey("Folder\Shell\" & contextmenuitem) Is Nothing Then oRegKey.DeleteSubKeyTree(contextmenuitem)

        ' The key returned by CreateSubKey is closed, and the new key is reopened writable by
        ' path before its values are set.
        oRegKey.CreateSubKey("telvevik_context").Close()
        oRegKey.Close()
        oRegKey = Registry.ClassesRoot.OpenSubKey("Folder\Shell\telvevik_context", True)
        ' Icon points at the running executable, so the menu entry shows that program's icon.
        ' MUIVerb is the text Explorer displays for the entry.
        oRegKey.SetValue("Icon", System.Reflection.Assembly.GetEntryAssembly().Location)
        oRegKey.SetValue("MUIVerb", contextmenuitem)
        oRegKey.CreateSubKey("Command").Close()
        oRegKey.Close()
        oRegKey = Registry.ClassesRoot.OpenSubKey("Folder\Shell\telvevik_context\Command", True)
        ' The empty name sets the key's default value, which is the command Explorer runs.
        ' Explorer replaces %1 with the selected folder's path. Both paths are quoted, as either
        ' may hold spaces.
        oRegKey.SetValue("", """" & Application.StartupPath & "\shellfolder.exe"" ""%1""")
        oRegKey.Close()

        ' The same entry is built under "*\Shell", which applies to files of every type. Its
        ' command runs shellfile.exe instead of shellfolder.exe.
        zRegKey = Registry.ClassesRoot.OpenSubKey("*\Shell\", True)
        If Not Registry.ClassesRoot.OpenSubKey("*\Shell\" & contextmenuitem) Is Nothing Then zRegKey.DeleteSubKeyTree(contextmenuitem)

        zRegKey.CreateSubKey("telvevik_context").Close()
        zRegKey.Close()
        zRegKey = Registry.ClassesRoot.OpenSubKey("*\Shell\telvevik_context", True)
        zRegKey.SetValue("Icon", System.Reflection.Assembly.GetEntryAssembly().Location)
        zRegKey.SetValue("MUIVerb", contextmenuitem)
        zRegKey.CreateSubKey("Command").Close()
        zRegKey.Close()
        zRegKey = Registry.ClassesRoot.OpenSubKey("*\Shell\telvevik_context\Command", True)
        zRegKey.SetValue("", """" & Application.StartupPath & "\shellfile.exe"" ""%1""")
        zRegKey.Close()

        ' The defaults below use the same fixed strings the combo-box handlers store, for example
        ' "High Priority", "Weekly", "10MB" and "Clean". A reset value therefore matches what
        ' selecting that item would write.
        My.Settings.gamemode = False
        My.Settings.update = True
        My.Settings.updatelog = True

        ' Turning the password off also sets every protect flag to True. These are the same values
        ' CheckBox24 writes when it is unchecked.
        My.Settings.passwordset = False
        My.Settings.password = ""
        My.Settings.protectupdate = True
        My.Settings.protectscan = True
        My.Settings.protecttoolbox = True
        My.Settings.protectshields = True
        My.Settings.protecttoolbox = True
        My.Settings.protecthistory = True
        My.Settings.protectsettings = True

        My.Settings.cleanauto = False
        My.Settings.scanpriort = True
        My.Settings.scanprior = "High Priority"
        My.Settings.scansizet = True
        My.Settings.scansize = "10MB"
        My.Settings.scanlog = True
        My.Settings.scanexe = False
        My.Settings.scanheur = True
        My.Settings.sche = False
        My.Settings.schetime = "Weekly"
        My.Settings.scanhlevel = "High"

        My.Settings.fgaction = "Clean"
        My.Settings.fgsound = True
        My.Settings.fgsizet = True
        My.Settings.fgsize = "10MB"
        My.Settings.fgexe = False
        My.Settings.fgheur = True
        My.Settings.fghlevel = "High"
        My.Settings.fgaccess = True


        My.Settings.bgstartup = True
        My.Settings.bgiprocess = True
        My.Settings.bgscript = True
        My.Settings.bgsmart = True
        My.Settings.bgsound = False

        My.Settings.usbautorun = True
        My.Settings.usbsound = False

        '-------------------------------------------------------------------------------------------------
        loadsettings("reset")
        ' Timer4 is started and Timer5 stopped to match the values set above. CheckBox2 starts
        ' Timer4 when rightclickscan is on, and CheckBox26 stops Timer5 when sche is off.
        Timer4.Start()
        Timer5.Stop()
        MessageBox.Show(restored, Label1.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' When loadset is True this does nothing. Setting the box from stored settings therefore
    ''' neither creates nor deletes the scheduled task, and does not save.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        If loadset = False Then
            If CheckBox1.Checked = True Then
                addTask()
                My.Settings.startup = True
            Else
                deleteTask()
                My.Settings.startup = False
            End If
            My.Settings.Save()
        End If
    End Sub
    ''' <summary>
    ''' verifyTask runs first, then the task is imported from startup.xml under the fixed name
    ''' "Telvevik startup". deleteTask removes that same name.
    ''' </summary>
    Private Sub addTask()
        verifyTask()
        'add a new one
        Try
            ' SchTasks runs through Shell without waiting, so this Try only catches a failure to
            ' launch it. A failed task creation inside SchTasks goes unseen. /F replaces any
            ' existing task with this name, so repeated calls leave a single task. cdrive is
            ' joined directly to "telvevik\", so it must end with a path separator.
            Shell("SchTasks /Create /F /XML """ & cdrive & "telvevik\startup.xml"" /TN ""Telvevik startup""", AppWinStyle.Hide)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' /F deletes the task without a confirmation prompt. This matters because the hidden window
    ''' could not be answered. Like addTask, only a failure to launch SchTasks reaches the Catch.
    ''' </summary>
    Private Sub deleteTask()
        Try
            Shell("SchTasks /Delete /TN ""Telvevik startup"" /F", AppWinStyle.Hide)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Unchecking stops Timer4 and removes both context-menu trees. Checking starts Timer4 and
    ''' rebuilds both entries with the same steps the reset button uses. Both branches are skipped
    ''' while loadset is True.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged
        If loadset = False Then
            If CheckBox2.Checked = False Then
                Timer4.Stop()
                My.Settings.rightclickscan = False
                ' The False argument makes DeleteSubKeyTree return quietly when the key is already
                ' gone. So unchecking after the entry was removed by other means does not throw.
                My.Computer.Registry.ClassesRoot.DeleteSubKeyTree("*\shell\telvevik_context", False)
                My.Computer.Registry.ClassesRoot.DeleteSubKeyTree("Folder\shell\telvevik_context", False)
            Else
                Timer4.Start()
                My.Settings.rightclickscan = True
                Dim oRegKey As RegistryKey
                Dim zRegKey As RegistryKey
                oRegKey = Registry.ClassesRoot.OpenSubKey("Folder\Shell\", True)
                If Not Registry.ClassesRoot.OpenSubKey("Folder\Shell\" & contextmenuitem) Is Nothing Then oRegKey.DeleteSubKeyTree(contextmenuitem)

                oRegKey.CreateSubKey("telvevik_context").Close()
                oRegKey.Close()
                oRegKey = Registry.ClassesRoot.OpenSubKey("Folder\Shell\telvevik_context", True)
                oRegKey.SetValue("Icon", System.Reflection.Assembly.GetEntryAssembly().Location)
                oRegKey.SetValue("MUIVerb", contextmenuitem)
                oRegKey.CreateSubKey("Command").Close()
                oRegKey.Close()
                oRegKey = Registry.ClassesRoot.OpenSubKey("Folder\Shell\telvevik_context\Command", True)
                oRegKey.SetValue("", """" & Application.StartupPath & "\shellfolder.exe"" ""%1""")
                oRegKey.Close()

                zRegKey = Registry.ClassesRoot.OpenSubKey("*\Shell\", True)
                If Not Registry.ClassesRoot.OpenSubKey("*\Shell\" & contextmenuitem) Is Nothing Then zRegKey.DeleteSubKeyTree(contextmenuitem)

                zRegKey.CreateSubKey("telvevik_context").Close()
                zRegKey.Close()
                zRegKey = Registry.ClassesRoot.OpenSubKey("*\Shell\telvevik_context", True)
                zRegKey.SetValue("Icon", System.Reflection.Assembly.GetEntryAssembly().Location)
                zRegKey.SetValue("MUIVerb", contextmenuitem)
                zRegKey.CreateSubKey("Command").Close()
                zRegKey.Close()
                zRegKey = Registry.ClassesRoot.OpenSubKey("*\Shell\telvevik_context\Command", True)
                zRegKey.SetValue("", """" & Application.StartupPath & "\shellfile.exe"" ""%1""")
                zRegKey.Close()
            End If
            My.Settings.Save()
        End If

    End Sub

    ''' <summary>
    ''' There is no loadset guard here. CheckedChanged also fires when code sets Checked, so this
    ''' handler saves even while stored values are being loaded into the controls.
    ''' </summary>
    Private Sub CheckBox3_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox3.CheckedChanged
        If CheckBox3.Checked = True Then
            My.Settings.gamemode = True
        Else
            My.Settings.gamemode = False
        End If
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Timer6 follows the update flag: it runs only while the box is checked.
    ''' </summary>
    Private Sub CheckBox4_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox4.CheckedChanged
        If CheckBox4.Checked = True Then
            My.Settings.update = True
            Timer6.Start()
        Else
            My.Settings.update = False
            Timer6.Stop()
        End If
        My.Settings.Save()

    End Sub

    ''' <summary>
    ''' Mirrors the check state into updatelog and saves, with no other effect.
    ''' </summary>
    Private Sub CheckBox22_CheckedChanged_1(sender As Object, e As EventArgs) Handles CheckBox22.CheckedChanged
        If CheckBox22.Checked = True Then
            My.Settings.updatelog = True
        Else
            My.Settings.updatelog = False
        End If
        My.Settings.Save()

    End Sub

    ''' <summary>
    ''' Checking opens pass modally. ShowDialog blocks until that form closes, so Save runs only
    ''' afterwards. Unchecking clears the password and turns every protect flag back on.
    ''' </summary>
    Private Sub CheckBox24_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox24.CheckedChanged
        If loadset = False Then
            If CheckBox24.Checked = True Then
                pass.ShowDialog()
            Else
                My.Settings.passwordset = False
                My.Settings.password = ""
                My.Settings.protectscan = True
                My.Settings.protectupdate = True
                My.Settings.protectshields = True
                My.Settings.protecttoolbox = True
                My.Settings.protecthistory = True
                My.Settings.protectsettings = True
            End If
            My.Settings.Save()
        End If


    End Sub

    ''' <summary>
    ''' The chosen language is stored and saved before load_lng("load") runs, so load_lng sees the
    ''' new value in My.Settings.lang.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        My.Settings.lang = CStr(ComboBox1.SelectedItem)
        My.Settings.Save()
        load_lng("load")
    End Sub

    Private Sub CheckBox8_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox8.CheckedChanged
        If CheckBox8.Checked = True Then
            My.Settings.scanheur = True
        Else
            My.Settings.scanheur = False
        End If
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' The shown text is compared with the variables low and medium, not with literals. A fixed
    ''' English value is stored. For example, choosing the item equal to medium stores "Medium", and
    ''' any text matching neither variable stores "High".
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox7.SelectedIndexChanged
        If ComboBox7.Text = low Then
            My.Settings.scanhlevel = "Low"
            My.Settings.Save()
        ElseIf ComboBox7.Text = medium Then
            My.Settings.scanhlevel = "Medium"
            My.Settings.Save()
        Else
            My.Settings.scanhlevel = "High"
            My.Settings.Save()
        End If
    End Sub

    ''' <summary>
    ''' This and the next few check boxes each copy their state into one scan setting and save at
    ''' once.
    ''' </summary>
    Private Sub CheckBox7_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox7.CheckedChanged
        If CheckBox7.Checked = True Then
            My.Settings.scanexe = True
        Else
            My.Settings.scanexe = False
        End If
        My.Settings.Save()
    End Sub

    Private Sub CheckBox6_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox6.CheckedChanged
        If CheckBox6.Checked = True Then
            My.Settings.scanlog = True
        Else
            My.Settings.scanlog = False
        End If
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' The text is stored unchanged, for example "10MB", which is the same form the reset button
    ''' writes.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox2.SelectedIndexChanged
        My.Settings.scansize = ComboBox2.Text
        My.Settings.Save()
    End Sub

    Private Sub CheckBox5_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox5.CheckedChanged
        If CheckBox5.Checked = True Then
            My.Settings.scansizet = True
        Else
            My.Settings.scansizet = False
        End If
        My.Settings.Save()
    End Sub

    Private Sub CheckBox9_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox9.CheckedChanged
        If CheckBox9.Checked = True Then
            My.Settings.scanpriort = True
        Else
            My.Settings.scanpriort = False
        End If
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Five-way mapping from the shown text to a fixed priority string. Text that matches none of
    ''' HighestP, NormalP, LowestP or LowP is stored as "High Priority", which is also the reset
    ''' default.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox3.SelectedIndexChanged
        If ComboBox3.Text = HighestP Then
            My.Settings.scanprior = "Highest Priority"
            My.Settings.Save()
        ElseIf ComboBox3.Text = NormalP Then
            My.Settings.scanprior = "Normal Priority"
            My.Settings.Save()
        ElseIf ComboBox3.Text = LowestP Then
            My.Settings.scanprior = "Lowest Priority"
            My.Settings.Save()
        ElseIf ComboBox3.Text = LowP Then
            My.Settings.scanprior = "Low Priority"
            My.Settings.Save()
        Else
            My.Settings.scanprior = "High Priority"
            My.Settings.Save()
        End If
    End Sub
    ''' <summary>
    ''' Stores the cleanauto flag and saves. It has no loadset guard, so loading the value into the
    ''' box saves too.
    ''' </summary>
    Private Sub CheckBox10_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox10.CheckedChanged
        If CheckBox10.Checked = True Then
            My.Settings.cleanauto = True
        Else
            My.Settings.cleanauto = False
        End If
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Timer5 runs only while the schedule is enabled. It is started and stopped together with the
    ''' sche flag.
    ''' </summary>
    Private Sub CheckBox26_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox26.CheckedChanged
        If CheckBox26.Checked = True Then
            My.Settings.sche = True
            ' Restarting lastautoscan when the schedule is enabled by hand makes the first interval
            ' count from now rather than from an older scan; loading the settings keeps it. CStr
            ' uses the current culture's date format.
            If loadset = False Then My.Settings.lastautoscan = CStr(Date.Now)
            Timer5.Start()
        Else
            My.Settings.sche = False
            Timer5.Stop()
        End If
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Text matching neither daily nor monthly is stored as "Weekly", the reset default.
    ''' </summary>
    Private Sub ComboBox9_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox9.SelectedIndexChanged
        If ComboBox9.Text = daily Then
            My.Settings.schetime = "Daily"
        ElseIf ComboBox9.Text = monthly Then
            My.Settings.schetime = "Monthly"
        Else
            My.Settings.schetime = "Weekly"
        End If
        My.Settings.Save()

    End Sub

    ''' <summary>
    ''' This and the following real-time guard controls each store one fg setting and save
    ''' immediately.
    ''' </summary>
    Private Sub CheckBox15_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox15.CheckedChanged
        If CheckBox15.Checked = True Then
            My.Settings.fgexe = True
        Else
            My.Settings.fgexe = False
        End If
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Same mapping as ComboBox7, written to fghlevel. Unmatched text becomes "High".
    ''' </summary>
    Private Sub ComboBox8_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox8.SelectedIndexChanged
        If ComboBox8.Text = low Then
            My.Settings.fghlevel = "Low"
            My.Settings.Save()
        ElseIf ComboBox8.Text = medium Then
            My.Settings.fghlevel = "Medium"
            My.Settings.Save()
        Else
            My.Settings.fghlevel = "High"
            My.Settings.Save()
        End If
    End Sub

    Private Sub CheckBox14_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox14.CheckedChanged
        If CheckBox14.Checked = True Then
            My.Settings.fgheur = True
        Else
            My.Settings.fgheur = False
        End If
        My.Settings.Save()
    End Sub

    Private Sub CheckBox12_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox12.CheckedChanged
        If CheckBox12.Checked = True Then
            My.Settings.fgsound = True
        Else
            My.Settings.fgsound = False
        End If
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Maps the shown action text to one of four fixed values. Text that matches none of Askuser,
    ''' Quarantine1 or Remove is stored as "Clean", the reset default.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox4.SelectedIndexChanged
        If ComboBox4.Text = Askuser Then
            My.Settings.fgaction = "Ask the User"
            My.Settings.Save()
        ElseIf ComboBox4.Text = Quarantine1 Then
            My.Settings.fgaction = "Quarantine"
            My.Settings.Save()
        ElseIf ComboBox4.Text = Remove Then
            My.Settings.fgaction = "Remove"
            My.Settings.Save()
        Else
            My.Settings.fgaction = "Clean"
            My.Settings.Save()
        End If
    End Sub

    Private Sub CheckBox25_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox25.CheckedChanged
        If CheckBox25.Checked = True Then
            My.Settings.fgaccess = True
        Else
            My.Settings.fgaccess = False
        End If
        My.Settings.Save()
    End Sub

    Private Sub CheckBox13_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox13.CheckedChanged
        If CheckBox13.Checked = True Then
            My.Settings.fgsizet = True
        Else
            My.Settings.fgsizet = False
        End If
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Like ComboBox2, the shown size text is stored unchanged, here in fgsize.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox5.SelectedIndexChanged
        My.Settings.fgsize = ComboBox5.Text
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' The USB check boxes copy their state into usbautorun and usbsound and save at once.
    ''' </summary>
    Private Sub CheckBox17_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox17.CheckedChanged
        If CheckBox17.Checked = True Then
            My.Settings.usbautorun = True
        Else
            My.Settings.usbautorun = False
        End If
        My.Settings.Save()
    End Sub

    Private Sub CheckBox11_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox11.CheckedChanged
        If CheckBox11.Checked = True Then
            My.Settings.usbsound = True
        Else
            My.Settings.usbsound = False
        End If
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' This and the next four check boxes each mirror one bg setting and save on every change,
    ''' including changes made by code.
    ''' </summary>
    Private Sub CheckBox21_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox21.CheckedChanged
        If CheckBox21.Checked = True Then
            My.Settings.bgstartup = True
        Else
            My.Settings.bgstartup = False
        End If
        My.Settings.Save()
    End Sub

    Private Sub CheckBox19_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox19.CheckedChanged
        If CheckBox19.Checked = True Then
            My.Settings.bgiprocess = True
        Else
            My.Settings.bgiprocess = False
        End If
        My.Settings.Save()
    End Sub

    Private Sub CheckBox27_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox27.CheckedChanged
        If CheckBox27.Checked = True Then
            My.Settings.bgscript = True
        Else
            My.Settings.bgscript = False
        End If
        My.Settings.Save()
    End Sub

    Private Sub CheckBox18_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox18.CheckedChanged
        If CheckBox18.Checked = True Then
            My.Settings.bgsmart = True
        Else
            My.Settings.bgsmart = False
        End If
        My.Settings.Save()
    End Sub

    Private Sub CheckBox23_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox23.CheckedChanged
        If CheckBox23.Checked = True Then
            My.Settings.bgsound = True
        Else
            My.Settings.bgsound = False
        End If
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Hides the settings panel. SendToBack also moves it behind its sibling controls in the
    ''' z-order.
    ''' </summary>
    Private Sub Label33_Click(sender As Object, e As EventArgs) Handles Label33.Click
        settingstab.SendToBack()
        settingstab.Visible = False

    End Sub

    ''' <summary>
    ''' Takes no parameters, so label15_Click can call it directly; Handles accepts a method without
    ''' arguments. It marks Label20 as chosen by setting it DarkGray, resets the other two labels to
    ''' WhiteSmoke and a regular font, moves the green marker to Panel21, and shows fguardset. It
    ''' does not set Label20's own font.
    ''' </summary>
    Private Sub label20_Click() Handles Label20.Click
        Label20.ForeColor = Color.DarkGray
        Label19.ForeColor = Color.WhiteSmoke
        Label18.ForeColor = Color.WhiteSmoke
        Label18.Font = New Font("Segoe UI", 12, FontStyle.Regular)
        Label19.Font = New Font("Segoe UI", 12, FontStyle.Regular)
        Panel21.BackColor = Color.FromArgb(34, 194, 84)
        Panel20.BackColor = Color.Transparent
        Panel19.BackColor = Color.Transparent
        fguardset.BringToFront()

    End Sub

    ''' <summary>
    ''' Hovering makes the label bold. MouseLeave undoes this unless the label is the chosen one.
    ''' </summary>
    Private Sub label20_MouseEnter(sender As Object, e As EventArgs) Handles Label20.MouseEnter
        Label20.Font = New Font("Segoe UI", 12, FontStyle.Bold)
    End Sub

    Private Sub label20_MouseLeave(sender As Object, e As EventArgs) Handles Label20.MouseLeave
        ' DarkGray marks the chosen label, so it keeps its bold font when the pointer leaves.
        ' Other labels return to the regular font.
        If Label20.ForeColor = Color.DarkGray Then

        Else
            Label20.Font = New Font("Segoe UI", 12, FontStyle.Regular)
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as label20_Click, but Label19 is chosen, Panel20 carries the green marker, and
    ''' bguardtab is shown.
    ''' </summary>
    Private Sub label19_Click(sender As Object, e As EventArgs) Handles Label19.Click
        Label20.ForeColor = Color.WhiteSmoke
        Label19.ForeColor = Color.DarkGray
        Label18.ForeColor = Color.WhiteSmoke
        Label20.Font = New Font("Segoe UI", 12, FontStyle.Regular)
        Label18.Font = New Font("Segoe UI", 12, FontStyle.Regular)
        Panel20.BackColor = Color.FromArgb(34, 194, 84)
        Panel21.BackColor = Color.Transparent
        Panel19.BackColor = Color.Transparent
        bguardtab.BringToFront()

    End Sub

    Private Sub label19_MouseEnter(sender As Object, e As EventArgs) Handles Label19.MouseEnter
        Label19.Font = New Font("Segoe UI", 12, FontStyle.Bold)
    End Sub

    Private Sub label19_MouseLeave(sender As Object, e As EventArgs) Handles Label19.MouseLeave
        If Label19.ForeColor = Color.DarkGray Then

        Else
            Label19.Font = New Font("Segoe UI", 12, FontStyle.Regular)
        End If
    End Sub

    ''' <summary>
    ''' Same pattern, but Label18 is chosen, Panel19 carries the marker, and usbguardset is shown.
    ''' </summary>
    Private Sub label18_Click(sender As Object, e As EventArgs) Handles Label18.Click
        Label20.ForeColor = Color.WhiteSmoke
        Label19.ForeColor = Color.WhiteSmoke
        Label18.ForeColor = Color.DarkGray
        Label20.Font = New Font("Segoe UI", 12, FontStyle.Regular)
        Label19.Font = New Font("Segoe UI", 12, FontStyle.Regular)
        Panel19.BackColor = Color.FromArgb(34, 194, 84)
        Panel20.BackColor = Color.Transparent
        Panel21.BackColor = Color.Transparent
        usbguardset.BringToFront()

    End Sub

    Private Sub label18_MouseEnter(sender As Object, e As EventArgs) Handles Label18.MouseEnter
        Label18.Font = New Font("Segoe UI", 12, FontStyle.Bold)
    End Sub

    Private Sub label18_MouseLeave(sender As Object, e As EventArgs) Handles Label18.MouseLeave
        If Label18.ForeColor = Color.DarkGray Then

        Else
            Label18.Font = New Font("Segoe UI", 12, FontStyle.Regular)
        End If
    End Sub

    ''' <summary>
    ''' Top-level subpage switch among Label16, Label15 and Label12, with markers Panel18, Panel4
    ''' and Panel1. It works like label20_Click and shows gensettab.
    ''' </summary>
    Private Sub label16_Click() Handles Label16.Click
        Label16.ForeColor = Color.DarkGray
        Label15.ForeColor = Color.WhiteSmoke
        Label12.ForeColor = Color.WhiteSmoke
        Label15.Font = New Font("Segoe UI", 12, FontStyle.Regular)
        Label12.Font = New Font("Segoe UI", 12, FontStyle.Regular)
        Panel18.BackColor = Color.FromArgb(34, 194, 84)
        Panel4.BackColor = Color.Transparent
        Panel1.BackColor = Color.Transparent
        gensettab.BringToFront()

    End Sub

    Private Sub label16_MouseEnter(sender As Object, e As EventArgs) Handles Label16.MouseEnter
        Label16.Font = New Font("Segoe UI", 12, FontStyle.Bold)
    End Sub

    Private Sub label16_MouseLeave(sender As Object, e As EventArgs) Handles Label16.MouseLeave
        If Label16.ForeColor = Color.DarkGray Then

        Else
            Label16.Font = New Font("Segoe UI", 12, FontStyle.Regular)
        End If
    End Sub

    ''' <summary>
    ''' Shows scansettab, then calls label20_Click so the first inner subpage is always selected on
    ''' entry. Label20 is made bold here because label20_Click leaves its font alone, and no mouse
    ''' hover has happened.
    ''' </summary>
    Private Sub label15_Click(sender As Object, e As EventArgs) Handles Label15.Click
        Label16.ForeColor = Color.WhiteSmoke
        Label15.ForeColor = Color.DarkGray
        Label12.ForeColor = Color.WhiteSmoke
        Label16.Font = New Font("Segoe UI", 12, FontStyle.Regular)
        Label12.Font = New Font("Segoe UI", 12, FontStyle.Regular)
        Panel4.BackColor = Color.FromArgb(34, 194, 84)
        Panel18.BackColor = Color.Transparent
        Panel1.BackColor = Color.Transparent
        scansettab.BringToFront()
        label20_Click()
        Label20.Font = New Font("Segoe UI", 12, FontStyle.Bold)

    End Sub

    Private Sub label15_MouseEnter(sender As Object, e As EventArgs) Handles Label15.MouseEnter
        Label15.Font = New Font("Segoe UI", 12, FontStyle.Bold)
    End Sub

    ''' <summary>
    ''' The chosen top-level label, marked by DarkGray, keeps its bold font after the pointer
    ''' leaves.
    ''' </summary>
    Private Sub label15_MouseLeave(sender As Object, e As EventArgs) Handles Label15.MouseLeave
        If Label15.ForeColor = Color.DarkGray Then

        Else
            Label15.Font = New Font("Segoe UI", 12, FontStyle.Regular)
        End If
    End Sub

End Class
