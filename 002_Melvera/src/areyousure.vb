''' <summary>
''' Asks before the program exits (tray Close, or Task Manager ending this process). Only
''' Application.Exit gets past Form1_FormClosing.
''' </summary>
Public Class areyousure
#Region " Set Form Drag Event "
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

    Private Sub areyousure_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            load_lng()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Yes. Under Mono, Application.Exit inside this modal dialog does not end the run loop, the
    ''' guards' threads keep the process alive and Environment.Exit can hang in the finalizer
    ''' thread: the settings are saved as on a normal exit and the process ends itself.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Application.Exit()
        My.Settings.Save()
        Process.GetCurrentProcess.Kill()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click, Button3.Click
        Me.Close()
    End Sub

    ' A dialog is only hidden when it closes; disposed, it leaves IsHandleCreated False for the
    ' tray Close guard, and the next use gets a new window.
    Private Sub areyousure_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Me.Dispose()
    End Sub

    Public Sub load_lng()
        Dim sr As New System.IO.StreamReader(Application.StartupPath & "\language\" & My.Settings.lang & ".lng")
        Dim content As String = sr.ReadToEnd()
        sr.Close()
        ' 1: this form's section sets texts and keys, 2: its _placement section sets locations,
        ' 0: another form's section. Lines split on CR as the other forms do.
        Dim mode As Integer = 0
        Try
            For Each one As String In content.Split(vbNewLine)
                Dim line As String = one.Trim.Replace("\n", vbNewLine)
                If line.Length = 0 Then Continue For
                If line.Contains("[") Then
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
                    If findC.Count = 1 Then findC(0).Location = New Point(CInt(loc(0)), CInt(loc(1)))
                ElseIf mode = 1 Then
                    If findC.Count = 1 Then findC(0).Text = parts(1)
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub
End Class
