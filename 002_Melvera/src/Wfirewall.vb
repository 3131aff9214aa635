''' <summary>
''' The Windows Firewall tile: the state of the firewall profiles and turning them on or off, all
''' through netsh advfirewall. Where netsh cannot run, its error is what the state shows.
''' </summary>
Public Class Wfirewall
#Region " Set Form Drag Event "
    ''' <summary>
    ''' drag is True only between a press and a release on FormMenu; mousex and mousey hold the
    ''' cursor's offset from the form's top-left corner, so the form follows the cursor without
    ''' jumping.
    ''' </summary>
    Dim drag As Boolean
    Dim mousex As Integer
    Dim mousey As Integer
    Private Sub FormMenu_MouseDown(sender As Object, e As MouseEventArgs) Handles FormMenu.MouseDown
        drag = True
        ' Example: with the cursor at X 500 and Left at 420, mousex is 80; moving the cursor to X
        ' 600 then puts Left at 520.
        mousex = MousePosition.X - Me.Left
        mousey = MousePosition.Y - Me.Top
    End Sub
    Private Sub FormMenu_MouseMove(sender As Object, e As MouseEventArgs) Handles FormMenu.MouseMove
        If drag Then
            Me.Top = MousePosition.Y - mousey
            Me.Left = MousePosition.X - mousex
        End If
    End Sub
    Private Sub FormMenu_MouseUp(sender As Object, e As MouseEventArgs) Handles FormMenu.MouseUp
        drag = False
    End Sub
#End Region
    ''' <summary>
    ''' These are default texts for the state label; load_lng replaces them from the fwon, fwoff and
    ''' fwpartial keys of this form's language section.
    ''' </summary>
    Dim fwon As String = "On"
    Dim fwoff As String = "Off"
    Dim fwpartial As String = "On for some profiles only"

    Private Sub Wfirewall_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' This runs before checkstate so the first state text is already translated. A missing
            ' language file throws when it is opened, before load_lng's own Try, so this guard is
            ' needed.
            load_lng()
        Catch ex As Exception
        End Try
        checkstate()
    End Sub

    ' Runs netsh with the arguments and returns its output; a failing exit code throws with it.
    Private Function netsh(args As String) As String
        Dim info As New ProcessStartInfo("netsh", args)
        info.UseShellExecute = False
        info.CreateNoWindow = True
        info.RedirectStandardOutput = True
        Dim p As Process = Process.Start(info)
        ' The output is read to the end before WaitForExit, so netsh cannot stall on a full output
        ' pipe while this waits for it. Only standard output is redirected, so the exception text
        ' is whatever netsh printed there, which may be empty.
        Dim output As String = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        If p.ExitCode <> 0 Then Throw New Exception(output.Trim)
        Return output
    End Function

    ' "netsh advfirewall show allprofiles state" prints one "State  ON|OFF" line per profile.
    Private Sub checkstate()
        Try
            Dim output As String = netsh("advfirewall show allprofiles state")
            Dim ons As Integer = 0, offs As Integer = 0
            ' Splitting on LF leaves a CR at the end of each line, and Trim removes it. Only lines
            ' of exactly two words that start with "State" are counted.
            For Each line As String In output.Split(vbLf)
                Dim parts() As String = line.Trim.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                If parts.Length = 2 AndAlso parts(0) = "State" Then
                    If parts(1).ToUpper = "ON" Then ons += 1
                    If parts(1).ToUpper = "OFF" Then offs += 1
                End If
            Next
            ' Example: profiles reading ON, ON, OFF give ons 2 and offs 1, which falls to the
            ' partial text. The third test is reached only when both counts are above zero. With
            ' no State line at all, netsh's raw output is shown.
            If ons > 0 And offs = 0 Then
                Label2.Text = fwon
            ElseIf offs > 0 And ons = 0 Then
                Label2.Text = fwoff
            ElseIf ons > 0 Then
                Label2.Text = fwpartial
            Else
                Label2.Text = output.Trim
            End If
        Catch ex As Exception
            Label2.Text = ex.Message
        End Try
    End Sub

    Private Sub setstate(state As String)
        Try
            ' The output of a successful set is not used. checkstate below runs whether or not
            ' this failed, so the label shows what netsh reports afterwards.
            netsh("advfirewall set allprofiles state " & state)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
        checkstate()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        setstate("on")
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        setstate("off")
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Public Sub load_lng()
        Dim sr As New System.IO.StreamReader(Application.StartupPath & "\language\" & My.Settings.lang & ".lng")
        Dim content As String = sr.ReadToEnd()
        sr.Close()
        ' 1: this form's section sets texts and keys, 2: its _placement section sets locations,
        ' 0: another form's section. Lines split on CR as the other forms do.
        Dim mode As Integer = 0
        Try
            ' A header line switches the mode. A line without "=", or a location that is not a
            ' number, throws, and the Catch ends the whole load, leaving later keys at their
            ' current values.
            For Each one As String In content.Split(vbNewLine)
                Dim line As String = one.Trim.Replace("\n", vbNewLine)
                If line.Length = 0 Then Continue For
                If line.Contains("[") Then
                    ' The exact _placement header is tested first because it also contains the
                    ' form name and would otherwise select mode 1.
                    If line.ToLower = "[" & Me.Name.ToLower & "_placement]" Then
                        mode = 2
                    ElseIf line.ToLower.Contains(Me.Name.ToLower) Then
                        mode = 1
                    Else
                        mode = 0
                    End If
                    Continue For
                End If
                Dim parts() As String = line.Split("=")
                Dim findC() As Control = Me.Controls.Find(parts(0), True)
                If mode = 2 Then
                    Dim loc() As String = parts(1).Split(",")
                    ' Controls.Find searches child controls too; a name found zero times or more
                    ' than once is skipped.
                    If findC.Count = 1 Then findC(0).Location = New Point(CInt(loc(0)), CInt(loc(1)))
                ElseIf mode = 1 Then
                    If findC.Count = 1 Then findC(0).Text = parts(1)
                    ' These keys set the state texts whether or not a control of that name exists.
                    If parts(0) = "fwon" Then fwon = parts(1)
                    If parts(0) = "fwoff" Then fwoff = parts(1)
                    If parts(0) = "fwpartial" Then fwpartial = parts(1)
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub
End Class
