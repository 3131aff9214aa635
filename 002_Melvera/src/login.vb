' Password dialog: the typed text is hashed with SHA-512 and its Base64 form compared with the
' stored password setting, and on a match one Form1 permission flag, chosen by formw, is set
' before the dialog closes. The caller sets formw before showing the dialog; a value matching no
' branch closes it without granting anything. On load the box is cleared and a language file
' supplies captions and control positions.
Imports System.IO
Public Class login
    Dim TripleDes As New System.Security.Cryptography.TripleDESCryptoServiceProvider
    ''' <summary>
    ''' Selects the flag a correct password grants: "scan", "update", "toolbox", "shield", "history"
    ''' or "settings".
    ''' </summary>
    Public formw As String
    ''' <summary>
    ''' Default message, replaced when the language file has a "wrongp=" entry in this form's
    ''' section.
    ''' </summary>
    Dim wrongp As String = "Wrong password!"
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim ue As New System.Text.UTF8Encoding
        Dim sha512 As New System.Security.Cryptography.SHA512CryptoServiceProvider()
        Dim hash() As Byte
        Dim hashstring As String
        ' The text is encoded as UTF-8 and hashed; the 64-byte digest becomes an 88-character
        ' Base64 string that must match the setting exactly.
        hash = sha512.ComputeHash(ue.GetBytes(TextBox1.Text))
        hashstring = Convert.ToBase64String(hash)
        If hashstring = My.Settings.password Then
            If formw = "scan" Then
                Form1.scanallow = True
            ElseIf formw = "update" Then
                Form1.updallow = True
            ElseIf formw = "toolbox" Then
                Form1.toolallow = True
            ElseIf formw = "shield" Then
                Form1.procallow = True
            ElseIf formw = "history" Then
                Form1.histallow = True
            ElseIf formw = "settings" Then
                Form1.settallow = True
            End If
            Me.Close()
        Else
            MsgBox(wrongp, MsgBoxStyle.Exclamation)
            Exit Sub
        End If

    End Sub

    Private Sub login_Load(sender As Object, e As EventArgs) Handles Me.Load
        TextBox1.Text = ""
        load_lng()
    End Sub

    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Enter submits the same way as clicking Button2.
        If e.KeyChar = Chr(Keys.Enter) Then
            Button2.PerformClick()
        End If
    End Sub

    Public Sub load_lng()
        Dim doBreak As String = Nothing, doAssign As String = Nothing

        ' Read language string
        Dim reader As New StreamReader(Application.StartupPath & "\language\" & My.Settings.lang & ".lng")
        Dim txt As String = reader.ReadToEnd()
        reader.Close()

        ' Format strings
        Try
            ' vbNewLine passed as a separator converts to its first character, a carriage return,
            ' so Trim below removes the leftover line feed.
            Dim setArray() As String = txt.Split(vbNewLine)
            For Each setLine As String In setArray
                ' A literal \n in the file becomes a real line break in the caption.
                setLine = setLine.Trim.Replace("\n", vbNewLine)
                If setLine.Length = 0 Then
                    Continue For
                End If

                If doAssign <> 1 Then
                    If setLine.Contains("[") Then
                        If setLine.ToLower.Contains(Me.Name.ToLower) Then
                            doAssign = 1
                        Else
                            doAssign = 0
                        End If
                    Else
                        doAssign = 0
                    End If
                End If

                If doBreak <> 1 Then
                    If setLine.Contains("[") Then
                        If setLine.ToLower = "[" & Me.Name.ToLower & "_placement]" Then
                            doBreak = 1
                            doAssign = 0
                        Else
                            doBreak = 0
                        End If
                    Else
                        doBreak = 0
                    End If
                End If

                ' A header containing the form name, such as "[login]", turns text assignment on
                ' for the lines that follow; any other header turns it off.
                If setLine.Contains("[") Then
                    If setLine.ToLower.Contains(Me.Name.ToLower) Then
                        doAssign = 1
                    Else
                        doAssign = 0
                    End If
                End If

                If setLine.Contains("[") Then
                    ' The placement header also contains the form name, so assignment is switched
                    ' back off here and position mode is used instead.
                    If setLine.ToLower = "[" & Me.Name.ToLower & "_placement]" Then
                        doBreak = 1
                        doAssign = 0
                    Else
                        doBreak = 0
                    End If
                End If

                If doBreak = 1 Then
                    If Not setLine.ToLower = "[" & Me.Name.ToLower & "_placement]" Then
                        ' A line such as "Button2=120,45" moves Button2 to x 120, y 45; Find with
                        ' 1 searches nested controls too.
                        Dim splitS() As String = setLine.Split("=")
                        Dim findC() As Control = Me.Controls.Find(splitS(0), 1)
                        Dim splitP() As String = splitS(1).Split(",")
                        If findC.Count = 1 Then
                            findC(0).Location = New Point(splitP(0), splitP(1))
                        End If
                    End If
                End If

                If doAssign = 1 Then
                    ' A line such as "Button2=OK" sets the caption only when exactly one control
                    ' has that name.
                    Dim splitS() As String = setLine.Split("=")
                    Dim findC() As Control = Me.Controls.Find(splitS(0), 1)
                    If findC.Count = 1 Then
                        findC(0).Text = splitS(1)
                    End If
                    If splitS(0) = "wrongp" Then wrongp = splitS(1)
                End If

            Next
        Catch ex As Exception

        End Try
    End Sub
End Class
