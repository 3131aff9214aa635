''' <summary>
''' Opened by CheckBox24. Saves the password as login checks it (Base64 of the SHA-512 of its UTF-8
''' bytes) and which areas ask for it. Closed without saving, CheckBox24 goes back to unchecked.
''' </summary>
Public Class pass
#Region " Set Form Drag Event "
    ''' <summary>
    ''' drag holds only while FormMenu is pressed; mousex and mousey are the cursor's offset from
    ''' the form's corner, kept so the grab point stays under the cursor.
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
    ''' <summary>
    ''' saved turns True only after Button2 has stored everything. FormClosing reads it to decide
    ''' whether Form1's CheckBox24 stays checked.
    ''' </summary>
    Dim saved As Boolean
    Dim emptyp As String = "Enter a password."
    Dim nomatch As String = "The passwords do not match."

    Private Sub pass_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            load_lng()
        Catch ex As Exception
        End Try
        ' On every load the flag and both boxes are reset, and the six check boxes start from the
        ' stored settings, so the dialog shows the current protection choices.
        saved = False
        TextBox1.Text = ""
        TextBox2.Text = ""
        CheckBox1.Checked = My.Settings.protectupdate
        CheckBox2.Checked = My.Settings.protectscan
        CheckBox3.Checked = My.Settings.protecttoolbox
        CheckBox4.Checked = My.Settings.protectshields
        CheckBox5.Checked = My.Settings.protecthistory
        CheckBox6.Checked = My.Settings.protectsettings
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' The empty test comes first, so two empty boxes show emptyp rather than nomatch.
        If TextBox1.Text = "" Then
            MsgBox(emptyp, MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If TextBox1.Text <> TextBox2.Text Then
            MsgBox(nomatch, MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim ue As New System.Text.UTF8Encoding
        Dim sha512 As New System.Security.Cryptography.SHA512CryptoServiceProvider()
        ' SHA-512 gives 64 bytes, which Base64 writes as 22 groups of four characters, 88 in all,
        ' with the last group padded by "==".
        My.Settings.password = Convert.ToBase64String(sha512.ComputeHash(ue.GetBytes(TextBox1.Text)))
        My.Settings.passwordset = True
        My.Settings.protectupdate = CheckBox1.Checked
        My.Settings.protectscan = CheckBox2.Checked
        My.Settings.protecttoolbox = CheckBox3.Checked
        My.Settings.protectshields = CheckBox4.Checked
        My.Settings.protecthistory = CheckBox5.Checked
        My.Settings.protectsettings = CheckBox6.Checked
        ' The settings are persisted before closing, and saved is set before Close so that
        ' FormClosing leaves CheckBox24 checked.
        My.Settings.Save()
        saved = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Both buttons close without storing anything, so FormClosing unchecks CheckBox24.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click, Button3.Click
        Me.Close()
    End Sub

    Private Sub pass_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Any close that did not pass through Button2 unchecks the box on Form1's default
        ' instance, so it never shows a password that was not saved.
        If Not saved Then Form1.CheckBox24.Checked = False
    End Sub

    ' Disposed on close, so the next CheckBox24 opens an empty dialog and Load runs again.
    Private Sub pass_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Me.Dispose()
    End Sub

    Private Sub TextBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox2.KeyPress
        ' Chr(Keys.Enter) is the carriage-return character, so pressing Enter in the confirmation
        ' box submits with the same checks that Button2 makes.
        If e.KeyChar = Chr(Keys.Enter) Then
            Button2.PerformClick()
        End If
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
                    ' Beyond control texts, the emptyp and nomatch keys replace the two warning
                    ' messages.
                    If findC.Count = 1 Then findC(0).Text = parts(1)
                    If parts(0) = "emptyp" Then emptyp = parts(1)
                    If parts(0) = "nomatch" Then nomatch = parts(1)
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub
End Class
