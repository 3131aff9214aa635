Imports System.IO

''' <summary>
''' The file guard's alert (rtpthread, initialscana). Form1 sets Label1 (the file), Label3 (the
''' threat name) and Label4 (the message); with the choice shown, Quarantine, Remove and Allow act on
''' the file. Closing the alert clears Form1.rtpalert, so the guard goes on to the next file.
''' </summary>
Public Class rtpthreat
    ''' <summary>
    ''' Set while the left button is held on FormMenu, so the borderless alert can be dragged;
    ''' mousex and mousey are the cursor's offset from the form's top-left corner.
    ''' </summary>
    Dim drag As Boolean
    Dim mousex As Integer
    Dim mousey As Integer
    ' The messages Form1's rtpalert steps put into Label4, replaced by the keys of [rtpthreat].
    Public cleaned As String = "Threat found and cleaned"
    Public quarantined As String = "Threat found and quarantined"
    Public removed As String = "Threat found and removed"
    Public found As String = "Threat found! Choose an action"
    Public vendor As String = "Potentially unwanted program"
    Public heurlow As String = "Suspicious file (heuristic: Low)"
    Public heurmedium As String = "Suspicious file (heuristic: Medium)"
    Public heurhigh As String = "Suspicious file (heuristic: High)"

    Sub New()
        InitializeComponent()
        ' The keys must be read before Form1 sets the message, which it may do before Show.
        Try
            load_lng()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Shows or hides the choice (Quarantine, Remove, Allow).
    ''' </summary>
    Public Sub askuser(show As Boolean)
        Button2.Visible = show
        Button3.Visible = show
        Button4.Visible = show
    End Sub

    Private Sub FormMenu_MouseDown(sender As Object, e As MouseEventArgs) Handles FormMenu.MouseDown
        drag = True
        ' For example, with the form at Left 800 and the cursor at X 850, mousex is 50. When the
        ' cursor later reaches X 900, MouseMove sets Left to 850, so the grab point stays under
        ' the cursor.
        mousex = Windows.Forms.Cursor.Position.X - Me.Left
        mousey = Windows.Forms.Cursor.Position.Y - Me.Top
    End Sub

    Private Sub FormMenu_MouseMove(sender As Object, e As MouseEventArgs) Handles FormMenu.MouseMove
        If drag Then
            Me.Top = Windows.Forms.Cursor.Position.Y - mousey
            Me.Left = Windows.Forms.Cursor.Position.X - mousex
        End If
    End Sub

    Private Sub FormMenu_MouseUp(sender As Object, e As MouseEventArgs) Handles FormMenu.MouseUp
        drag = False
    End Sub

    ''' <summary>
    ''' Reads the language file named by the lang setting. A header line switches the mode:
    ''' placement lines read "Control=x,y" and text lines read "Key=value". A header that doesn't
    ''' name this form turns both modes off. A missing file throws outside the Try, and the
    ''' constructor's Try catches it.
    ''' </summary>
    Public Sub load_lng()
        Dim oldlocation, location As String
        Dim sr As New IO.StreamReader(Application.StartupPath & "\language\" & My.MySettings.Default.lang & ".lng")
        Dim speater As String = sr.ReadToEnd
        sr.Close()
        Try
            ' Trim removes any line-break character the split leaves. A literal "\n" in the file
            ' then becomes a real line break in the text.
            For Each line As String In speater.Split(vbCrLf)
                line = line.Trim.Replace("\n", vbCrLf)
                ' A non-zero length counts as True, so empty lines are skipped.
                If line.Length Then
                    Dim tokens() As String
                    Dim ctc As Control()
                    If line.Contains("[") Then
                        ' The exact placement header is tested first because
                        ' "[rtpthreat_placement]" also contains the form name and would otherwise
                        ' fall into text mode.
                        If line.ToLower = "[" & Me.Name.ToLower & "_placement]" Then
                            oldlocation = 1
                            location = 0
                        ElseIf line.ToLower.Contains(Me.Name.ToLower) Then
                            oldlocation = 0
                            location = 1
                        Else
                            oldlocation = 0
                            location = 0
                        End If
                    ElseIf oldlocation = 1 Then
                        ' "Button2=120,85" gives Location (120,85), but only when exactly one
                        ' control of that name is found. A line without "=" or "," throws, and the
                        ' Catch ends the read at that line.
                        tokens = line.Split("=")
                        ctc = Me.Controls.Find(tokens(0), True)
                        Dim tokens1() As String = tokens(1).Split(",")
                        If ctc.Count = 1 Then
                            ctc(0).Location = New Point(tokens1(0), tokens1(1))
                        End If
                    ElseIf location = 1 Then
                        ' Only the part between the first and a second "=" becomes the text.
                        tokens = line.Split("=")
                        ctc = Me.Controls.Find(tokens(0), True)
                        If ctc.Count = 1 Then
                            ctc(0).Text = tokens(1)
                        End If
                        ' These keys name no control: Label5 also titles the window, and the rest
                        ' replace the public messages that Form1 reads.
                        If tokens(0) = "Label5" Then Me.Text = tokens(1)
                        If tokens(0) = "cleaned" Then cleaned = tokens(1)
                        If tokens(0) = "quarantined" Then quarantined = tokens(1)
                        If tokens(0) = "removed" Then removed = tokens(1)
                        If tokens(0) = "found" Then found = tokens(1)
                        If tokens(0) = "vendor" Then vendor = tokens(1)
                        If tokens(0) = "heurlow" Then heurlow = tokens(1)
                        If tokens(0) = "heurmedium" Then heurmedium = tokens(1)
                        If tokens(0) = "heurhigh" Then heurhigh = tokens(1)
                    End If
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Sub rtpthreat_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Bottom right of the working area, where the other alerts show.
        Me.Location = New Point(Screen.PrimaryScreen.WorkingArea.Width - Me.Width, Screen.PrimaryScreen.WorkingArea.Height - Me.Height)
        ' The tooltip holds TextBox1's text as it is at load; later changes to the box don't reach
        ' it.
        Dim ttip As New ToolTip
        ttip.SetToolTip(TextBox1, TextBox1.Text)
        ' Played in the background, so Load doesn't wait for the sound to finish.
        If My.MySettings.Default.fgsound = True Then
            My.Computer.Audio.Play(My.Resources.telvevik_alert, AudioPlayMode.Background)
        End If
    End Sub

    Private Sub rtpthreat_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Every way of closing the alert goes through here, including Button1, the three actions
        ' and the system close.
        Form1.rtpalert = False
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Hands Form1 the file path and threat name shown in the labels, together with the action
        ' word.
        Form1.rtpaction(Label1.Text, Label3.Text, "Quarantine")
        Try
            ' Button13 is clicked only if the quarantine window's handle exists. Any error is
            ' swallowed so the alert still closes.
            If quarantine.IsHandleCreated = True Then quarantine.Button13.PerformClick()
        Catch ex As Exception
        End Try
        Me.Close()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Form1.rtpaction(Label1.Text, Label3.Text, "Remove")
        Me.Close()
    End Sub

    ''' <summary>
    ''' Allow: the file goes into the local whitelist, in memory and in localwhitelist.db.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' The file is opened for appending, one path per line. Nothing checks for duplicates, so a
        ' file allowed twice is listed twice.
        Form1.localwhitelist.Add(Label1.Text)
        Dim sw As New StreamWriter(Application.StartupPath + "\localwhitelist.db", True)
        sw.WriteLine(Label1.Text)
        sw.Close()
        Me.Close()
    End Sub
End Class
