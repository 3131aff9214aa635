Imports System.IO
''' <summary>
''' History: the lines of quarantine\quarantinedata.txt, each "original path|quarantined copy|type"
''' as dela, delab, hidalert, scriptalert and ToolStripMenuItem2 write them. A file's copy is a
''' plain File.Copy renamed to ".infected"; registry entries are a .reg backup of the key or value.
''' </summary>
Public Class quarantine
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
    Dim selectfile As String = "Select an item first."
    Dim restored As String = "The selected items were restored."
    Dim deleted As String = "The selected items were deleted."

    Private ReadOnly Property datafile As String
        Get
            Return Application.StartupPath & "\quarantine\quarantinedata.txt"
        End Get
    End Property

    Private Sub quarantine_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            load_lng()
        Catch ex As Exception
        End Try
        Button13_Click(Nothing, Nothing)
    End Sub

    ' Reload: other forms press it after they add to the quarantine.
    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        ListView1.Items.Clear()
        If Not File.Exists(datafile) Then Exit Sub
        For Each line As String In File.ReadAllLines(datafile)
            Dim parts() As String = line.Split("|"c)
            If parts.Length < 3 Then Continue For
            ' The copy and the type are the last two fields.
            Dim item As New ListViewItem(String.Join("|", parts, 0, parts.Length - 2))
            item.SubItems.Add(parts(parts.Length - 2))
            item.SubItems.Add(parts(parts.Length - 1))
            item.Tag = line
            ListView1.Items.Add(item)
        Next
    End Sub

    ' Restore: the copy goes back to its original place and leaves the quarantine.
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If ListView1.SelectedItems.Count = 0 Then
            MsgBox(selectfile, MsgBoxStyle.Information)
            Exit Sub
        End If
        Try
            For Each item As ListViewItem In ListView1.SelectedItems
                Dim copy As String = item.SubItems(1).Text
                If item.SubItems(2).Text = "Registry.Value" Or item.SubItems(2).Text = "Registry.Key" Then
                    ' The .reg backup goes back into the registry the way reg.exe exported it.
                    Dim info As New ProcessStartInfo("reg.exe", "import " & ControlChars.Quote & copy & ControlChars.Quote)
                    info.WindowStyle = ProcessWindowStyle.Hidden
                    Dim process As Process = Process.Start(info)
                    process.WaitForExit()
                    If process.ExitCode <> 0 Then Throw New Exception("reg.exe import " & copy & ": " & process.ExitCode)
                Else
                    File.Copy(copy, item.Text)
                End If
                File.Delete(copy)
                removeline(item.Tag)
            Next
            MsgBox(restored, MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
        Button13_Click(Nothing, Nothing)
    End Sub

    ' Delete: the quarantined copy is removed for good.
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If ListView1.SelectedItems.Count = 0 Then
            MsgBox(selectfile, MsgBoxStyle.Information)
            Exit Sub
        End If
        Try
            For Each item As ListViewItem In ListView1.SelectedItems
                File.Delete(item.SubItems(1).Text)
                removeline(item.Tag)
            Next
            MsgBox(deleted, MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
        Button13_Click(Nothing, Nothing)
    End Sub

    ' Drops the first line equal to the item's line from quarantinedata.txt.
    Private Sub removeline(line As String)
        Dim lines As New List(Of String)(File.ReadAllLines(datafile))
        lines.Remove(line)
        File.WriteAllLines(datafile, lines)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Public Sub load_lng()
        Dim sr As New StreamReader(Application.StartupPath & "\language\" & My.Settings.lang & ".lng")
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
                    If parts(0) = "selectfile" Then selectfile = parts(1)
                    If parts(0) = "restored" Then restored = parts(1)
                    If parts(0) = "deleted" Then deleted = parts(1)
                    If parts(0) = "ColumnHeader1" Then ColumnHeader1.Text = parts(1)
                    If parts(0) = "ColumnHeader2" Then ColumnHeader2.Text = parts(1)
                    If parts(0) = "ColumnHeader3" Then ColumnHeader3.Text = parts(1)
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub
End Class
