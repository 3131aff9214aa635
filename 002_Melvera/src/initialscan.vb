''' <summary>
''' Shown by prepproc on the first run while initialscana checks the running programs; Form1's
''' closeinitialscan closes it when the check ends.
''' </summary>
Public Class initialscan
    ''' <summary>
    ''' While FormMenu is held, these keep the cursor's offset from the form's corner.
    ''' Cursor.Position gives the same screen coordinates that MousePosition gives in the other
    ''' forms.
    ''' </summary>
    Dim drag As Boolean
    Dim mousex As Integer
    Dim mousey As Integer

    Private Sub FormMenu_MouseDown(sender As Object, e As MouseEventArgs) Handles FormMenu.MouseDown
        drag = True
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

    Public Sub load_lng()
        Dim oldlocation, location As String
        ' The file is opened outside the Try, so a missing language file throws to
        ' initialscan_Load, which ignores it, and the designer texts stay.
        Dim sr As New IO.StreamReader(Application.StartupPath & "\language\" & My.MySettings.Default.lang & ".lng")
        Dim speater As String = sr.ReadToEnd
        sr.Close()
        Try
            ' Split with vbCrLf splits on its first character, CR. The LF left at the start of
            ' each following line is removed by Trim.
            For Each line As String In speater.Split(vbCrLf)
                line = line.Trim.Replace("\n", vbCrLf)
                If line.Length Then
                    Dim tokens() As String
                    Dim ctc As Control()
                    If line.Contains("[") Then
                        ' The placement header is tested before the looser Contains test, which
                        ' would match it too. Any other header turns both flags off.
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
                        tokens = line.Split("=")
                        ctc = Me.Controls.Find(tokens(0), True)
                        Dim tokens1() As String = tokens(1).Split(",")
                        If ctc.Count = 1 Then
                            ' The two comma-separated strings are converted to Integer when they
                            ' are passed to Point. A control found zero times or more than once is
                            ' skipped.
                            ctc(0).Location = New Point(tokens1(0), tokens1(1))
                        End If
                    ElseIf location = 1 Then
                        tokens = line.Split("=")
                        ctc = Me.Controls.Find(tokens(0), True)
                        If ctc.Count = 1 Then
                            ctc(0).Text = tokens(1)
                        End If
                        ' The Label1 text also becomes the window title.
                        If tokens(0) = "Label1" Then Me.Text = tokens(1)
                    End If
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Sub initialscan_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            load_lng()
        Catch ex As Exception
        End Try
    End Sub
End Class
