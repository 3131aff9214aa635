Imports System.IO
Imports Microsoft.Win32

''' <summary>
''' Behaviour guard alert for a new startup entry. Label1 carries the entry's data (the command),
''' regkey the key it is in (1 HKLM Run, 2 HKCU Run, 3 HKLM RunOnce, 4 HKCU RunOnce) and valuename
''' the value's name. Remove deletes the value, Allow keeps it.
''' </summary>
Public Class startalert
    Public regkey As String
    Public valuename As String
    ''' <summary>
    ''' The top edge starts at the working area's bottom, just out of sight; Timer1 lifts the form
    ''' from there.
    ''' </summary>
    Dim y As Integer = Screen.PrimaryScreen.WorkingArea.Height
    ''' <summary>
    ''' The same drag scheme as the other alerts: the cursor's offset from the form's corner is
    ''' captured on MouseDown and held while moving.
    ''' </summary>
    Private drag As Boolean
    Private mousex As Integer
    Private mousey As Integer

    Private Sub FormMenu_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles FormMenu.MouseDown
        drag = True
        mousex = Windows.Forms.Cursor.Position.X - Me.Left
        mousey = Windows.Forms.Cursor.Position.Y - Me.Top
    End Sub
    Private Sub FormMenu_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles FormMenu.MouseMove
        If drag = True Then
            Me.Top = Windows.Forms.Cursor.Position.Y - mousey
            Me.Left = Windows.Forms.Cursor.Position.X - mousex
        End If
    End Sub
    Private Sub FormMenu_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles FormMenu.MouseUp
        drag = False
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Rises 2 pixels a tick and stops at the bottom edge of the working area, whatever the
        ' parity of the form's height after scaling.
        y = Math.Max(y - 2, Screen.PrimaryScreen.WorkingArea.Height - Me.Height)
        Me.Location = New Point(Screen.PrimaryScreen.WorkingArea.Width - Me.Width, y)
        ' With a working height of 1040 and a form height of 151, the stop is 889. y runs 1040,
        ' 1038, …, 890, then Max(888, 889) gives 889, which matches. The sound therefore plays
        ' once, on arrival.
        If y = Screen.PrimaryScreen.WorkingArea.Height - Me.Height Then
            If My.Settings.bgsound = True Then
                My.Computer.Audio.Play(My.Resources.telvevik_alert, AudioPlayMode.Background)
            End If
            Timer1.Stop()
        End If
    End Sub

    ''' <summary>
    ''' Label1 and valuename must be set before Show, as they are copied into the boxes here.
    ''' load_lng runs afterwards, so a language line for TextBox1 or TextBox2 would replace them.
    ''' </summary>
    Public Sub startalert_Load() Handles MyBase.Load
        Me.Location = New Point(Screen.PrimaryScreen.WorkingArea.Width - Me.Width, Screen.PrimaryScreen.WorkingArea.Height)
        Timer1.Start()
        TextBox1.Text = Label1.Text
        TextBox2.Text = valuename
        Dim ToolTip1 As New ToolTip
        ToolTip1.SetToolTip(Me.TextBox1, Me.TextBox1.Text)
        Try
            load_lng()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Remove: deletes the value from the key it was found in.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Try
            Dim key As RegistryKey = Nothing
            ' Only "1" to "4" open a key. Any other value, or a key that is absent, leaves key
            ' Nothing; the call below then throws, and the message box shows the error. Opening
            ' HKLM for writing can also fail, with the same result.
            Select Case regkey
                Case "1"
                    key = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", True)
                Case "2"
                    key = Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", True)
                Case "3"
                    key = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\RunOnce", True)
                Case "4"
                    key = Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\RunOnce", True)
            End Select
            ' False means a value that is already gone is not an error.
            key.DeleteValue(valuename, False)
            key.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
        Me.Close()
    End Sub

    ''' <summary>
    ''' Allow (Button3) and the title-bar close button keep the entry.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click, Button3.Click
        Me.Close()
    End Sub

    Private Sub startalert_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Clearing this lets Form1 raise the next startup alert.
        Form1.startupalertb = False
    End Sub

    ''' <summary>
    ''' "[startalert_placement]" also contains the form name, so doAssign is first set to 1 and then
    ''' reset to 0 while doBreak becomes 1. "[startalert]" gives doAssign 1 and doBreak 0. A missing
    ''' file throws outside the Try, and Load's Try catches it.
    ''' </summary>
    Public Sub load_lng()
        Dim doBreak As String = Nothing, doAssign As String = Nothing
        Dim reader As New StreamReader(Application.StartupPath & "\language\" & My.Settings.lang & ".lng")
        Dim txt As String = reader.ReadToEnd()
        reader.Close()
        Try
            ' Trim strips any leftover line-break character, and a literal "\n" becomes a real
            ' line break.
            Dim setArray() As String = txt.Split(vbNewLine)
            For Each setLine As String In setArray
                setLine = setLine.Trim.Replace("\n", vbNewLine)
                If setLine.Length = 0 Then
                    Continue For
                End If
                If setLine.Contains("[") Then
                    If setLine.ToLower.Contains(Me.Name.ToLower) Then
                        doAssign = 1
                    Else
                        doAssign = 0
                    End If
                    If setLine.ToLower = "[" & Me.Name.ToLower & "_placement]" Then
                        doBreak = 1
                        doAssign = 0
                    Else
                        doBreak = 0
                    End If
                    Continue For
                End If
                If doBreak = 1 Then
                    ' Placement lines read "Control=x,y".
                    Dim splitS() As String = setLine.Split("=")
                    ' The 1 converts to True, so controls nested in containers are found too.
                    Dim findC() As Control = Me.Controls.Find(splitS(0), 1)
                    Dim splitP() As String = splitS(1).Split(",")
                    If findC.Count = 1 Then
                        ' The strings convert to integers. A non-numeric value or a missing ","
                        ' throws, and the read stops at that line.
                        findC(0).Location = New Point(splitP(0), splitP(1))
                    End If
                End If
                If doAssign = 1 Then
                    Dim splitS() As String = setLine.Split("=")
                    Dim findC() As Control = Me.Controls.Find(splitS(0), 1)
                    If findC.Count = 1 Then
                        ' Only the part between the first and a second "=" is used.
                        findC(0).Text = splitS(1)
                    End If
                    ' The Label5 entry also becomes the window title.
                    If splitS(0) = "Label5" Then Me.Text = splitS(1)
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub
End Class
