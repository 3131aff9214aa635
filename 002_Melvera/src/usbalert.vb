''' <summary>
''' A notification form that slides up from the bottom-right corner of the primary screen when a USB
''' drive is reported, with its texts and control positions taken from a language file. Load reads
''' that file, parks the form just below the working area and starts Timer1. If Form1.CheckBox17 is
''' checked, it also deletes an autorun.inf at the path shown in Label1. Each tick raises the form
''' until it is fully visible. Button2 passes Label1's path to Form1's scan unless a scan is already
''' running.
''' </summary>
Public Class usbalert
    ''' <summary>
    ''' Starts at the same height Load uses for the form's top, so the climb begins just out of
    ''' view.
    ''' </summary>
    Dim y As Integer = Screen.PrimaryScreen.WorkingArea.Height
#Region " Set Form Drag Event "
    ''' <summary>
    ''' mousex and mousey hold the cursor's offset from the form's corner at mouse-down, so the grab
    ''' point stays under the cursor; e.g. Left 100 and cursor X 130 give 30, and a cursor at 200
    ''' then sets Left to 170.
    ''' </summary>
    Dim drag As Boolean
    Dim mousex As Integer
    Dim mousey As Integer
    Private Sub FormMenu_MouseDown(sender As Object, e As MouseEventArgs) Handles FormMenu.MouseDown
        drag = True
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
    Private Function getfilenameonly(ByVal fullpath As String) As String
        Dim filename As String = System.IO.Path.GetFileName(fullpath)
        Return filename
    End Function
    ''' <summary>
    ''' Message shown when a scan is already running; it stays Nothing if the language file has no
    ''' such key.
    ''' </summary>
    Dim anotherscan As String
    Public Sub load_lng()
        Dim template1, template2 As String
        ' The file is opened outside the Try, so a missing file throws to the caller, which Load
        ' catches.
        Dim sr As System.IO.StreamReader = New System.IO.StreamReader(System.Windows.Forms.Application.StartupPath & "\language\" & My.Settings.lang & ".lng")
        Dim content = sr.ReadToEnd()
        sr.Close()
        Try
            Dim result() As String = content.Split(vbNewLine)
            For Each one As String In result
                ' Trim drops surrounding whitespace, including line-feeds left by the split, and a
                ' literal \n becomes a real line break.
                Dim currentstr As String = one.Trim.Replace("\n", vbNewLine)
                If currentstr.Length <> 0 Then
                    If (Not template1 = 1) Then
                        If (currentstr.Contains("[")) Then
                            If currentstr.ToLower.Contains(Me.Name.ToLower) Then
                                template1 = 1
                            Else
                                template1 = 0
                            End If
                        Else
                            template1 = 0
                        End If
                    End If
                    If (Not template2 = 1) Then
                        If (currentstr.Contains("[")) Then
                            If currentstr.ToLower = "[" & Me.Name.ToLower & "_placement]" Then
                                template2 = 1
                                template1 = 0
                            Else
                                template2 = 0
                            End If
                        Else
                            template2 = 0
                        End If
                    End If
                    ' Any line with "[" is a section header: one naming this form turns text mode
                    ' on, and any other header turns both modes off. "[usbalert_placement]" also
                    ' names the form, so the next check must switch text mode back off.
                    If (currentstr.Contains("[")) Then
                        If currentstr.ToLower.Contains(Me.Name.ToLower) Then
                            template1 = 1
                        Else
                            template1 = 0
                        End If
                    End If
                    If (currentstr.Contains("[")) Then
                        If currentstr.ToLower = "[" & Me.Name.ToLower & "_placement]" Then
                            template2 = 1
                            template1 = 0
                        Else
                            template2 = 0
                        End If
                    End If
                    ' Placement entries look like "Button1=12,40" and move Button1 to (12,40). A
                    ' missing comma or non-numeric value throws into the outer Catch, which stops
                    ' parsing the rest of the file.
                    If template2 = 1 Then
                        If Not currentstr.ToLower = "[" & Me.Name.ToLower & "_placement]" Then
                            Dim controlstr() As String = currentstr.Split("=")
                            Dim getctl() As Control = Me.Controls.Find(controlstr(0), True)
                            Dim getloc() As String = controlstr(1).Split(",")
                            If getctl.Count = 1 Then
                                getctl(0).Location = New Point(CInt(getloc(0)), CInt(getloc(1)))
                            End If
                        End If
                    End If
                    ' Text entries look like "Name=Text" and are applied only when exactly one
                    ' control matches. A line without "=" throws and ends the parse.
                    If template1 = 1 Then
                        Dim controlstr() As String = currentstr.Split("=")
                        Dim getctl() As Control = Me.Controls.Find(controlstr(0), True)
                        If getctl.Count = 1 Then
                            getctl(0).Text = controlstr(1)
                        End If
                        ' anotherscan and Label5 are keys read from the file, not only control
                        ' names.
                        If controlstr(0) = "anotherscan" Then
                            anotherscan = controlstr(1)
                        End If
                        If controlstr(0) = "Label5" Then
                            Me.Text = controlstr(1)
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub
    Public Sub usbalert_Load() Handles MyBase.Load
        Try
            load_lng()
        Catch ex As Exception
        End Try
        ' The top is set to the working area's height, which places the form just below the
        ' visible area.
        Me.Location = New Point(Screen.PrimaryScreen.WorkingArea.Width - Me.Width, Screen.PrimaryScreen.WorkingArea.Height)
        Timer1.Start()
        If Form1.CheckBox17.Checked Then
            Try
                ' Only top-level files in Label1's path are searched, and the loop stops after
                ' deleting the first match; errors such as a missing drive are ignored.
                Dim allFiles As String() = IO.Directory.GetFiles(Label1.Text)
                Dim i As Integer = 0
                While (i < allFiles.Length)
                    Dim fullpath As String = allFiles(i)
                    Dim filename As String = getfilenameonly(fullpath)
                    If filename.ToLower = "autorun.inf" Then
                        System.IO.File.Delete(fullpath)
                        Exit While
                    End If
                    i += 1
                End While
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' The form moves up 2 pixels each tick while staying flush with the right edge.
        y -= 2
        Me.Location = New Point(Screen.PrimaryScreen.WorkingArea.Width - Me.Width, y)
        ' The form stops once it has risen to its full height, e.g. a 1040-high working area and
        ' a 192-high form rest at 848 after 96 ticks.
        If y <= Screen.PrimaryScreen.WorkingArea.Height - Me.Height Then
            ' The sound plays once because the timer stops on the same tick.
            If My.Settings.usbsound Then
                My.Computer.Audio.Play(My.Resources.telvevik_alert, AudioPlayMode.Background)
            End If
            Timer1.Stop()
        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Try
            ' If Form1 is already scanning, the user is shown the language file's message instead
            ' of a second scan.
            If Not Form1.isscanning Then
                Form1.usbscan(Label1.Text)
            Else
                MsgBox(anotherscan)
            End If
        Catch ex As Exception
        End Try
        ' The alert closes in both cases, and the main form is brought into view.
        Me.Close()
        Form1.Show()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
